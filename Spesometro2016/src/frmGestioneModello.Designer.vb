<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGestioneModello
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGestioneModello))
        Dim UiComboBoxItem1 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem
        Dim UiComboBoxItem10 As Janus.Windows.EditControls.UIComboBoxItem
        Dim UiComboBoxItem11 As Janus.Windows.EditControls.UIComboBoxItem
        Dim UiComboBoxItem12 As Janus.Windows.EditControls.UIComboBoxItem
        Dim UiComboBoxItem13 As Janus.Windows.EditControls.UIComboBoxItem
        Dim UiComboBoxItem2 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem
        Dim UiComboBoxItem3 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem
        Dim UiComboBoxItem4 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem
        Dim UiComboBoxItem5 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem
        Dim UiComboBoxItem6 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem
        Dim UiComboBoxItem7 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem
        Dim UiComboBoxItem8 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem
        Dim UiComboBoxItem9 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem
        UiComboBoxItem10 = New Janus.Windows.EditControls.UIComboBoxItem
        UiComboBoxItem11 = New Janus.Windows.EditControls.UIComboBoxItem
        UiComboBoxItem12 = New Janus.Windows.EditControls.UIComboBoxItem
        UiComboBoxItem13 = New Janus.Windows.EditControls.UIComboBoxItem
        Me.cmdSpesometro = New Janus.Windows.EditControls.UIButton
        Me.cmdCambioAzienda = New Janus.Windows.EditControls.UIButton
        Me.UiGroupBox8 = New Janus.Windows.EditControls.UIGroupBox
        Me.txtPROTOCOLLO = New Janus.Windows.GridEX.EditControls.NumericEditBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.txtPROTOCOLLO_SOST_ANN = New Janus.Windows.GridEX.EditControls.NumericEditBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.optTipoInvio_2 = New Janus.Windows.EditControls.UIRadioButton
        Me.optTipoInvio_1 = New Janus.Windows.EditControls.UIRadioButton
        Me.optTipoInvio_0 = New Janus.Windows.EditControls.UIRadioButton
        Me.UiGroupBox1 = New Janus.Windows.EditControls.UIGroupBox
        Me.txtCODATTIVITA = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.UiGroupBox5 = New Janus.Windows.EditControls.UIGroupBox
        Me.txtRS = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.optPersona2 = New Janus.Windows.EditControls.UIRadioButton
        Me.txtFAX = New System.Windows.Forms.TextBox
        Me.UiGroupBox4 = New Janus.Windows.EditControls.UIGroupBox
        Me.txtDATANASCITA = New Janus.Windows.GridEX.EditControls.MaskedEditBox
        Me.txtPROVINCIANASCITA = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.UiGroupBox3 = New Janus.Windows.EditControls.UIGroupBox
        Me.optSessoF = New Janus.Windows.EditControls.UIRadioButton
        Me.optSessoM = New Janus.Windows.EditControls.UIRadioButton
        Me.txtCOMUNENASCITA = New System.Windows.Forms.TextBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.txtNOME = New System.Windows.Forms.TextBox
        Me.txtCOGNOME = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.optPersona1 = New Janus.Windows.EditControls.UIRadioButton
        Me.txtTELEFONO = New System.Windows.Forms.TextBox
        Me.cmdHelp3 = New System.Windows.Forms.Button
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtEMAIL = New System.Windows.Forms.TextBox
        Me.txtCF = New System.Windows.Forms.TextBox
        Me.txtPARTITAIVA = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.UiGroupBox6 = New Janus.Windows.EditControls.UIGroupBox
        Me.txtDDDataFine = New Janus.Windows.GridEX.EditControls.MaskedEditBox
        Me.txtDDDataInizio = New Janus.Windows.GridEX.EditControls.MaskedEditBox
        Me.txtDDDATANASCITA = New Janus.Windows.GridEX.EditControls.MaskedEditBox
        Me.cmbDDCodiceCarica = New Janus.Windows.EditControls.UIComboBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.txtDDRS = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.txtDDCodiceFiscale = New System.Windows.Forms.TextBox
        Me.Label25 = New System.Windows.Forms.Label
        Me.txtDDPROVINCIANASCITA = New System.Windows.Forms.TextBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.UiGroupBox7 = New Janus.Windows.EditControls.UIGroupBox
        Me.optDDSessoF = New Janus.Windows.EditControls.UIRadioButton
        Me.optDDSessoM = New Janus.Windows.EditControls.UIRadioButton
        Me.txtDDCOMUNENASCITA = New System.Windows.Forms.TextBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.txtDDNOME = New System.Windows.Forms.TextBox
        Me.txtDDCOGNOME = New System.Windows.Forms.TextBox
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.UiGroupBox11 = New Janus.Windows.EditControls.UIGroupBox
        Me.txtINTERMEDIARIORS = New System.Windows.Forms.TextBox
        Me.txtINTERMEDIARIONCAF = New System.Windows.Forms.TextBox
        Me.Label28 = New System.Windows.Forms.Label
        Me.Label33 = New System.Windows.Forms.Label
        Me.txtINTERMEDIARIOCF = New System.Windows.Forms.TextBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.lblNB = New System.Windows.Forms.Label
        Me.optDATIAGGREGATI = New Janus.Windows.EditControls.UIRadioButton
        Me.optDATIANALITICI = New Janus.Windows.EditControls.UIRadioButton
        Me.Label27 = New System.Windows.Forms.Label
        Me.Label29 = New System.Windows.Forms.Label
        Me.UiGroupBox2 = New Janus.Windows.EditControls.UIGroupBox
        Me.optSE = New Janus.Windows.EditControls.UIRadioButton
        Me.Label31 = New System.Windows.Forms.Label
        Me.optBL = New Janus.Windows.EditControls.UIRadioButton
        Me.Label30 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.OfficeFormAdorner1 = New Janus.Windows.Ribbon.OfficeFormAdorner(Me.components)
        CType(Me.UiGroupBox8, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox8.SuspendLayout()
        CType(Me.UiGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox1.SuspendLayout()
        CType(Me.UiGroupBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox5.SuspendLayout()
        CType(Me.UiGroupBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox4.SuspendLayout()
        CType(Me.UiGroupBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox3.SuspendLayout()
        CType(Me.UiGroupBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox6.SuspendLayout()
        CType(Me.UiGroupBox7, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox7.SuspendLayout()
        CType(Me.UiGroupBox11, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox11.SuspendLayout()
        CType(Me.UiGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox2.SuspendLayout()
        CType(Me.OfficeFormAdorner1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdSpesometro
        '
        Me.cmdSpesometro.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSpesometro.Image = CType(resources.GetObject("cmdSpesometro.Image"), System.Drawing.Image)
        Me.cmdSpesometro.Location = New System.Drawing.Point(834, 471)
        Me.cmdSpesometro.Name = "cmdSpesometro"
        Me.cmdSpesometro.Size = New System.Drawing.Size(172, 36)
        Me.cmdSpesometro.TabIndex = 5
        Me.cmdSpesometro.Text = "Modello"
        Me.cmdSpesometro.ToolTipText = "Gestione modello"
        Me.cmdSpesometro.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
        '
        'cmdCambioAzienda
        '
        Me.cmdCambioAzienda.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCambioAzienda.Image = CType(resources.GetObject("cmdCambioAzienda.Image"), System.Drawing.Image)
        Me.cmdCambioAzienda.Location = New System.Drawing.Point(833, 513)
        Me.cmdCambioAzienda.Name = "cmdCambioAzienda"
        Me.cmdCambioAzienda.Size = New System.Drawing.Size(173, 36)
        Me.cmdCambioAzienda.TabIndex = 6
        Me.cmdCambioAzienda.Text = "Elenco Aziende"
        Me.cmdCambioAzienda.ToolTipText = "Elenco Aziende"
        Me.cmdCambioAzienda.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
        '
        'UiGroupBox8
        '
        Me.UiGroupBox8.Controls.Add(Me.txtPROTOCOLLO)
        Me.UiGroupBox8.Controls.Add(Me.Label18)
        Me.UiGroupBox8.Controls.Add(Me.txtPROTOCOLLO_SOST_ANN)
        Me.UiGroupBox8.Controls.Add(Me.Label15)
        Me.UiGroupBox8.Controls.Add(Me.optTipoInvio_2)
        Me.UiGroupBox8.Controls.Add(Me.optTipoInvio_1)
        Me.UiGroupBox8.Controls.Add(Me.optTipoInvio_0)
        Me.UiGroupBox8.Location = New System.Drawing.Point(836, 214)
        Me.UiGroupBox8.Name = "UiGroupBox8"
        Me.UiGroupBox8.Size = New System.Drawing.Size(172, 194)
        Me.UiGroupBox8.TabIndex = 3
        Me.UiGroupBox8.Text = "Tipo di comunicazione"
        Me.UiGroupBox8.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2007
        '
        'txtPROTOCOLLO
        '
        Me.txtPROTOCOLLO.FormatString = "000000"
        Me.txtPROTOCOLLO.Location = New System.Drawing.Point(10, 165)
        Me.txtPROTOCOLLO.MaxLength = 6
        Me.txtPROTOCOLLO.Name = "txtPROTOCOLLO"
        Me.txtPROTOCOLLO.Size = New System.Drawing.Size(49, 20)
        Me.txtPROTOCOLLO.TabIndex = 6
        Me.txtPROTOCOLLO.Text = "000000"
        Me.txtPROTOCOLLO.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtPROTOCOLLO.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(6, 149)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(113, 13)
        Me.Label18.TabIndex = 5
        Me.Label18.Text = "Protocollo documento:"
        '
        'txtPROTOCOLLO_SOST_ANN
        '
        Me.txtPROTOCOLLO_SOST_ANN.FormatString = "0"
        Me.txtPROTOCOLLO_SOST_ANN.Location = New System.Drawing.Point(9, 122)
        Me.txtPROTOCOLLO_SOST_ANN.MaxLength = 17
        Me.txtPROTOCOLLO_SOST_ANN.Name = "txtPROTOCOLLO_SOST_ANN"
        Me.txtPROTOCOLLO_SOST_ANN.Size = New System.Drawing.Size(110, 20)
        Me.txtPROTOCOLLO_SOST_ANN.TabIndex = 4
        Me.txtPROTOCOLLO_SOST_ANN.Text = "0"
        Me.txtPROTOCOLLO_SOST_ANN.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtPROTOCOLLO_SOST_ANN.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(7, 86)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(157, 33)
        Me.Label15.TabIndex = 3
        Me.Label15.Text = "Protocollo comunic. da sostituire/annullare:"
        '
        'optTipoInvio_2
        '
        Me.optTipoInvio_2.AutoSize = True
        Me.optTipoInvio_2.Location = New System.Drawing.Point(8, 62)
        Me.optTipoInvio_2.Name = "optTipoInvio_2"
        Me.optTipoInvio_2.Size = New System.Drawing.Size(85, 17)
        Me.optTipoInvio_2.TabIndex = 2
        Me.optTipoInvio_2.Text = "Annullamento"
        Me.optTipoInvio_2.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
        '
        'optTipoInvio_1
        '
        Me.optTipoInvio_1.AutoSize = True
        Me.optTipoInvio_1.Location = New System.Drawing.Point(6, 39)
        Me.optTipoInvio_1.Name = "optTipoInvio_1"
        Me.optTipoInvio_1.Size = New System.Drawing.Size(94, 17)
        Me.optTipoInvio_1.TabIndex = 1
        Me.optTipoInvio_1.Text = "Invio sostitutivo"
        Me.optTipoInvio_1.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
        '
        'optTipoInvio_0
        '
        Me.optTipoInvio_0.AutoSize = True
        Me.optTipoInvio_0.Checked = True
        Me.optTipoInvio_0.Location = New System.Drawing.Point(6, 19)
        Me.optTipoInvio_0.Name = "optTipoInvio_0"
        Me.optTipoInvio_0.Size = New System.Drawing.Size(87, 17)
        Me.optTipoInvio_0.TabIndex = 0
        Me.optTipoInvio_0.TabStop = True
        Me.optTipoInvio_0.Text = "Invio ordinario"
        Me.optTipoInvio_0.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
        '
        'UiGroupBox1
        '
        Me.UiGroupBox1.Controls.Add(Me.txtCODATTIVITA)
        Me.UiGroupBox1.Controls.Add(Me.Label7)
        Me.UiGroupBox1.Controls.Add(Me.UiGroupBox5)
        Me.UiGroupBox1.Controls.Add(Me.Label6)
        Me.UiGroupBox1.Controls.Add(Me.optPersona2)
        Me.UiGroupBox1.Controls.Add(Me.txtFAX)
        Me.UiGroupBox1.Controls.Add(Me.UiGroupBox4)
        Me.UiGroupBox1.Controls.Add(Me.optPersona1)
        Me.UiGroupBox1.Controls.Add(Me.txtTELEFONO)
        Me.UiGroupBox1.Controls.Add(Me.cmdHelp3)
        Me.UiGroupBox1.Controls.Add(Me.Label5)
        Me.UiGroupBox1.Controls.Add(Me.Label3)
        Me.UiGroupBox1.Controls.Add(Me.txtEMAIL)
        Me.UiGroupBox1.Controls.Add(Me.txtCF)
        Me.UiGroupBox1.Controls.Add(Me.txtPARTITAIVA)
        Me.UiGroupBox1.Controls.Add(Me.Label2)
        Me.UiGroupBox1.Controls.Add(Me.Label1)
        Me.UiGroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.UiGroupBox1.Name = "UiGroupBox1"
        Me.UiGroupBox1.Size = New System.Drawing.Size(815, 281)
        Me.UiGroupBox1.TabIndex = 0
        Me.UiGroupBox1.Text = "DATI DEL SOGGETTO A CUI SI RIFERISCE LA COMUNICAZIONE"
        Me.UiGroupBox1.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2007
        '
        'txtCODATTIVITA
        '
        Me.txtCODATTIVITA.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtCODATTIVITA.Location = New System.Drawing.Point(585, 18)
        Me.txtCODATTIVITA.MaxLength = 6
        Me.txtCODATTIVITA.Name = "txtCODATTIVITA"
        Me.txtCODATTIVITA.Size = New System.Drawing.Size(64, 20)
        Me.txtCODATTIVITA.TabIndex = 6
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(423, 22)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(119, 13)
        Me.Label7.TabIndex = 4
        Me.Label7.Text = "Cod. attività prevalente:"
        '
        'UiGroupBox5
        '
        Me.UiGroupBox5.Controls.Add(Me.txtRS)
        Me.UiGroupBox5.Controls.Add(Me.Label10)
        Me.UiGroupBox5.Location = New System.Drawing.Point(6, 221)
        Me.UiGroupBox5.Name = "UiGroupBox5"
        Me.UiGroupBox5.Size = New System.Drawing.Size(800, 52)
        Me.UiGroupBox5.TabIndex = 16
        Me.UiGroupBox5.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2007
        '
        'txtRS
        '
        Me.txtRS.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtRS.Enabled = False
        Me.txtRS.Location = New System.Drawing.Point(16, 24)
        Me.txtRS.MaxLength = 60
        Me.txtRS.Name = "txtRS"
        Me.txtRS.Size = New System.Drawing.Size(651, 20)
        Me.txtRS.TabIndex = 1
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(13, 8)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(166, 13)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "Denominazione/Ragione Sociale:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(513, 42)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(24, 13)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "Fax"
        '
        'optPersona2
        '
        Me.optPersona2.Location = New System.Drawing.Point(6, 200)
        Me.optPersona2.Name = "optPersona2"
        Me.optPersona2.Size = New System.Drawing.Size(198, 15)
        Me.optPersona2.TabIndex = 15
        Me.optPersona2.Text = "Soggetto diverso da persona fisica"
        Me.optPersona2.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
        '
        'txtFAX
        '
        Me.txtFAX.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtFAX.Location = New System.Drawing.Point(512, 58)
        Me.txtFAX.MaxLength = 50
        Me.txtFAX.Name = "txtFAX"
        Me.txtFAX.Size = New System.Drawing.Size(137, 20)
        Me.txtFAX.TabIndex = 12
        '
        'UiGroupBox4
        '
        Me.UiGroupBox4.Controls.Add(Me.txtDATANASCITA)
        Me.UiGroupBox4.Controls.Add(Me.txtPROVINCIANASCITA)
        Me.UiGroupBox4.Controls.Add(Me.Label4)
        Me.UiGroupBox4.Controls.Add(Me.UiGroupBox3)
        Me.UiGroupBox4.Controls.Add(Me.txtCOMUNENASCITA)
        Me.UiGroupBox4.Controls.Add(Me.Label14)
        Me.UiGroupBox4.Controls.Add(Me.Label13)
        Me.UiGroupBox4.Controls.Add(Me.txtNOME)
        Me.UiGroupBox4.Controls.Add(Me.txtCOGNOME)
        Me.UiGroupBox4.Controls.Add(Me.Label11)
        Me.UiGroupBox4.Controls.Add(Me.Label12)
        Me.UiGroupBox4.Location = New System.Drawing.Point(9, 105)
        Me.UiGroupBox4.Name = "UiGroupBox4"
        Me.UiGroupBox4.Size = New System.Drawing.Size(800, 89)
        Me.UiGroupBox4.TabIndex = 14
        Me.UiGroupBox4.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2007
        '
        'txtDATANASCITA
        '
        Me.txtDATANASCITA.Location = New System.Drawing.Point(16, 64)
        Me.txtDATANASCITA.Mask = "00/00/0000"
        Me.txtDATANASCITA.MaxLength = 10
        Me.txtDATANASCITA.Name = "txtDATANASCITA"
        Me.txtDATANASCITA.Numeric = True
        Me.txtDATANASCITA.Size = New System.Drawing.Size(81, 20)
        Me.txtDATANASCITA.TabIndex = 6
        Me.txtDATANASCITA.TextAlignment = Janus.Windows.GridEX.TextAlignment.Center
        '
        'txtPROVINCIANASCITA
        '
        Me.txtPROVINCIANASCITA.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtPROVINCIANASCITA.Location = New System.Drawing.Point(716, 64)
        Me.txtPROVINCIANASCITA.MaxLength = 2
        Me.txtPROVINCIANASCITA.Name = "txtPROVINCIANASCITA"
        Me.txtPROVINCIANASCITA.Size = New System.Drawing.Size(78, 20)
        Me.txtPROVINCIANASCITA.TabIndex = 10
        Me.txtPROVINCIANASCITA.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(713, 48)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(81, 13)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "Provincia (sigla)"
        '
        'UiGroupBox3
        '
        Me.UiGroupBox3.Controls.Add(Me.optSessoF)
        Me.UiGroupBox3.Controls.Add(Me.optSessoM)
        Me.UiGroupBox3.Location = New System.Drawing.Point(714, 11)
        Me.UiGroupBox3.Name = "UiGroupBox3"
        Me.UiGroupBox3.Size = New System.Drawing.Size(80, 34)
        Me.UiGroupBox3.TabIndex = 4
        Me.UiGroupBox3.Text = "Sesso"
        Me.UiGroupBox3.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2007
        '
        'optSessoF
        '
        Me.optSessoF.Location = New System.Drawing.Point(40, 16)
        Me.optSessoF.Name = "optSessoF"
        Me.optSessoF.Size = New System.Drawing.Size(34, 16)
        Me.optSessoF.TabIndex = 1
        Me.optSessoF.Text = "F"
        Me.optSessoF.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
        '
        'optSessoM
        '
        Me.optSessoM.Checked = True
        Me.optSessoM.Location = New System.Drawing.Point(6, 16)
        Me.optSessoM.Name = "optSessoM"
        Me.optSessoM.Size = New System.Drawing.Size(34, 16)
        Me.optSessoM.TabIndex = 0
        Me.optSessoM.TabStop = True
        Me.optSessoM.Text = "M"
        Me.optSessoM.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
        '
        'txtCOMUNENASCITA
        '
        Me.txtCOMUNENASCITA.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtCOMUNENASCITA.Location = New System.Drawing.Point(108, 64)
        Me.txtCOMUNENASCITA.MaxLength = 40
        Me.txtCOMUNENASCITA.Name = "txtCOMUNENASCITA"
        Me.txtCOMUNENASCITA.Size = New System.Drawing.Size(600, 20)
        Me.txtCOMUNENASCITA.TabIndex = 8
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(105, 48)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(172, 13)
        Me.Label14.TabIndex = 7
        Me.Label14.Text = "Comune (o Stato estero) di nascita:"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(13, 49)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(81, 13)
        Me.Label13.TabIndex = 5
        Me.Label13.Text = "Data di nascita:"
        '
        'txtNOME
        '
        Me.txtNOME.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtNOME.Location = New System.Drawing.Point(448, 24)
        Me.txtNOME.MaxLength = 20
        Me.txtNOME.Name = "txtNOME"
        Me.txtNOME.Size = New System.Drawing.Size(260, 20)
        Me.txtNOME.TabIndex = 3
        '
        'txtCOGNOME
        '
        Me.txtCOGNOME.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtCOGNOME.Location = New System.Drawing.Point(16, 24)
        Me.txtCOGNOME.MaxLength = 24
        Me.txtCOGNOME.Name = "txtCOGNOME"
        Me.txtCOGNOME.Size = New System.Drawing.Size(426, 20)
        Me.txtCOGNOME.TabIndex = 1
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(445, 8)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(38, 13)
        Me.Label11.TabIndex = 2
        Me.Label11.Text = "Nome:"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(13, 8)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(55, 13)
        Me.Label12.TabIndex = 0
        Me.Label12.Text = "Cognome:"
        '
        'optPersona1
        '
        Me.optPersona1.Checked = True
        Me.optPersona1.Location = New System.Drawing.Point(9, 84)
        Me.optPersona1.Name = "optPersona1"
        Me.optPersona1.Size = New System.Drawing.Size(98, 15)
        Me.optPersona1.TabIndex = 13
        Me.optPersona1.TabStop = True
        Me.optPersona1.Text = "Persona Fisica"
        Me.optPersona1.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
        '
        'txtTELEFONO
        '
        Me.txtTELEFONO.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtTELEFONO.Location = New System.Drawing.Point(369, 58)
        Me.txtTELEFONO.MaxLength = 50
        Me.txtTELEFONO.Name = "txtTELEFONO"
        Me.txtTELEFONO.Size = New System.Drawing.Size(137, 20)
        Me.txtTELEFONO.TabIndex = 10
        '
        'cmdHelp3
        '
        Me.cmdHelp3.BackColor = System.Drawing.SystemColors.Control
        Me.cmdHelp3.Image = CType(resources.GetObject("cmdHelp3.Image"), System.Drawing.Image)
        Me.cmdHelp3.Location = New System.Drawing.Point(555, 18)
        Me.cmdHelp3.Name = "cmdHelp3"
        Me.cmdHelp3.Size = New System.Drawing.Size(24, 21)
        Me.cmdHelp3.TabIndex = 5
        Me.cmdHelp3.UseVisualStyleBackColor = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(366, 42)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(100, 13)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "Telefono o cellulare"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 42)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(137, 13)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Indirizzo di posta elettronica"
        '
        'txtEMAIL
        '
        Me.txtEMAIL.CharacterCasing = System.Windows.Forms.CharacterCasing.Lower
        Me.txtEMAIL.Location = New System.Drawing.Point(9, 58)
        Me.txtEMAIL.MaxLength = 100
        Me.txtEMAIL.Name = "txtEMAIL"
        Me.txtEMAIL.Size = New System.Drawing.Size(354, 20)
        Me.txtEMAIL.TabIndex = 8
        '
        'txtCF
        '
        Me.txtCF.BackColor = System.Drawing.SystemColors.Window
        Me.txtCF.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtCF.Location = New System.Drawing.Point(108, 19)
        Me.txtCF.MaxLength = 16
        Me.txtCF.Name = "txtCF"
        Me.txtCF.Size = New System.Drawing.Size(155, 20)
        Me.txtCF.TabIndex = 1
        '
        'txtPARTITAIVA
        '
        Me.txtPARTITAIVA.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtPARTITAIVA.Location = New System.Drawing.Point(340, 19)
        Me.txtPARTITAIVA.MaxLength = 11
        Me.txtPARTITAIVA.Name = "txtPARTITAIVA"
        Me.txtPARTITAIVA.Size = New System.Drawing.Size(76, 20)
        Me.txtPARTITAIVA.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(269, 22)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(60, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Partita IVA:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(96, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "CODICE FISCALE:"
        '
        'UiGroupBox6
        '
        Me.UiGroupBox6.Controls.Add(Me.txtDDDataFine)
        Me.UiGroupBox6.Controls.Add(Me.txtDDDataInizio)
        Me.UiGroupBox6.Controls.Add(Me.txtDDDATANASCITA)
        Me.UiGroupBox6.Controls.Add(Me.cmbDDCodiceCarica)
        Me.UiGroupBox6.Controls.Add(Me.Label16)
        Me.UiGroupBox6.Controls.Add(Me.Label8)
        Me.UiGroupBox6.Controls.Add(Me.txtDDRS)
        Me.UiGroupBox6.Controls.Add(Me.Label9)
        Me.UiGroupBox6.Controls.Add(Me.Label26)
        Me.UiGroupBox6.Controls.Add(Me.txtDDCodiceFiscale)
        Me.UiGroupBox6.Controls.Add(Me.Label25)
        Me.UiGroupBox6.Controls.Add(Me.txtDDPROVINCIANASCITA)
        Me.UiGroupBox6.Controls.Add(Me.Label20)
        Me.UiGroupBox6.Controls.Add(Me.UiGroupBox7)
        Me.UiGroupBox6.Controls.Add(Me.txtDDCOMUNENASCITA)
        Me.UiGroupBox6.Controls.Add(Me.Label21)
        Me.UiGroupBox6.Controls.Add(Me.Label22)
        Me.UiGroupBox6.Controls.Add(Me.txtDDNOME)
        Me.UiGroupBox6.Controls.Add(Me.txtDDCOGNOME)
        Me.UiGroupBox6.Controls.Add(Me.Label23)
        Me.UiGroupBox6.Controls.Add(Me.Label24)
        Me.UiGroupBox6.Location = New System.Drawing.Point(12, 299)
        Me.UiGroupBox6.Name = "UiGroupBox6"
        Me.UiGroupBox6.Size = New System.Drawing.Size(815, 176)
        Me.UiGroupBox6.TabIndex = 1
        Me.UiGroupBox6.Text = "DATI DEL SOGGETTO TENUTO ALLA COMUNICAZIONE (Soggetto che effettua la comunicazion" & _
            "e, se diverso dal soggetto cui si riferisce la comunicazione)"
        Me.UiGroupBox6.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2007
        '
        'txtDDDataFine
        '
        Me.txtDDDataFine.Location = New System.Drawing.Point(710, 32)
        Me.txtDDDataFine.Mask = "00/00/0000"
        Me.txtDDDataFine.MaxLength = 10
        Me.txtDDDataFine.Name = "txtDDDataFine"
        Me.txtDDDataFine.Numeric = True
        Me.txtDDDataFine.Size = New System.Drawing.Size(81, 20)
        Me.txtDDDataFine.TabIndex = 7
        Me.txtDDDataFine.TextAlignment = Janus.Windows.GridEX.TextAlignment.Center
        '
        'txtDDDataInizio
        '
        Me.txtDDDataInizio.Location = New System.Drawing.Point(469, 32)
        Me.txtDDDataInizio.Mask = "00/00/0000"
        Me.txtDDDataInizio.MaxLength = 10
        Me.txtDDDataInizio.Name = "txtDDDataInizio"
        Me.txtDDDataInizio.Numeric = True
        Me.txtDDDataInizio.Size = New System.Drawing.Size(81, 20)
        Me.txtDDDataInizio.TabIndex = 5
        Me.txtDDDataInizio.TextAlignment = Janus.Windows.GridEX.TextAlignment.Center
        '
        'txtDDDATANASCITA
        '
        Me.txtDDDATANASCITA.Location = New System.Drawing.Point(13, 112)
        Me.txtDDDATANASCITA.Mask = "00/00/0000"
        Me.txtDDDATANASCITA.MaxLength = 10
        Me.txtDDDATANASCITA.Name = "txtDDDATANASCITA"
        Me.txtDDDATANASCITA.Numeric = True
        Me.txtDDDATANASCITA.Size = New System.Drawing.Size(81, 20)
        Me.txtDDDATANASCITA.TabIndex = 14
        Me.txtDDDATANASCITA.TextAlignment = Janus.Windows.GridEX.TextAlignment.Center
        '
        'cmbDDCodiceCarica
        '
        Me.cmbDDCodiceCarica.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        UiComboBoxItem1.FormatStyle.Alpha = 0
        UiComboBoxItem1.IsSeparator = False
        UiComboBoxItem1.Text = ""
        UiComboBoxItem1.Value = ""
        UiComboBoxItem2.FormatStyle.Alpha = 0
        UiComboBoxItem2.IsSeparator = False
        UiComboBoxItem2.Text = "1 Rappresentante legale, negoziale o di fatto, socio amministratore"
        UiComboBoxItem2.Value = "01"
        UiComboBoxItem3.FormatStyle.Alpha = 0
        UiComboBoxItem3.IsSeparator = False
        UiComboBoxItem3.Text = resources.GetString("UiComboBoxItem3.Text")
        UiComboBoxItem3.Value = "02"
        UiComboBoxItem4.FormatStyle.Alpha = 0
        UiComboBoxItem4.IsSeparator = False
        UiComboBoxItem4.Text = "3 Curatore fallimentare"
        UiComboBoxItem4.Value = "03"
        UiComboBoxItem5.FormatStyle.Alpha = 0
        UiComboBoxItem5.IsSeparator = False
        UiComboBoxItem5.Text = "4 Commissario liquidatore (liquidazione coatta amministrativa ovvero amministraz" & _
            "ione straordinaria)"
        UiComboBoxItem5.Value = "04"
        UiComboBoxItem6.FormatStyle.Alpha = 0
        UiComboBoxItem6.IsSeparator = False
        UiComboBoxItem6.Text = "5 Commissario giudiziale (amministrazione controllata) ovvero custode giudiziario " & _
            "(custodia giudiziaria), ovvero amministratore giudiziario in qualità di rapprese" & _
            "ntante dei beni sequestrati"
        UiComboBoxItem6.Value = "05"
        UiComboBoxItem7.FormatStyle.Alpha = 0
        UiComboBoxItem7.IsSeparator = False
        UiComboBoxItem7.Text = "6 Rappresentante fiscale di soggetto non residente"
        UiComboBoxItem7.Value = "06"
        UiComboBoxItem8.FormatStyle.Alpha = 0
        UiComboBoxItem8.IsSeparator = False
        UiComboBoxItem8.Text = "7 Erede"
        UiComboBoxItem8.Value = "07"
        UiComboBoxItem9.FormatStyle.Alpha = 0
        UiComboBoxItem9.IsSeparator = False
        UiComboBoxItem9.Text = "8 Liquidatore (liquidazione volontaria)"
        UiComboBoxItem9.Value = "08"
        UiComboBoxItem10.FormatStyle.Alpha = 0
        UiComboBoxItem10.IsSeparator = False
        UiComboBoxItem10.Text = resources.GetString("UiComboBoxItem10.Text")
        UiComboBoxItem10.Value = "09"
        UiComboBoxItem11.FormatStyle.Alpha = 0
        UiComboBoxItem11.IsSeparator = False
        UiComboBoxItem11.Text = "10 Rappresentante fiscale di soggetto non residente con limitazioni di cui all'ar" & _
            "t.44, comma 3, del D.L. n. 331/1993"
        UiComboBoxItem11.Value = "10"
        UiComboBoxItem12.FormatStyle.Alpha = 0
        UiComboBoxItem12.IsSeparator = False
        UiComboBoxItem12.Text = "11 Soggetto esercente l'attività tutoria del minore o interdetto in relazione all" & _
            "a funzione istituzionale rivestita"
        UiComboBoxItem12.Value = "11"
        UiComboBoxItem13.FormatStyle.Alpha = 0
        UiComboBoxItem13.IsSeparator = False
        UiComboBoxItem13.Text = "12 Liquidatore (liquidazione volontaria di ditta individuale - periodo ante messa" & _
            " in liquidazione)"
        UiComboBoxItem13.Value = "12"
        Me.cmbDDCodiceCarica.Items.AddRange(New Janus.Windows.EditControls.UIComboBoxItem() {UiComboBoxItem1, UiComboBoxItem2, UiComboBoxItem3, UiComboBoxItem4, UiComboBoxItem5, UiComboBoxItem6, UiComboBoxItem7, UiComboBoxItem8, UiComboBoxItem9, UiComboBoxItem10, UiComboBoxItem11, UiComboBoxItem12, UiComboBoxItem13})
        Me.cmbDDCodiceCarica.Location = New System.Drawing.Point(179, 32)
        Me.cmbDDCodiceCarica.Name = "cmbDDCodiceCarica"
        Me.cmbDDCodiceCarica.Size = New System.Drawing.Size(284, 20)
        Me.cmbDDCodiceCarica.TabIndex = 3
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(707, 17)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(105, 13)
        Me.Label16.TabIndex = 6
        Me.Label16.Text = "Data Fine Procedura"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(466, 16)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(235, 13)
        Me.Label8.TabIndex = 4
        Me.Label8.Text = "Data inizio procedura o di decesso contribuente:"
        '
        'txtDDRS
        '
        Me.txtDDRS.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtDDRS.Location = New System.Drawing.Point(13, 150)
        Me.txtDDRS.MaxLength = 60
        Me.txtDDRS.Name = "txtDDRS"
        Me.txtDDRS.Size = New System.Drawing.Size(657, 20)
        Me.txtDDRS.TabIndex = 20
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(13, 134)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(168, 13)
        Me.Label9.TabIndex = 19
        Me.Label9.Text = "Denominazione o Ragione sociale"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(176, 15)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(75, 13)
        Me.Label26.TabIndex = 2
        Me.Label26.Text = "Codice carica:"
        '
        'txtDDCodiceFiscale
        '
        Me.txtDDCodiceFiscale.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtDDCodiceFiscale.Location = New System.Drawing.Point(13, 32)
        Me.txtDDCodiceFiscale.MaxLength = 16
        Me.txtDDCodiceFiscale.Name = "txtDDCodiceFiscale"
        Me.txtDDCodiceFiscale.Size = New System.Drawing.Size(155, 20)
        Me.txtDDCodiceFiscale.TabIndex = 1
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(10, 16)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(76, 13)
        Me.Label25.TabIndex = 0
        Me.Label25.Text = "Codice fiscale:"
        '
        'txtDDPROVINCIANASCITA
        '
        Me.txtDDPROVINCIANASCITA.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtDDPROVINCIANASCITA.Location = New System.Drawing.Point(716, 111)
        Me.txtDDPROVINCIANASCITA.MaxLength = 2
        Me.txtDDPROVINCIANASCITA.Name = "txtDDPROVINCIANASCITA"
        Me.txtDDPROVINCIANASCITA.Size = New System.Drawing.Size(78, 20)
        Me.txtDDPROVINCIANASCITA.TabIndex = 18
        Me.txtDDPROVINCIANASCITA.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(713, 96)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(81, 13)
        Me.Label20.TabIndex = 17
        Me.Label20.Text = "Provincia (sigla)"
        '
        'UiGroupBox7
        '
        Me.UiGroupBox7.Controls.Add(Me.optDDSessoF)
        Me.UiGroupBox7.Controls.Add(Me.optDDSessoM)
        Me.UiGroupBox7.Location = New System.Drawing.Point(714, 55)
        Me.UiGroupBox7.Name = "UiGroupBox7"
        Me.UiGroupBox7.Size = New System.Drawing.Size(80, 37)
        Me.UiGroupBox7.TabIndex = 12
        Me.UiGroupBox7.Text = "Sesso"
        Me.UiGroupBox7.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2007
        '
        'optDDSessoF
        '
        Me.optDDSessoF.Location = New System.Drawing.Point(40, 16)
        Me.optDDSessoF.Name = "optDDSessoF"
        Me.optDDSessoF.Size = New System.Drawing.Size(34, 16)
        Me.optDDSessoF.TabIndex = 1
        Me.optDDSessoF.Text = "F"
        Me.optDDSessoF.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
        '
        'optDDSessoM
        '
        Me.optDDSessoM.Checked = True
        Me.optDDSessoM.Location = New System.Drawing.Point(6, 16)
        Me.optDDSessoM.Name = "optDDSessoM"
        Me.optDDSessoM.Size = New System.Drawing.Size(34, 16)
        Me.optDDSessoM.TabIndex = 0
        Me.optDDSessoM.TabStop = True
        Me.optDDSessoM.Text = "M"
        Me.optDDSessoM.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
        '
        'txtDDCOMUNENASCITA
        '
        Me.txtDDCOMUNENASCITA.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtDDCOMUNENASCITA.Location = New System.Drawing.Point(108, 111)
        Me.txtDDCOMUNENASCITA.MaxLength = 40
        Me.txtDDCOMUNENASCITA.Name = "txtDDCOMUNENASCITA"
        Me.txtDDCOMUNENASCITA.Size = New System.Drawing.Size(600, 20)
        Me.txtDDCOMUNENASCITA.TabIndex = 16
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(105, 95)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(172, 13)
        Me.Label21.TabIndex = 15
        Me.Label21.Text = "Comune (o Stato estero) di nascita:"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(13, 96)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(81, 13)
        Me.Label22.TabIndex = 13
        Me.Label22.Text = "Data di nascita:"
        '
        'txtDDNOME
        '
        Me.txtDDNOME.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtDDNOME.Location = New System.Drawing.Point(448, 71)
        Me.txtDDNOME.MaxLength = 20
        Me.txtDDNOME.Name = "txtDDNOME"
        Me.txtDDNOME.Size = New System.Drawing.Size(260, 20)
        Me.txtDDNOME.TabIndex = 11
        '
        'txtDDCOGNOME
        '
        Me.txtDDCOGNOME.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtDDCOGNOME.Location = New System.Drawing.Point(16, 71)
        Me.txtDDCOGNOME.MaxLength = 24
        Me.txtDDCOGNOME.Name = "txtDDCOGNOME"
        Me.txtDDCOGNOME.Size = New System.Drawing.Size(426, 20)
        Me.txtDDCOGNOME.TabIndex = 9
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(445, 55)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(38, 13)
        Me.Label23.TabIndex = 10
        Me.Label23.Text = "Nome:"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(13, 55)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(55, 13)
        Me.Label24.TabIndex = 8
        Me.Label24.Text = "Cognome:"
        '
        'UiGroupBox11
        '
        Me.UiGroupBox11.Controls.Add(Me.txtINTERMEDIARIORS)
        Me.UiGroupBox11.Controls.Add(Me.txtINTERMEDIARIONCAF)
        Me.UiGroupBox11.Controls.Add(Me.Label28)
        Me.UiGroupBox11.Controls.Add(Me.Label33)
        Me.UiGroupBox11.Controls.Add(Me.txtINTERMEDIARIOCF)
        Me.UiGroupBox11.Controls.Add(Me.Label17)
        Me.UiGroupBox11.Location = New System.Drawing.Point(12, 481)
        Me.UiGroupBox11.Name = "UiGroupBox11"
        Me.UiGroupBox11.Size = New System.Drawing.Size(815, 68)
        Me.UiGroupBox11.TabIndex = 2
        Me.UiGroupBox11.Text = "DATI DEL SOGGETTO CHE ASSUME L'IMPEGNO ALLA TRASMISSIONE TELEMATICA"
        Me.UiGroupBox11.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2007
        '
        'txtINTERMEDIARIORS
        '
        Me.txtINTERMEDIARIORS.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtINTERMEDIARIORS.Location = New System.Drawing.Point(179, 19)
        Me.txtINTERMEDIARIORS.MaxLength = 60
        Me.txtINTERMEDIARIORS.Name = "txtINTERMEDIARIORS"
        Me.txtINTERMEDIARIORS.Size = New System.Drawing.Size(615, 20)
        Me.txtINTERMEDIARIORS.TabIndex = 1
        '
        'txtINTERMEDIARIONCAF
        '
        Me.txtINTERMEDIARIONCAF.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtINTERMEDIARIONCAF.Location = New System.Drawing.Point(505, 45)
        Me.txtINTERMEDIARIONCAF.MaxLength = 5
        Me.txtINTERMEDIARIONCAF.Name = "txtINTERMEDIARIONCAF"
        Me.txtINTERMEDIARIONCAF.Size = New System.Drawing.Size(155, 20)
        Me.txtINTERMEDIARIONCAF.TabIndex = 5
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(10, 19)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(166, 13)
        Me.Label28.TabIndex = 0
        Me.Label28.Text = "Denominazione/Ragione Sociale:"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(343, 48)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(148, 13)
        Me.Label33.TabIndex = 4
        Me.Label33.Text = "N. iscrizione all'albo dei C.A.F."
        '
        'txtINTERMEDIARIOCF
        '
        Me.txtINTERMEDIARIOCF.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtINTERMEDIARIOCF.Location = New System.Drawing.Point(179, 45)
        Me.txtINTERMEDIARIOCF.MaxLength = 16
        Me.txtINTERMEDIARIOCF.Name = "txtINTERMEDIARIOCF"
        Me.txtINTERMEDIARIOCF.Size = New System.Drawing.Size(155, 20)
        Me.txtINTERMEDIARIOCF.TabIndex = 3
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(9, 48)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(156, 13)
        Me.Label17.TabIndex = 2
        Me.Label17.Text = "Codice fiscale dell'intermediario:"
        '
        'lblNB
        '
        Me.lblNB.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNB.Location = New System.Drawing.Point(833, 411)
        Me.lblNB.Name = "lblNB"
        Me.lblNB.Size = New System.Drawing.Size(173, 58)
        Me.lblNB.TabIndex = 9
        Me.lblNB.Text = "NB: "
        Me.lblNB.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblNB.Visible = False
        '
        'optDATIAGGREGATI
        '
        Me.optDATIAGGREGATI.AutoSize = True
        Me.optDATIAGGREGATI.Checked = True
        Me.optDATIAGGREGATI.Location = New System.Drawing.Point(8, 32)
        Me.optDATIAGGREGATI.Name = "optDATIAGGREGATI"
        Me.optDATIAGGREGATI.Size = New System.Drawing.Size(119, 17)
        Me.optDATIAGGREGATI.TabIndex = 0
        Me.optDATIAGGREGATI.TabStop = True
        Me.optDATIAGGREGATI.Text = "Quadri dati aggregati"
        Me.optDATIAGGREGATI.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
        '
        'optDATIANALITICI
        '
        Me.optDATIANALITICI.AutoSize = True
        Me.optDATIANALITICI.Location = New System.Drawing.Point(10, 68)
        Me.optDATIANALITICI.Name = "optDATIANALITICI"
        Me.optDATIANALITICI.Size = New System.Drawing.Size(113, 17)
        Me.optDATIANALITICI.TabIndex = 2
        Me.optDATIANALITICI.Text = "Quadri dati analitici "
        Me.optDATIANALITICI.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
        '
        'Label27
        '
        Me.Label27.Location = New System.Drawing.Point(7, 88)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(127, 36)
        Me.Label27.TabIndex = 3
        Me.Label27.Text = "(FE - FR - NE - NR - DF - FN- TU - SE)"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(7, 52)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(135, 13)
        Me.Label29.TabIndex = 6
        Me.Label29.Text = "(FA - SA - BL) e (Black List)"
        '
        'UiGroupBox2
        '
        Me.UiGroupBox2.Controls.Add(Me.optSE)
        Me.UiGroupBox2.Controls.Add(Me.Label31)
        Me.UiGroupBox2.Controls.Add(Me.optBL)
        Me.UiGroupBox2.Controls.Add(Me.Label30)
        Me.UiGroupBox2.Controls.Add(Me.Label19)
        Me.UiGroupBox2.Controls.Add(Me.Label29)
        Me.UiGroupBox2.Controls.Add(Me.Label27)
        Me.UiGroupBox2.Controls.Add(Me.optDATIANALITICI)
        Me.UiGroupBox2.Controls.Add(Me.optDATIAGGREGATI)
        Me.UiGroupBox2.Location = New System.Drawing.Point(836, 12)
        Me.UiGroupBox2.Name = "UiGroupBox2"
        Me.UiGroupBox2.Size = New System.Drawing.Size(172, 196)
        Me.UiGroupBox2.TabIndex = 4
        Me.UiGroupBox2.Text = "Formato comunicazione"
        Me.UiGroupBox2.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2007
        '
        'optSE
        '
        Me.optSE.AutoSize = True
        Me.optSE.Location = New System.Drawing.Point(10, 172)
        Me.optSE.Name = "optSE"
        Me.optSE.Size = New System.Drawing.Size(139, 17)
        Me.optSE.TabIndex = 11
        Me.optSE.Text = "Quadro SE (San Marino) "
        Me.optSE.ToolTipText = "Acquisti da operatori residenti della Repubblica di San Marino"
        Me.optSE.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.Location = New System.Drawing.Point(9, 153)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(127, 13)
        Me.Label31.TabIndex = 10
        Me.Label31.Text = "Modello SE periodico"
        '
        'optBL
        '
        Me.optBL.AutoSize = True
        Me.optBL.Location = New System.Drawing.Point(10, 133)
        Me.optBL.Name = "optBL"
        Me.optBL.Size = New System.Drawing.Size(154, 17)
        Me.optBL.TabIndex = 9
        Me.optBL.Text = "Quadro BL (Solo Black List) "
        Me.optBL.ToolTipText = "Operazioni con soggetti aventi sede, residenza o domicilio in paesi con fiscalità" & _
            " privilegiata"
        Me.optBL.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.Location = New System.Drawing.Point(9, 116)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(119, 13)
        Me.Label30.TabIndex = 8
        Me.Label30.Text = "Modello BL annuale"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(9, 16)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(100, 13)
        Me.Label19.TabIndex = 7
        Me.Label19.Text = "Modello annuale"
        '
        'OfficeFormAdorner1
        '
        Me.OfficeFormAdorner1.Form = Me
        Me.OfficeFormAdorner1.VisualStyle = Janus.Windows.Ribbon.VisualStyle.Office2007
        '
        'frmGestioneModello
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1016, 559)
        Me.Controls.Add(Me.lblNB)
        Me.Controls.Add(Me.UiGroupBox2)
        Me.Controls.Add(Me.UiGroupBox11)
        Me.Controls.Add(Me.UiGroupBox6)
        Me.Controls.Add(Me.UiGroupBox8)
        Me.Controls.Add(Me.UiGroupBox1)
        Me.Controls.Add(Me.cmdSpesometro)
        Me.Controls.Add(Me.cmdCambioAzienda)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmGestioneModello"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Modello di Comunicazione Polivalente (Spesometro 2016)"
        CType(Me.UiGroupBox8, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox8.ResumeLayout(False)
        Me.UiGroupBox8.PerformLayout()
        CType(Me.UiGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox1.ResumeLayout(False)
        Me.UiGroupBox1.PerformLayout()
        CType(Me.UiGroupBox5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox5.ResumeLayout(False)
        Me.UiGroupBox5.PerformLayout()
        CType(Me.UiGroupBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox4.ResumeLayout(False)
        Me.UiGroupBox4.PerformLayout()
        CType(Me.UiGroupBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox3.ResumeLayout(False)
        CType(Me.UiGroupBox6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox6.ResumeLayout(False)
        Me.UiGroupBox6.PerformLayout()
        CType(Me.UiGroupBox7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox7.ResumeLayout(False)
        CType(Me.UiGroupBox11, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox11.ResumeLayout(False)
        Me.UiGroupBox11.PerformLayout()
        CType(Me.UiGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox2.ResumeLayout(False)
        Me.UiGroupBox2.PerformLayout()
        CType(Me.OfficeFormAdorner1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdSpesometro As Janus.Windows.EditControls.UIButton
    Friend WithEvents cmdCambioAzienda As Janus.Windows.EditControls.UIButton
    Friend WithEvents UiGroupBox8 As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents optTipoInvio_0 As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents optTipoInvio_1 As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents optTipoInvio_2 As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents txtPROTOCOLLO_SOST_ANN As Janus.Windows.GridEX.EditControls.NumericEditBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents txtPROTOCOLLO As Janus.Windows.GridEX.EditControls.NumericEditBox
    Friend WithEvents UiGroupBox1 As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents txtFAX As System.Windows.Forms.TextBox
    Friend WithEvents txtTELEFONO As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtEMAIL As System.Windows.Forms.TextBox
    Friend WithEvents txtCF As System.Windows.Forms.TextBox
    Friend WithEvents txtPARTITAIVA As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents optPersona2 As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents optPersona1 As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents UiGroupBox4 As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents txtPROVINCIANASCITA As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents UiGroupBox3 As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents optSessoF As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents optSessoM As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents txtCOMUNENASCITA As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtNOME As System.Windows.Forms.TextBox
    Friend WithEvents txtCOGNOME As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents UiGroupBox5 As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents txtRS As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents UiGroupBox6 As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents txtDDRS As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents cmdHelp3 As System.Windows.Forms.Button
    Friend WithEvents txtDDCodiceFiscale As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents txtDDPROVINCIANASCITA As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents UiGroupBox7 As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents optDDSessoF As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents optDDSessoM As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents txtDDCOMUNENASCITA As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents txtDDNOME As System.Windows.Forms.TextBox
    Friend WithEvents txtDDCOGNOME As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents UiGroupBox11 As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents txtINTERMEDIARIONCAF As System.Windows.Forms.TextBox
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents txtINTERMEDIARIOCF As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txtCODATTIVITA As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cmbDDCodiceCarica As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents lblNB As System.Windows.Forms.Label
    Friend WithEvents txtDDDATANASCITA As Janus.Windows.GridEX.EditControls.MaskedEditBox
    Friend WithEvents txtDATANASCITA As Janus.Windows.GridEX.EditControls.MaskedEditBox
    Friend WithEvents txtDDDataFine As Janus.Windows.GridEX.EditControls.MaskedEditBox
    Friend WithEvents txtDDDataInizio As Janus.Windows.GridEX.EditControls.MaskedEditBox
    Friend WithEvents txtINTERMEDIARIORS As System.Windows.Forms.TextBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents optDATIAGGREGATI As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents optDATIANALITICI As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents UiGroupBox2 As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents optBL As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents OfficeFormAdorner1 As Janus.Windows.Ribbon.OfficeFormAdorner
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents optSE As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents Label31 As System.Windows.Forms.Label
End Class
