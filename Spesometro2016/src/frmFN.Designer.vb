<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFN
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
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim UIComboBoxItem1 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem
        Dim UIComboBoxItem2 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem
        Dim UIComboBoxItem3 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem
        Dim UIComboBoxItem4 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem
        Dim UIComboBoxItem5 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem
        Dim UIComboBoxItem6 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFN))
        Me.cmdCancel = New Janus.Windows.EditControls.UIButton
        Me.cmdOK = New Janus.Windows.EditControls.UIButton
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.cmbSTATO_ESTERO_DOMICILIO = New Janus.Windows.EditControls.UIComboBox
        Me.cmbSTATO_ESTERO_SEDE_LEGALE = New Janus.Windows.EditControls.UIComboBox
        Me.cmbPROVINCIA_NASCITA = New Janus.Windows.EditControls.UIComboBox
        Me.txtCOGNOME = New Janus.Windows.GridEX.EditControls.EditBox
        Me.txtNOME = New Janus.Windows.GridEX.EditControls.EditBox
        Me.txtCOMUNE_NASCITA = New Janus.Windows.GridEX.EditControls.EditBox
        Me.txtDENOMINAZIONE = New Janus.Windows.GridEX.EditControls.EditBox
        Me.txtCITTA_SEDE_LEGALE = New Janus.Windows.GridEX.EditControls.EditBox
        Me.txtINDIRIZZO_SEDE_LEGALE = New Janus.Windows.GridEX.EditControls.EditBox
        Me.txtN_DOC = New Janus.Windows.GridEX.EditControls.EditBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.cmbNOLEGGIO = New Janus.Windows.EditControls.UIComboBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.txtIMPORTO = New Janus.Windows.GridEX.EditControls.NumericEditBox
        Me.txtIMPOSTA = New Janus.Windows.GridEX.EditControls.NumericEditBox
        Me.txtDATA_REG = New Janus.Windows.GridEX.EditControls.MaskedEditBox
        Me.txtDATA_DOC = New Janus.Windows.GridEX.EditControls.MaskedEditBox
        Me.txtDATA_NASCITA = New Janus.Windows.GridEX.EditControls.MaskedEditBox
        Me.OfficeFormAdorner1 = New Janus.Windows.Ribbon.OfficeFormAdorner(Me.components)
        CType(Me.OfficeFormAdorner1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(109, 290)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(91, 21)
        Me.cmdCancel.TabIndex = 33
        Me.cmdCancel.Text = "&Annulla"
        Me.cmdCancel.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(12, 290)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(91, 21)
        Me.cmdOK.TabIndex = 32
        Me.cmdOK.Text = "&Ok"
        Me.cmdOK.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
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
        Me.Label3.Location = New System.Drawing.Point(239, 9)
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
        Me.Label4.Location = New System.Drawing.Point(455, 9)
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
        Me.Label6.Location = New System.Drawing.Point(377, 48)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(114, 13)
        Me.Label6.TabIndex = 8
        Me.Label6.Text = "5 - Provincia di nascita"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.White
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(509, 48)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(139, 13)
        Me.Label7.TabIndex = 10
        Me.Label7.Text = "6 - Stato estero del domicilio"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.White
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(12, 87)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(173, 13)
        Me.Label8.TabIndex = 12
        Me.Label8.Text = "7 - Denominazioe/ Ragione sociale"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.White
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(10, 126)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(132, 13)
        Me.Label9.TabIndex = 14
        Me.Label9.Text = "8 - Città estera sede legale"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.White
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(524, 126)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(136, 13)
        Me.Label10.TabIndex = 16
        Me.Label10.Text = "9 - Stato estero sede legale"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.White
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(10, 165)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(123, 13)
        Me.Label11.TabIndex = 18
        Me.Label11.Text = "10 - Indirizzo sede legale"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbSTATO_ESTERO_DOMICILIO
        '
        Me.cmbSTATO_ESTERO_DOMICILIO.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cmbSTATO_ESTERO_DOMICILIO.Location = New System.Drawing.Point(512, 64)
        Me.cmbSTATO_ESTERO_DOMICILIO.Name = "cmbSTATO_ESTERO_DOMICILIO"
        Me.cmbSTATO_ESTERO_DOMICILIO.Size = New System.Drawing.Size(148, 20)
        Me.cmbSTATO_ESTERO_DOMICILIO.TabIndex = 11
        Me.cmbSTATO_ESTERO_DOMICILIO.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
        '
        'cmbSTATO_ESTERO_SEDE_LEGALE
        '
        Me.cmbSTATO_ESTERO_SEDE_LEGALE.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cmbSTATO_ESTERO_SEDE_LEGALE.Location = New System.Drawing.Point(530, 142)
        Me.cmbSTATO_ESTERO_SEDE_LEGALE.Name = "cmbSTATO_ESTERO_SEDE_LEGALE"
        Me.cmbSTATO_ESTERO_SEDE_LEGALE.Size = New System.Drawing.Size(130, 20)
        Me.cmbSTATO_ESTERO_SEDE_LEGALE.TabIndex = 17
        Me.cmbSTATO_ESTERO_SEDE_LEGALE.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
        '
        'cmbPROVINCIA_NASCITA
        '
        Me.cmbPROVINCIA_NASCITA.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cmbPROVINCIA_NASCITA.Location = New System.Drawing.Point(383, 64)
        Me.cmbPROVINCIA_NASCITA.Name = "cmbPROVINCIA_NASCITA"
        Me.cmbPROVINCIA_NASCITA.Size = New System.Drawing.Size(120, 20)
        Me.cmbPROVINCIA_NASCITA.TabIndex = 9
        Me.cmbPROVINCIA_NASCITA.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
        '
        'txtCOGNOME
        '
        Me.txtCOGNOME.Location = New System.Drawing.Point(12, 25)
        Me.txtCOGNOME.MaxLength = 24
        Me.txtCOGNOME.Name = "txtCOGNOME"
        Me.txtCOGNOME.Size = New System.Drawing.Size(224, 20)
        Me.txtCOGNOME.TabIndex = 1
        Me.txtCOGNOME.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'txtNOME
        '
        Me.txtNOME.Location = New System.Drawing.Point(242, 25)
        Me.txtNOME.MaxLength = 20
        Me.txtNOME.Name = "txtNOME"
        Me.txtNOME.Size = New System.Drawing.Size(210, 20)
        Me.txtNOME.TabIndex = 3
        Me.txtNOME.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'txtCOMUNE_NASCITA
        '
        Me.txtCOMUNE_NASCITA.Location = New System.Drawing.Point(13, 64)
        Me.txtCOMUNE_NASCITA.MaxLength = 40
        Me.txtCOMUNE_NASCITA.Name = "txtCOMUNE_NASCITA"
        Me.txtCOMUNE_NASCITA.Size = New System.Drawing.Size(364, 20)
        Me.txtCOMUNE_NASCITA.TabIndex = 7
        Me.txtCOMUNE_NASCITA.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'txtDENOMINAZIONE
        '
        Me.txtDENOMINAZIONE.Location = New System.Drawing.Point(13, 103)
        Me.txtDENOMINAZIONE.MaxLength = 60
        Me.txtDENOMINAZIONE.Name = "txtDENOMINAZIONE"
        Me.txtDENOMINAZIONE.Size = New System.Drawing.Size(647, 20)
        Me.txtDENOMINAZIONE.TabIndex = 13
        Me.txtDENOMINAZIONE.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'txtCITTA_SEDE_LEGALE
        '
        Me.txtCITTA_SEDE_LEGALE.Location = New System.Drawing.Point(12, 142)
        Me.txtCITTA_SEDE_LEGALE.MaxLength = 40
        Me.txtCITTA_SEDE_LEGALE.Name = "txtCITTA_SEDE_LEGALE"
        Me.txtCITTA_SEDE_LEGALE.Size = New System.Drawing.Size(509, 20)
        Me.txtCITTA_SEDE_LEGALE.TabIndex = 15
        Me.txtCITTA_SEDE_LEGALE.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'txtINDIRIZZO_SEDE_LEGALE
        '
        Me.txtINDIRIZZO_SEDE_LEGALE.Location = New System.Drawing.Point(13, 181)
        Me.txtINDIRIZZO_SEDE_LEGALE.MaxLength = 40
        Me.txtINDIRIZZO_SEDE_LEGALE.Name = "txtINDIRIZZO_SEDE_LEGALE"
        Me.txtINDIRIZZO_SEDE_LEGALE.Size = New System.Drawing.Size(647, 20)
        Me.txtINDIRIZZO_SEDE_LEGALE.TabIndex = 19
        Me.txtINDIRIZZO_SEDE_LEGALE.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'txtN_DOC
        '
        Me.txtN_DOC.Location = New System.Drawing.Point(277, 220)
        Me.txtN_DOC.MaxLength = 16
        Me.txtN_DOC.Name = "txtN_DOC"
        Me.txtN_DOC.Size = New System.Drawing.Size(100, 20)
        Me.txtN_DOC.TabIndex = 25
        Me.txtN_DOC.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.White
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(275, 204)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(86, 13)
        Me.Label1.TabIndex = 24
        Me.Label1.Text = "13 - Num. fattura"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.White
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(15, 204)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(124, 13)
        Me.Label12.TabIndex = 20
        Me.Label12.Text = "11 - Data del documento"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbNOLEGGIO
        '
        Me.cmbNOLEGGIO.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        UIComboBoxItem1.FormatStyle.Alpha = 0
        UIComboBoxItem1.IsSeparator = False
        UIComboBoxItem1.Text = ""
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
        Me.cmbNOLEGGIO.Location = New System.Drawing.Point(383, 220)
        Me.cmbNOLEGGIO.Name = "cmbNOLEGGIO"
        Me.cmbNOLEGGIO.Size = New System.Drawing.Size(117, 20)
        Me.cmbNOLEGGIO.TabIndex = 27
        Me.cmbNOLEGGIO.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.White
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(145, 204)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(124, 13)
        Me.Label13.TabIndex = 22
        Me.Label13.Text = "12 - Data di registrazione"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.White
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(380, 204)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(110, 13)
        Me.Label14.TabIndex = 26
        Me.Label14.Text = "14 - Noleggio Leasing"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.White
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(125, 248)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(65, 13)
        Me.Label15.TabIndex = 30
        Me.Label15.Text = "16 - Imposta"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.Color.White
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(10, 248)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(63, 13)
        Me.Label16.TabIndex = 28
        Me.Label16.Text = "15 - Importo"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtIMPORTO
        '
        Me.txtIMPORTO.DecimalDigits = 0
        Me.txtIMPORTO.Location = New System.Drawing.Point(13, 264)
        Me.txtIMPORTO.Name = "txtIMPORTO"
        Me.txtIMPORTO.Size = New System.Drawing.Size(104, 20)
        Me.txtIMPORTO.TabIndex = 29
        Me.txtIMPORTO.Text = "0"
        Me.txtIMPORTO.Value = 0
        Me.txtIMPORTO.ValueType = Janus.Windows.GridEX.NumericEditValueType.Integer
        Me.txtIMPORTO.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'txtIMPOSTA
        '
        Me.txtIMPOSTA.DecimalDigits = 0
        Me.txtIMPOSTA.Location = New System.Drawing.Point(123, 264)
        Me.txtIMPOSTA.Name = "txtIMPOSTA"
        Me.txtIMPOSTA.Size = New System.Drawing.Size(104, 20)
        Me.txtIMPOSTA.TabIndex = 31
        Me.txtIMPOSTA.Text = "0"
        Me.txtIMPOSTA.Value = 0
        Me.txtIMPOSTA.ValueType = Janus.Windows.GridEX.NumericEditValueType.Integer
        Me.txtIMPOSTA.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'txtDATA_REG
        '
        Me.txtDATA_REG.Location = New System.Drawing.Point(146, 220)
        Me.txtDATA_REG.Mask = "00/00/0000"
        Me.txtDATA_REG.MaxLength = 10
        Me.txtDATA_REG.Name = "txtDATA_REG"
        Me.txtDATA_REG.Numeric = True
        Me.txtDATA_REG.Size = New System.Drawing.Size(123, 20)
        Me.txtDATA_REG.TabIndex = 23
        Me.txtDATA_REG.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtDATA_REG.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'txtDATA_DOC
        '
        Me.txtDATA_DOC.Location = New System.Drawing.Point(13, 220)
        Me.txtDATA_DOC.Mask = "00/00/0000"
        Me.txtDATA_DOC.MaxLength = 10
        Me.txtDATA_DOC.Name = "txtDATA_DOC"
        Me.txtDATA_DOC.Numeric = True
        Me.txtDATA_DOC.Size = New System.Drawing.Size(126, 20)
        Me.txtDATA_DOC.TabIndex = 21
        Me.txtDATA_DOC.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtDATA_DOC.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'txtDATA_NASCITA
        '
        Me.txtDATA_NASCITA.Location = New System.Drawing.Point(458, 25)
        Me.txtDATA_NASCITA.Mask = "00/00/0000"
        Me.txtDATA_NASCITA.MaxLength = 10
        Me.txtDATA_NASCITA.Name = "txtDATA_NASCITA"
        Me.txtDATA_NASCITA.Numeric = True
        Me.txtDATA_NASCITA.Size = New System.Drawing.Size(90, 20)
        Me.txtDATA_NASCITA.TabIndex = 5
        Me.txtDATA_NASCITA.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtDATA_NASCITA.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'OfficeFormAdorner1
        '
        Me.OfficeFormAdorner1.Form = Me
        Me.OfficeFormAdorner1.VisualStyle = Janus.Windows.Ribbon.VisualStyle.Office2010
        '
        'frmFN
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(666, 319)
        Me.ControlBox = False
        Me.Controls.Add(Me.txtDATA_NASCITA)
        Me.Controls.Add(Me.txtDATA_REG)
        Me.Controls.Add(Me.txtDATA_DOC)
        Me.Controls.Add(Me.txtN_DOC)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.cmbNOLEGGIO)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.txtIMPORTO)
        Me.Controls.Add(Me.txtIMPOSTA)
        Me.Controls.Add(Me.txtINDIRIZZO_SEDE_LEGALE)
        Me.Controls.Add(Me.txtCITTA_SEDE_LEGALE)
        Me.Controls.Add(Me.txtDENOMINAZIONE)
        Me.Controls.Add(Me.txtCOMUNE_NASCITA)
        Me.Controls.Add(Me.txtNOME)
        Me.Controls.Add(Me.txtCOGNOME)
        Me.Controls.Add(Me.cmbPROVINCIA_NASCITA)
        Me.Controls.Add(Me.cmbSTATO_ESTERO_SEDE_LEGALE)
        Me.Controls.Add(Me.cmbSTATO_ESTERO_DOMICILIO)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmFN"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "FN - Operazioni con soggetti non residenti"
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
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents cmbSTATO_ESTERO_DOMICILIO As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents cmbSTATO_ESTERO_SEDE_LEGALE As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents cmbPROVINCIA_NASCITA As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents txtCOGNOME As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents txtNOME As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents txtCOMUNE_NASCITA As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents txtDENOMINAZIONE As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents txtCITTA_SEDE_LEGALE As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents txtINDIRIZZO_SEDE_LEGALE As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents txtN_DOC As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents cmbNOLEGGIO As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txtIMPORTO As Janus.Windows.GridEX.EditControls.NumericEditBox
    Friend WithEvents txtIMPOSTA As Janus.Windows.GridEX.EditControls.NumericEditBox
    Friend WithEvents txtDATA_REG As Janus.Windows.GridEX.EditControls.MaskedEditBox
    Friend WithEvents txtDATA_DOC As Janus.Windows.GridEX.EditControls.MaskedEditBox
    Friend WithEvents txtDATA_NASCITA As Janus.Windows.GridEX.EditControls.MaskedEditBox
    Friend WithEvents OfficeFormAdorner1 As Janus.Windows.Ribbon.OfficeFormAdorner
End Class
