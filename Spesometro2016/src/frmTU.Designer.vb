<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTU
    Inherits System.Windows.Forms.Form

#Region "Codice generato da Progettazione Windows Form "

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTU))
        Me.cmdCancel = New Janus.Windows.EditControls.UIButton
        Me.cmdOK = New Janus.Windows.EditControls.UIButton
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.cmbSTATO_ESTERO_RESIDENZA = New Janus.Windows.EditControls.UIComboBox
        Me.cmbPROVINCIA_NASCITA = New Janus.Windows.EditControls.UIComboBox
        Me.txtCOGNOME = New Janus.Windows.GridEX.EditControls.EditBox
        Me.txtNOME = New Janus.Windows.GridEX.EditControls.EditBox
        Me.txtCOMUNE_NASCITA = New Janus.Windows.GridEX.EditControls.EditBox
        Me.txtCITTA_ESTERO_RESIDENZA = New Janus.Windows.GridEX.EditControls.EditBox
        Me.txtINDIRIZZO_RESIDENZA = New Janus.Windows.GridEX.EditControls.EditBox
        Me.txtN_DOC = New Janus.Windows.GridEX.EditControls.EditBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.txtIMPORTO = New Janus.Windows.GridEX.EditControls.NumericEditBox
        Me.txtIMPOSTA = New Janus.Windows.GridEX.EditControls.NumericEditBox
        Me.txtDATA_DOC = New Janus.Windows.GridEX.EditControls.MaskedEditBox
        Me.txtDATA_REG = New Janus.Windows.GridEX.EditControls.MaskedEditBox
        Me.txtDATA_NASCITA = New Janus.Windows.GridEX.EditControls.MaskedEditBox
        Me.OfficeFormAdorner1 = New Janus.Windows.Ribbon.OfficeFormAdorner(Me.components)
        CType(Me.OfficeFormAdorner1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(112, 207)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(91, 21)
        Me.cmdCancel.TabIndex = 27
        Me.cmdCancel.Text = "&Annulla"
        Me.cmdCancel.VisualStyle = Janus.Windows.UI.VisualStyle.OfficeXP
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(15, 207)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(91, 21)
        Me.cmdOK.TabIndex = 26
        Me.cmdOK.Text = "&Ok"
        Me.cmdOK.VisualStyle = Janus.Windows.UI.VisualStyle.OfficeXP
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.White
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(10, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(67, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "1 - Cognome"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.White
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(281, 9)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(50, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "2 - Nome"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.White
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(490, 9)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(93, 13)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "3 - Data di nascita"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.White
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(12, 48)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(178, 13)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "4 - Comune o Stato estero di nascita"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.White
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(457, 48)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(114, 13)
        Me.Label6.TabIndex = 8
        Me.Label6.Text = "5 - Provincia di nascita"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.White
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(9, 87)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(148, 13)
        Me.Label9.TabIndex = 10
        Me.Label9.Text = "6 - Città estera della residenza"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.White
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(12, 126)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(136, 13)
        Me.Label10.TabIndex = 12
        Me.Label10.Text = "7 - Stato estero sede legale"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.White
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(154, 126)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(165, 13)
        Me.Label11.TabIndex = 14
        Me.Label11.Text = "8 - Indirizzo estero della residenza"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbSTATO_ESTERO_RESIDENZA
        '
        Me.cmbSTATO_ESTERO_RESIDENZA.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cmbSTATO_ESTERO_RESIDENZA.Location = New System.Drawing.Point(15, 142)
        Me.cmbSTATO_ESTERO_RESIDENZA.Name = "cmbSTATO_ESTERO_RESIDENZA"
        Me.cmbSTATO_ESTERO_RESIDENZA.Size = New System.Drawing.Size(121, 20)
        Me.cmbSTATO_ESTERO_RESIDENZA.TabIndex = 13
        Me.cmbSTATO_ESTERO_RESIDENZA.VisualStyle = Janus.Windows.UI.VisualStyle.OfficeXP
        '
        'cmbPROVINCIA_NASCITA
        '
        Me.cmbPROVINCIA_NASCITA.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cmbPROVINCIA_NASCITA.Location = New System.Drawing.Point(463, 64)
        Me.cmbPROVINCIA_NASCITA.Name = "cmbPROVINCIA_NASCITA"
        Me.cmbPROVINCIA_NASCITA.Size = New System.Drawing.Size(120, 20)
        Me.cmbPROVINCIA_NASCITA.TabIndex = 9
        Me.cmbPROVINCIA_NASCITA.VisualStyle = Janus.Windows.UI.VisualStyle.OfficeXP
        '
        'txtCOGNOME
        '
        Me.txtCOGNOME.Location = New System.Drawing.Point(12, 25)
        Me.txtCOGNOME.MaxLength = 24
        Me.txtCOGNOME.Name = "txtCOGNOME"
        Me.txtCOGNOME.Size = New System.Drawing.Size(263, 20)
        Me.txtCOGNOME.TabIndex = 1
        Me.txtCOGNOME.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        '
        'txtNOME
        '
        Me.txtNOME.Location = New System.Drawing.Point(281, 25)
        Me.txtNOME.MaxLength = 20
        Me.txtNOME.Name = "txtNOME"
        Me.txtNOME.Size = New System.Drawing.Size(210, 20)
        Me.txtNOME.TabIndex = 3
        Me.txtNOME.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        '
        'txtCOMUNE_NASCITA
        '
        Me.txtCOMUNE_NASCITA.Location = New System.Drawing.Point(13, 64)
        Me.txtCOMUNE_NASCITA.MaxLength = 40
        Me.txtCOMUNE_NASCITA.Name = "txtCOMUNE_NASCITA"
        Me.txtCOMUNE_NASCITA.Size = New System.Drawing.Size(444, 20)
        Me.txtCOMUNE_NASCITA.TabIndex = 7
        Me.txtCOMUNE_NASCITA.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        '
        'txtCITTA_ESTERO_RESIDENZA
        '
        Me.txtCITTA_ESTERO_RESIDENZA.Location = New System.Drawing.Point(11, 103)
        Me.txtCITTA_ESTERO_RESIDENZA.MaxLength = 40
        Me.txtCITTA_ESTERO_RESIDENZA.Name = "txtCITTA_ESTERO_RESIDENZA"
        Me.txtCITTA_ESTERO_RESIDENZA.Size = New System.Drawing.Size(572, 20)
        Me.txtCITTA_ESTERO_RESIDENZA.TabIndex = 11
        Me.txtCITTA_ESTERO_RESIDENZA.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        '
        'txtINDIRIZZO_RESIDENZA
        '
        Me.txtINDIRIZZO_RESIDENZA.Location = New System.Drawing.Point(157, 142)
        Me.txtINDIRIZZO_RESIDENZA.MaxLength = 40
        Me.txtINDIRIZZO_RESIDENZA.Name = "txtINDIRIZZO_RESIDENZA"
        Me.txtINDIRIZZO_RESIDENZA.Size = New System.Drawing.Size(426, 20)
        Me.txtINDIRIZZO_RESIDENZA.TabIndex = 15
        Me.txtINDIRIZZO_RESIDENZA.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        '
        'txtN_DOC
        '
        Me.txtN_DOC.Location = New System.Drawing.Point(263, 181)
        Me.txtN_DOC.MaxLength = 16
        Me.txtN_DOC.Name = "txtN_DOC"
        Me.txtN_DOC.Size = New System.Drawing.Size(100, 20)
        Me.txtN_DOC.TabIndex = 21
        Me.txtN_DOC.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.White
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(261, 165)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(86, 13)
        Me.Label1.TabIndex = 20
        Me.Label1.Text = "11 - Num. fattura"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.White
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(12, 165)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(118, 13)
        Me.Label12.TabIndex = 16
        Me.Label12.Text = "9 - Data del documento"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.White
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(136, 165)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(124, 13)
        Me.Label13.TabIndex = 18
        Me.Label13.Text = "10 - Data di registrazione"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.White
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(481, 165)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(65, 13)
        Me.Label15.TabIndex = 24
        Me.Label15.Text = "13 - Imposta"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.Color.White
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(366, 165)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(115, 13)
        Me.Label16.TabIndex = 22
        Me.Label16.Text = "12 - Imponibile/Importo"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtIMPORTO
        '
        Me.txtIMPORTO.DecimalDigits = 0
        Me.txtIMPORTO.Location = New System.Drawing.Point(369, 181)
        Me.txtIMPORTO.Name = "txtIMPORTO"
        Me.txtIMPORTO.Size = New System.Drawing.Size(104, 20)
        Me.txtIMPORTO.TabIndex = 23
        Me.txtIMPORTO.Text = "0"
        Me.txtIMPORTO.Value = 0
        Me.txtIMPORTO.ValueType = Janus.Windows.GridEX.NumericEditValueType.UInt64
        Me.txtIMPORTO.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        '
        'txtIMPOSTA
        '
        Me.txtIMPOSTA.DecimalDigits = 0
        Me.txtIMPOSTA.Location = New System.Drawing.Point(479, 181)
        Me.txtIMPOSTA.Name = "txtIMPOSTA"
        Me.txtIMPOSTA.Size = New System.Drawing.Size(104, 20)
        Me.txtIMPOSTA.TabIndex = 25
        Me.txtIMPOSTA.Text = "0"
        Me.txtIMPOSTA.Value = 0
        Me.txtIMPOSTA.ValueType = Janus.Windows.GridEX.NumericEditValueType.UInt64
        Me.txtIMPOSTA.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        '
        'txtDATA_DOC
        '
        Me.txtDATA_DOC.Location = New System.Drawing.Point(15, 181)
        Me.txtDATA_DOC.Mask = "00/00/0000"
        Me.txtDATA_DOC.MaxLength = 10
        Me.txtDATA_DOC.Name = "txtDATA_DOC"
        Me.txtDATA_DOC.Numeric = True
        Me.txtDATA_DOC.Size = New System.Drawing.Size(115, 20)
        Me.txtDATA_DOC.TabIndex = 17
        Me.txtDATA_DOC.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtDATA_DOC.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        '
        'txtDATA_REG
        '
        Me.txtDATA_REG.Location = New System.Drawing.Point(139, 181)
        Me.txtDATA_REG.Mask = "00/00/0000"
        Me.txtDATA_REG.MaxLength = 10
        Me.txtDATA_REG.Name = "txtDATA_REG"
        Me.txtDATA_REG.Numeric = True
        Me.txtDATA_REG.Size = New System.Drawing.Size(118, 20)
        Me.txtDATA_REG.TabIndex = 19
        Me.txtDATA_REG.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtDATA_REG.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        '
        'txtDATA_NASCITA
        '
        Me.txtDATA_NASCITA.Location = New System.Drawing.Point(494, 25)
        Me.txtDATA_NASCITA.Mask = "00/00/0000"
        Me.txtDATA_NASCITA.MaxLength = 10
        Me.txtDATA_NASCITA.Name = "txtDATA_NASCITA"
        Me.txtDATA_NASCITA.Numeric = True
        Me.txtDATA_NASCITA.Size = New System.Drawing.Size(89, 20)
        Me.txtDATA_NASCITA.TabIndex = 5
        Me.txtDATA_NASCITA.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtDATA_NASCITA.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        '
        'OfficeFormAdorner1
        '
        Me.OfficeFormAdorner1.Form = Me
        Me.OfficeFormAdorner1.VisualStyle = Janus.Windows.Ribbon.VisualStyle.Office2007
        '
        'frmTU
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(598, 243)
        Me.ControlBox = False
        Me.Controls.Add(Me.txtDATA_NASCITA)
        Me.Controls.Add(Me.txtDATA_REG)
        Me.Controls.Add(Me.txtDATA_DOC)
        Me.Controls.Add(Me.txtN_DOC)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.txtIMPORTO)
        Me.Controls.Add(Me.txtIMPOSTA)
        Me.Controls.Add(Me.txtINDIRIZZO_RESIDENZA)
        Me.Controls.Add(Me.txtCITTA_ESTERO_RESIDENZA)
        Me.Controls.Add(Me.txtCOMUNE_NASCITA)
        Me.Controls.Add(Me.txtNOME)
        Me.Controls.Add(Me.txtCOGNOME)
        Me.Controls.Add(Me.cmbPROVINCIA_NASCITA)
        Me.Controls.Add(Me.cmbSTATO_ESTERO_RESIDENZA)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmTU"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "TU - Operazioni legate al turismo - Art 3 comma 2 bis DL 16/2012"
        CType(Me.OfficeFormAdorner1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdCancel As Janus.Windows.EditControls.UIButton
    Friend WithEvents cmdOK As Janus.Windows.EditControls.UIButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents cmbSTATO_ESTERO_RESIDENZA As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents cmbPROVINCIA_NASCITA As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents txtCOGNOME As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents txtNOME As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents txtCOMUNE_NASCITA As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents txtCITTA_ESTERO_RESIDENZA As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents txtINDIRIZZO_RESIDENZA As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents txtN_DOC As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txtIMPORTO As Janus.Windows.GridEX.EditControls.NumericEditBox
    Friend WithEvents txtIMPOSTA As Janus.Windows.GridEX.EditControls.NumericEditBox
    Friend WithEvents txtDATA_DOC As Janus.Windows.GridEX.EditControls.MaskedEditBox
    Friend WithEvents txtDATA_REG As Janus.Windows.GridEX.EditControls.MaskedEditBox
    Friend WithEvents txtDATA_NASCITA As Janus.Windows.GridEX.EditControls.MaskedEditBox
    Friend WithEvents OfficeFormAdorner1 As Janus.Windows.Ribbon.OfficeFormAdorner
#End Region
End Class
