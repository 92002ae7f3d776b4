<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFE
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim UIComboBoxItem1 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UIComboBoxItem2 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UIComboBoxItem3 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UIComboBoxItem4 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UIComboBoxItem5 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UIComboBoxItem6 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFE))
        Me.cmdCancel = New Janus.Windows.EditControls.UIButton()
        Me.cmdOK = New Janus.Windows.EditControls.UIButton()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmbNOLEGGIO = New Janus.Windows.EditControls.UIComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chkAUTOFATTURA = New Janus.Windows.EditControls.UICheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtIMPORTO = New Janus.Windows.GridEX.EditControls.NumericEditBox()
        Me.txtIMPOSTA = New Janus.Windows.GridEX.EditControls.NumericEditBox()
        Me.txtCODICE_FISCALE = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.txtPARTITA_IVA = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.chkDOC_RIEPILOGATIVO = New Janus.Windows.EditControls.UICheckBox()
        Me.chkIVA_NON_ESPOSTA = New Janus.Windows.EditControls.UICheckBox()
        Me.txtN_DOC = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtDATA_REG = New Janus.Windows.GridEX.EditControls.MaskedEditBox()
        Me.txtDATA_DOC = New Janus.Windows.GridEX.EditControls.MaskedEditBox()
        Me.OfficeFormAdorner1 = New Janus.Windows.Ribbon.OfficeFormAdorner(Me.components)
        CType(Me.OfficeFormAdorner1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(109, 147)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(91, 21)
        Me.cmdCancel.TabIndex = 20
        Me.cmdCancel.Text = "&Annulla"
        Me.cmdCancel.VisualStyle = Janus.Windows.UI.VisualStyle.Office2010
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(12, 147)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(91, 21)
        Me.cmdOK.TabIndex = 19
        Me.cmdOK.Text = "&Ok"
        Me.cmdOK.VisualStyle = Janus.Windows.UI.VisualStyle.Office2010
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.White
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(398, 54)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(118, 13)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "7 - Data del documento"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbNOLEGGIO
        '
        Me.cmbNOLEGGIO.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        UIComboBoxItem1.FormatStyle.Alpha = 0
        UIComboBoxItem1.IsSeparator = False
        UIComboBoxItem1.Text = ""
        UIComboBoxItem1.Value = ""
        UIComboBoxItem2.FormatStyle.Alpha = 0
        UIComboBoxItem2.IsSeparator = False
        UIComboBoxItem2.Text = "A=AUTO"
        UIComboBoxItem2.Value = "A"
        UIComboBoxItem3.FormatStyle.Alpha = 0
        UIComboBoxItem3.IsSeparator = False
        UIComboBoxItem3.Text = "B=CARAVAN"
        UIComboBoxItem3.Value = "B"
        UIComboBoxItem4.FormatStyle.Alpha = 0
        UIComboBoxItem4.IsSeparator = False
        UIComboBoxItem4.Text = "C=ALTRI"
        UIComboBoxItem4.Value = "C"
        UIComboBoxItem5.FormatStyle.Alpha = 0
        UIComboBoxItem5.IsSeparator = False
        UIComboBoxItem5.Text = "D=UNITA' DIPORTO"
        UIComboBoxItem5.Value = "D"
        UIComboBoxItem6.FormatStyle.Alpha = 0
        UIComboBoxItem6.IsSeparator = False
        UIComboBoxItem6.Text = "E=AEROBOBILI"
        UIComboBoxItem6.Value = "E"
        Me.cmbNOLEGGIO.Items.AddRange(New Janus.Windows.EditControls.UIComboBoxItem() {UIComboBoxItem1, UIComboBoxItem2, UIComboBoxItem3, UIComboBoxItem4, UIComboBoxItem5, UIComboBoxItem6})
        Me.cmbNOLEGGIO.Location = New System.Drawing.Point(207, 67)
        Me.cmbNOLEGGIO.Name = "cmbNOLEGGIO"
        Me.cmbNOLEGGIO.Size = New System.Drawing.Size(117, 20)
        Me.cmbNOLEGGIO.TabIndex = 7
        Me.cmbNOLEGGIO.VisualStyle = Janus.Windows.UI.VisualStyle.Office2010
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.White
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(204, 51)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(104, 13)
        Me.Label11.TabIndex = 6
        Me.Label11.Text = "5 - Noleggio Leasing"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.White
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(519, 54)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(118, 13)
        Me.Label8.TabIndex = 11
        Me.Label8.Text = "8 - Data di registrazione"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.White
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(259, 100)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(109, 18)
        Me.Label1.TabIndex = 17
        Me.Label1.Text = "11 - Imposta"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkAUTOFATTURA
        '
        Me.chkAUTOFATTURA.Location = New System.Drawing.Point(330, 60)
        Me.chkAUTOFATTURA.Name = "chkAUTOFATTURA"
        Me.chkAUTOFATTURA.Size = New System.Drawing.Size(62, 27)
        Me.chkAUTOFATTURA.TabIndex = 8
        Me.chkAUTOFATTURA.Text = "6 - Auto fattura"
        Me.chkAUTOFATTURA.VisualStyle = Janus.Windows.UI.VisualStyle.Office2010
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.White
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(149, 102)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(90, 18)
        Me.Label2.TabIndex = 15
        Me.Label2.Text = "10 - Importo"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtIMPORTO
        '
        Me.txtIMPORTO.DecimalDigits = 0
        Me.txtIMPORTO.Location = New System.Drawing.Point(152, 121)
        Me.txtIMPORTO.Name = "txtIMPORTO"
        Me.txtIMPORTO.Size = New System.Drawing.Size(104, 20)
        Me.txtIMPORTO.TabIndex = 16
        Me.txtIMPORTO.Text = "0"
        Me.txtIMPORTO.Value = 0
        Me.txtIMPORTO.ValueType = Janus.Windows.GridEX.NumericEditValueType.UInt64
        Me.txtIMPORTO.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        '
        'txtIMPOSTA
        '
        Me.txtIMPOSTA.DecimalDigits = 0
        Me.txtIMPOSTA.Location = New System.Drawing.Point(262, 121)
        Me.txtIMPOSTA.Name = "txtIMPOSTA"
        Me.txtIMPOSTA.Size = New System.Drawing.Size(104, 20)
        Me.txtIMPOSTA.TabIndex = 18
        Me.txtIMPOSTA.Text = "0"
        Me.txtIMPOSTA.Value = 0
        Me.txtIMPOSTA.ValueType = Janus.Windows.GridEX.NumericEditValueType.UInt64
        Me.txtIMPOSTA.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        '
        'txtCODICE_FISCALE
        '
        Me.txtCODICE_FISCALE.Location = New System.Drawing.Point(105, 25)
        Me.txtCODICE_FISCALE.MaxLength = 16
        Me.txtCODICE_FISCALE.Name = "txtCODICE_FISCALE"
        Me.txtCODICE_FISCALE.Size = New System.Drawing.Size(159, 20)
        Me.txtCODICE_FISCALE.TabIndex = 3
        Me.txtCODICE_FISCALE.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        '
        'txtPARTITA_IVA
        '
        Me.txtPARTITA_IVA.Location = New System.Drawing.Point(12, 25)
        Me.txtPARTITA_IVA.MaxLength = 11
        Me.txtPARTITA_IVA.Name = "txtPARTITA_IVA"
        Me.txtPARTITA_IVA.Size = New System.Drawing.Size(87, 20)
        Me.txtPARTITA_IVA.TabIndex = 1
        Me.txtPARTITA_IVA.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.White
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(12, 9)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(75, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "1 - Partita IVA:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.White
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(102, 9)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(88, 13)
        Me.Label12.TabIndex = 2
        Me.Label12.Text = "2 - Codice fiscale"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkDOC_RIEPILOGATIVO
        '
        Me.chkDOC_RIEPILOGATIVO.Location = New System.Drawing.Point(12, 60)
        Me.chkDOC_RIEPILOGATIVO.Name = "chkDOC_RIEPILOGATIVO"
        Me.chkDOC_RIEPILOGATIVO.Size = New System.Drawing.Size(82, 27)
        Me.chkDOC_RIEPILOGATIVO.TabIndex = 4
        Me.chkDOC_RIEPILOGATIVO.Text = "3 - Docum. Riepilog."
        Me.chkDOC_RIEPILOGATIVO.VisualStyle = Janus.Windows.UI.VisualStyle.Office2010
        '
        'chkIVA_NON_ESPOSTA
        '
        Me.chkIVA_NON_ESPOSTA.Location = New System.Drawing.Point(100, 60)
        Me.chkIVA_NON_ESPOSTA.Name = "chkIVA_NON_ESPOSTA"
        Me.chkIVA_NON_ESPOSTA.Size = New System.Drawing.Size(98, 27)
        Me.chkIVA_NON_ESPOSTA.TabIndex = 5
        Me.chkIVA_NON_ESPOSTA.Text = "4 - Iva non esposta in fattura"
        Me.chkIVA_NON_ESPOSTA.VisualStyle = Janus.Windows.UI.VisualStyle.Office2010
        '
        'txtN_DOC
        '
        Me.txtN_DOC.Location = New System.Drawing.Point(15, 121)
        Me.txtN_DOC.MaxLength = 16
        Me.txtN_DOC.Name = "txtN_DOC"
        Me.txtN_DOC.Size = New System.Drawing.Size(128, 20)
        Me.txtN_DOC.TabIndex = 14
        Me.txtN_DOC.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.White
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(12, 105)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(131, 13)
        Me.Label5.TabIndex = 13
        Me.Label5.Text = "9 - Num. fattura/Doc. riep."
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDATA_REG
        '
        Me.txtDATA_REG.Location = New System.Drawing.Point(522, 70)
        Me.txtDATA_REG.Mask = "00/00/0000"
        Me.txtDATA_REG.MaxLength = 10
        Me.txtDATA_REG.Name = "txtDATA_REG"
        Me.txtDATA_REG.Numeric = True
        Me.txtDATA_REG.Size = New System.Drawing.Size(115, 20)
        Me.txtDATA_REG.TabIndex = 12
        Me.txtDATA_REG.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtDATA_REG.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        '
        'txtDATA_DOC
        '
        Me.txtDATA_DOC.Location = New System.Drawing.Point(398, 70)
        Me.txtDATA_DOC.Mask = "00/00/0000"
        Me.txtDATA_DOC.MaxLength = 10
        Me.txtDATA_DOC.Name = "txtDATA_DOC"
        Me.txtDATA_DOC.Numeric = True
        Me.txtDATA_DOC.Size = New System.Drawing.Size(118, 20)
        Me.txtDATA_DOC.TabIndex = 10
        Me.txtDATA_DOC.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtDATA_DOC.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        '
        'OfficeFormAdorner1
        '
        Me.OfficeFormAdorner1.Form = Me
        Me.OfficeFormAdorner1.VisualStyle = Janus.Windows.Ribbon.VisualStyle.Custom
        '
        'frmFE
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(650, 179)
        Me.ControlBox = False
        Me.Controls.Add(Me.txtDATA_REG)
        Me.Controls.Add(Me.txtDATA_DOC)
        Me.Controls.Add(Me.txtN_DOC)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cmbNOLEGGIO)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.chkIVA_NON_ESPOSTA)
        Me.Controls.Add(Me.chkDOC_RIEPILOGATIVO)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.chkAUTOFATTURA)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtIMPORTO)
        Me.Controls.Add(Me.txtIMPOSTA)
        Me.Controls.Add(Me.txtCODICE_FISCALE)
        Me.Controls.Add(Me.txtPARTITA_IVA)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmFE"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "FE - Fatture emesse Documenti riepilogativi"
        CType(Me.OfficeFormAdorner1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdCancel As Janus.Windows.EditControls.UIButton
    Friend WithEvents cmdOK As Janus.Windows.EditControls.UIButton
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmbNOLEGGIO As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkAUTOFATTURA As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtIMPORTO As Janus.Windows.GridEX.EditControls.NumericEditBox
    Friend WithEvents txtIMPOSTA As Janus.Windows.GridEX.EditControls.NumericEditBox
    Friend WithEvents txtCODICE_FISCALE As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents txtPARTITA_IVA As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents chkDOC_RIEPILOGATIVO As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents chkIVA_NON_ESPOSTA As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents txtN_DOC As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtDATA_REG As Janus.Windows.GridEX.EditControls.MaskedEditBox
    Friend WithEvents txtDATA_DOC As Janus.Windows.GridEX.EditControls.MaskedEditBox
    Friend WithEvents OfficeFormAdorner1 As Janus.Windows.Ribbon.OfficeFormAdorner

End Class
