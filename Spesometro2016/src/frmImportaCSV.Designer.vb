Imports Janus.Windows.GridEX
Imports Janus.Windows.GridEX.EditControls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImportaCSV
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmImportaCSV))
        Dim UiStatusBar1_Panel0 As Janus.Windows.UI.StatusBar.UIStatusBarPanel = New Janus.Windows.UI.StatusBar.UIStatusBarPanel
        Dim UiStatusBar1_Panel1 As Janus.Windows.UI.StatusBar.UIStatusBarPanel = New Janus.Windows.UI.StatusBar.UIStatusBarPanel
        Me.UiGroupBox1 = New Janus.Windows.EditControls.UIGroupBox
        Me.optModelloSE = New Janus.Windows.EditControls.UIRadioButton
        Me.optModelloTU = New Janus.Windows.EditControls.UIRadioButton
        Me.optModelloFN = New Janus.Windows.EditControls.UIRadioButton
        Me.optModelloNR = New Janus.Windows.EditControls.UIRadioButton
        Me.optModelloFR = New Janus.Windows.EditControls.UIRadioButton
        Me.optModelloDF = New Janus.Windows.EditControls.UIRadioButton
        Me.optModelloFE = New Janus.Windows.EditControls.UIRadioButton
        Me.optModelloBL = New Janus.Windows.EditControls.UIRadioButton
        Me.optModelloSA = New Janus.Windows.EditControls.UIRadioButton
        Me.optModelloNE = New Janus.Windows.EditControls.UIRadioButton
        Me.optModelloFA = New Janus.Windows.EditControls.UIRadioButton
        Me.cmdGeneraFileEsempio = New Janus.Windows.EditControls.UIButton
        Me.cmdEsci = New Janus.Windows.EditControls.UIButton
        Me.cmdImporta = New Janus.Windows.EditControls.UIButton
        Me.OpenFileDialogCSV = New System.Windows.Forms.OpenFileDialog
        Me.SaveFileDialogCSV = New System.Windows.Forms.SaveFileDialog
        Me.UiGroupBox2 = New Janus.Windows.EditControls.UIGroupBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.chkIntestazioneSuPrimaRigaCSV = New Janus.Windows.EditControls.UICheckBox
        Me.UiStatusBar1 = New Janus.Windows.UI.StatusBar.UIStatusBar
        Me.UiGroupBox6 = New Janus.Windows.EditControls.UIGroupBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.OfficeFormAdorner1 = New Janus.Windows.Ribbon.OfficeFormAdorner(Me.components)
        CType(Me.UiGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox1.SuspendLayout()
        CType(Me.UiGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox2.SuspendLayout()
        CType(Me.UiGroupBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox6.SuspendLayout()
        CType(Me.OfficeFormAdorner1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UiGroupBox1
        '
        Me.UiGroupBox1.Controls.Add(Me.optModelloSE)
        Me.UiGroupBox1.Controls.Add(Me.optModelloTU)
        Me.UiGroupBox1.Controls.Add(Me.optModelloFN)
        Me.UiGroupBox1.Controls.Add(Me.optModelloNR)
        Me.UiGroupBox1.Controls.Add(Me.optModelloFR)
        Me.UiGroupBox1.Controls.Add(Me.optModelloDF)
        Me.UiGroupBox1.Controls.Add(Me.optModelloFE)
        Me.UiGroupBox1.Controls.Add(Me.optModelloBL)
        Me.UiGroupBox1.Controls.Add(Me.optModelloSA)
        Me.UiGroupBox1.Controls.Add(Me.optModelloNE)
        Me.UiGroupBox1.Controls.Add(Me.optModelloFA)
        Me.UiGroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.UiGroupBox1.Name = "UiGroupBox1"
        Me.UiGroupBox1.Size = New System.Drawing.Size(607, 279)
        Me.UiGroupBox1.TabIndex = 0
        Me.UiGroupBox1.Text = "Elenco modello da importare"
        Me.UiGroupBox1.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'optModelloSE
        '
        Me.optModelloSE.AutoSize = True
        Me.optModelloSE.Location = New System.Drawing.Point(6, 249)
        Me.optModelloSE.Name = "optModelloSE"
        Me.optModelloSE.Size = New System.Drawing.Size(458, 17)
        Me.optModelloSE.TabIndex = 6
        Me.optModelloSE.Text = "11 -SE - Acquisti servizi da non residenti - Acquisti da operatori di San Marino " & _
            "(N. Campi = 16)"
        Me.optModelloSE.VisualStyle = Janus.Windows.UI.VisualStyle.Office2003
        '
        'optModelloTU
        '
        Me.optModelloTU.AutoSize = True
        Me.optModelloTU.Location = New System.Drawing.Point(6, 226)
        Me.optModelloTU.Name = "optModelloTU"
        Me.optModelloTU.Size = New System.Drawing.Size(422, 17)
        Me.optModelloTU.TabIndex = 5
        Me.optModelloTU.Text = "10 -TU - Operazioni legate al turismo - Art 3 comma 2 bis DL 16/2012 (N. Campi = " & _
            "13)"
        Me.optModelloTU.VisualStyle = Janus.Windows.UI.VisualStyle.Office2003
        '
        'optModelloFN
        '
        Me.optModelloFN.AutoSize = True
        Me.optModelloFN.Location = New System.Drawing.Point(6, 203)
        Me.optModelloFN.Name = "optModelloFN"
        Me.optModelloFN.Size = New System.Drawing.Size(309, 17)
        Me.optModelloFN.TabIndex = 4
        Me.optModelloFN.Text = "9 - FN - Operazioni con soggetti non residenti (N. Campi = 16)"
        Me.optModelloFN.VisualStyle = Janus.Windows.UI.VisualStyle.Office2003
        '
        'optModelloNR
        '
        Me.optModelloNR.AutoSize = True
        Me.optModelloNR.Location = New System.Drawing.Point(6, 180)
        Me.optModelloNR.Name = "optModelloNR"
        Me.optModelloNR.Size = New System.Drawing.Size(246, 17)
        Me.optModelloNR.TabIndex = 3
        Me.optModelloNR.Text = "8 - NR - Note variazione ricevute N. Campi = (5)"
        Me.optModelloNR.VisualStyle = Janus.Windows.UI.VisualStyle.Office2003
        '
        'optModelloFR
        '
        Me.optModelloFR.AutoSize = True
        Me.optModelloFR.Location = New System.Drawing.Point(6, 157)
        Me.optModelloFR.Name = "optModelloFR"
        Me.optModelloFR.Size = New System.Drawing.Size(312, 17)
        Me.optModelloFR.TabIndex = 2
        Me.optModelloFR.Text = "7 - FR - Fatture ricevute Documenti riepilogativi (N. Campi = 9)"
        Me.optModelloFR.VisualStyle = Janus.Windows.UI.VisualStyle.Office2003
        '
        'optModelloDF
        '
        Me.optModelloDF.AutoSize = True
        Me.optModelloDF.Location = New System.Drawing.Point(6, 134)
        Me.optModelloDF.Name = "optModelloDF"
        Me.optModelloDF.Size = New System.Drawing.Size(243, 17)
        Me.optModelloDF.TabIndex = 1
        Me.optModelloDF.Text = "6 - DF - Operazioni senza fattura (N. Campi = 4)"
        Me.optModelloDF.VisualStyle = Janus.Windows.UI.VisualStyle.Office2003
        '
        'optModelloFE
        '
        Me.optModelloFE.AutoSize = True
        Me.optModelloFE.Location = New System.Drawing.Point(6, 88)
        Me.optModelloFE.Name = "optModelloFE"
        Me.optModelloFE.Size = New System.Drawing.Size(315, 17)
        Me.optModelloFE.TabIndex = 0
        Me.optModelloFE.Text = "4 - FE - Fatture emesse Documenti riepilogativi (N. Campi = 11)"
        Me.optModelloFE.VisualStyle = Janus.Windows.UI.VisualStyle.Office2003
        '
        'optModelloBL
        '
        Me.optModelloBL.AutoSize = True
        Me.optModelloBL.Location = New System.Drawing.Point(6, 65)
        Me.optModelloBL.Name = "optModelloBL"
        Me.optModelloBL.Size = New System.Drawing.Size(592, 17)
        Me.optModelloBL.TabIndex = 0
        Me.optModelloBL.Text = "3 - BL - Operazioni con paesi Black-list Operaz. con soggetti non residenti Acqusi" & _
            "ti servizi da non residenti (N. Campi = 25)"
        Me.optModelloBL.VisualStyle = Janus.Windows.UI.VisualStyle.Office2003
        '
        'optModelloSA
        '
        Me.optModelloSA.AutoSize = True
        Me.optModelloSA.Location = New System.Drawing.Point(6, 42)
        Me.optModelloSA.Name = "optModelloSA"
        Me.optModelloSA.Size = New System.Drawing.Size(374, 17)
        Me.optModelloSA.TabIndex = 0
        Me.optModelloSA.Text = "2 - SA - Operazioni senza fattura esposte in forma aggregata (N. Campi = 4)"
        Me.optModelloSA.VisualStyle = Janus.Windows.UI.VisualStyle.Office2003
        '
        'optModelloNE
        '
        Me.optModelloNE.AutoSize = True
        Me.optModelloNE.Location = New System.Drawing.Point(6, 111)
        Me.optModelloNE.Name = "optModelloNE"
        Me.optModelloNE.Size = New System.Drawing.Size(243, 17)
        Me.optModelloNE.TabIndex = 0
        Me.optModelloNE.Text = "5 - NE - Note variazione emesse (N. Campi = 7)"
        Me.optModelloNE.VisualStyle = Janus.Windows.UI.VisualStyle.Office2003
        '
        'optModelloFA
        '
        Me.optModelloFA.AutoSize = True
        Me.optModelloFA.Checked = True
        Me.optModelloFA.Location = New System.Drawing.Point(6, 19)
        Me.optModelloFA.Name = "optModelloFA"
        Me.optModelloFA.Size = New System.Drawing.Size(428, 17)
        Me.optModelloFA.TabIndex = 0
        Me.optModelloFA.TabStop = True
        Me.optModelloFA.Text = "1 - FA - Operazioni documentate da fattura esposte in forma aggregata (N. Campi = " & _
            "16)"
        Me.optModelloFA.VisualStyle = Janus.Windows.UI.VisualStyle.Office2003
        '
        'cmdGeneraFileEsempio
        '
        Me.cmdGeneraFileEsempio.Location = New System.Drawing.Point(12, 298)
        Me.cmdGeneraFileEsempio.Name = "cmdGeneraFileEsempio"
        Me.cmdGeneraFileEsempio.Size = New System.Drawing.Size(129, 23)
        Me.cmdGeneraFileEsempio.TabIndex = 32
        Me.cmdGeneraFileEsempio.Text = "&Genera file di esempio"
        Me.cmdGeneraFileEsempio.VisualStyle = Janus.Windows.UI.VisualStyle.Office2003
        '
        'cmdEsci
        '
        Me.cmdEsci.Location = New System.Drawing.Point(746, 297)
        Me.cmdEsci.Name = "cmdEsci"
        Me.cmdEsci.Size = New System.Drawing.Size(75, 23)
        Me.cmdEsci.TabIndex = 31
        Me.cmdEsci.Text = "&Esci"
        Me.cmdEsci.VisualStyle = Janus.Windows.UI.VisualStyle.Office2003
        '
        'cmdImporta
        '
        Me.cmdImporta.Location = New System.Drawing.Point(147, 298)
        Me.cmdImporta.Name = "cmdImporta"
        Me.cmdImporta.Size = New System.Drawing.Size(129, 23)
        Me.cmdImporta.TabIndex = 30
        Me.cmdImporta.Text = "&Importa"
        Me.cmdImporta.VisualStyle = Janus.Windows.UI.VisualStyle.Office2003
        '
        'OpenFileDialogCSV
        '
        Me.OpenFileDialogCSV.Filter = "Testo delimitato (*.csv)|*.csv"
        '
        'SaveFileDialogCSV
        '
        Me.SaveFileDialogCSV.Filter = "Testo delimitato (*.csv)|*.csv"
        '
        'UiGroupBox2
        '
        Me.UiGroupBox2.Controls.Add(Me.Label3)
        Me.UiGroupBox2.Location = New System.Drawing.Point(625, 166)
        Me.UiGroupBox2.Name = "UiGroupBox2"
        Me.UiGroupBox2.Size = New System.Drawing.Size(196, 125)
        Me.UiGroupBox2.TabIndex = 33
        Me.UiGroupBox2.Text = "N.B."
        Me.UiGroupBox2.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(15, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(175, 96)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = resources.GetString("Label3.Text")
        '
        'chkIntestazioneSuPrimaRigaCSV
        '
        Me.chkIntestazioneSuPrimaRigaCSV.Checked = True
        Me.chkIntestazioneSuPrimaRigaCSV.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkIntestazioneSuPrimaRigaCSV.Location = New System.Drawing.Point(544, 297)
        Me.chkIntestazioneSuPrimaRigaCSV.Name = "chkIntestazioneSuPrimaRigaCSV"
        Me.chkIntestazioneSuPrimaRigaCSV.Size = New System.Drawing.Size(196, 23)
        Me.chkIntestazioneSuPrimaRigaCSV.TabIndex = 34
        Me.chkIntestazioneSuPrimaRigaCSV.Text = "Escludi prima riga (Titoli dei campi)"
        Me.chkIntestazioneSuPrimaRigaCSV.VisualStyle = Janus.Windows.UI.VisualStyle.Office2003
        '
        'UiStatusBar1
        '
        Me.UiStatusBar1.Location = New System.Drawing.Point(0, 333)
        Me.UiStatusBar1.Name = "UiStatusBar1"
        UiStatusBar1_Panel0.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
        UiStatusBar1_Panel0.BorderColor = System.Drawing.Color.Empty
        UiStatusBar1_Panel0.Key = ""
        UiStatusBar1_Panel0.ProgressBarValue = 0
        UiStatusBar1_Panel0.Width = 824
        UiStatusBar1_Panel1.BorderColor = System.Drawing.Color.Empty
        UiStatusBar1_Panel1.Key = ""
        UiStatusBar1_Panel1.PanelType = Janus.Windows.UI.StatusBar.StatusBarPanelType.ProgressBar
        UiStatusBar1_Panel1.ProgressBarValue = 0
        UiStatusBar1_Panel1.Visible = False
        Me.UiStatusBar1.Panels.AddRange(New Janus.Windows.UI.StatusBar.UIStatusBarPanel() {UiStatusBar1_Panel0, UiStatusBar1_Panel1})
        Me.UiStatusBar1.Size = New System.Drawing.Size(830, 23)
        Me.UiStatusBar1.TabIndex = 35
        Me.UiStatusBar1.VisualStyle = Janus.Windows.UI.VisualStyle.Office2003
        '
        'UiGroupBox6
        '
        Me.UiGroupBox6.Controls.Add(Me.Label10)
        Me.UiGroupBox6.Controls.Add(Me.Label9)
        Me.UiGroupBox6.Controls.Add(Me.Label5)
        Me.UiGroupBox6.Controls.Add(Me.Label8)
        Me.UiGroupBox6.Location = New System.Drawing.Point(625, 12)
        Me.UiGroupBox6.Name = "UiGroupBox6"
        Me.UiGroupBox6.Size = New System.Drawing.Size(196, 148)
        Me.UiGroupBox6.TabIndex = 41
        Me.UiGroupBox6.Text = "Legenda"
        Me.UiGroupBox6.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(6, 103)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(98, 13)
        Me.Label10.TabIndex = 40
        Me.Label10.Text = "Campi Si/No: Si=X "
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(6, 54)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(184, 43)
        Me.Label9.TabIndex = 39
        Me.Label9.Text = "Stati Esteri = XXX (indicare i codici presenti ""nell'Elenco dei Paesi e Territori " & _
            "esteri""  del modello UNICO)"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 35)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(156, 13)
        Me.Label5.TabIndex = 38
        Me.Label5.Text = "Importi = (Interi troncati) 999999"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(6, 16)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(121, 13)
        Me.Label8.TabIndex = 37
        Me.Label8.Text = "Date = GG/MM/AAAAA"
        '
        'OfficeFormAdorner1
        '
        Me.OfficeFormAdorner1.Form = Me
        Me.OfficeFormAdorner1.VisualStyle = Janus.Windows.Ribbon.VisualStyle.Office2007
        '
        'frmImportaCSV
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(830, 356)
        Me.Controls.Add(Me.UiGroupBox6)
        Me.Controls.Add(Me.UiStatusBar1)
        Me.Controls.Add(Me.chkIntestazioneSuPrimaRigaCSV)
        Me.Controls.Add(Me.UiGroupBox2)
        Me.Controls.Add(Me.cmdGeneraFileEsempio)
        Me.Controls.Add(Me.cmdEsci)
        Me.Controls.Add(Me.cmdImporta)
        Me.Controls.Add(Me.UiGroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmImportaCSV"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Import elenchi modelli da file .CSV"
        CType(Me.UiGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox1.ResumeLayout(False)
        CType(Me.UiGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox2.ResumeLayout(False)
        CType(Me.UiGroupBox6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox6.ResumeLayout(False)
        Me.UiGroupBox6.PerformLayout()
        CType(Me.OfficeFormAdorner1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UiGroupBox1 As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents optModelloFE As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents optModelloBL As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents optModelloFA As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents optModelloSA As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents optModelloNE As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents cmdGeneraFileEsempio As Janus.Windows.EditControls.UIButton
    Friend WithEvents cmdEsci As Janus.Windows.EditControls.UIButton
    Friend WithEvents cmdImporta As Janus.Windows.EditControls.UIButton
    Friend WithEvents OpenFileDialogCSV As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialogCSV As System.Windows.Forms.SaveFileDialog
    Friend WithEvents UiGroupBox2 As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents chkIntestazioneSuPrimaRigaCSV As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents UiStatusBar1 As Janus.Windows.UI.StatusBar.UIStatusBar
    Friend WithEvents UiGroupBox6 As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents optModelloSE As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents optModelloTU As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents optModelloFN As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents optModelloNR As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents optModelloFR As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents optModelloDF As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents OfficeFormAdorner1 As Janus.Windows.Ribbon.OfficeFormAdorner
End Class
