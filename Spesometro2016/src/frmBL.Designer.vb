<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBL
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBL))
        Me.cmdCancel = New Janus.Windows.EditControls.UIButton()
        Me.cmdOK = New Janus.Windows.EditControls.UIButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.cmbSTATO_ESTERO_DOMICILIO = New Janus.Windows.EditControls.UIComboBox()
        Me.cmbSTATO_ESTERO_SEDE_LEGALE = New Janus.Windows.EditControls.UIComboBox()
        Me.cmbPROVINCIA_NASCITA = New Janus.Windows.EditControls.UIComboBox()
        Me.txtCOGNOME = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.txtNOME = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.txtCOMUNE_NASCITA = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.txtDENOMINAZIONE = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.txtCITTA_SEDE_LEGALE = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.txtINDIRIZZO_SEDE_LEGALE = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtCODICE_IVA = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.UiGroupBox1 = New Janus.Windows.EditControls.UIGroupBox()
        Me.optACQ_SERVIZI_NO_RESIDENTI = New Janus.Windows.EditControls.UIRadioButton()
        Me.optOP_NO_RESIDENTI = New Janus.Windows.EditControls.UIRadioButton()
        Me.optOP_BL = New Janus.Windows.EditControls.UIRadioButton()
        Me.UiGroupBox2 = New Janus.Windows.EditControls.UIGroupBox()
        Me.UiGroupBox7 = New Janus.Windows.EditControls.UIGroupBox()
        Me.txtA_NC_IMPONIBILE = New Janus.Windows.GridEX.EditControls.NumericEditBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtA_NC_IMPOSTA = New Janus.Windows.GridEX.EditControls.NumericEditBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.UiGroupBox4 = New Janus.Windows.EditControls.UIGroupBox()
        Me.UiGroupBox6 = New Janus.Windows.EditControls.UIGroupBox()
        Me.txtA_IMPORTO_SERVIZI = New Janus.Windows.GridEX.EditControls.NumericEditBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.UiGroupBox5 = New Janus.Windows.EditControls.UIGroupBox()
        Me.txtA_IMPORTO_BENI = New Janus.Windows.GridEX.EditControls.NumericEditBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.UiGroupBox3 = New Janus.Windows.EditControls.UIGroupBox()
        Me.txtA_IMPONIBILE = New Janus.Windows.GridEX.EditControls.NumericEditBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtA_IMPOSTA = New Janus.Windows.GridEX.EditControls.NumericEditBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.UiGroupBox8 = New Janus.Windows.EditControls.UIGroupBox()
        Me.UiGroupBox9 = New Janus.Windows.EditControls.UIGroupBox()
        Me.txtP_NC_IMPONIBILE = New Janus.Windows.GridEX.EditControls.NumericEditBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txtP_NC_IMPOSTA = New Janus.Windows.GridEX.EditControls.NumericEditBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.UiGroupBox10 = New Janus.Windows.EditControls.UIGroupBox()
        Me.txtP_IMPORTO_NO_IVA = New Janus.Windows.GridEX.EditControls.NumericEditBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.UiGroupBox13 = New Janus.Windows.EditControls.UIGroupBox()
        Me.txtP_IMPONIBILE = New Janus.Windows.GridEX.EditControls.NumericEditBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.txtP_IMPOSTA = New Janus.Windows.GridEX.EditControls.NumericEditBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.txtDATA_NASCITA = New Janus.Windows.GridEX.EditControls.MaskedEditBox()
        Me.cmdHelpAna = New Janus.Windows.EditControls.UIButton()
        Me.txtID = New Janus.Windows.GridEX.EditControls.NumericEditBox()
        Me.OfficeFormAdorner1 = New Janus.Windows.Ribbon.OfficeFormAdorner(Me.components)
        CType(Me.UiGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox1.SuspendLayout()
        CType(Me.UiGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox2.SuspendLayout()
        CType(Me.UiGroupBox7, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox7.SuspendLayout()
        CType(Me.UiGroupBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox4.SuspendLayout()
        CType(Me.UiGroupBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox6.SuspendLayout()
        CType(Me.UiGroupBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox5.SuspendLayout()
        CType(Me.UiGroupBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox3.SuspendLayout()
        CType(Me.UiGroupBox8, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox8.SuspendLayout()
        CType(Me.UiGroupBox9, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox9.SuspendLayout()
        CType(Me.UiGroupBox10, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox10.SuspendLayout()
        CType(Me.UiGroupBox13, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox13.SuspendLayout()
        CType(Me.OfficeFormAdorner1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(109, 624)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(91, 21)
        Me.cmdCancel.TabIndex = 26
        Me.cmdCancel.Text = "&Annulla"
        Me.cmdCancel.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(12, 624)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(91, 21)
        Me.cmdOK.TabIndex = 25
        Me.cmdOK.Text = "&Ok"
        Me.cmdOK.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.White
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(38, 10)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(79, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "1.1 - Cognome:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.White
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(273, 10)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(62, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "1.2 - Nome:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.White
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(489, 10)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(102, 13)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "1.3 - Data di nascita"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.White
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(12, 48)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(190, 13)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "1.4 - Comune o Stato estero di nascita:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.White
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(377, 48)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(126, 13)
        Me.Label6.TabIndex = 8
        Me.Label6.Text = "1.5 - Provincia di nascita:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.White
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(509, 48)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(151, 13)
        Me.Label7.TabIndex = 10
        Me.Label7.Text = "1.6 - Stato estero del domicilio:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.White
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(12, 87)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(191, 13)
        Me.Label8.TabIndex = 12
        Me.Label8.Text = "1.7 - Denominazione/ Ragione sociale:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.White
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(10, 126)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(144, 13)
        Me.Label9.TabIndex = 14
        Me.Label9.Text = "1.8 - Città estera sede legale:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.White
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(382, 126)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(148, 13)
        Me.Label10.TabIndex = 16
        Me.Label10.Text = "1.9 - Stato estero sede legale:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.White
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(10, 165)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(135, 13)
        Me.Label11.TabIndex = 18
        Me.Label11.Text = "1.10 - Indirizzo sede legale:"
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
        Me.cmbSTATO_ESTERO_SEDE_LEGALE.Location = New System.Drawing.Point(385, 142)
        Me.cmbSTATO_ESTERO_SEDE_LEGALE.Name = "cmbSTATO_ESTERO_SEDE_LEGALE"
        Me.cmbSTATO_ESTERO_SEDE_LEGALE.Size = New System.Drawing.Size(121, 20)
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
        Me.txtCOGNOME.Location = New System.Drawing.Point(40, 26)
        Me.txtCOGNOME.MaxLength = 24
        Me.txtCOGNOME.Name = "txtCOGNOME"
        Me.txtCOGNOME.Size = New System.Drawing.Size(224, 20)
        Me.txtCOGNOME.TabIndex = 1
        Me.txtCOGNOME.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'txtNOME
        '
        Me.txtNOME.Location = New System.Drawing.Point(276, 26)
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
        Me.txtDENOMINAZIONE.Size = New System.Drawing.Size(484, 20)
        Me.txtDENOMINAZIONE.TabIndex = 13
        Me.txtDENOMINAZIONE.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'txtCITTA_SEDE_LEGALE
        '
        Me.txtCITTA_SEDE_LEGALE.Location = New System.Drawing.Point(12, 142)
        Me.txtCITTA_SEDE_LEGALE.MaxLength = 40
        Me.txtCITTA_SEDE_LEGALE.Name = "txtCITTA_SEDE_LEGALE"
        Me.txtCITTA_SEDE_LEGALE.Size = New System.Drawing.Size(364, 20)
        Me.txtCITTA_SEDE_LEGALE.TabIndex = 15
        Me.txtCITTA_SEDE_LEGALE.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'txtINDIRIZZO_SEDE_LEGALE
        '
        Me.txtINDIRIZZO_SEDE_LEGALE.Location = New System.Drawing.Point(13, 181)
        Me.txtINDIRIZZO_SEDE_LEGALE.MaxLength = 40
        Me.txtINDIRIZZO_SEDE_LEGALE.Name = "txtINDIRIZZO_SEDE_LEGALE"
        Me.txtINDIRIZZO_SEDE_LEGALE.Size = New System.Drawing.Size(364, 20)
        Me.txtINDIRIZZO_SEDE_LEGALE.TabIndex = 19
        Me.txtINDIRIZZO_SEDE_LEGALE.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.White
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(9, 204)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(146, 13)
        Me.Label1.TabIndex = 20
        Me.Label1.Text = "2.1 - Codice identificativo IVA"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtCODICE_IVA
        '
        Me.txtCODICE_IVA.Location = New System.Drawing.Point(13, 222)
        Me.txtCODICE_IVA.MaxLength = 16
        Me.txtCODICE_IVA.Name = "txtCODICE_IVA"
        Me.txtCODICE_IVA.Size = New System.Drawing.Size(184, 20)
        Me.txtCODICE_IVA.TabIndex = 21
        Me.txtCODICE_IVA.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'UiGroupBox1
        '
        Me.UiGroupBox1.Controls.Add(Me.optACQ_SERVIZI_NO_RESIDENTI)
        Me.UiGroupBox1.Controls.Add(Me.optOP_NO_RESIDENTI)
        Me.UiGroupBox1.Controls.Add(Me.optOP_BL)
        Me.UiGroupBox1.Location = New System.Drawing.Point(512, 138)
        Me.UiGroupBox1.Name = "UiGroupBox1"
        Me.UiGroupBox1.Size = New System.Drawing.Size(153, 104)
        Me.UiGroupBox1.TabIndex = 22
        Me.UiGroupBox1.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2007
        '
        'optACQ_SERVIZI_NO_RESIDENTI
        '
        Me.optACQ_SERVIZI_NO_RESIDENTI.Location = New System.Drawing.Point(6, 69)
        Me.optACQ_SERVIZI_NO_RESIDENTI.Name = "optACQ_SERVIZI_NO_RESIDENTI"
        Me.optACQ_SERVIZI_NO_RESIDENTI.Size = New System.Drawing.Size(141, 29)
        Me.optACQ_SERVIZI_NO_RESIDENTI.TabIndex = 29
        Me.optACQ_SERVIZI_NO_RESIDENTI.Text = "2.4 - Acquisti di servizi da non residenti"
        Me.optACQ_SERVIZI_NO_RESIDENTI.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
        '
        'optOP_NO_RESIDENTI
        '
        Me.optOP_NO_RESIDENTI.Checked = True
        Me.optOP_NO_RESIDENTI.Location = New System.Drawing.Point(6, 39)
        Me.optOP_NO_RESIDENTI.Name = "optOP_NO_RESIDENTI"
        Me.optOP_NO_RESIDENTI.Size = New System.Drawing.Size(141, 29)
        Me.optOP_NO_RESIDENTI.TabIndex = 28
        Me.optOP_NO_RESIDENTI.TabStop = True
        Me.optOP_NO_RESIDENTI.Text = "2.3 - Operazioni con soggetti non residenti"
        Me.optOP_NO_RESIDENTI.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
        '
        'optOP_BL
        '
        Me.optOP_BL.Location = New System.Drawing.Point(6, 11)
        Me.optOP_BL.Name = "optOP_BL"
        Me.optOP_BL.Size = New System.Drawing.Size(141, 29)
        Me.optOP_BL.TabIndex = 27
        Me.optOP_BL.Text = "2.2 - Operazioni con paesi con fiscalità privilegiata"
        Me.optOP_BL.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
        '
        'UiGroupBox2
        '
        Me.UiGroupBox2.Controls.Add(Me.UiGroupBox7)
        Me.UiGroupBox2.Controls.Add(Me.UiGroupBox4)
        Me.UiGroupBox2.Controls.Add(Me.UiGroupBox3)
        Me.UiGroupBox2.Location = New System.Drawing.Point(13, 248)
        Me.UiGroupBox2.Name = "UiGroupBox2"
        Me.UiGroupBox2.Size = New System.Drawing.Size(550, 195)
        Me.UiGroupBox2.TabIndex = 23
        Me.UiGroupBox2.Text = "OPERAZIONI ATTIVE"
        Me.UiGroupBox2.TextAlignment = Janus.Windows.EditControls.TextAlignment.Far
        Me.UiGroupBox2.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2007
        '
        'UiGroupBox7
        '
        Me.UiGroupBox7.Controls.Add(Me.txtA_NC_IMPONIBILE)
        Me.UiGroupBox7.Controls.Add(Me.Label13)
        Me.UiGroupBox7.Controls.Add(Me.txtA_NC_IMPOSTA)
        Me.UiGroupBox7.Controls.Add(Me.Label14)
        Me.UiGroupBox7.Location = New System.Drawing.Point(6, 149)
        Me.UiGroupBox7.Name = "UiGroupBox7"
        Me.UiGroupBox7.Size = New System.Drawing.Size(533, 42)
        Me.UiGroupBox7.TabIndex = 2
        Me.UiGroupBox7.Text = "Note di variazione"
        Me.UiGroupBox7.TextAlignment = Janus.Windows.EditControls.TextAlignment.Far
        Me.UiGroupBox7.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2007
        '
        'txtA_NC_IMPONIBILE
        '
        Me.txtA_NC_IMPONIBILE.DecimalDigits = 0
        Me.txtA_NC_IMPONIBILE.Location = New System.Drawing.Point(138, 12)
        Me.txtA_NC_IMPONIBILE.Name = "txtA_NC_IMPONIBILE"
        Me.txtA_NC_IMPONIBILE.Size = New System.Drawing.Size(104, 20)
        Me.txtA_NC_IMPONIBILE.TabIndex = 1
        Me.txtA_NC_IMPONIBILE.Text = "0"
        Me.txtA_NC_IMPONIBILE.Value = CType(0, Long)
        Me.txtA_NC_IMPONIBILE.ValueType = Janus.Windows.GridEX.NumericEditValueType.LongInteger
        Me.txtA_NC_IMPONIBILE.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.White
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(331, 16)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(68, 13)
        Me.Label13.TabIndex = 2
        Me.Label13.Text = "5.2 - Imposta"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtA_NC_IMPOSTA
        '
        Me.txtA_NC_IMPOSTA.DecimalDigits = 0
        Me.txtA_NC_IMPOSTA.Location = New System.Drawing.Point(405, 12)
        Me.txtA_NC_IMPOSTA.Name = "txtA_NC_IMPOSTA"
        Me.txtA_NC_IMPOSTA.Size = New System.Drawing.Size(104, 20)
        Me.txtA_NC_IMPOSTA.TabIndex = 3
        Me.txtA_NC_IMPOSTA.Text = "0"
        Me.txtA_NC_IMPOSTA.Value = CType(0, Long)
        Me.txtA_NC_IMPOSTA.ValueType = Janus.Windows.GridEX.NumericEditValueType.LongInteger
        Me.txtA_NC_IMPOSTA.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.White
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(6, 16)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(127, 13)
        Me.Label14.TabIndex = 0
        Me.Label14.Text = "5.1 - Importo complessivo"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'UiGroupBox4
        '
        Me.UiGroupBox4.Controls.Add(Me.UiGroupBox6)
        Me.UiGroupBox4.Controls.Add(Me.UiGroupBox5)
        Me.UiGroupBox4.Location = New System.Drawing.Point(6, 67)
        Me.UiGroupBox4.Name = "UiGroupBox4"
        Me.UiGroupBox4.Size = New System.Drawing.Size(533, 76)
        Me.UiGroupBox4.TabIndex = 1
        Me.UiGroupBox4.Text = "Operazioni non soggette ad IVA"
        Me.UiGroupBox4.TextAlignment = Janus.Windows.EditControls.TextAlignment.Far
        Me.UiGroupBox4.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2007
        '
        'UiGroupBox6
        '
        Me.UiGroupBox6.Controls.Add(Me.txtA_IMPORTO_SERVIZI)
        Me.UiGroupBox6.Controls.Add(Me.Label12)
        Me.UiGroupBox6.Location = New System.Drawing.Point(266, 19)
        Me.UiGroupBox6.Name = "UiGroupBox6"
        Me.UiGroupBox6.Size = New System.Drawing.Size(254, 47)
        Me.UiGroupBox6.TabIndex = 1
        Me.UiGroupBox6.Text = "Prestazioni di servizio"
        Me.UiGroupBox6.TextAlignment = Janus.Windows.EditControls.TextAlignment.Far
        Me.UiGroupBox6.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2007
        '
        'txtA_IMPORTO_SERVIZI
        '
        Me.txtA_IMPORTO_SERVIZI.DecimalDigits = 0
        Me.txtA_IMPORTO_SERVIZI.Location = New System.Drawing.Point(139, 16)
        Me.txtA_IMPORTO_SERVIZI.Name = "txtA_IMPORTO_SERVIZI"
        Me.txtA_IMPORTO_SERVIZI.Size = New System.Drawing.Size(104, 20)
        Me.txtA_IMPORTO_SERVIZI.TabIndex = 1
        Me.txtA_IMPORTO_SERVIZI.Text = "0"
        Me.txtA_IMPORTO_SERVIZI.Value = CType(0, Long)
        Me.txtA_IMPORTO_SERVIZI.ValueType = Janus.Windows.GridEX.NumericEditValueType.LongInteger
        Me.txtA_IMPORTO_SERVIZI.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.White
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(6, 16)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(127, 13)
        Me.Label12.TabIndex = 0
        Me.Label12.Text = "4.2 - Importo complessivo"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'UiGroupBox5
        '
        Me.UiGroupBox5.Controls.Add(Me.txtA_IMPORTO_BENI)
        Me.UiGroupBox5.Controls.Add(Me.Label17)
        Me.UiGroupBox5.Location = New System.Drawing.Point(6, 19)
        Me.UiGroupBox5.Name = "UiGroupBox5"
        Me.UiGroupBox5.Size = New System.Drawing.Size(254, 47)
        Me.UiGroupBox5.TabIndex = 0
        Me.UiGroupBox5.Text = "Cessione di beni"
        Me.UiGroupBox5.TextAlignment = Janus.Windows.EditControls.TextAlignment.Far
        Me.UiGroupBox5.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2007
        '
        'txtA_IMPORTO_BENI
        '
        Me.txtA_IMPORTO_BENI.DecimalDigits = 0
        Me.txtA_IMPORTO_BENI.Location = New System.Drawing.Point(132, 16)
        Me.txtA_IMPORTO_BENI.Name = "txtA_IMPORTO_BENI"
        Me.txtA_IMPORTO_BENI.Size = New System.Drawing.Size(104, 20)
        Me.txtA_IMPORTO_BENI.TabIndex = 1
        Me.txtA_IMPORTO_BENI.Text = "0"
        Me.txtA_IMPORTO_BENI.Value = CType(0, Long)
        Me.txtA_IMPORTO_BENI.ValueType = Janus.Windows.GridEX.NumericEditValueType.LongInteger
        Me.txtA_IMPORTO_BENI.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.BackColor = System.Drawing.Color.White
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(6, 16)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(127, 13)
        Me.Label17.TabIndex = 0
        Me.Label17.Text = "4.1 - Importo complessivo"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'UiGroupBox3
        '
        Me.UiGroupBox3.Controls.Add(Me.txtA_IMPONIBILE)
        Me.UiGroupBox3.Controls.Add(Me.Label15)
        Me.UiGroupBox3.Controls.Add(Me.txtA_IMPOSTA)
        Me.UiGroupBox3.Controls.Add(Me.Label16)
        Me.UiGroupBox3.Location = New System.Drawing.Point(6, 19)
        Me.UiGroupBox3.Name = "UiGroupBox3"
        Me.UiGroupBox3.Size = New System.Drawing.Size(533, 42)
        Me.UiGroupBox3.TabIndex = 0
        Me.UiGroupBox3.Text = "Operazioni imponibili, non imponibili ed esenti"
        Me.UiGroupBox3.TextAlignment = Janus.Windows.EditControls.TextAlignment.Far
        Me.UiGroupBox3.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2007
        '
        'txtA_IMPONIBILE
        '
        Me.txtA_IMPONIBILE.DecimalDigits = 0
        Me.txtA_IMPONIBILE.Location = New System.Drawing.Point(138, 16)
        Me.txtA_IMPONIBILE.Name = "txtA_IMPONIBILE"
        Me.txtA_IMPONIBILE.Size = New System.Drawing.Size(104, 20)
        Me.txtA_IMPONIBILE.TabIndex = 1
        Me.txtA_IMPONIBILE.Text = "0"
        Me.txtA_IMPONIBILE.Value = CType(0, Long)
        Me.txtA_IMPONIBILE.ValueType = Janus.Windows.GridEX.NumericEditValueType.LongInteger
        Me.txtA_IMPONIBILE.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.White
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(331, 20)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(68, 13)
        Me.Label15.TabIndex = 2
        Me.Label15.Text = "3.2 - Imposta"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtA_IMPOSTA
        '
        Me.txtA_IMPOSTA.DecimalDigits = 0
        Me.txtA_IMPOSTA.Location = New System.Drawing.Point(405, 16)
        Me.txtA_IMPOSTA.Name = "txtA_IMPOSTA"
        Me.txtA_IMPOSTA.Size = New System.Drawing.Size(104, 20)
        Me.txtA_IMPOSTA.TabIndex = 3
        Me.txtA_IMPOSTA.Text = "0"
        Me.txtA_IMPOSTA.Value = CType(0, Long)
        Me.txtA_IMPOSTA.ValueType = Janus.Windows.GridEX.NumericEditValueType.LongInteger
        Me.txtA_IMPOSTA.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.Color.White
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(5, 20)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(127, 13)
        Me.Label16.TabIndex = 0
        Me.Label16.Text = "3.1 - Importo complessivo"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'UiGroupBox8
        '
        Me.UiGroupBox8.Controls.Add(Me.UiGroupBox9)
        Me.UiGroupBox8.Controls.Add(Me.UiGroupBox10)
        Me.UiGroupBox8.Controls.Add(Me.UiGroupBox13)
        Me.UiGroupBox8.Location = New System.Drawing.Point(13, 449)
        Me.UiGroupBox8.Name = "UiGroupBox8"
        Me.UiGroupBox8.Size = New System.Drawing.Size(550, 169)
        Me.UiGroupBox8.TabIndex = 24
        Me.UiGroupBox8.Text = "OPERAZIONI PASSIVE"
        Me.UiGroupBox8.TextAlignment = Janus.Windows.EditControls.TextAlignment.Far
        Me.UiGroupBox8.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2007
        '
        'UiGroupBox9
        '
        Me.UiGroupBox9.Controls.Add(Me.txtP_NC_IMPONIBILE)
        Me.UiGroupBox9.Controls.Add(Me.Label18)
        Me.UiGroupBox9.Controls.Add(Me.txtP_NC_IMPOSTA)
        Me.UiGroupBox9.Controls.Add(Me.Label19)
        Me.UiGroupBox9.Location = New System.Drawing.Point(6, 121)
        Me.UiGroupBox9.Name = "UiGroupBox9"
        Me.UiGroupBox9.Size = New System.Drawing.Size(533, 42)
        Me.UiGroupBox9.TabIndex = 2
        Me.UiGroupBox9.Text = "Note di variazione"
        Me.UiGroupBox9.TextAlignment = Janus.Windows.EditControls.TextAlignment.Far
        Me.UiGroupBox9.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2007
        '
        'txtP_NC_IMPONIBILE
        '
        Me.txtP_NC_IMPONIBILE.DecimalDigits = 0
        Me.txtP_NC_IMPONIBILE.Location = New System.Drawing.Point(138, 12)
        Me.txtP_NC_IMPONIBILE.Name = "txtP_NC_IMPONIBILE"
        Me.txtP_NC_IMPONIBILE.Size = New System.Drawing.Size(104, 20)
        Me.txtP_NC_IMPONIBILE.TabIndex = 1
        Me.txtP_NC_IMPONIBILE.Text = "0"
        Me.txtP_NC_IMPONIBILE.Value = CType(0, Long)
        Me.txtP_NC_IMPONIBILE.ValueType = Janus.Windows.GridEX.NumericEditValueType.LongInteger
        Me.txtP_NC_IMPONIBILE.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.BackColor = System.Drawing.Color.White
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(331, 16)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(68, 13)
        Me.Label18.TabIndex = 2
        Me.Label18.Text = "8.2 - Imposta"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtP_NC_IMPOSTA
        '
        Me.txtP_NC_IMPOSTA.DecimalDigits = 0
        Me.txtP_NC_IMPOSTA.Location = New System.Drawing.Point(405, 12)
        Me.txtP_NC_IMPOSTA.Name = "txtP_NC_IMPOSTA"
        Me.txtP_NC_IMPOSTA.Size = New System.Drawing.Size(104, 20)
        Me.txtP_NC_IMPOSTA.TabIndex = 3
        Me.txtP_NC_IMPOSTA.Text = "0"
        Me.txtP_NC_IMPOSTA.Value = CType(0, Long)
        Me.txtP_NC_IMPOSTA.ValueType = Janus.Windows.GridEX.NumericEditValueType.LongInteger
        Me.txtP_NC_IMPOSTA.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.BackColor = System.Drawing.Color.White
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(6, 16)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(127, 13)
        Me.Label19.TabIndex = 0
        Me.Label19.Text = "8.1 - Importo complessivo"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'UiGroupBox10
        '
        Me.UiGroupBox10.Controls.Add(Me.txtP_IMPORTO_NO_IVA)
        Me.UiGroupBox10.Controls.Add(Me.Label21)
        Me.UiGroupBox10.Location = New System.Drawing.Point(6, 67)
        Me.UiGroupBox10.Name = "UiGroupBox10"
        Me.UiGroupBox10.Size = New System.Drawing.Size(533, 48)
        Me.UiGroupBox10.TabIndex = 1
        Me.UiGroupBox10.Text = "Operazioni non soggette ad IVA"
        Me.UiGroupBox10.TextAlignment = Janus.Windows.EditControls.TextAlignment.Far
        Me.UiGroupBox10.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2007
        '
        'txtP_IMPORTO_NO_IVA
        '
        Me.txtP_IMPORTO_NO_IVA.DecimalDigits = 0
        Me.txtP_IMPORTO_NO_IVA.Location = New System.Drawing.Point(138, 19)
        Me.txtP_IMPORTO_NO_IVA.Name = "txtP_IMPORTO_NO_IVA"
        Me.txtP_IMPORTO_NO_IVA.Size = New System.Drawing.Size(104, 20)
        Me.txtP_IMPORTO_NO_IVA.TabIndex = 1
        Me.txtP_IMPORTO_NO_IVA.Text = "0"
        Me.txtP_IMPORTO_NO_IVA.Value = CType(0, Long)
        Me.txtP_IMPORTO_NO_IVA.ValueType = Janus.Windows.GridEX.NumericEditValueType.LongInteger
        Me.txtP_IMPORTO_NO_IVA.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.BackColor = System.Drawing.Color.White
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(6, 23)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(127, 13)
        Me.Label21.TabIndex = 0
        Me.Label21.Text = "7.1 - Importo complessivo"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'UiGroupBox13
        '
        Me.UiGroupBox13.Controls.Add(Me.txtP_IMPONIBILE)
        Me.UiGroupBox13.Controls.Add(Me.Label22)
        Me.UiGroupBox13.Controls.Add(Me.txtP_IMPOSTA)
        Me.UiGroupBox13.Controls.Add(Me.Label23)
        Me.UiGroupBox13.Location = New System.Drawing.Point(6, 19)
        Me.UiGroupBox13.Name = "UiGroupBox13"
        Me.UiGroupBox13.Size = New System.Drawing.Size(533, 42)
        Me.UiGroupBox13.TabIndex = 0
        Me.UiGroupBox13.Text = "Operazioni imponibili, non imponibili ed esenti"
        Me.UiGroupBox13.TextAlignment = Janus.Windows.EditControls.TextAlignment.Far
        Me.UiGroupBox13.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2007
        '
        'txtP_IMPONIBILE
        '
        Me.txtP_IMPONIBILE.DecimalDigits = 0
        Me.txtP_IMPONIBILE.Location = New System.Drawing.Point(138, 16)
        Me.txtP_IMPONIBILE.Name = "txtP_IMPONIBILE"
        Me.txtP_IMPONIBILE.Size = New System.Drawing.Size(104, 20)
        Me.txtP_IMPONIBILE.TabIndex = 1
        Me.txtP_IMPONIBILE.Text = "0"
        Me.txtP_IMPONIBILE.Value = CType(0, Long)
        Me.txtP_IMPONIBILE.ValueType = Janus.Windows.GridEX.NumericEditValueType.LongInteger
        Me.txtP_IMPONIBILE.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.BackColor = System.Drawing.Color.White
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(331, 20)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(68, 13)
        Me.Label22.TabIndex = 2
        Me.Label22.Text = "6.2 - Imposta"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtP_IMPOSTA
        '
        Me.txtP_IMPOSTA.DecimalDigits = 0
        Me.txtP_IMPOSTA.Location = New System.Drawing.Point(405, 16)
        Me.txtP_IMPOSTA.Name = "txtP_IMPOSTA"
        Me.txtP_IMPOSTA.Size = New System.Drawing.Size(104, 20)
        Me.txtP_IMPOSTA.TabIndex = 3
        Me.txtP_IMPOSTA.Text = "0"
        Me.txtP_IMPOSTA.Value = CType(0, Long)
        Me.txtP_IMPOSTA.ValueType = Janus.Windows.GridEX.NumericEditValueType.LongInteger
        Me.txtP_IMPOSTA.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.BackColor = System.Drawing.Color.White
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(5, 20)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(127, 13)
        Me.Label23.TabIndex = 0
        Me.Label23.Text = "6.1 - Importo complessivo"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDATA_NASCITA
        '
        Me.txtDATA_NASCITA.Location = New System.Drawing.Point(492, 26)
        Me.txtDATA_NASCITA.Mask = "00/00/0000"
        Me.txtDATA_NASCITA.MaxLength = 10
        Me.txtDATA_NASCITA.Name = "txtDATA_NASCITA"
        Me.txtDATA_NASCITA.Numeric = True
        Me.txtDATA_NASCITA.Size = New System.Drawing.Size(99, 20)
        Me.txtDATA_NASCITA.TabIndex = 5
        Me.txtDATA_NASCITA.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtDATA_NASCITA.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'cmdHelpAna
        '
        Me.cmdHelpAna.Image = CType(resources.GetObject("cmdHelpAna.Image"), System.Drawing.Image)
        Me.cmdHelpAna.Location = New System.Drawing.Point(13, 25)
        Me.cmdHelpAna.Name = "cmdHelpAna"
        Me.cmdHelpAna.Size = New System.Drawing.Size(21, 21)
        Me.cmdHelpAna.TabIndex = 27
        Me.cmdHelpAna.ToolTipText = "Ricerca Anagrafica"
        Me.cmdHelpAna.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
        '
        'txtID
        '
        Me.txtID.DecimalDigits = 0
        Me.txtID.Location = New System.Drawing.Point(12, 3)
        Me.txtID.Name = "txtID"
        Me.txtID.Size = New System.Drawing.Size(24, 20)
        Me.txtID.TabIndex = 28
        Me.txtID.Text = "0"
        Me.txtID.Value = CType(0, Long)
        Me.txtID.ValueType = Janus.Windows.GridEX.NumericEditValueType.LongInteger
        Me.txtID.Visible = False
        Me.txtID.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'OfficeFormAdorner1
        '
        Me.OfficeFormAdorner1.Form = Me
        Me.OfficeFormAdorner1.VisualStyle = Janus.Windows.Ribbon.VisualStyle.Office2007
        '
        'frmBL
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(679, 653)
        Me.ControlBox = False
        Me.Controls.Add(Me.txtID)
        Me.Controls.Add(Me.cmdHelpAna)
        Me.Controls.Add(Me.txtDATA_NASCITA)
        Me.Controls.Add(Me.UiGroupBox8)
        Me.Controls.Add(Me.UiGroupBox2)
        Me.Controls.Add(Me.UiGroupBox1)
        Me.Controls.Add(Me.txtCODICE_IVA)
        Me.Controls.Add(Me.Label1)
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
        Me.Name = "frmBL"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "BL - Operazioni con paesi Black-list Operaz. con soggetti non residenti Acquis" & _
            "ti servizi da non residenti"
        CType(Me.UiGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox1.ResumeLayout(False)
        CType(Me.UiGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox2.ResumeLayout(False)
        CType(Me.UiGroupBox7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox7.ResumeLayout(False)
        Me.UiGroupBox7.PerformLayout()
        CType(Me.UiGroupBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox4.ResumeLayout(False)
        CType(Me.UiGroupBox6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox6.ResumeLayout(False)
        Me.UiGroupBox6.PerformLayout()
        CType(Me.UiGroupBox5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox5.ResumeLayout(False)
        Me.UiGroupBox5.PerformLayout()
        CType(Me.UiGroupBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox3.ResumeLayout(False)
        Me.UiGroupBox3.PerformLayout()
        CType(Me.UiGroupBox8, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox8.ResumeLayout(False)
        CType(Me.UiGroupBox9, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox9.ResumeLayout(False)
        Me.UiGroupBox9.PerformLayout()
        CType(Me.UiGroupBox10, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox10.ResumeLayout(False)
        Me.UiGroupBox10.PerformLayout()
        CType(Me.UiGroupBox13, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox13.ResumeLayout(False)
        Me.UiGroupBox13.PerformLayout()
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
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtCODICE_IVA As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents UiGroupBox1 As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents UiGroupBox2 As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txtA_IMPOSTA As Janus.Windows.GridEX.EditControls.NumericEditBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txtA_IMPONIBILE As Janus.Windows.GridEX.EditControls.NumericEditBox
    Friend WithEvents UiGroupBox7 As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents txtA_NC_IMPONIBILE As Janus.Windows.GridEX.EditControls.NumericEditBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtA_NC_IMPOSTA As Janus.Windows.GridEX.EditControls.NumericEditBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents UiGroupBox4 As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents UiGroupBox6 As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents txtA_IMPORTO_SERVIZI As Janus.Windows.GridEX.EditControls.NumericEditBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents UiGroupBox5 As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents txtA_IMPORTO_BENI As Janus.Windows.GridEX.EditControls.NumericEditBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents UiGroupBox3 As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents UiGroupBox8 As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents UiGroupBox9 As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents txtP_NC_IMPONIBILE As Janus.Windows.GridEX.EditControls.NumericEditBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents txtP_NC_IMPOSTA As Janus.Windows.GridEX.EditControls.NumericEditBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents UiGroupBox10 As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents txtP_IMPORTO_NO_IVA As Janus.Windows.GridEX.EditControls.NumericEditBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents UiGroupBox13 As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents txtP_IMPONIBILE As Janus.Windows.GridEX.EditControls.NumericEditBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents txtP_IMPOSTA As Janus.Windows.GridEX.EditControls.NumericEditBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents txtDATA_NASCITA As Janus.Windows.GridEX.EditControls.MaskedEditBox
    Friend WithEvents optACQ_SERVIZI_NO_RESIDENTI As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents optOP_NO_RESIDENTI As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents optOP_BL As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents cmdHelpAna As Janus.Windows.EditControls.UIButton
    Friend WithEvents txtID As Janus.Windows.GridEX.EditControls.NumericEditBox
    Friend WithEvents OfficeFormAdorner1 As Janus.Windows.Ribbon.OfficeFormAdorner
End Class
