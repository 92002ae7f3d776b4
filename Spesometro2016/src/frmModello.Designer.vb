Partial Class frmModello
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form.
    'Può essere modificata mediante Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmModello))
        Dim rptcFA_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim rptcSA_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim rptcBL_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim rptcFE_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim rptcNE_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim rptcDF_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim rptcFR_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim rptcNR_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim rptcFN_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim rptcTU_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim rptcSE_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Me.grpModello = New Janus.Windows.EditControls.UIGroupBox
        Me.tabModello = New Janus.Windows.UI.Tab.UITab
        Me.UiTabPageDati = New Janus.Windows.UI.Tab.UITabPage
        Me.UiGroupBox1 = New Janus.Windows.EditControls.UIGroupBox
        Me.optPeriodo2 = New Janus.Windows.EditControls.UIRadioButton
        Me.optPeriodo1 = New Janus.Windows.EditControls.UIRadioButton
        Me.udMese = New System.Windows.Forms.DomainUpDown
        Me.udTrimestre = New System.Windows.Forms.DomainUpDown
        Me.UiGroupBox24 = New Janus.Windows.EditControls.UIGroupBox
        Me.optTIPO_IMPEGNO_2 = New Janus.Windows.EditControls.UIRadioButton
        Me.optTIPO_IMPEGNO_1 = New Janus.Windows.EditControls.UIRadioButton
        Me.txtDATAIMPEGNO = New Janus.Windows.GridEX.EditControls.MaskedEditBox()
        Me.lblINTERMEDIARIONCAF = New System.Windows.Forms.Label
        Me.Label38 = New System.Windows.Forms.Label
        Me.lblINTERMEDIARIORS = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.lblINTERMEDIARIOCF = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label30 = New System.Windows.Forms.Label
        Me.grpFormato = New Janus.Windows.EditControls.UIGroupBox
        Me.Label40 = New System.Windows.Forms.Label
        Me.lblTIPO_DATI_D = New System.Windows.Forms.Label
        Me.Label36 = New System.Windows.Forms.Label
        Me.lblTIPO_DATI_A = New System.Windows.Forms.Label
        Me.UiGroupBox7 = New Janus.Windows.EditControls.UIGroupBox
        Me.UiGroupBox6 = New Janus.Windows.EditControls.UIGroupBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.lblSE = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.lblTU = New System.Windows.Forms.Label
        Me.UiGroupBox3 = New Janus.Windows.EditControls.UIGroupBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.lblFN = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.lblDF = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.lblNR = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.lblNE = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.lblFR = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.lblFE = New System.Windows.Forms.Label
        Me.UiGroupBox2 = New Janus.Windows.EditControls.UIGroupBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.lblBL = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.lblSA = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.lblFA = New System.Windows.Forms.Label
        Me.UiGroupBox5 = New Janus.Windows.EditControls.UIGroupBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.lblCodiceFiscale = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.lblRagioneSociale = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.lblPartitaIVA = New System.Windows.Forms.Label
        Me.lblANNO = New System.Windows.Forms.Label
        Me.grpTipoModello = New Janus.Windows.EditControls.UIGroupBox
        Me.Label41 = New System.Windows.Forms.Label
        Me.lblPROTOCOLLO = New System.Windows.Forms.Label
        Me.Label39 = New System.Windows.Forms.Label
        Me.lblPROTOCOLLO_SOST_ANN = New System.Windows.Forms.Label
        Me.Label37 = New System.Windows.Forms.Label
        Me.lblTIPOINVIO_2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblTIPOINVIO_1 = New System.Windows.Forms.Label
        Me.Label35 = New System.Windows.Forms.Label
        Me.lblTIPOINVIO_0 = New System.Windows.Forms.Label
        Me.lblID = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.UiTabPageFA = New Janus.Windows.UI.Tab.UITabPage
        Me.UiGroupBox15 = New Janus.Windows.EditControls.UIGroupBox
        Me.lblFA001 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.grpDettaglio1 = New Janus.Windows.EditControls.UIGroupBox
        Me.rptcFA = New Janus.Windows.GridEX.GridEX
        Me.UiTabPageSA = New Janus.Windows.UI.Tab.UITabPage
        Me.UiGroupBox16 = New Janus.Windows.EditControls.UIGroupBox
        Me.lblSA002 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.grpDettaglio2 = New Janus.Windows.EditControls.UIGroupBox
        Me.rptcSA = New Janus.Windows.GridEX.GridEX
        Me.UiTabPageBL = New Janus.Windows.UI.Tab.UITabPage
        Me.UiGroupBox17 = New Janus.Windows.EditControls.UIGroupBox
        Me.lblBL003_3 = New System.Windows.Forms.Label
        Me.Label28 = New System.Windows.Forms.Label
        Me.lblBL003_2 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.lblBL003_1 = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.grpDettaglio3 = New Janus.Windows.EditControls.UIGroupBox
        Me.rptcBL = New Janus.Windows.GridEX.GridEX
        Me.UiTabPageFE = New Janus.Windows.UI.Tab.UITabPage
        Me.UiGroupBox18 = New Janus.Windows.EditControls.UIGroupBox
        Me.lblFE004_2 = New System.Windows.Forms.Label
        Me.Label32 = New System.Windows.Forms.Label
        Me.lblFE004_1 = New System.Windows.Forms.Label
        Me.Label33 = New System.Windows.Forms.Label
        Me.grpDettaglio4 = New Janus.Windows.EditControls.UIGroupBox
        Me.rptcFE = New Janus.Windows.GridEX.GridEX
        Me.UiTabPageNE = New Janus.Windows.UI.Tab.UITabPage
        Me.UiGroupBox4 = New Janus.Windows.EditControls.UIGroupBox
        Me.lblNE006 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.grpDettaglio5 = New Janus.Windows.EditControls.UIGroupBox
        Me.rptcNE = New Janus.Windows.GridEX.GridEX
        Me.UiTabPageDF = New Janus.Windows.UI.Tab.UITabPage
        Me.UiGroupBox21 = New Janus.Windows.EditControls.UIGroupBox
        Me.lblDF008 = New System.Windows.Forms.Label
        Me.Label31 = New System.Windows.Forms.Label
        Me.UiGroupBox22 = New Janus.Windows.EditControls.UIGroupBox
        Me.rptcDF = New Janus.Windows.GridEX.GridEX
        Me.UiTabPageFR = New Janus.Windows.UI.Tab.UITabPage
        Me.UiGroupBox19 = New Janus.Windows.EditControls.UIGroupBox
        Me.lblFR005_2 = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        Me.Label29 = New System.Windows.Forms.Label
        Me.lblFR005_1 = New System.Windows.Forms.Label
        Me.UiGroupBox20 = New Janus.Windows.EditControls.UIGroupBox
        Me.rptcFR = New Janus.Windows.GridEX.GridEX
        Me.UiTabPageNR = New Janus.Windows.UI.Tab.UITabPage
        Me.UiGroupBox13 = New Janus.Windows.EditControls.UIGroupBox
        Me.lblNR007 = New System.Windows.Forms.Label
        Me.Label27 = New System.Windows.Forms.Label
        Me.UiGroupBox14 = New Janus.Windows.EditControls.UIGroupBox
        Me.rptcNR = New Janus.Windows.GridEX.GridEX
        Me.UiTabPageFN = New Janus.Windows.UI.Tab.UITabPage
        Me.UiGroupBox8 = New Janus.Windows.EditControls.UIGroupBox
        Me.lblFN009 = New System.Windows.Forms.Label
        Me.Label34 = New System.Windows.Forms.Label
        Me.UiGroupBox23 = New Janus.Windows.EditControls.UIGroupBox
        Me.rptcFN = New Janus.Windows.GridEX.GridEX
        Me.UiTabPageTU = New Janus.Windows.UI.Tab.UITabPage
        Me.UiGroupBox9 = New Janus.Windows.EditControls.UIGroupBox
        Me.lblTU011 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.UiGroupBox10 = New Janus.Windows.EditControls.UIGroupBox
        Me.rptcTU = New Janus.Windows.GridEX.GridEX
        Me.UiTabPageSE = New Janus.Windows.UI.Tab.UITabPage
        Me.UiGroupBox11 = New Janus.Windows.EditControls.UIGroupBox
        Me.lblSE010 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.UiGroupBox12 = New Janus.Windows.EditControls.UIGroupBox
        Me.rptcSE = New Janus.Windows.GridEX.GridEX
        Me.smallImageListStandard = New System.Windows.Forms.ImageList(Me.components)
        Me.uiCommandManagerStandard = New Janus.Windows.UI.CommandBars.UICommandManager(Me.components)
        Me.UiContextMenuRighi = New Janus.Windows.UI.CommandBars.UIContextMenu
        Me.cmdInserisci3 = New Janus.Windows.UI.CommandBars.UICommand("cmdInserisci")
        Me.cmdModifica3 = New Janus.Windows.UI.CommandBars.UICommand("cmdModifica")
        Me.cmdElimina3 = New Janus.Windows.UI.CommandBars.UICommand("cmdElimina")
        Me.cmdStampaLista1 = New Janus.Windows.UI.CommandBars.UICommand("cmdStampaLista")
        Me.BottomRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.UiCommandBarMenu = New Janus.Windows.UI.CommandBars.UICommandBar
        Me.File1 = New Janus.Windows.UI.CommandBars.UICommand("File")
        Me.Lista1 = New Janus.Windows.UI.CommandBars.UICommand("Lista")
        Me.Tabelle1 = New Janus.Windows.UI.CommandBars.UICommand("Tabelle")
        Me.MenuAbout1 = New Janus.Windows.UI.CommandBars.UICommand("MenuAbout")
        Me.UiCommandBarBottoni = New Janus.Windows.UI.CommandBars.UICommandBar
        Me.cmdCambiaModello2 = New Janus.Windows.UI.CommandBars.UICommand("cmdCambiaModello")
        Me.Separator5 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.cmdSalva2 = New Janus.Windows.UI.CommandBars.UICommand("cmdSalva")
        Me.cmdInviaFile1 = New Janus.Windows.UI.CommandBars.UICommand("cmdInviaFile")
        Me.cmdEliminaDichiarazioni1 = New Janus.Windows.UI.CommandBars.UICommand("cmdEliminaModello")
        Me.Separator1 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.cmdStampaGenerale1 = New Janus.Windows.UI.CommandBars.UICommand("cmdStampaGenerale")
        Me.Separator7 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.cmdInserisci1 = New Janus.Windows.UI.CommandBars.UICommand("cmdInserisci")
        Me.cmdModifica1 = New Janus.Windows.UI.CommandBars.UICommand("cmdModifica")
        Me.cmdElimina2 = New Janus.Windows.UI.CommandBars.UICommand("cmdElimina")
        Me.File = New Janus.Windows.UI.CommandBars.UICommand("File")
        Me.cmdCambiaModello1 = New Janus.Windows.UI.CommandBars.UICommand("cmdCambiaModello")
        Me.Separator4 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.cmdSalva1 = New Janus.Windows.UI.CommandBars.UICommand("cmdSalva")
        Me.cmdInviaFile2 = New Janus.Windows.UI.CommandBars.UICommand("cmdInviaFile")
        Me.cmdEliminaDichiarazioni2 = New Janus.Windows.UI.CommandBars.UICommand("cmdEliminaModello")
        Me.Separator2 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.cmdImportDaAbaco1 = New Janus.Windows.UI.CommandBars.UICommand("cmdImportDaAbaco")
        Me.Lista = New Janus.Windows.UI.CommandBars.UICommand("Lista")
        Me.cmdInserisci2 = New Janus.Windows.UI.CommandBars.UICommand("cmdInserisci")
        Me.cmdModifica2 = New Janus.Windows.UI.CommandBars.UICommand("cmdModifica")
        Me.cmdElimina1 = New Janus.Windows.UI.CommandBars.UICommand("cmdElimina")
        Me.Separator3 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.cmdEliminaQuadro1 = New Janus.Windows.UI.CommandBars.UICommand("cmdEliminaQuadro")
        Me.Separator6 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.cmdStampaGenerale2 = New Janus.Windows.UI.CommandBars.UICommand("cmdStampaGenerale")
        Me.UiCommand9 = New Janus.Windows.UI.CommandBars.UICommand("Importa Elenchi da File CSV")
        Me.cmdExportCSV1 = New Janus.Windows.UI.CommandBars.UICommand("cmdExportCSV")
        Me.Tabelle = New Janus.Windows.UI.CommandBars.UICommand("Tabelle")
        Me.PROVINCE1 = New Janus.Windows.UI.CommandBars.UICommand("PROVINCE")
        Me.UiCommand7 = New Janus.Windows.UI.CommandBars.UICommand("Paesi internazionali")
        Me.CODICEATTIVITA1 = New Janus.Windows.UI.CommandBars.UICommand("CODICEATTIVITA")
        Me.cmdSalva = New Janus.Windows.UI.CommandBars.UICommand("cmdSalva")
        Me.cmdAnnulla = New Janus.Windows.UI.CommandBars.UICommand("cmdAnnulla")
        Me.cmdElimina = New Janus.Windows.UI.CommandBars.UICommand("cmdElimina")
        Me.cmdInserisci = New Janus.Windows.UI.CommandBars.UICommand("cmdInserisci")
        Me.cmdModifica = New Janus.Windows.UI.CommandBars.UICommand("cmdModifica")
        Me.cmdCambiaModello = New Janus.Windows.UI.CommandBars.UICommand("cmdCambiaModello")
        Me.cmdEliminaModello = New Janus.Windows.UI.CommandBars.UICommand("cmdEliminaModello")
        Me.PROVINCE = New Janus.Windows.UI.CommandBars.UICommand("PROVINCE")
        Me.UiCommand1 = New Janus.Windows.UI.CommandBars.UICommand("Informazioni Su...")
        Me.UiCommand4 = New Janus.Windows.UI.CommandBars.UICommand("Controlla Aggiornamenti")
        Me.MenuAbout = New Janus.Windows.UI.CommandBars.UICommand("MenuAbout")
        Me.UiCommand3 = New Janus.Windows.UI.CommandBars.UICommand("Informazioni Su...")
        Me.UiCommand5 = New Janus.Windows.UI.CommandBars.UICommand("Controlla Aggiornamenti")
        Me.cmdInviaFile = New Janus.Windows.UI.CommandBars.UICommand("cmdInviaFile")
        Me.UiCommand6 = New Janus.Windows.UI.CommandBars.UICommand("Paesi internazionali")
        Me.UiCommand8 = New Janus.Windows.UI.CommandBars.UICommand("Importa Elenchi da File CSV")
        Me.cmdStampaLista = New Janus.Windows.UI.CommandBars.UICommand("cmdStampaLista")
        Me.cmdStampaGenerale = New Janus.Windows.UI.CommandBars.UICommand("cmdStampaGenerale")
        Me.cmdStampaModello1 = New Janus.Windows.UI.CommandBars.UICommand("cmdStampaModello")
        Me.cmdStampaLista3 = New Janus.Windows.UI.CommandBars.UICommand("cmdStampaLista")
        Me.UiCommand10 = New Janus.Windows.UI.CommandBars.UICommand("cmdStampaImpegno")
        Me.cmdStampaImpegno = New Janus.Windows.UI.CommandBars.UICommand("cmdStampaImpegno")
        Me.cmdStampaModello = New Janus.Windows.UI.CommandBars.UICommand("cmdStampaModello")
        Me.CODICEATTIVITA = New Janus.Windows.UI.CommandBars.UICommand("CODICEATTIVITA")
        Me.cmdImportDaAbaco = New Janus.Windows.UI.CommandBars.UICommand("cmdImportDaAbaco")
        Me.cmdExportCSV = New Janus.Windows.UI.CommandBars.UICommand("cmdExportCSV")
        Me.cmdEliminaQuadro = New Janus.Windows.UI.CommandBars.UICommand("cmdEliminaQuadro")
        Me.LeftRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.RightRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.TopRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.printDocument = New Janus.Windows.GridEX.GridEXPrintDocument
        Me.ttGriglie = New System.Windows.Forms.ToolTip(Me.components)
        Me.stbModello = New Janus.Windows.Ribbon.RibbonStatusBar
        Me.stbPanelLeft = New Janus.Windows.Ribbon.LabelCommand
        Me.stbPanelLeftAna = New Janus.Windows.Ribbon.LabelCommand
        Me.stbPanelLeftTempo = New Janus.Windows.Ribbon.ContainerControlCommand
        Me.pgbTempo = New System.Windows.Forms.ProgressBar
        Me.stbPanelRight = New Janus.Windows.Ribbon.LabelCommand
        Me.File2 = New Janus.Windows.UI.CommandBars.UICommand("File")
        Me.GridEXExporterQuadro = New Janus.Windows.GridEX.Export.GridEXExporter(Me.components)
        Me.OfficeFormAdorner1 = New Janus.Windows.Ribbon.OfficeFormAdorner(Me.components)
        CType(Me.grpModello, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpModello.SuspendLayout()
        CType(Me.tabModello, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabModello.SuspendLayout()
        Me.UiTabPageDati.SuspendLayout()
        CType(Me.UiGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox1.SuspendLayout()
        CType(Me.UiGroupBox24, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox24.SuspendLayout()
        CType(Me.grpFormato, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpFormato.SuspendLayout()
        CType(Me.UiGroupBox7, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox7.SuspendLayout()
        CType(Me.UiGroupBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox6.SuspendLayout()
        CType(Me.UiGroupBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox3.SuspendLayout()
        CType(Me.UiGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox2.SuspendLayout()
        CType(Me.UiGroupBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox5.SuspendLayout()
        CType(Me.grpTipoModello, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpTipoModello.SuspendLayout()
        Me.UiTabPageFA.SuspendLayout()
        CType(Me.UiGroupBox15, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox15.SuspendLayout()
        CType(Me.grpDettaglio1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpDettaglio1.SuspendLayout()
        CType(Me.rptcFA, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiTabPageSA.SuspendLayout()
        CType(Me.UiGroupBox16, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox16.SuspendLayout()
        CType(Me.grpDettaglio2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpDettaglio2.SuspendLayout()
        CType(Me.rptcSA, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiTabPageBL.SuspendLayout()
        CType(Me.UiGroupBox17, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox17.SuspendLayout()
        CType(Me.grpDettaglio3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpDettaglio3.SuspendLayout()
        CType(Me.rptcBL, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiTabPageFE.SuspendLayout()
        CType(Me.UiGroupBox18, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox18.SuspendLayout()
        CType(Me.grpDettaglio4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpDettaglio4.SuspendLayout()
        CType(Me.rptcFE, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiTabPageNE.SuspendLayout()
        CType(Me.UiGroupBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox4.SuspendLayout()
        CType(Me.grpDettaglio5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpDettaglio5.SuspendLayout()
        CType(Me.rptcNE, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiTabPageDF.SuspendLayout()
        CType(Me.UiGroupBox21, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox21.SuspendLayout()
        CType(Me.UiGroupBox22, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox22.SuspendLayout()
        CType(Me.rptcDF, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiTabPageFR.SuspendLayout()
        CType(Me.UiGroupBox19, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox19.SuspendLayout()
        CType(Me.UiGroupBox20, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox20.SuspendLayout()
        CType(Me.rptcFR, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiTabPageNR.SuspendLayout()
        CType(Me.UiGroupBox13, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox13.SuspendLayout()
        CType(Me.UiGroupBox14, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox14.SuspendLayout()
        CType(Me.rptcNR, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiTabPageFN.SuspendLayout()
        CType(Me.UiGroupBox8, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox8.SuspendLayout()
        CType(Me.UiGroupBox23, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox23.SuspendLayout()
        CType(Me.rptcFN, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiTabPageTU.SuspendLayout()
        CType(Me.UiGroupBox9, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox9.SuspendLayout()
        CType(Me.UiGroupBox10, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox10.SuspendLayout()
        CType(Me.rptcTU, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiTabPageSE.SuspendLayout()
        CType(Me.UiGroupBox11, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox11.SuspendLayout()
        CType(Me.UiGroupBox12, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox12.SuspendLayout()
        CType(Me.rptcSE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiCommandManagerStandard, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiContextMenuRighi, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiCommandBarMenu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiCommandBarBottoni, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TopRebar1.SuspendLayout()
        CType(Me.OfficeFormAdorner1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grpModello
        '
        Me.grpModello.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.grpModello.Controls.Add(Me.tabModello)
        Me.grpModello.Location = New System.Drawing.Point(0, 60)
        Me.grpModello.Name = "grpModello"
        Me.grpModello.Size = New System.Drawing.Size(969, 614)
        Me.grpModello.TabIndex = 0
        Me.grpModello.Text = "Modello"
        Me.grpModello.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'tabModello
        '
        Me.tabModello.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabModello.FirstTabOffset = 3
        Me.tabModello.Location = New System.Drawing.Point(3, 16)
        Me.tabModello.MultiLine = True
        Me.tabModello.Name = "tabModello"
        Me.tabModello.Size = New System.Drawing.Size(963, 595)
        Me.tabModello.SizeMode = System.Windows.Forms.TabSizeMode.FillToRight
        Me.tabModello.TabIndex = 0
        Me.tabModello.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.UiTabPageDati, Me.UiTabPageFA, Me.UiTabPageSA, Me.UiTabPageBL, Me.UiTabPageFE, Me.UiTabPageNE, Me.UiTabPageDF, Me.UiTabPageFR, Me.UiTabPageNR, Me.UiTabPageFN, Me.UiTabPageTU, Me.UiTabPageSE})
        Me.tabModello.VisualStyle = Janus.Windows.UI.Tab.TabVisualStyle.Office2007
        '
        'UiTabPageDati
        '
        Me.UiTabPageDati.Controls.Add(Me.UiGroupBox1)
        Me.UiTabPageDati.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UiTabPageDati.Key = "UiTabPageDati"
        Me.UiTabPageDati.Location = New System.Drawing.Point(1, 75)
        Me.UiTabPageDati.Name = "UiTabPageDati"
        Me.UiTabPageDati.Size = New System.Drawing.Size(961, 519)
        Me.UiTabPageDati.TabStop = True
        Me.UiTabPageDati.Text = "Dati generali e anagrafici modello"
        '
        'UiGroupBox1
        '
        Me.UiGroupBox1.Controls.Add(Me.optPeriodo2)
        Me.UiGroupBox1.Controls.Add(Me.optPeriodo1)
        Me.UiGroupBox1.Controls.Add(Me.udMese)
        Me.UiGroupBox1.Controls.Add(Me.udTrimestre)
        Me.UiGroupBox1.Controls.Add(Me.UiGroupBox24)
        Me.UiGroupBox1.Controls.Add(Me.grpFormato)
        Me.UiGroupBox1.Controls.Add(Me.UiGroupBox7)
        Me.UiGroupBox1.Controls.Add(Me.UiGroupBox5)
        Me.UiGroupBox1.Controls.Add(Me.lblANNO)
        Me.UiGroupBox1.Controls.Add(Me.grpTipoModello)
        Me.UiGroupBox1.Controls.Add(Me.lblID)
        Me.UiGroupBox1.Controls.Add(Me.Label2)
        Me.UiGroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UiGroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.UiGroupBox1.Name = "UiGroupBox1"
        Me.UiGroupBox1.Size = New System.Drawing.Size(961, 519)
        Me.UiGroupBox1.TabIndex = 0
        Me.UiGroupBox1.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'optPeriodo2
        '
        Me.optPeriodo2.BackColor = System.Drawing.Color.Transparent
        Me.optPeriodo2.Enabled = False
        Me.optPeriodo2.Location = New System.Drawing.Point(824, 17)
        Me.optPeriodo2.Name = "optPeriodo2"
        Me.optPeriodo2.Size = New System.Drawing.Size(72, 16)
        Me.optPeriodo2.TabIndex = 33
        Me.optPeriodo2.Text = "Trimestrale"
        Me.optPeriodo2.VisualStyle = Janus.Windows.UI.VisualStyle.Office2003
        '
        'optPeriodo1
        '
        Me.optPeriodo1.BackColor = System.Drawing.Color.Transparent
        Me.optPeriodo1.Checked = True
        Me.optPeriodo1.Enabled = False
        Me.optPeriodo1.Location = New System.Drawing.Point(718, 17)
        Me.optPeriodo1.Name = "optPeriodo1"
        Me.optPeriodo1.Size = New System.Drawing.Size(51, 16)
        Me.optPeriodo1.TabIndex = 31
        Me.optPeriodo1.TabStop = True
        Me.optPeriodo1.Text = "Mese"
        Me.optPeriodo1.VisualStyle = Janus.Windows.UI.VisualStyle.Office2003
        '
        'udMese
        '
        Me.udMese.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.udMese.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.udMese.Enabled = False
        Me.udMese.Items.Add("01")
        Me.udMese.Items.Add("02")
        Me.udMese.Items.Add("03")
        Me.udMese.Items.Add("04")
        Me.udMese.Items.Add("05")
        Me.udMese.Items.Add("06")
        Me.udMese.Items.Add("07")
        Me.udMese.Items.Add("08")
        Me.udMese.Items.Add("09")
        Me.udMese.Items.Add("10")
        Me.udMese.Items.Add("11")
        Me.udMese.Items.Add("12")
        Me.udMese.Location = New System.Drawing.Point(775, 17)
        Me.udMese.Name = "udMese"
        Me.udMese.ReadOnly = True
        Me.udMese.Size = New System.Drawing.Size(43, 16)
        Me.udMese.TabIndex = 32
        Me.udMese.Text = "01"
        Me.udMese.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'udTrimestre
        '
        Me.udTrimestre.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.udTrimestre.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.udTrimestre.Enabled = False
        Me.udTrimestre.Items.Add("1")
        Me.udTrimestre.Items.Add("2")
        Me.udTrimestre.Items.Add("3")
        Me.udTrimestre.Items.Add("4")
        Me.udTrimestre.Location = New System.Drawing.Point(908, 17)
        Me.udTrimestre.Name = "udTrimestre"
        Me.udTrimestre.ReadOnly = True
        Me.udTrimestre.Size = New System.Drawing.Size(43, 16)
        Me.udTrimestre.TabIndex = 34
        Me.udTrimestre.Text = "1"
        Me.udTrimestre.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'UiGroupBox24
        '
        Me.UiGroupBox24.Controls.Add(Me.optTIPO_IMPEGNO_2)
        Me.UiGroupBox24.Controls.Add(Me.optTIPO_IMPEGNO_1)
        Me.UiGroupBox24.Controls.Add(Me.txtDATAIMPEGNO)
        Me.UiGroupBox24.Controls.Add(Me.lblINTERMEDIARIONCAF)
        Me.UiGroupBox24.Controls.Add(Me.Label38)
        Me.UiGroupBox24.Controls.Add(Me.lblINTERMEDIARIORS)
        Me.UiGroupBox24.Controls.Add(Me.Label4)
        Me.UiGroupBox24.Controls.Add(Me.lblINTERMEDIARIOCF)
        Me.UiGroupBox24.Controls.Add(Me.Label19)
        Me.UiGroupBox24.Controls.Add(Me.Label30)
        Me.UiGroupBox24.Location = New System.Drawing.Point(3, 437)
        Me.UiGroupBox24.Name = "UiGroupBox24"
        Me.UiGroupBox24.Size = New System.Drawing.Size(953, 81)
        Me.UiGroupBox24.TabIndex = 26
        Me.UiGroupBox24.Text = "DATI DEL SOGGETTO CHE ASSUME L'IMPEGNO ALLA TRASMISSIONE TELEMATICA"
        Me.UiGroupBox24.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'optTIPO_IMPEGNO_2
        '
        Me.optTIPO_IMPEGNO_2.Location = New System.Drawing.Point(701, 0)
        Me.optTIPO_IMPEGNO_2.Name = "optTIPO_IMPEGNO_2"
        Me.optTIPO_IMPEGNO_2.Size = New System.Drawing.Size(217, 18)
        Me.optTIPO_IMPEGNO_2.TabIndex = 28
        Me.optTIPO_IMPEGNO_2.Text = "(2) Com. predisposta da chi effettua l'invio"
        Me.optTIPO_IMPEGNO_2.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
        '
        'optTIPO_IMPEGNO_1
        '
        Me.optTIPO_IMPEGNO_1.Checked = True
        Me.optTIPO_IMPEGNO_1.Location = New System.Drawing.Point(449, 0)
        Me.optTIPO_IMPEGNO_1.Name = "optTIPO_IMPEGNO_1"
        Me.optTIPO_IMPEGNO_1.Size = New System.Drawing.Size(246, 18)
        Me.optTIPO_IMPEGNO_1.TabIndex = 27
        Me.optTIPO_IMPEGNO_1.TabStop = True
        Me.optTIPO_IMPEGNO_1.Text = "(1) Comunicazione predisposta dal contribuente"
        Me.optTIPO_IMPEGNO_1.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
        '
        'txtDATAIMPEGNO
        '
        Me.txtDATAIMPEGNO.Location = New System.Drawing.Point(784, 52)
        Me.txtDATAIMPEGNO.Mask = "00/00/0000"
        Me.txtDATAIMPEGNO.MaxLength = 10
        Me.txtDATAIMPEGNO.Name = "txtDATAIMPEGNO"
        Me.txtDATAIMPEGNO.Numeric = True
        Me.txtDATAIMPEGNO.Size = New System.Drawing.Size(81, 20)
        Me.txtDATAIMPEGNO.TabIndex = 26
        Me.txtDATAIMPEGNO.TextAlignment = Janus.Windows.GridEX.TextAlignment.Center
        Me.txtDATAIMPEGNO.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        '
        'lblINTERMEDIARIONCAF
        '
        Me.lblINTERMEDIARIONCAF.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblINTERMEDIARIONCAF.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblINTERMEDIARIONCAF.Location = New System.Drawing.Point(484, 52)
        Me.lblINTERMEDIARIONCAF.Name = "lblINTERMEDIARIONCAF"
        Me.lblINTERMEDIARIONCAF.Size = New System.Drawing.Size(155, 20)
        Me.lblINTERMEDIARIONCAF.TabIndex = 10
        Me.lblINTERMEDIARIONCAF.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(6, 27)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(261, 13)
        Me.Label38.TabIndex = 7
        Me.Label38.Text = "Cognome e Nome o Denominazione/Ragione sociale:"
        '
        'lblINTERMEDIARIORS
        '
        Me.lblINTERMEDIARIORS.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblINTERMEDIARIORS.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblINTERMEDIARIORS.Location = New System.Drawing.Point(273, 23)
        Me.lblINTERMEDIARIORS.Name = "lblINTERMEDIARIORS"
        Me.lblINTERMEDIARIORS.Size = New System.Drawing.Size(674, 20)
        Me.lblINTERMEDIARIORS.TabIndex = 6
        Me.lblINTERMEDIARIORS.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.White
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(687, 56)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(91, 13)
        Me.Label4.TabIndex = 24
        Me.Label4.Text = "Data dell'impegno"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblINTERMEDIARIOCF
        '
        Me.lblINTERMEDIARIOCF.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblINTERMEDIARIOCF.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblINTERMEDIARIOCF.Location = New System.Drawing.Point(166, 52)
        Me.lblINTERMEDIARIOCF.Name = "lblINTERMEDIARIOCF"
        Me.lblINTERMEDIARIOCF.Size = New System.Drawing.Size(155, 20)
        Me.lblINTERMEDIARIOCF.TabIndex = 9
        Me.lblINTERMEDIARIOCF.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(330, 56)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(148, 13)
        Me.Label19.TabIndex = 2
        Me.Label19.Text = "N. iscrizione all'albo dei C.A.F."
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(6, 56)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(156, 13)
        Me.Label30.TabIndex = 0
        Me.Label30.Text = "Codice fiscale dell'intermediario:"
        '
        'grpFormato
        '
        Me.grpFormato.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpFormato.Controls.Add(Me.Label40)
        Me.grpFormato.Controls.Add(Me.lblTIPO_DATI_D)
        Me.grpFormato.Controls.Add(Me.Label36)
        Me.grpFormato.Controls.Add(Me.lblTIPO_DATI_A)
        Me.grpFormato.Location = New System.Drawing.Point(6, 87)
        Me.grpFormato.Name = "grpFormato"
        Me.grpFormato.Size = New System.Drawing.Size(952, 46)
        Me.grpFormato.TabIndex = 23
        Me.grpFormato.Text = "FORMATO COMUNICAZIONE"
        Me.grpFormato.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(669, 21)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(65, 13)
        Me.Label40.TabIndex = 11
        Me.Label40.Text = "Dati Analitici"
        '
        'lblTIPO_DATI_D
        '
        Me.lblTIPO_DATI_D.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblTIPO_DATI_D.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTIPO_DATI_D.Location = New System.Drawing.Point(740, 17)
        Me.lblTIPO_DATI_D.Name = "lblTIPO_DATI_D"
        Me.lblTIPO_DATI_D.Size = New System.Drawing.Size(20, 20)
        Me.lblTIPO_DATI_D.TabIndex = 10
        Me.lblTIPO_DATI_D.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(196, 21)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(74, 13)
        Me.Label36.TabIndex = 9
        Me.Label36.Text = "Dati Aggregati"
        '
        'lblTIPO_DATI_A
        '
        Me.lblTIPO_DATI_A.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblTIPO_DATI_A.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTIPO_DATI_A.Location = New System.Drawing.Point(280, 17)
        Me.lblTIPO_DATI_A.Name = "lblTIPO_DATI_A"
        Me.lblTIPO_DATI_A.Size = New System.Drawing.Size(20, 20)
        Me.lblTIPO_DATI_A.TabIndex = 8
        Me.lblTIPO_DATI_A.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'UiGroupBox7
        '
        Me.UiGroupBox7.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UiGroupBox7.Controls.Add(Me.UiGroupBox6)
        Me.UiGroupBox7.Controls.Add(Me.UiGroupBox3)
        Me.UiGroupBox7.Controls.Add(Me.UiGroupBox2)
        Me.UiGroupBox7.Location = New System.Drawing.Point(4, 139)
        Me.UiGroupBox7.Name = "UiGroupBox7"
        Me.UiGroupBox7.Size = New System.Drawing.Size(952, 199)
        Me.UiGroupBox7.TabIndex = 7
        Me.UiGroupBox7.Text = "QUADRI COMPILATI"
        Me.UiGroupBox7.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'UiGroupBox6
        '
        Me.UiGroupBox6.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UiGroupBox6.Controls.Add(Me.Label14)
        Me.UiGroupBox6.Controls.Add(Me.lblSE)
        Me.UiGroupBox6.Controls.Add(Me.Label23)
        Me.UiGroupBox6.Controls.Add(Me.lblTU)
        Me.UiGroupBox6.Location = New System.Drawing.Point(6, 152)
        Me.UiGroupBox6.Name = "UiGroupBox6"
        Me.UiGroupBox6.Size = New System.Drawing.Size(940, 40)
        Me.UiGroupBox6.TabIndex = 26
        Me.UiGroupBox6.Text = "Altri quadri"
        Me.UiGroupBox6.TextAlignment = Janus.Windows.EditControls.TextAlignment.Center
        Me.UiGroupBox6.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(428, 20)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(350, 13)
        Me.Label14.TabIndex = 8
        Me.Label14.Text = "SE - Acquisti servizi da non residenti - Acquisti da operatori di San Marino"
        '
        'lblSE
        '
        Me.lblSE.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblSE.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSE.Location = New System.Drawing.Point(402, 16)
        Me.lblSE.Name = "lblSE"
        Me.lblSE.Size = New System.Drawing.Size(20, 20)
        Me.lblSE.TabIndex = 9
        Me.lblSE.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(36, 20)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(314, 13)
        Me.Label23.TabIndex = 4
        Me.Label23.Text = "TU - Operazioni legate al turismo - Art 3 comma 2 bis DL 16/2012"
        '
        'lblTU
        '
        Me.lblTU.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblTU.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTU.Location = New System.Drawing.Point(10, 16)
        Me.lblTU.Name = "lblTU"
        Me.lblTU.Size = New System.Drawing.Size(20, 20)
        Me.lblTU.TabIndex = 5
        Me.lblTU.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'UiGroupBox3
        '
        Me.UiGroupBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UiGroupBox3.Controls.Add(Me.Label7)
        Me.UiGroupBox3.Controls.Add(Me.lblFN)
        Me.UiGroupBox3.Controls.Add(Me.Label16)
        Me.UiGroupBox3.Controls.Add(Me.lblDF)
        Me.UiGroupBox3.Controls.Add(Me.Label12)
        Me.UiGroupBox3.Controls.Add(Me.lblNR)
        Me.UiGroupBox3.Controls.Add(Me.Label8)
        Me.UiGroupBox3.Controls.Add(Me.lblNE)
        Me.UiGroupBox3.Controls.Add(Me.Label13)
        Me.UiGroupBox3.Controls.Add(Me.lblFR)
        Me.UiGroupBox3.Controls.Add(Me.Label15)
        Me.UiGroupBox3.Controls.Add(Me.lblFE)
        Me.UiGroupBox3.Location = New System.Drawing.Point(6, 83)
        Me.UiGroupBox3.Name = "UiGroupBox3"
        Me.UiGroupBox3.Size = New System.Drawing.Size(940, 63)
        Me.UiGroupBox3.TabIndex = 25
        Me.UiGroupBox3.Text = "Quadri per prospetti esposti in forma analitica"
        Me.UiGroupBox3.TextAlignment = Janus.Windows.EditControls.TextAlignment.Center
        Me.UiGroupBox3.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(615, 40)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(204, 13)
        Me.Label7.TabIndex = 14
        Me.Label7.Text = "FN - Operazioni con soggetti non residenti"
        '
        'lblFN
        '
        Me.lblFN.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblFN.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFN.Location = New System.Drawing.Point(589, 39)
        Me.lblFN.Name = "lblFN"
        Me.lblFN.Size = New System.Drawing.Size(20, 20)
        Me.lblFN.TabIndex = 15
        Me.lblFN.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(615, 20)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(144, 13)
        Me.Label16.TabIndex = 12
        Me.Label16.Text = "DF - Operazioni senza fattura"
        '
        'lblDF
        '
        Me.lblDF.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblDF.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDF.Location = New System.Drawing.Point(589, 16)
        Me.lblDF.Name = "lblDF"
        Me.lblDF.Size = New System.Drawing.Size(20, 20)
        Me.lblDF.TabIndex = 13
        Me.lblDF.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(344, 40)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(147, 13)
        Me.Label12.TabIndex = 10
        Me.Label12.Text = "NR - Note variazione ricevute"
        '
        'lblNR
        '
        Me.lblNR.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblNR.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblNR.Location = New System.Drawing.Point(318, 36)
        Me.lblNR.Name = "lblNR"
        Me.lblNR.Size = New System.Drawing.Size(20, 20)
        Me.lblNR.TabIndex = 11
        Me.lblNR.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(344, 20)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(144, 13)
        Me.Label8.TabIndex = 8
        Me.Label8.Text = "NE - Note variazione emesse"
        '
        'lblNE
        '
        Me.lblNE.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblNE.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblNE.Location = New System.Drawing.Point(318, 16)
        Me.lblNE.Name = "lblNE"
        Me.lblNE.Size = New System.Drawing.Size(20, 20)
        Me.lblNE.TabIndex = 9
        Me.lblNE.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(36, 40)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(213, 13)
        Me.Label13.TabIndex = 6
        Me.Label13.Text = "FR - Fatture ricevute Documenti riepilogativi"
        '
        'lblFR
        '
        Me.lblFR.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblFR.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFR.Location = New System.Drawing.Point(10, 36)
        Me.lblFR.Name = "lblFR"
        Me.lblFR.Size = New System.Drawing.Size(20, 20)
        Me.lblFR.TabIndex = 7
        Me.lblFR.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(36, 20)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(210, 13)
        Me.Label15.TabIndex = 4
        Me.Label15.Text = "FE - Fatture emesse Documenti riepilogativi"
        '
        'lblFE
        '
        Me.lblFE.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblFE.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFE.Location = New System.Drawing.Point(10, 16)
        Me.lblFE.Name = "lblFE"
        Me.lblFE.Size = New System.Drawing.Size(20, 20)
        Me.lblFE.TabIndex = 5
        Me.lblFE.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'UiGroupBox2
        '
        Me.UiGroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UiGroupBox2.Controls.Add(Me.Label6)
        Me.UiGroupBox2.Controls.Add(Me.lblBL)
        Me.UiGroupBox2.Controls.Add(Me.Label3)
        Me.UiGroupBox2.Controls.Add(Me.lblSA)
        Me.UiGroupBox2.Controls.Add(Me.Label17)
        Me.UiGroupBox2.Controls.Add(Me.lblFA)
        Me.UiGroupBox2.Location = New System.Drawing.Point(6, 19)
        Me.UiGroupBox2.Name = "UiGroupBox2"
        Me.UiGroupBox2.Size = New System.Drawing.Size(940, 58)
        Me.UiGroupBox2.TabIndex = 24
        Me.UiGroupBox2.Text = "Quadri per prospetti esposti in forma aggregata"
        Me.UiGroupBox2.TextAlignment = Janus.Windows.EditControls.TextAlignment.Center
        Me.UiGroupBox2.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(428, 20)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(499, 13)
        Me.Label6.TabIndex = 8
        Me.Label6.Text = "BL - Operazioni con paesi Black-list - Operaz. con soggetti non residenti - Acqui" & _
            "sti servizi da non residenti"
        '
        'lblBL
        '
        Me.lblBL.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblBL.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblBL.Location = New System.Drawing.Point(402, 16)
        Me.lblBL.Name = "lblBL"
        Me.lblBL.Size = New System.Drawing.Size(20, 20)
        Me.lblBL.TabIndex = 9
        Me.lblBL.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(36, 40)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(275, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "SA - Operazioni senza fattura esposte in forma aggregata"
        '
        'lblSA
        '
        Me.lblSA.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblSA.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSA.Location = New System.Drawing.Point(10, 36)
        Me.lblSA.Name = "lblSA"
        Me.lblSA.Size = New System.Drawing.Size(20, 20)
        Me.lblSA.TabIndex = 7
        Me.lblSA.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(36, 20)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(323, 13)
        Me.Label17.TabIndex = 4
        Me.Label17.Text = "FA - Operazioni documentate da fattura esposte in forma aggregata"
        '
        'lblFA
        '
        Me.lblFA.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblFA.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFA.Location = New System.Drawing.Point(10, 16)
        Me.lblFA.Name = "lblFA"
        Me.lblFA.Size = New System.Drawing.Size(20, 20)
        Me.lblFA.TabIndex = 5
        Me.lblFA.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'UiGroupBox5
        '
        Me.UiGroupBox5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UiGroupBox5.Controls.Add(Me.Label5)
        Me.UiGroupBox5.Controls.Add(Me.lblCodiceFiscale)
        Me.UiGroupBox5.Controls.Add(Me.Label10)
        Me.UiGroupBox5.Controls.Add(Me.lblRagioneSociale)
        Me.UiGroupBox5.Controls.Add(Me.Label9)
        Me.UiGroupBox5.Controls.Add(Me.lblPartitaIVA)
        Me.UiGroupBox5.Location = New System.Drawing.Point(4, 344)
        Me.UiGroupBox5.Name = "UiGroupBox5"
        Me.UiGroupBox5.Size = New System.Drawing.Size(952, 87)
        Me.UiGroupBox5.TabIndex = 5
        Me.UiGroupBox5.Text = "SOGGETTO OBBLIGATO"
        Me.UiGroupBox5.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 20)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(76, 13)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "Codice fiscale:"
        '
        'lblCodiceFiscale
        '
        Me.lblCodiceFiscale.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblCodiceFiscale.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCodiceFiscale.Location = New System.Drawing.Point(86, 16)
        Me.lblCodiceFiscale.Name = "lblCodiceFiscale"
        Me.lblCodiceFiscale.Size = New System.Drawing.Size(387, 20)
        Me.lblCodiceFiscale.TabIndex = 8
        Me.lblCodiceFiscale.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(6, 40)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(261, 13)
        Me.Label10.TabIndex = 7
        Me.Label10.Text = "Cognome e Nome o Denominazione/Ragione sociale:"
        '
        'lblRagioneSociale
        '
        Me.lblRagioneSociale.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblRagioneSociale.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRagioneSociale.Location = New System.Drawing.Point(9, 53)
        Me.lblRagioneSociale.Name = "lblRagioneSociale"
        Me.lblRagioneSociale.Size = New System.Drawing.Size(937, 20)
        Me.lblRagioneSociale.TabIndex = 6
        Me.lblRagioneSociale.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(479, 20)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(57, 13)
        Me.Label9.TabIndex = 5
        Me.Label9.Text = "Partita iva:"
        '
        'lblPartitaIVA
        '
        Me.lblPartitaIVA.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblPartitaIVA.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblPartitaIVA.Location = New System.Drawing.Point(559, 16)
        Me.lblPartitaIVA.Name = "lblPartitaIVA"
        Me.lblPartitaIVA.Size = New System.Drawing.Size(387, 20)
        Me.lblPartitaIVA.TabIndex = 4
        Me.lblPartitaIVA.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblANNO
        '
        Me.lblANNO.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblANNO.Location = New System.Drawing.Point(118, 18)
        Me.lblANNO.Name = "lblANNO"
        Me.lblANNO.Size = New System.Drawing.Size(43, 16)
        Me.lblANNO.TabIndex = 3
        Me.lblANNO.Text = "2015"
        Me.lblANNO.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grpTipoModello
        '
        Me.grpTipoModello.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpTipoModello.Controls.Add(Me.Label41)
        Me.grpTipoModello.Controls.Add(Me.lblPROTOCOLLO)
        Me.grpTipoModello.Controls.Add(Me.Label39)
        Me.grpTipoModello.Controls.Add(Me.lblPROTOCOLLO_SOST_ANN)
        Me.grpTipoModello.Controls.Add(Me.Label37)
        Me.grpTipoModello.Controls.Add(Me.lblTIPOINVIO_2)
        Me.grpTipoModello.Controls.Add(Me.Label1)
        Me.grpTipoModello.Controls.Add(Me.lblTIPOINVIO_1)
        Me.grpTipoModello.Controls.Add(Me.Label35)
        Me.grpTipoModello.Controls.Add(Me.lblTIPOINVIO_0)
        Me.grpTipoModello.Location = New System.Drawing.Point(6, 38)
        Me.grpTipoModello.Name = "grpTipoModello"
        Me.grpTipoModello.Size = New System.Drawing.Size(953, 43)
        Me.grpTipoModello.TabIndex = 2
        Me.grpTipoModello.Text = "TIPO COMUNICAZIONE"
        Me.grpTipoModello.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(590, 10)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(127, 26)
        Me.Label41.TabIndex = 15
        Me.Label41.Text = "Protocollo del documento" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "da sostituire/annullare"
        '
        'lblPROTOCOLLO
        '
        Me.lblPROTOCOLLO.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblPROTOCOLLO.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblPROTOCOLLO.Location = New System.Drawing.Point(723, 16)
        Me.lblPROTOCOLLO.Name = "lblPROTOCOLLO"
        Me.lblPROTOCOLLO.Size = New System.Drawing.Size(100, 20)
        Me.lblPROTOCOLLO.TabIndex = 14
        Me.lblPROTOCOLLO.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(349, 10)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(128, 26)
        Me.Label39.TabIndex = 13
        Me.Label39.Text = "Protocollo comunicazione" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "da sostituire/annullare"
        '
        'lblPROTOCOLLO_SOST_ANN
        '
        Me.lblPROTOCOLLO_SOST_ANN.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblPROTOCOLLO_SOST_ANN.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblPROTOCOLLO_SOST_ANN.Location = New System.Drawing.Point(483, 16)
        Me.lblPROTOCOLLO_SOST_ANN.Name = "lblPROTOCOLLO_SOST_ANN"
        Me.lblPROTOCOLLO_SOST_ANN.Size = New System.Drawing.Size(101, 20)
        Me.lblPROTOCOLLO_SOST_ANN.TabIndex = 12
        Me.lblPROTOCOLLO_SOST_ANN.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(203, 19)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(71, 13)
        Me.Label37.TabIndex = 11
        Me.Label37.Text = "Annullamento"
        '
        'lblTIPOINVIO_2
        '
        Me.lblTIPOINVIO_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblTIPOINVIO_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTIPOINVIO_2.Location = New System.Drawing.Point(280, 15)
        Me.lblTIPOINVIO_2.Name = "lblTIPOINVIO_2"
        Me.lblTIPOINVIO_2.Size = New System.Drawing.Size(20, 20)
        Me.lblTIPOINVIO_2.TabIndex = 10
        Me.lblTIPOINVIO_2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(112, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 13)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "Sostitutiva"
        '
        'lblTIPOINVIO_1
        '
        Me.lblTIPOINVIO_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblTIPOINVIO_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTIPOINVIO_1.Location = New System.Drawing.Point(174, 16)
        Me.lblTIPOINVIO_1.Name = "lblTIPOINVIO_1"
        Me.lblTIPOINVIO_1.Size = New System.Drawing.Size(20, 20)
        Me.lblTIPOINVIO_1.TabIndex = 8
        Me.lblTIPOINVIO_1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(11, 19)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(49, 13)
        Me.Label35.TabIndex = 7
        Me.Label35.Text = "Ordinaria"
        '
        'lblTIPOINVIO_0
        '
        Me.lblTIPOINVIO_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblTIPOINVIO_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTIPOINVIO_0.Location = New System.Drawing.Point(64, 15)
        Me.lblTIPOINVIO_0.Name = "lblTIPOINVIO_0"
        Me.lblTIPOINVIO_0.Size = New System.Drawing.Size(20, 20)
        Me.lblTIPOINVIO_0.TabIndex = 6
        Me.lblTIPOINVIO_0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblID
        '
        Me.lblID.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblID.Location = New System.Drawing.Point(167, 17)
        Me.lblID.Name = "lblID"
        Me.lblID.Size = New System.Drawing.Size(67, 18)
        Me.lblID.TabIndex = 5
        Me.lblID.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblID.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(15, 20)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(97, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Anno di riferimento:"
        '
        'UiTabPageFA
        '
        Me.UiTabPageFA.Controls.Add(Me.UiGroupBox15)
        Me.UiTabPageFA.Controls.Add(Me.grpDettaglio1)
        Me.UiTabPageFA.Enabled = False
        Me.UiTabPageFA.Key = "UiTabPageFA"
        Me.UiTabPageFA.Location = New System.Drawing.Point(1, 75)
        Me.UiTabPageFA.Name = "UiTabPageFA"
        Me.UiTabPageFA.Size = New System.Drawing.Size(961, 519)
        Me.UiTabPageFA.TabStop = True
        Me.UiTabPageFA.Text = "FA - Operazioni documentate da fattura esposte in forma aggregata"
        '
        'UiGroupBox15
        '
        Me.UiGroupBox15.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UiGroupBox15.Controls.Add(Me.lblFA001)
        Me.UiGroupBox15.Controls.Add(Me.Label11)
        Me.UiGroupBox15.Location = New System.Drawing.Point(3, 475)
        Me.UiGroupBox15.Name = "UiGroupBox15"
        Me.UiGroupBox15.Size = New System.Drawing.Size(954, 41)
        Me.UiGroupBox15.TabIndex = 17
        Me.UiGroupBox15.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'lblFA001
        '
        Me.lblFA001.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblFA001.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFA001.Location = New System.Drawing.Point(173, 12)
        Me.lblFA001.Name = "lblFA001"
        Me.lblFA001.Size = New System.Drawing.Size(77, 20)
        Me.lblFA001.TabIndex = 5
        Me.lblFA001.Text = "0"
        Me.lblFA001.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(6, 16)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(161, 13)
        Me.Label11.TabIndex = 4
        Me.Label11.Text = "Numero complessivo controparti:"
        '
        'grpDettaglio1
        '
        Me.grpDettaglio1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpDettaglio1.Controls.Add(Me.rptcFA)
        Me.grpDettaglio1.Location = New System.Drawing.Point(3, 3)
        Me.grpDettaglio1.Name = "grpDettaglio1"
        Me.grpDettaglio1.Size = New System.Drawing.Size(954, 466)
        Me.grpDettaglio1.TabIndex = 16
        Me.grpDettaglio1.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'rptcFA
        '
        Me.rptcFA.AllowColumnDrag = False
        Me.rptcFA.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.rptcFA.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.rptcFA.AlternatingColors = True
        Me.rptcFA.BuiltInTextsData = "<LocalizableData ID=""LocalizableStrings"" Collection=""true""><EmptyGridInfo>Tasto " & _
            "destro del mouse per iniziare</EmptyGridInfo></LocalizableData>"
        Me.rptcFA.CenterSingleCard = False
        Me.rptcFA.ColumnAutoResize = True
        Me.uiCommandManagerStandard.SetContextMenu(Me.rptcFA, Me.UiContextMenuRighi)
        rptcFA_DesignTimeLayout.LayoutString = resources.GetString("rptcFA_DesignTimeLayout.LayoutString")
        Me.rptcFA.DesignTimeLayout = rptcFA_DesignTimeLayout
        Me.rptcFA.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rptcFA.DynamicFiltering = True
        Me.rptcFA.FilterRowButtonStyle = Janus.Windows.GridEX.FilterRowButtonStyle.ConditionOperatorDropDown
        Me.rptcFA.FilterRowUpdateMode = Janus.Windows.GridEX.FilterRowUpdateMode.WhenValueChanges
        Me.rptcFA.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.rptcFA.GroupByBoxVisible = False
        Me.rptcFA.Location = New System.Drawing.Point(3, 8)
        Me.rptcFA.Name = "rptcFA"
        Me.rptcFA.RecordNavigator = True
        Me.rptcFA.SettingsKey = "rptcFA"
        Me.rptcFA.Size = New System.Drawing.Size(948, 455)
        Me.rptcFA.TabIndex = 16
        Me.ttGriglie.SetToolTip(Me.rptcFA, "Doppio click per modificare un rigo" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Ins  - Nuovo rigo" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Ctrl+Ins  - Modifica rigo" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Del - Elimina rigo ")
        Me.rptcFA.UseCompatibleTextRendering = True
        Me.rptcFA.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        '
        'UiTabPageSA
        '
        Me.UiTabPageSA.Controls.Add(Me.UiGroupBox16)
        Me.UiTabPageSA.Controls.Add(Me.grpDettaglio2)
        Me.UiTabPageSA.Enabled = False
        Me.UiTabPageSA.Key = "UiTabPageSA"
        Me.UiTabPageSA.Location = New System.Drawing.Point(1, 75)
        Me.UiTabPageSA.Name = "UiTabPageSA"
        Me.UiTabPageSA.Size = New System.Drawing.Size(984, 541)
        Me.UiTabPageSA.TabStop = True
        Me.UiTabPageSA.Text = "SA - Operazioni senza fattura esposte in forma aggregata"
        '
        'UiGroupBox16
        '
        Me.UiGroupBox16.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UiGroupBox16.Controls.Add(Me.lblSA002)
        Me.UiGroupBox16.Controls.Add(Me.Label18)
        Me.UiGroupBox16.Location = New System.Drawing.Point(3, 497)
        Me.UiGroupBox16.Name = "UiGroupBox16"
        Me.UiGroupBox16.Size = New System.Drawing.Size(977, 41)
        Me.UiGroupBox16.TabIndex = 18
        Me.UiGroupBox16.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'lblSA002
        '
        Me.lblSA002.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblSA002.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSA002.Location = New System.Drawing.Point(167, 12)
        Me.lblSA002.Name = "lblSA002"
        Me.lblSA002.Size = New System.Drawing.Size(107, 20)
        Me.lblSA002.TabIndex = 5
        Me.lblSA002.Text = "0"
        Me.lblSA002.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(6, 16)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(114, 13)
        Me.Label18.TabIndex = 4
        Me.Label18.Text = "N. Complessivo Clienti:"
        '
        'grpDettaglio2
        '
        Me.grpDettaglio2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpDettaglio2.Controls.Add(Me.rptcSA)
        Me.grpDettaglio2.Location = New System.Drawing.Point(3, 3)
        Me.grpDettaglio2.Name = "grpDettaglio2"
        Me.grpDettaglio2.Size = New System.Drawing.Size(977, 488)
        Me.grpDettaglio2.TabIndex = 17
        Me.grpDettaglio2.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'rptcSA
        '
        Me.rptcSA.AllowColumnDrag = False
        Me.rptcSA.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.rptcSA.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.rptcSA.AlternatingColors = True
        Me.rptcSA.BuiltInTextsData = "<LocalizableData ID=""LocalizableStrings"" Collection=""true""><EmptyGridInfo>Tasto " & _
            "destro del mouse per iniziare</EmptyGridInfo></LocalizableData>"
        Me.rptcSA.CenterSingleCard = False
        Me.rptcSA.ColumnAutoResize = True
        Me.uiCommandManagerStandard.SetContextMenu(Me.rptcSA, Me.UiContextMenuRighi)
        rptcSA_DesignTimeLayout.LayoutString = "<GridEXLayoutData><RootTable><GroupCondition /></RootTable></GridEXLayoutData>"
        Me.rptcSA.DesignTimeLayout = rptcSA_DesignTimeLayout
        Me.rptcSA.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rptcSA.DynamicFiltering = True
        Me.rptcSA.FilterRowButtonStyle = Janus.Windows.GridEX.FilterRowButtonStyle.ConditionOperatorDropDown
        Me.rptcSA.FilterRowUpdateMode = Janus.Windows.GridEX.FilterRowUpdateMode.WhenValueChanges
        Me.rptcSA.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.rptcSA.GroupByBoxVisible = False
        Me.rptcSA.Location = New System.Drawing.Point(3, 8)
        Me.rptcSA.Name = "rptcSA"
        Me.rptcSA.RecordNavigator = True
        Me.rptcSA.SettingsKey = "rptcListaTer"
        Me.rptcSA.Size = New System.Drawing.Size(971, 477)
        Me.rptcSA.TabIndex = 16
        Me.ttGriglie.SetToolTip(Me.rptcSA, "Doppio click per modificare un rigo" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Ins  - Nuovo rigo" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Ctrl+Ins  - Modifica rigo" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Del - Elimina rigo ")
        Me.rptcSA.UseCompatibleTextRendering = True
        Me.rptcSA.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        '
        'UiTabPageBL
        '
        Me.UiTabPageBL.Controls.Add(Me.UiGroupBox17)
        Me.UiTabPageBL.Controls.Add(Me.grpDettaglio3)
        Me.UiTabPageBL.Enabled = False
        Me.UiTabPageBL.Key = "UiTabPageBL"
        Me.UiTabPageBL.Location = New System.Drawing.Point(1, 75)
        Me.UiTabPageBL.Name = "UiTabPageBL"
        Me.UiTabPageBL.Size = New System.Drawing.Size(984, 541)
        Me.UiTabPageBL.TabStop = True
        Me.UiTabPageBL.Text = "BL - Operazioni con paesi Black-list - Operaz. con soggetti non residenti - Acquis" & _
            "iti servizi da non residenti"
        '
        'UiGroupBox17
        '
        Me.UiGroupBox17.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UiGroupBox17.Controls.Add(Me.lblBL003_3)
        Me.UiGroupBox17.Controls.Add(Me.Label28)
        Me.UiGroupBox17.Controls.Add(Me.lblBL003_2)
        Me.UiGroupBox17.Controls.Add(Me.Label22)
        Me.UiGroupBox17.Controls.Add(Me.lblBL003_1)
        Me.UiGroupBox17.Controls.Add(Me.Label26)
        Me.UiGroupBox17.Location = New System.Drawing.Point(3, 497)
        Me.UiGroupBox17.Name = "UiGroupBox17"
        Me.UiGroupBox17.Size = New System.Drawing.Size(977, 41)
        Me.UiGroupBox17.TabIndex = 19
        Me.UiGroupBox17.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'lblBL003_3
        '
        Me.lblBL003_3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblBL003_3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblBL003_3.Location = New System.Drawing.Point(779, 12)
        Me.lblBL003_3.Name = "lblBL003_3"
        Me.lblBL003_3.Size = New System.Drawing.Size(107, 20)
        Me.lblBL003_3.TabIndex = 9
        Me.lblBL003_3.Text = "0"
        Me.lblBL003_3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(598, 16)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(175, 13)
        Me.Label28.TabIndex = 8
        Me.Label28.Text = "N. controparti acquisti Non residenti"
        '
        'lblBL003_2
        '
        Me.lblBL003_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblBL003_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblBL003_2.Location = New System.Drawing.Point(485, 12)
        Me.lblBL003_2.Name = "lblBL003_2"
        Me.lblBL003_2.Size = New System.Drawing.Size(107, 20)
        Me.lblBL003_2.TabIndex = 7
        Me.lblBL003_2.Text = "0"
        Me.lblBL003_2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(292, 16)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(187, 13)
        Me.Label22.TabIndex = 6
        Me.Label22.Text = "N. controparti operazioni Non residenti"
        '
        'lblBL003_1
        '
        Me.lblBL003_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblBL003_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblBL003_1.Location = New System.Drawing.Point(179, 12)
        Me.lblBL003_1.Name = "lblBL003_1"
        Me.lblBL003_1.Size = New System.Drawing.Size(107, 20)
        Me.lblBL003_1.TabIndex = 5
        Me.lblBL003_1.Text = "0"
        Me.lblBL003_1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(6, 16)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(167, 13)
        Me.Label26.TabIndex = 4
        Me.Label26.Text = "N. controparti operazioni Black-list"
        '
        'grpDettaglio3
        '
        Me.grpDettaglio3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpDettaglio3.Controls.Add(Me.rptcBL)
        Me.grpDettaglio3.Location = New System.Drawing.Point(3, 3)
        Me.grpDettaglio3.Name = "grpDettaglio3"
        Me.grpDettaglio3.Size = New System.Drawing.Size(977, 488)
        Me.grpDettaglio3.TabIndex = 17
        Me.grpDettaglio3.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'rptcBL
        '
        Me.rptcBL.AllowColumnDrag = False
        Me.rptcBL.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.rptcBL.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.rptcBL.AlternatingColors = True
        Me.rptcBL.BuiltInTextsData = "<LocalizableData ID=""LocalizableStrings"" Collection=""true""><EmptyGridInfo>Tasto " & _
            "destro del mouse per iniziare</EmptyGridInfo></LocalizableData>"
        Me.rptcBL.CenterSingleCard = False
        Me.rptcBL.ColumnAutoResize = True
        Me.uiCommandManagerStandard.SetContextMenu(Me.rptcBL, Me.UiContextMenuRighi)
        rptcBL_DesignTimeLayout.LayoutString = "<GridEXLayoutData><RootTable><GroupCondition /></RootTable></GridEXLayoutData>"
        Me.rptcBL.DesignTimeLayout = rptcBL_DesignTimeLayout
        Me.rptcBL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rptcBL.DynamicFiltering = True
        Me.rptcBL.FilterRowButtonStyle = Janus.Windows.GridEX.FilterRowButtonStyle.ConditionOperatorDropDown
        Me.rptcBL.FilterRowUpdateMode = Janus.Windows.GridEX.FilterRowUpdateMode.WhenValueChanges
        Me.rptcBL.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.rptcBL.GroupByBoxVisible = False
        Me.rptcBL.Location = New System.Drawing.Point(3, 8)
        Me.rptcBL.Name = "rptcBL"
        Me.rptcBL.RecordNavigator = True
        Me.rptcBL.SettingsKey = "rptcListaQuater"
        Me.rptcBL.Size = New System.Drawing.Size(971, 477)
        Me.rptcBL.TabIndex = 16
        Me.ttGriglie.SetToolTip(Me.rptcBL, "Doppio click per modificare un rigo" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Ins  - Nuovo rigo" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Ctrl+Ins  - Modifica rigo" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Del - Elimina rigo ")
        Me.rptcBL.UseCompatibleTextRendering = True
        Me.rptcBL.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        '
        'UiTabPageFE
        '
        Me.UiTabPageFE.Controls.Add(Me.UiGroupBox18)
        Me.UiTabPageFE.Controls.Add(Me.grpDettaglio4)
        Me.UiTabPageFE.Enabled = False
        Me.UiTabPageFE.Key = "UiTabPageFE"
        Me.UiTabPageFE.Location = New System.Drawing.Point(1, 75)
        Me.UiTabPageFE.Name = "UiTabPageFE"
        Me.UiTabPageFE.Size = New System.Drawing.Size(984, 541)
        Me.UiTabPageFE.TabStop = True
        Me.UiTabPageFE.Text = "FE - Fatture emesse Documenti riepilogativi"
        '
        'UiGroupBox18
        '
        Me.UiGroupBox18.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UiGroupBox18.Controls.Add(Me.lblFE004_2)
        Me.UiGroupBox18.Controls.Add(Me.Label32)
        Me.UiGroupBox18.Controls.Add(Me.lblFE004_1)
        Me.UiGroupBox18.Controls.Add(Me.Label33)
        Me.UiGroupBox18.Location = New System.Drawing.Point(3, 497)
        Me.UiGroupBox18.Name = "UiGroupBox18"
        Me.UiGroupBox18.Size = New System.Drawing.Size(977, 41)
        Me.UiGroupBox18.TabIndex = 19
        Me.UiGroupBox18.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'lblFE004_2
        '
        Me.lblFE004_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblFE004_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFE004_2.Location = New System.Drawing.Point(398, 12)
        Me.lblFE004_2.Name = "lblFE004_2"
        Me.lblFE004_2.Size = New System.Drawing.Size(107, 20)
        Me.lblFE004_2.TabIndex = 7
        Me.lblFE004_2.Text = "0"
        Me.lblFE004_2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(241, 16)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(151, 13)
        Me.Label32.TabIndex = 6
        Me.Label32.Text = "Numero documenti riepilogativi"
        '
        'lblFE004_1
        '
        Me.lblFE004_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblFE004_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFE004_1.Location = New System.Drawing.Point(128, 12)
        Me.lblFE004_1.Name = "lblFE004_1"
        Me.lblFE004_1.Size = New System.Drawing.Size(107, 20)
        Me.lblFE004_1.TabIndex = 5
        Me.lblFE004_1.Text = "0"
        Me.lblFE004_1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(6, 16)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(116, 13)
        Me.Label33.TabIndex = 4
        Me.Label33.Text = "Numero fatture emesse"
        '
        'grpDettaglio4
        '
        Me.grpDettaglio4.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpDettaglio4.Controls.Add(Me.rptcFE)
        Me.grpDettaglio4.Location = New System.Drawing.Point(3, 3)
        Me.grpDettaglio4.Name = "grpDettaglio4"
        Me.grpDettaglio4.Size = New System.Drawing.Size(977, 488)
        Me.grpDettaglio4.TabIndex = 17
        Me.grpDettaglio4.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'rptcFE
        '
        Me.rptcFE.AllowColumnDrag = False
        Me.rptcFE.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.rptcFE.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.rptcFE.AlternatingColors = True
        Me.rptcFE.BuiltInTextsData = "<LocalizableData ID=""LocalizableStrings"" Collection=""true""><EmptyGridInfo>Tasto " & _
            "destro del mouse per iniziare</EmptyGridInfo></LocalizableData>"
        Me.rptcFE.CenterSingleCard = False
        Me.rptcFE.ColumnAutoResize = True
        Me.uiCommandManagerStandard.SetContextMenu(Me.rptcFE, Me.UiContextMenuRighi)
        rptcFE_DesignTimeLayout.LayoutString = "<GridEXLayoutData><RootTable><GroupCondition /></RootTable></GridEXLayoutData>"
        Me.rptcFE.DesignTimeLayout = rptcFE_DesignTimeLayout
        Me.rptcFE.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rptcFE.DynamicFiltering = True
        Me.rptcFE.FilterRowButtonStyle = Janus.Windows.GridEX.FilterRowButtonStyle.ConditionOperatorDropDown
        Me.rptcFE.FilterRowUpdateMode = Janus.Windows.GridEX.FilterRowUpdateMode.WhenValueChanges
        Me.rptcFE.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.rptcFE.GroupByBoxVisible = False
        Me.rptcFE.Location = New System.Drawing.Point(3, 8)
        Me.rptcFE.Name = "rptcFE"
        Me.rptcFE.RecordNavigator = True
        Me.rptcFE.SettingsKey = "rptcListaQuinquies"
        Me.rptcFE.Size = New System.Drawing.Size(971, 477)
        Me.rptcFE.TabIndex = 16
        Me.ttGriglie.SetToolTip(Me.rptcFE, "Doppio click per modificare un rigo" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Ins  - Nuovo rigo" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Ctrl+Ins  - Modifica rigo" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Del - Elimina rigo ")
        Me.rptcFE.UseCompatibleTextRendering = True
        Me.rptcFE.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        '
        'UiTabPageNE
        '
        Me.UiTabPageNE.Controls.Add(Me.UiGroupBox4)
        Me.UiTabPageNE.Controls.Add(Me.grpDettaglio5)
        Me.UiTabPageNE.Enabled = False
        Me.UiTabPageNE.Key = "UiTabPageNE"
        Me.UiTabPageNE.Location = New System.Drawing.Point(1, 75)
        Me.UiTabPageNE.Name = "UiTabPageNE"
        Me.UiTabPageNE.Size = New System.Drawing.Size(984, 541)
        Me.UiTabPageNE.TabStop = True
        Me.UiTabPageNE.Text = "NE - Note variazione emesse"
        '
        'UiGroupBox4
        '
        Me.UiGroupBox4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UiGroupBox4.Controls.Add(Me.lblNE006)
        Me.UiGroupBox4.Controls.Add(Me.Label20)
        Me.UiGroupBox4.Location = New System.Drawing.Point(3, 497)
        Me.UiGroupBox4.Name = "UiGroupBox4"
        Me.UiGroupBox4.Size = New System.Drawing.Size(977, 41)
        Me.UiGroupBox4.TabIndex = 20
        Me.UiGroupBox4.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'lblNE006
        '
        Me.lblNE006.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblNE006.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblNE006.Location = New System.Drawing.Point(93, 12)
        Me.lblNE006.Name = "lblNE006"
        Me.lblNE006.Size = New System.Drawing.Size(107, 20)
        Me.lblNE006.TabIndex = 5
        Me.lblNE006.Text = "0"
        Me.lblNE006.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(6, 16)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(81, 13)
        Me.Label20.TabIndex = 4
        Me.Label20.Text = "N. note emesse"
        '
        'grpDettaglio5
        '
        Me.grpDettaglio5.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpDettaglio5.Controls.Add(Me.rptcNE)
        Me.grpDettaglio5.Location = New System.Drawing.Point(3, 3)
        Me.grpDettaglio5.Name = "grpDettaglio5"
        Me.grpDettaglio5.Size = New System.Drawing.Size(977, 488)
        Me.grpDettaglio5.TabIndex = 18
        Me.grpDettaglio5.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'rptcNE
        '
        Me.rptcNE.AllowColumnDrag = False
        Me.rptcNE.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.rptcNE.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.rptcNE.AlternatingColors = True
        Me.rptcNE.BuiltInTextsData = "<LocalizableData ID=""LocalizableStrings"" Collection=""true""><EmptyGridInfo>Tasto " & _
            "destro del mouse per iniziare</EmptyGridInfo></LocalizableData>"
        Me.rptcNE.CenterSingleCard = False
        Me.rptcNE.ColumnAutoResize = True
        Me.uiCommandManagerStandard.SetContextMenu(Me.rptcNE, Me.UiContextMenuRighi)
        rptcNE_DesignTimeLayout.LayoutString = "<GridEXLayoutData><RootTable><GroupCondition /></RootTable></GridEXLayoutData>"
        Me.rptcNE.DesignTimeLayout = rptcNE_DesignTimeLayout
        Me.rptcNE.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rptcNE.DynamicFiltering = True
        Me.rptcNE.FilterRowButtonStyle = Janus.Windows.GridEX.FilterRowButtonStyle.ConditionOperatorDropDown
        Me.rptcNE.FilterRowUpdateMode = Janus.Windows.GridEX.FilterRowUpdateMode.WhenValueChanges
        Me.rptcNE.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.rptcNE.GroupByBoxVisible = False
        Me.rptcNE.Location = New System.Drawing.Point(3, 8)
        Me.rptcNE.Name = "rptcNE"
        Me.rptcNE.RecordNavigator = True
        Me.rptcNE.SettingsKey = "rptcListaQuinquies"
        Me.rptcNE.Size = New System.Drawing.Size(971, 477)
        Me.rptcNE.TabIndex = 16
        Me.ttGriglie.SetToolTip(Me.rptcNE, "Doppio click per modificare un rigo" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Ins  - Nuovo rigo" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Ctrl+Ins  - Modifica rigo" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Del - Elimina rigo ")
        Me.rptcNE.UseCompatibleTextRendering = True
        Me.rptcNE.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        '
        'UiTabPageDF
        '
        Me.UiTabPageDF.Controls.Add(Me.UiGroupBox21)
        Me.UiTabPageDF.Controls.Add(Me.UiGroupBox22)
        Me.UiTabPageDF.Enabled = False
        Me.UiTabPageDF.Key = "UiTabPageDF"
        Me.UiTabPageDF.Location = New System.Drawing.Point(1, 75)
        Me.UiTabPageDF.Name = "UiTabPageDF"
        Me.UiTabPageDF.Size = New System.Drawing.Size(961, 526)
        Me.UiTabPageDF.TabStop = True
        Me.UiTabPageDF.Text = "DF - Operazioni senza fattura"
        '
        'UiGroupBox21
        '
        Me.UiGroupBox21.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UiGroupBox21.Controls.Add(Me.lblDF008)
        Me.UiGroupBox21.Controls.Add(Me.Label31)
        Me.UiGroupBox21.Location = New System.Drawing.Point(4, 482)
        Me.UiGroupBox21.Name = "UiGroupBox21"
        Me.UiGroupBox21.Size = New System.Drawing.Size(954, 41)
        Me.UiGroupBox21.TabIndex = 20
        Me.UiGroupBox21.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'lblDF008
        '
        Me.lblDF008.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblDF008.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDF008.Location = New System.Drawing.Point(147, 12)
        Me.lblDF008.Name = "lblDF008"
        Me.lblDF008.Size = New System.Drawing.Size(107, 20)
        Me.lblDF008.TabIndex = 5
        Me.lblDF008.Text = "0"
        Me.lblDF008.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(6, 16)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(135, 13)
        Me.Label31.TabIndex = 4
        Me.Label31.Text = "Numero complessivo clienti"
        '
        'UiGroupBox22
        '
        Me.UiGroupBox22.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UiGroupBox22.Controls.Add(Me.rptcDF)
        Me.UiGroupBox22.Location = New System.Drawing.Point(4, 3)
        Me.UiGroupBox22.Name = "UiGroupBox22"
        Me.UiGroupBox22.Size = New System.Drawing.Size(954, 473)
        Me.UiGroupBox22.TabIndex = 19
        Me.UiGroupBox22.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'rptcDF
        '
        Me.rptcDF.AllowColumnDrag = False
        Me.rptcDF.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.rptcDF.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.rptcDF.AlternatingColors = True
        Me.rptcDF.BuiltInTextsData = "<LocalizableData ID=""LocalizableStrings"" Collection=""true""><EmptyGridInfo>Tasto " & _
            "destro del mouse per iniziare</EmptyGridInfo></LocalizableData>"
        Me.rptcDF.CenterSingleCard = False
        Me.rptcDF.ColumnAutoResize = True
        Me.uiCommandManagerStandard.SetContextMenu(Me.rptcDF, Me.UiContextMenuRighi)
        rptcDF_DesignTimeLayout.LayoutString = "<GridEXLayoutData><RootTable><GroupCondition /></RootTable></GridEXLayoutData>"
        Me.rptcDF.DesignTimeLayout = rptcDF_DesignTimeLayout
        Me.rptcDF.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rptcDF.DynamicFiltering = True
        Me.rptcDF.FilterRowButtonStyle = Janus.Windows.GridEX.FilterRowButtonStyle.ConditionOperatorDropDown
        Me.rptcDF.FilterRowUpdateMode = Janus.Windows.GridEX.FilterRowUpdateMode.WhenValueChanges
        Me.rptcDF.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.rptcDF.GroupByBoxVisible = False
        Me.rptcDF.Location = New System.Drawing.Point(3, 8)
        Me.rptcDF.Name = "rptcDF"
        Me.rptcDF.RecordNavigator = True
        Me.rptcDF.SettingsKey = "rptcListaTer"
        Me.rptcDF.Size = New System.Drawing.Size(948, 462)
        Me.rptcDF.TabIndex = 16
        Me.ttGriglie.SetToolTip(Me.rptcDF, "Doppio click per modificare un rigo" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Ins  - Nuovo rigo" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Ctrl+Ins  - Modifica rigo" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Del - Elimina rigo ")
        Me.rptcDF.UseCompatibleTextRendering = True
        Me.rptcDF.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        '
        'UiTabPageFR
        '
        Me.UiTabPageFR.Controls.Add(Me.UiGroupBox19)
        Me.UiTabPageFR.Controls.Add(Me.UiGroupBox20)
        Me.UiTabPageFR.Enabled = False
        Me.UiTabPageFR.Key = "UiTabPageFR"
        Me.UiTabPageFR.Location = New System.Drawing.Point(1, 75)
        Me.UiTabPageFR.Name = "UiTabPageFR"
        Me.UiTabPageFR.Size = New System.Drawing.Size(961, 526)
        Me.UiTabPageFR.TabStop = True
        Me.UiTabPageFR.Text = "FR - Fatture ricevute Documenti riepilogativi"
        '
        'UiGroupBox19
        '
        Me.UiGroupBox19.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UiGroupBox19.Controls.Add(Me.lblFR005_2)
        Me.UiGroupBox19.Controls.Add(Me.Label25)
        Me.UiGroupBox19.Controls.Add(Me.Label29)
        Me.UiGroupBox19.Controls.Add(Me.lblFR005_1)
        Me.UiGroupBox19.Location = New System.Drawing.Point(4, 482)
        Me.UiGroupBox19.Name = "UiGroupBox19"
        Me.UiGroupBox19.Size = New System.Drawing.Size(954, 41)
        Me.UiGroupBox19.TabIndex = 20
        Me.UiGroupBox19.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'lblFR005_2
        '
        Me.lblFR005_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblFR005_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFR005_2.Location = New System.Drawing.Point(398, 12)
        Me.lblFR005_2.Name = "lblFR005_2"
        Me.lblFR005_2.Size = New System.Drawing.Size(107, 20)
        Me.lblFR005_2.TabIndex = 10
        Me.lblFR005_2.Text = "0"
        Me.lblFR005_2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(241, 16)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(151, 13)
        Me.Label25.TabIndex = 9
        Me.Label25.Text = "Numero documenti riepilogativi"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(6, 16)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(118, 13)
        Me.Label29.TabIndex = 8
        Me.Label29.Text = "Numero fatture ricevute"
        '
        'lblFR005_1
        '
        Me.lblFR005_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblFR005_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFR005_1.Location = New System.Drawing.Point(130, 12)
        Me.lblFR005_1.Name = "lblFR005_1"
        Me.lblFR005_1.Size = New System.Drawing.Size(107, 20)
        Me.lblFR005_1.TabIndex = 5
        Me.lblFR005_1.Text = "0"
        Me.lblFR005_1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'UiGroupBox20
        '
        Me.UiGroupBox20.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UiGroupBox20.Controls.Add(Me.rptcFR)
        Me.UiGroupBox20.Location = New System.Drawing.Point(4, 3)
        Me.UiGroupBox20.Name = "UiGroupBox20"
        Me.UiGroupBox20.Size = New System.Drawing.Size(954, 473)
        Me.UiGroupBox20.TabIndex = 19
        Me.UiGroupBox20.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'rptcFR
        '
        Me.rptcFR.AllowColumnDrag = False
        Me.rptcFR.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.rptcFR.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.rptcFR.AlternatingColors = True
        Me.rptcFR.BuiltInTextsData = "<LocalizableData ID=""LocalizableStrings"" Collection=""true""><EmptyGridInfo>Tasto " & _
            "destro del mouse per iniziare</EmptyGridInfo></LocalizableData>"
        Me.rptcFR.CenterSingleCard = False
        Me.rptcFR.ColumnAutoResize = True
        Me.uiCommandManagerStandard.SetContextMenu(Me.rptcFR, Me.UiContextMenuRighi)
        rptcFR_DesignTimeLayout.LayoutString = "<GridEXLayoutData><RootTable><GroupCondition /></RootTable></GridEXLayoutData>"
        Me.rptcFR.DesignTimeLayout = rptcFR_DesignTimeLayout
        Me.rptcFR.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rptcFR.DynamicFiltering = True
        Me.rptcFR.FilterRowButtonStyle = Janus.Windows.GridEX.FilterRowButtonStyle.ConditionOperatorDropDown
        Me.rptcFR.FilterRowUpdateMode = Janus.Windows.GridEX.FilterRowUpdateMode.WhenValueChanges
        Me.rptcFR.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.rptcFR.GroupByBoxVisible = False
        Me.rptcFR.Location = New System.Drawing.Point(3, 8)
        Me.rptcFR.Name = "rptcFR"
        Me.rptcFR.RecordNavigator = True
        Me.rptcFR.SettingsKey = "rptcListaTer"
        Me.rptcFR.Size = New System.Drawing.Size(948, 462)
        Me.rptcFR.TabIndex = 16
        Me.ttGriglie.SetToolTip(Me.rptcFR, "Doppio click per modificare un rigo" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Ins  - Nuovo rigo" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Ctrl+Ins  - Modifica rigo" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Del - Elimina rigo ")
        Me.rptcFR.UseCompatibleTextRendering = True
        Me.rptcFR.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        '
        'UiTabPageNR
        '
        Me.UiTabPageNR.Controls.Add(Me.UiGroupBox13)
        Me.UiTabPageNR.Controls.Add(Me.UiGroupBox14)
        Me.UiTabPageNR.Enabled = False
        Me.UiTabPageNR.Key = "UiTabPageNR"
        Me.UiTabPageNR.Location = New System.Drawing.Point(1, 75)
        Me.UiTabPageNR.Name = "UiTabPageNR"
        Me.UiTabPageNR.Size = New System.Drawing.Size(984, 541)
        Me.UiTabPageNR.TabStop = True
        Me.UiTabPageNR.Text = "NR - Note variazione ricevute"
        '
        'UiGroupBox13
        '
        Me.UiGroupBox13.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UiGroupBox13.Controls.Add(Me.lblNR007)
        Me.UiGroupBox13.Controls.Add(Me.Label27)
        Me.UiGroupBox13.Location = New System.Drawing.Point(4, 497)
        Me.UiGroupBox13.Name = "UiGroupBox13"
        Me.UiGroupBox13.Size = New System.Drawing.Size(977, 41)
        Me.UiGroupBox13.TabIndex = 20
        Me.UiGroupBox13.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'lblNR007
        '
        Me.lblNR007.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblNR007.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblNR007.Location = New System.Drawing.Point(95, 12)
        Me.lblNR007.Name = "lblNR007"
        Me.lblNR007.Size = New System.Drawing.Size(107, 20)
        Me.lblNR007.TabIndex = 5
        Me.lblNR007.Text = "0"
        Me.lblNR007.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(6, 16)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(83, 13)
        Me.Label27.TabIndex = 4
        Me.Label27.Text = "N. note ricevute"
        '
        'UiGroupBox14
        '
        Me.UiGroupBox14.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UiGroupBox14.Controls.Add(Me.rptcNR)
        Me.UiGroupBox14.Location = New System.Drawing.Point(4, 3)
        Me.UiGroupBox14.Name = "UiGroupBox14"
        Me.UiGroupBox14.Size = New System.Drawing.Size(977, 488)
        Me.UiGroupBox14.TabIndex = 19
        Me.UiGroupBox14.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'rptcNR
        '
        Me.rptcNR.AllowColumnDrag = False
        Me.rptcNR.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.rptcNR.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.rptcNR.AlternatingColors = True
        Me.rptcNR.BuiltInTextsData = "<LocalizableData ID=""LocalizableStrings"" Collection=""true""><EmptyGridInfo>Tasto " & _
            "destro del mouse per iniziare</EmptyGridInfo></LocalizableData>"
        Me.rptcNR.CenterSingleCard = False
        Me.rptcNR.ColumnAutoResize = True
        Me.uiCommandManagerStandard.SetContextMenu(Me.rptcNR, Me.UiContextMenuRighi)
        rptcNR_DesignTimeLayout.LayoutString = "<GridEXLayoutData><RootTable><GroupCondition /></RootTable></GridEXLayoutData>"
        Me.rptcNR.DesignTimeLayout = rptcNR_DesignTimeLayout
        Me.rptcNR.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rptcNR.DynamicFiltering = True
        Me.rptcNR.FilterRowButtonStyle = Janus.Windows.GridEX.FilterRowButtonStyle.ConditionOperatorDropDown
        Me.rptcNR.FilterRowUpdateMode = Janus.Windows.GridEX.FilterRowUpdateMode.WhenValueChanges
        Me.rptcNR.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.rptcNR.GroupByBoxVisible = False
        Me.rptcNR.Location = New System.Drawing.Point(3, 8)
        Me.rptcNR.Name = "rptcNR"
        Me.rptcNR.RecordNavigator = True
        Me.rptcNR.SettingsKey = "rptcListaTer"
        Me.rptcNR.Size = New System.Drawing.Size(971, 477)
        Me.rptcNR.TabIndex = 16
        Me.ttGriglie.SetToolTip(Me.rptcNR, "Doppio click per modificare un rigo" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Ins  - Nuovo rigo" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Ctrl+Ins  - Modifica rigo" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Del - Elimina rigo ")
        Me.rptcNR.UseCompatibleTextRendering = True
        Me.rptcNR.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        '
        'UiTabPageFN
        '
        Me.UiTabPageFN.Controls.Add(Me.UiGroupBox8)
        Me.UiTabPageFN.Controls.Add(Me.UiGroupBox23)
        Me.UiTabPageFN.Enabled = False
        Me.UiTabPageFN.Key = "UiTabPageFN"
        Me.UiTabPageFN.Location = New System.Drawing.Point(1, 75)
        Me.UiTabPageFN.Name = "UiTabPageFN"
        Me.UiTabPageFN.Size = New System.Drawing.Size(984, 541)
        Me.UiTabPageFN.TabStop = True
        Me.UiTabPageFN.Text = "FN - Operazioni con soggetti non residenti"
        '
        'UiGroupBox8
        '
        Me.UiGroupBox8.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UiGroupBox8.Controls.Add(Me.lblFN009)
        Me.UiGroupBox8.Controls.Add(Me.Label34)
        Me.UiGroupBox8.Location = New System.Drawing.Point(4, 497)
        Me.UiGroupBox8.Name = "UiGroupBox8"
        Me.UiGroupBox8.Size = New System.Drawing.Size(977, 41)
        Me.UiGroupBox8.TabIndex = 20
        Me.UiGroupBox8.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'lblFN009
        '
        Me.lblFN009.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblFN009.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFN009.Location = New System.Drawing.Point(109, 12)
        Me.lblFN009.Name = "lblFN009"
        Me.lblFN009.Size = New System.Drawing.Size(107, 20)
        Me.lblFN009.TabIndex = 5
        Me.lblFN009.Text = "0"
        Me.lblFN009.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(6, 16)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(97, 13)
        Me.Label34.TabIndex = 4
        Me.Label34.Text = "Numero controparti"
        '
        'UiGroupBox23
        '
        Me.UiGroupBox23.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UiGroupBox23.Controls.Add(Me.rptcFN)
        Me.UiGroupBox23.Location = New System.Drawing.Point(4, 3)
        Me.UiGroupBox23.Name = "UiGroupBox23"
        Me.UiGroupBox23.Size = New System.Drawing.Size(977, 488)
        Me.UiGroupBox23.TabIndex = 19
        Me.UiGroupBox23.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'rptcFN
        '
        Me.rptcFN.AllowColumnDrag = False
        Me.rptcFN.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.rptcFN.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.rptcFN.AlternatingColors = True
        Me.rptcFN.BuiltInTextsData = "<LocalizableData ID=""LocalizableStrings"" Collection=""true""><EmptyGridInfo>Tasto " & _
            "destro del mouse per iniziare</EmptyGridInfo></LocalizableData>"
        Me.rptcFN.CenterSingleCard = False
        Me.rptcFN.ColumnAutoResize = True
        Me.uiCommandManagerStandard.SetContextMenu(Me.rptcFN, Me.UiContextMenuRighi)
        rptcFN_DesignTimeLayout.LayoutString = "<GridEXLayoutData><RootTable><GroupCondition /></RootTable></GridEXLayoutData>"
        Me.rptcFN.DesignTimeLayout = rptcFN_DesignTimeLayout
        Me.rptcFN.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rptcFN.DynamicFiltering = True
        Me.rptcFN.FilterRowButtonStyle = Janus.Windows.GridEX.FilterRowButtonStyle.ConditionOperatorDropDown
        Me.rptcFN.FilterRowUpdateMode = Janus.Windows.GridEX.FilterRowUpdateMode.WhenValueChanges
        Me.rptcFN.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.rptcFN.GroupByBoxVisible = False
        Me.rptcFN.Location = New System.Drawing.Point(3, 8)
        Me.rptcFN.Name = "rptcFN"
        Me.rptcFN.RecordNavigator = True
        Me.rptcFN.SettingsKey = "rptcListaTer"
        Me.rptcFN.Size = New System.Drawing.Size(971, 477)
        Me.rptcFN.TabIndex = 16
        Me.ttGriglie.SetToolTip(Me.rptcFN, "Doppio click per modificare un rigo" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Ins  - Nuovo rigo" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Ctrl+Ins  - Modifica rigo" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Del - Elimina rigo ")
        Me.rptcFN.UseCompatibleTextRendering = True
        Me.rptcFN.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        '
        'UiTabPageTU
        '
        Me.UiTabPageTU.Controls.Add(Me.UiGroupBox9)
        Me.UiTabPageTU.Controls.Add(Me.UiGroupBox10)
        Me.UiTabPageTU.Enabled = False
        Me.UiTabPageTU.Key = "UiTabPageTU"
        Me.UiTabPageTU.Location = New System.Drawing.Point(1, 75)
        Me.UiTabPageTU.Name = "UiTabPageTU"
        Me.UiTabPageTU.Size = New System.Drawing.Size(984, 541)
        Me.UiTabPageTU.TabStop = True
        Me.UiTabPageTU.Text = "TU - Operazioni legate al turismo - Art 3 comma 2 bis DL 16/2012"
        '
        'UiGroupBox9
        '
        Me.UiGroupBox9.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UiGroupBox9.Controls.Add(Me.lblTU011)
        Me.UiGroupBox9.Controls.Add(Me.Label21)
        Me.UiGroupBox9.Location = New System.Drawing.Point(4, 497)
        Me.UiGroupBox9.Name = "UiGroupBox9"
        Me.UiGroupBox9.Size = New System.Drawing.Size(977, 41)
        Me.UiGroupBox9.TabIndex = 20
        Me.UiGroupBox9.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'lblTU011
        '
        Me.lblTU011.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblTU011.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTU011.Location = New System.Drawing.Point(86, 12)
        Me.lblTU011.Name = "lblTU011"
        Me.lblTU011.Size = New System.Drawing.Size(107, 20)
        Me.lblTU011.TabIndex = 5
        Me.lblTU011.Text = "0"
        Me.lblTU011.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(6, 16)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(74, 13)
        Me.Label21.TabIndex = 4
        Me.Label21.Text = "Numero clienti"
        '
        'UiGroupBox10
        '
        Me.UiGroupBox10.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UiGroupBox10.Controls.Add(Me.rptcTU)
        Me.UiGroupBox10.Location = New System.Drawing.Point(4, 3)
        Me.UiGroupBox10.Name = "UiGroupBox10"
        Me.UiGroupBox10.Size = New System.Drawing.Size(977, 488)
        Me.UiGroupBox10.TabIndex = 19
        Me.UiGroupBox10.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'rptcTU
        '
        Me.rptcTU.AllowColumnDrag = False
        Me.rptcTU.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.rptcTU.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.rptcTU.AlternatingColors = True
        Me.rptcTU.BuiltInTextsData = "<LocalizableData ID=""LocalizableStrings"" Collection=""true""><EmptyGridInfo>Tasto " & _
            "destro del mouse per iniziare</EmptyGridInfo></LocalizableData>"
        Me.rptcTU.CenterSingleCard = False
        Me.rptcTU.ColumnAutoResize = True
        Me.uiCommandManagerStandard.SetContextMenu(Me.rptcTU, Me.UiContextMenuRighi)
        rptcTU_DesignTimeLayout.LayoutString = "<GridEXLayoutData><RootTable><GroupCondition /></RootTable></GridEXLayoutData>"
        Me.rptcTU.DesignTimeLayout = rptcTU_DesignTimeLayout
        Me.rptcTU.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rptcTU.DynamicFiltering = True
        Me.rptcTU.FilterRowButtonStyle = Janus.Windows.GridEX.FilterRowButtonStyle.ConditionOperatorDropDown
        Me.rptcTU.FilterRowUpdateMode = Janus.Windows.GridEX.FilterRowUpdateMode.WhenValueChanges
        Me.rptcTU.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.rptcTU.GroupByBoxVisible = False
        Me.rptcTU.Location = New System.Drawing.Point(3, 8)
        Me.rptcTU.Name = "rptcTU"
        Me.rptcTU.RecordNavigator = True
        Me.rptcTU.SettingsKey = "rptcListaTer"
        Me.rptcTU.Size = New System.Drawing.Size(971, 477)
        Me.rptcTU.TabIndex = 16
        Me.ttGriglie.SetToolTip(Me.rptcTU, "Doppio click per modificare un rigo" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Ins  - Nuovo rigo" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Ctrl+Ins  - Modifica rigo" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Del - Elimina rigo ")
        Me.rptcTU.UseCompatibleTextRendering = True
        Me.rptcTU.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        '
        'UiTabPageSE
        '
        Me.UiTabPageSE.Controls.Add(Me.UiGroupBox11)
        Me.UiTabPageSE.Controls.Add(Me.UiGroupBox12)
        Me.UiTabPageSE.Enabled = False
        Me.UiTabPageSE.Key = "UiTabPageSE"
        Me.UiTabPageSE.Location = New System.Drawing.Point(1, 75)
        Me.UiTabPageSE.Name = "UiTabPageSE"
        Me.UiTabPageSE.Size = New System.Drawing.Size(984, 541)
        Me.UiTabPageSE.TabStop = True
        Me.UiTabPageSE.Text = "SE - Acquisti servizi da non residenti - Acquisti da operatori di San Marino"
        '
        'UiGroupBox11
        '
        Me.UiGroupBox11.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UiGroupBox11.Controls.Add(Me.lblSE010)
        Me.UiGroupBox11.Controls.Add(Me.Label24)
        Me.UiGroupBox11.Location = New System.Drawing.Point(5, 497)
        Me.UiGroupBox11.Name = "UiGroupBox11"
        Me.UiGroupBox11.Size = New System.Drawing.Size(977, 41)
        Me.UiGroupBox11.TabIndex = 20
        Me.UiGroupBox11.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'lblSE010
        '
        Me.lblSE010.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblSE010.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSE010.Location = New System.Drawing.Point(109, 12)
        Me.lblSE010.Name = "lblSE010"
        Me.lblSE010.Size = New System.Drawing.Size(107, 20)
        Me.lblSE010.TabIndex = 5
        Me.lblSE010.Text = "0"
        Me.lblSE010.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(6, 16)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(97, 13)
        Me.Label24.TabIndex = 4
        Me.Label24.Text = "Numero controparti"
        '
        'UiGroupBox12
        '
        Me.UiGroupBox12.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UiGroupBox12.Controls.Add(Me.rptcSE)
        Me.UiGroupBox12.Location = New System.Drawing.Point(5, 3)
        Me.UiGroupBox12.Name = "UiGroupBox12"
        Me.UiGroupBox12.Size = New System.Drawing.Size(977, 488)
        Me.UiGroupBox12.TabIndex = 19
        Me.UiGroupBox12.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'rptcSE
        '
        Me.rptcSE.AllowColumnDrag = False
        Me.rptcSE.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.rptcSE.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.rptcSE.AlternatingColors = True
        Me.rptcSE.BuiltInTextsData = "<LocalizableData ID=""LocalizableStrings"" Collection=""true""><EmptyGridInfo>Tasto " & _
            "destro del mouse per iniziare</EmptyGridInfo></LocalizableData>"
        Me.rptcSE.CenterSingleCard = False
        Me.rptcSE.ColumnAutoResize = True
        Me.uiCommandManagerStandard.SetContextMenu(Me.rptcSE, Me.UiContextMenuRighi)
        rptcSE_DesignTimeLayout.LayoutString = "<GridEXLayoutData><RootTable><GroupCondition /></RootTable></GridEXLayoutData>"
        Me.rptcSE.DesignTimeLayout = rptcSE_DesignTimeLayout
        Me.rptcSE.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rptcSE.DynamicFiltering = True
        Me.rptcSE.FilterRowButtonStyle = Janus.Windows.GridEX.FilterRowButtonStyle.ConditionOperatorDropDown
        Me.rptcSE.FilterRowUpdateMode = Janus.Windows.GridEX.FilterRowUpdateMode.WhenValueChanges
        Me.rptcSE.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.rptcSE.GroupByBoxVisible = False
        Me.rptcSE.Location = New System.Drawing.Point(3, 8)
        Me.rptcSE.Name = "rptcSE"
        Me.rptcSE.RecordNavigator = True
        Me.rptcSE.SettingsKey = "rptcListaTer"
        Me.rptcSE.Size = New System.Drawing.Size(971, 477)
        Me.rptcSE.TabIndex = 16
        Me.ttGriglie.SetToolTip(Me.rptcSE, "Doppio click per modificare un rigo" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Ins  - Nuovo rigo" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Ctrl+Ins  - Modifica rigo" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Del - Elimina rigo ")
        Me.rptcSE.UseCompatibleTextRendering = True
        Me.rptcSE.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        '
        'smallImageListStandard
        '
        Me.smallImageListStandard.ImageStream = CType(resources.GetObject("smallImageListStandard.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.smallImageListStandard.TransparentColor = System.Drawing.Color.Transparent
        ' The icon strip is missing art: 18 blank 16x16 images stand in for it, so the names below have their images.
        If Me.smallImageListStandard.ImageStream Is Nothing Then Me.smallImageListStandard.Images.AddStrip(New System.Drawing.Bitmap(288, 16))
        Me.smallImageListStandard.Images.SetKeyName(0, "save.ico")
        Me.smallImageListStandard.Images.SetKeyName(1, "undo.ico")
        Me.smallImageListStandard.Images.SetKeyName(2, "delete.ico")
        Me.smallImageListStandard.Images.SetKeyName(3, "print.ico")
        Me.smallImageListStandard.Images.SetKeyName(4, "exit.ico")
        Me.smallImageListStandard.Images.SetKeyName(5, "filter.ico")
        Me.smallImageListStandard.Images.SetKeyName(6, "grid row insert.ico")
        Me.smallImageListStandard.Images.SetKeyName(7, "edit.ico")
        Me.smallImageListStandard.Images.SetKeyName(8, "eu1.jpg")
        Me.smallImageListStandard.Images.SetKeyName(9, "cambia_Modello.jpg")
        Me.smallImageListStandard.Images.SetKeyName(10, "grid row delete-2.ico")
        Me.smallImageListStandard.Images.SetKeyName(11, "db previous.ico")
        Me.smallImageListStandard.Images.SetKeyName(12, "invio.jpg")
        Me.smallImageListStandard.Images.SetKeyName(13, "save as pdf.ico")
        Me.smallImageListStandard.Images.SetKeyName(14, "Abaco4.ico")
        Me.smallImageListStandard.Images.SetKeyName(15, "excel.ico")
        Me.smallImageListStandard.Images.SetKeyName(16, "clear.ico")
        Me.smallImageListStandard.Images.SetKeyName(17, "zoom-2.ico")
        '
        'uiCommandManagerStandard
        '
        Me.uiCommandManagerStandard.BottomRebar = Me.BottomRebar1
        Me.uiCommandManagerStandard.BuiltInTextsData = "<LocalizableData ID=""LocalizableStrings"" Collection=""true""><AddRemoveButtons>Agg" & _
            "iungi Rimuovi bottoni</AddRemoveButtons></LocalizableData>"
        Me.uiCommandManagerStandard.CommandBars.AddRange(New Janus.Windows.UI.CommandBars.UICommandBar() {Me.UiCommandBarMenu, Me.UiCommandBarBottoni})
        Me.uiCommandManagerStandard.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.File, Me.Lista, Me.Tabelle, Me.cmdSalva, Me.cmdAnnulla, Me.cmdElimina, Me.cmdInserisci, Me.cmdModifica, Me.cmdCambiaModello, Me.cmdEliminaModello, Me.PROVINCE, Me.UiCommand1, Me.UiCommand4, Me.MenuAbout, Me.cmdInviaFile, Me.UiCommand6, Me.UiCommand8, Me.cmdStampaLista, Me.cmdStampaGenerale, Me.cmdStampaImpegno, Me.cmdStampaModello, Me.CODICEATTIVITA, Me.cmdImportDaAbaco, Me.cmdExportCSV, Me.cmdEliminaQuadro})
        Me.uiCommandManagerStandard.ContainerControl = Me
        Me.uiCommandManagerStandard.ContextMenus.AddRange(New Janus.Windows.UI.CommandBars.UIContextMenu() {Me.UiContextMenuRighi})
        Me.uiCommandManagerStandard.EditContextMenu.Key = ""
        Me.uiCommandManagerStandard.Id = New System.Guid("a954a9b9-f7a5-4b1d-b682-7a2f90c2b978")
        Me.uiCommandManagerStandard.ImageList = Me.smallImageListStandard
        Me.uiCommandManagerStandard.LeftRebar = Me.LeftRebar1
        Me.uiCommandManagerStandard.RightRebar = Me.RightRebar1
        Me.uiCommandManagerStandard.TopRebar = Me.TopRebar1
        Me.uiCommandManagerStandard.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
        '
        'UiContextMenuRighi
        '
        Me.UiContextMenuRighi.CommandManager = Me.uiCommandManagerStandard
        Me.UiContextMenuRighi.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.cmdInserisci3, Me.cmdModifica3, Me.cmdElimina3, Me.cmdStampaLista1})
        Me.UiContextMenuRighi.Key = "ContextMenuRighi"
        Me.UiContextMenuRighi.View = Janus.Windows.UI.CommandBars.View.OfficeXp
        Me.UiContextMenuRighi.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
        '
        'cmdInserisci3
        '
        Me.cmdInserisci3.Key = "cmdInserisci"
        Me.cmdInserisci3.Name = "cmdInserisci3"
        '
        'cmdModifica3
        '
        Me.cmdModifica3.Key = "cmdModifica"
        Me.cmdModifica3.Name = "cmdModifica3"
        '
        'cmdElimina3
        '
        Me.cmdElimina3.Key = "cmdElimina"
        Me.cmdElimina3.Name = "cmdElimina3"
        '
        'cmdStampaLista1
        '
        Me.cmdStampaLista1.Key = "cmdStampaLista"
        Me.cmdStampaLista1.Name = "cmdStampaLista1"
        '
        'BottomRebar1
        '
        Me.BottomRebar1.CommandManager = Me.uiCommandManagerStandard
        Me.BottomRebar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomRebar1.Location = New System.Drawing.Point(0, 0)
        Me.BottomRebar1.Name = "BottomRebar1"
        Me.BottomRebar1.Size = New System.Drawing.Size(0, 0)
        '
        'UiCommandBarMenu
        '
        Me.UiCommandBarMenu.CommandBarType = Janus.Windows.UI.CommandBars.CommandBarType.Menu
        Me.UiCommandBarMenu.CommandManager = Me.uiCommandManagerStandard
        Me.UiCommandBarMenu.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.File1, Me.Lista1, Me.Tabelle1, Me.MenuAbout1})
        Me.UiCommandBarMenu.FullRow = True
        Me.UiCommandBarMenu.Key = "Menu"
        Me.UiCommandBarMenu.Location = New System.Drawing.Point(0, 0)
        Me.UiCommandBarMenu.LockCommandBar = Janus.Windows.UI.InheritableBoolean.[True]
        Me.UiCommandBarMenu.Name = "UiCommandBarMenu"
        Me.UiCommandBarMenu.RowIndex = 0
        Me.UiCommandBarMenu.ShowAddRemoveButton = Janus.Windows.UI.InheritableBoolean.[False]
        Me.UiCommandBarMenu.ShowCustomizeButton = Janus.Windows.UI.InheritableBoolean.[False]
        Me.UiCommandBarMenu.ShowToolTips = Janus.Windows.UI.InheritableBoolean.[True]
        Me.UiCommandBarMenu.Size = New System.Drawing.Size(969, 22)
        Me.UiCommandBarMenu.Text = "Menù"
        '
        'File1
        '
        Me.File1.Key = "File"
        Me.File1.Name = "File1"
        '
        'Lista1
        '
        Me.Lista1.Key = "Lista"
        Me.Lista1.Name = "Lista1"
        Me.Lista1.Text = "&Quadro"
        '
        'Tabelle1
        '
        Me.Tabelle1.Key = "Tabelle"
        Me.Tabelle1.Name = "Tabelle1"
        '
        'MenuAbout1
        '
        Me.MenuAbout1.Key = "MenuAbout"
        Me.MenuAbout1.Name = "MenuAbout1"
        '
        'UiCommandBarBottoni
        '
        Me.UiCommandBarBottoni.AllowClose = Janus.Windows.UI.InheritableBoolean.[False]
        Me.UiCommandBarBottoni.Animation = Janus.Windows.UI.DropDownAnimation.Fade
        Me.UiCommandBarBottoni.CommandManager = Me.uiCommandManagerStandard
        Me.UiCommandBarBottoni.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.cmdCambiaModello2, Me.Separator5, Me.cmdSalva2, Me.cmdInviaFile1, Me.cmdEliminaDichiarazioni1, Me.Separator1, Me.cmdStampaGenerale1, Me.Separator7, Me.cmdInserisci1, Me.cmdModifica1, Me.cmdElimina2})
        Me.UiCommandBarBottoni.CommandsStyle = Janus.Windows.UI.CommandBars.CommandStyle.TextImage
        Me.UiCommandBarBottoni.Key = "Bottoni"
        Me.UiCommandBarBottoni.Location = New System.Drawing.Point(0, 22)
        Me.UiCommandBarBottoni.Name = "UiCommandBarBottoni"
        Me.UiCommandBarBottoni.RowIndex = 1
        Me.UiCommandBarBottoni.Size = New System.Drawing.Size(225, 28)
        Me.UiCommandBarBottoni.Text = "Bottoni"
        Me.UiCommandBarBottoni.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
        '
        'cmdCambiaModello2
        '
        Me.cmdCambiaModello2.Key = "cmdCambiaModello"
        Me.cmdCambiaModello2.Name = "cmdCambiaModello2"
        Me.cmdCambiaModello2.ToolTipText = "Cambia modello"
        '
        'Separator5
        '
        Me.Separator5.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator5.Key = "Separator"
        Me.Separator5.Name = "Separator5"
        '
        'cmdSalva2
        '
        Me.cmdSalva2.Key = "cmdSalva"
        Me.cmdSalva2.Name = "cmdSalva2"
        Me.cmdSalva2.ToolTipText = "Salva Modello"
        '
        'cmdInviaFile1
        '
        Me.cmdInviaFile1.Key = "cmdInviaFile"
        Me.cmdInviaFile1.Name = "cmdInviaFile1"
        Me.cmdInviaFile1.ToolTipText = "Crea telematico"
        '
        'cmdEliminaDichiarazioni1
        '
        Me.cmdEliminaDichiarazioni1.Key = "cmdEliminaModello"
        Me.cmdEliminaDichiarazioni1.Name = "cmdEliminaDichiarazioni1"
        Me.cmdEliminaDichiarazioni1.ToolTipText = "Elimina modello"
        '
        'Separator1
        '
        Me.Separator1.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator1.Key = "Separator"
        Me.Separator1.Name = "Separator1"
        '
        'cmdStampaGenerale1
        '
        Me.cmdStampaGenerale1.Key = "cmdStampaGenerale"
        Me.cmdStampaGenerale1.Name = "cmdStampaGenerale1"
        '
        'Separator7
        '
        Me.Separator7.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator7.Key = "Separator"
        Me.Separator7.Name = "Separator7"
        '
        'cmdInserisci1
        '
        Me.cmdInserisci1.Key = "cmdInserisci"
        Me.cmdInserisci1.Name = "cmdInserisci1"
        Me.cmdInserisci1.Shortcut = System.Windows.Forms.Shortcut.Ins
        Me.cmdInserisci1.ToolTipText = "Inserisci rigo (Ins)"
        '
        'cmdModifica1
        '
        Me.cmdModifica1.Key = "cmdModifica"
        Me.cmdModifica1.Name = "cmdModifica1"
        Me.cmdModifica1.Shortcut = System.Windows.Forms.Shortcut.CtrlIns
        Me.cmdModifica1.ToolTipText = "Modifica Rigo (Ctrl+Ins)"
        '
        'cmdElimina2
        '
        Me.cmdElimina2.Key = "cmdElimina"
        Me.cmdElimina2.Name = "cmdElimina2"
        Me.cmdElimina2.ToolTipText = "Elimina rigo (Canc)"
        '
        'File
        '
        Me.File.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.cmdCambiaModello1, Me.Separator4, Me.cmdSalva1, Me.cmdInviaFile2, Me.cmdEliminaDichiarazioni2, Me.Separator2, Me.cmdImportDaAbaco1})
        Me.File.Key = "File"
        Me.File.Name = "File"
        Me.File.Text = "&File"
        '
        'cmdCambiaModello1
        '
        Me.cmdCambiaModello1.Key = "cmdCambiaModello"
        Me.cmdCambiaModello1.Name = "cmdCambiaModello1"
        '
        'Separator4
        '
        Me.Separator4.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator4.Key = "Separator"
        Me.Separator4.Name = "Separator4"
        '
        'cmdSalva1
        '
        Me.cmdSalva1.Key = "cmdSalva"
        Me.cmdSalva1.Name = "cmdSalva1"
        '
        'cmdInviaFile2
        '
        Me.cmdInviaFile2.Key = "cmdInviaFile"
        Me.cmdInviaFile2.Name = "cmdInviaFile2"
        '
        'cmdEliminaDichiarazioni2
        '
        Me.cmdEliminaDichiarazioni2.Key = "cmdEliminaModello"
        Me.cmdEliminaDichiarazioni2.Name = "cmdEliminaDichiarazioni2"
        '
        'Separator2
        '
        Me.Separator2.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator2.Key = "Separator"
        Me.Separator2.Name = "Separator2"
        '
        'cmdImportDaAbaco1
        '
        Me.cmdImportDaAbaco1.Key = "cmdImportDaAbaco"
        Me.cmdImportDaAbaco1.Name = "cmdImportDaAbaco1"
        '
        'Lista
        '
        Me.Lista.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.cmdInserisci2, Me.cmdModifica2, Me.cmdElimina1, Me.Separator3, Me.cmdEliminaQuadro1, Me.Separator6, Me.cmdStampaGenerale2, Me.UiCommand9, Me.cmdExportCSV1})
        Me.Lista.Key = "Lista"
        Me.Lista.Name = "Lista"
        Me.Lista.Text = "&Lista"
        '
        'cmdInserisci2
        '
        Me.cmdInserisci2.Key = "cmdInserisci"
        Me.cmdInserisci2.Name = "cmdInserisci2"
        '
        'cmdModifica2
        '
        Me.cmdModifica2.Key = "cmdModifica"
        Me.cmdModifica2.Name = "cmdModifica2"
        '
        'cmdElimina1
        '
        Me.cmdElimina1.Key = "cmdElimina"
        Me.cmdElimina1.Name = "cmdElimina1"
        '
        'Separator3
        '
        Me.Separator3.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator3.Key = "Separator"
        Me.Separator3.Name = "Separator3"
        '
        'cmdEliminaQuadro1
        '
        Me.cmdEliminaQuadro1.Key = "cmdEliminaQuadro"
        Me.cmdEliminaQuadro1.Name = "cmdEliminaQuadro1"
        '
        'Separator6
        '
        Me.Separator6.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator6.Key = "Separator"
        Me.Separator6.Name = "Separator6"
        '
        'cmdStampaGenerale2
        '
        Me.cmdStampaGenerale2.Key = "cmdStampaGenerale"
        Me.cmdStampaGenerale2.Name = "cmdStampaGenerale2"
        '
        'UiCommand9
        '
        Me.UiCommand9.Key = "Importa Elenchi da File CSV"
        Me.UiCommand9.Name = "UiCommand9"
        '
        'cmdExportCSV1
        '
        Me.cmdExportCSV1.Key = "cmdExportCSV"
        Me.cmdExportCSV1.Name = "cmdExportCSV1"
        '
        'Tabelle
        '
        Me.Tabelle.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.PROVINCE1, Me.UiCommand7, Me.CODICEATTIVITA1})
        Me.Tabelle.Key = "Tabelle"
        Me.Tabelle.Name = "Tabelle"
        Me.Tabelle.Text = "&Tabelle"
        '
        'PROVINCE1
        '
        Me.PROVINCE1.Key = "PROVINCE"
        Me.PROVINCE1.Name = "PROVINCE1"
        '
        'UiCommand7
        '
        Me.UiCommand7.Key = "Paesi internazionali"
        Me.UiCommand7.Name = "UiCommand7"
        '
        'CODICEATTIVITA1
        '
        Me.CODICEATTIVITA1.Key = "CODICEATTIVITA"
        Me.CODICEATTIVITA1.Name = "CODICEATTIVITA1"
        '
        'cmdSalva
        '
        Me.cmdSalva.ImageIndex = 0
        Me.cmdSalva.Key = "cmdSalva"
        Me.cmdSalva.Name = "cmdSalva"
        Me.cmdSalva.Text = "&Salva"
        '
        'cmdAnnulla
        '
        Me.cmdAnnulla.ImageIndex = 1
        Me.cmdAnnulla.Key = "cmdAnnulla"
        Me.cmdAnnulla.Name = "cmdAnnulla"
        Me.cmdAnnulla.Text = "&Annulla"
        '
        'cmdElimina
        '
        Me.cmdElimina.Enabled = Janus.Windows.UI.InheritableBoolean.[False]
        Me.cmdElimina.ImageIndex = 10
        Me.cmdElimina.Key = "cmdElimina"
        Me.cmdElimina.Name = "cmdElimina"
        Me.cmdElimina.Shortcut = System.Windows.Forms.Shortcut.Del
        Me.cmdElimina.Text = "&Elimina Rigo"
        '
        'cmdInserisci
        '
        Me.cmdInserisci.Enabled = Janus.Windows.UI.InheritableBoolean.[False]
        Me.cmdInserisci.ImageIndex = 6
        Me.cmdInserisci.Key = "cmdInserisci"
        Me.cmdInserisci.Name = "cmdInserisci"
        Me.cmdInserisci.Shortcut = System.Windows.Forms.Shortcut.Ins
        Me.cmdInserisci.Text = "&Nuovo Rigo"
        '
        'cmdModifica
        '
        Me.cmdModifica.Enabled = Janus.Windows.UI.InheritableBoolean.[False]
        Me.cmdModifica.ImageIndex = 7
        Me.cmdModifica.Key = "cmdModifica"
        Me.cmdModifica.Name = "cmdModifica"
        Me.cmdModifica.Shortcut = System.Windows.Forms.Shortcut.CtrlIns
        Me.cmdModifica.Text = "&Modifica Rigo"
        '
        'cmdCambiaModello
        '
        Me.cmdCambiaModello.ImageIndex = 11
        Me.cmdCambiaModello.Key = "cmdCambiaModello"
        Me.cmdCambiaModello.Name = "cmdCambiaModello"
        Me.cmdCambiaModello.Text = "Torna alla scelta modelli."
        '
        'cmdEliminaModello
        '
        Me.cmdEliminaModello.ImageIndex = 2
        Me.cmdEliminaModello.Key = "cmdEliminaModello"
        Me.cmdEliminaModello.Name = "cmdEliminaModello"
        Me.cmdEliminaModello.Text = "&Elimina modello"
        '
        'PROVINCE
        '
        Me.PROVINCE.Key = "PROVINCE"
        Me.PROVINCE.Name = "PROVINCE"
        Me.PROVINCE.Text = "Province italiane"
        '
        'UiCommand1
        '
        Me.UiCommand1.Key = "Informazioni Su..."
        Me.UiCommand1.Name = "UiCommand1"
        Me.UiCommand1.Text = "Informazioni Su..."
        '
        'UiCommand4
        '
        Me.UiCommand4.Key = "Controlla Aggiornamenti"
        Me.UiCommand4.Name = "UiCommand4"
        Me.UiCommand4.Text = "Controlla Aggiornamenti"
        '
        'MenuAbout
        '
        Me.MenuAbout.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.UiCommand3, Me.UiCommand5})
        Me.MenuAbout.Key = "MenuAbout"
        Me.MenuAbout.Name = "MenuAbout"
        Me.MenuAbout.Text = "&?"
        '
        'UiCommand3
        '
        Me.UiCommand3.Key = "Informazioni Su..."
        Me.UiCommand3.Name = "UiCommand3"
        '
        'UiCommand5
        '
        Me.UiCommand5.Key = "Controlla Aggiornamenti"
        Me.UiCommand5.Name = "UiCommand5"
        '
        'cmdInviaFile
        '
        Me.cmdInviaFile.ImageIndex = 12
        Me.cmdInviaFile.Key = "cmdInviaFile"
        Me.cmdInviaFile.Name = "cmdInviaFile"
        Me.cmdInviaFile.Text = "Invia file"
        '
        'UiCommand6
        '
        Me.UiCommand6.Key = "Paesi internazionali"
        Me.UiCommand6.Name = "UiCommand6"
        Me.UiCommand6.Text = "Paesi internazionali"
        '
        'UiCommand8
        '
        Me.UiCommand8.Key = "Importa Elenchi da File CSV"
        Me.UiCommand8.Name = "UiCommand8"
        Me.UiCommand8.Text = "Importa Elenchi da File CSV"
        '
        'cmdStampaLista
        '
        Me.cmdStampaLista.Enabled = Janus.Windows.UI.InheritableBoolean.[False]
        Me.cmdStampaLista.ImageIndex = 3
        Me.cmdStampaLista.Key = "cmdStampaLista"
        Me.cmdStampaLista.Name = "cmdStampaLista"
        Me.cmdStampaLista.Text = "&Stampa quadro"
        '
        'cmdStampaGenerale
        '
        Me.cmdStampaGenerale.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.cmdStampaModello1, Me.cmdStampaLista3, Me.UiCommand10})
        Me.cmdStampaGenerale.CommandType = Janus.Windows.UI.CommandBars.CommandType.CommandGroup
        Me.cmdStampaGenerale.ImageIndex = 3
        Me.cmdStampaGenerale.Key = "cmdStampaGenerale"
        Me.cmdStampaGenerale.Name = "cmdStampaGenerale"
        Me.cmdStampaGenerale.Text = "Stampe"
        '
        'cmdStampaModello1
        '
        Me.cmdStampaModello1.Key = "cmdStampaModello"
        Me.cmdStampaModello1.Name = "cmdStampaModello1"
        '
        'cmdStampaLista3
        '
        Me.cmdStampaLista3.Key = "cmdStampaLista"
        Me.cmdStampaLista3.Name = "cmdStampaLista3"
        '
        'UiCommand10
        '
        Me.UiCommand10.Key = "cmdStampaImpegno"
        Me.UiCommand10.Name = "UiCommand10"
        '
        'cmdStampaImpegno
        '
        Me.cmdStampaImpegno.ImageIndex = 13
        Me.cmdStampaImpegno.Key = "cmdStampaImpegno"
        Me.cmdStampaImpegno.Name = "cmdStampaImpegno"
        Me.cmdStampaImpegno.Text = "Stampa impegno a trasmettere + frontespizio + quadro TU riepilogo"
        '
        'cmdStampaModello
        '
        Me.cmdStampaModello.ImageIndex = 13
        Me.cmdStampaModello.Key = "cmdStampaModello"
        Me.cmdStampaModello.Name = "cmdStampaModello"
        Me.cmdStampaModello.Text = "Stampa Modello"
        '
        'CODICEATTIVITA
        '
        Me.CODICEATTIVITA.Key = "CODICEATTIVITA"
        Me.CODICEATTIVITA.Name = "CODICEATTIVITA"
        Me.CODICEATTIVITA.Text = "Codici attività"
        '
        'cmdImportDaAbaco
        '
        Me.cmdImportDaAbaco.ImageIndex = 14
        Me.cmdImportDaAbaco.Key = "cmdImportDaAbaco"
        Me.cmdImportDaAbaco.Name = "cmdImportDaAbaco"
        Me.cmdImportDaAbaco.Text = "Importa dati da Abaco Enterprise"
        Me.cmdImportDaAbaco.Visible = Janus.Windows.UI.InheritableBoolean.[False]
        '
        'cmdExportCSV
        '
        Me.cmdExportCSV.Enabled = Janus.Windows.UI.InheritableBoolean.[False]
        Me.cmdExportCSV.ImageIndex = 15
        Me.cmdExportCSV.Key = "cmdExportCSV"
        Me.cmdExportCSV.Name = "cmdExportCSV"
        Me.cmdExportCSV.Text = "Esporta quadro per foglio di calcolo"
        '
        'cmdEliminaQuadro
        '
        Me.cmdEliminaQuadro.Enabled = Janus.Windows.UI.InheritableBoolean.[False]
        Me.cmdEliminaQuadro.ImageIndex = 16
        Me.cmdEliminaQuadro.Key = "cmdEliminaQuadro"
        Me.cmdEliminaQuadro.Name = "cmdEliminaQuadro"
        Me.cmdEliminaQuadro.Text = "Cancella Quadro"
        '
        'LeftRebar1
        '
        Me.LeftRebar1.CommandManager = Me.uiCommandManagerStandard
        Me.LeftRebar1.Dock = System.Windows.Forms.DockStyle.Left
        Me.LeftRebar1.Location = New System.Drawing.Point(0, 0)
        Me.LeftRebar1.Name = "LeftRebar1"
        Me.LeftRebar1.Size = New System.Drawing.Size(0, 0)
        '
        'RightRebar1
        '
        Me.RightRebar1.CommandManager = Me.uiCommandManagerStandard
        Me.RightRebar1.Dock = System.Windows.Forms.DockStyle.Right
        Me.RightRebar1.Location = New System.Drawing.Point(0, 0)
        Me.RightRebar1.Name = "RightRebar1"
        Me.RightRebar1.Size = New System.Drawing.Size(0, 0)
        '
        'TopRebar1
        '
        Me.TopRebar1.CommandBars.AddRange(New Janus.Windows.UI.CommandBars.UICommandBar() {Me.UiCommandBarMenu, Me.UiCommandBarBottoni})
        Me.TopRebar1.CommandManager = Me.uiCommandManagerStandard
        Me.TopRebar1.Controls.Add(Me.UiCommandBarMenu)
        Me.TopRebar1.Controls.Add(Me.UiCommandBarBottoni)
        Me.TopRebar1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TopRebar1.Location = New System.Drawing.Point(0, 0)
        Me.TopRebar1.Name = "TopRebar1"
        Me.TopRebar1.Size = New System.Drawing.Size(969, 50)
        Me.TopRebar1.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
        '
        'printDocument
        '
        Me.printDocument.PrintCellBackground = False
        '
        'ttGriglie
        '
        Me.ttGriglie.ShowAlways = True
        Me.ttGriglie.ToolTipTitle = "Gestione sezioni"
        '
        'stbModello
        '
        Me.stbModello.ImageList = Me.smallImageListStandard
        Me.stbModello.LeftPanelCommands.AddRange(New Janus.Windows.Ribbon.CommandBase() {Me.stbPanelLeft, Me.stbPanelLeftAna, Me.stbPanelLeftTempo})
        Me.stbModello.Location = New System.Drawing.Point(0, 676)
        Me.stbModello.Name = "stbModello"
        Me.stbModello.RightPanelCommands.AddRange(New Janus.Windows.Ribbon.CommandBase() {Me.stbPanelRight})
        Me.stbModello.ShowToolTips = False
        Me.stbModello.Size = New System.Drawing.Size(969, 22)
        Me.stbModello.SuperTipComponent.AutoPopDelay = 2000
        Me.stbModello.SuperTipComponent.ImageList = Nothing
        Me.stbModello.TabIndex = 1
        Me.stbModello.UseCompatibleTextRendering = False
        '
        'stbPanelLeft
        '
        Me.stbPanelLeft.ImageKey = "cambia_Modello.jpg"
        Me.stbPanelLeft.Key = "stbPanelLeft"
        Me.stbPanelLeft.Name = "stbPanelLeft"
        '
        'stbPanelLeftAna
        '
        Me.stbPanelLeftAna.ImageKey = "eu1.jpg"
        Me.stbPanelLeftAna.Key = "stbPanelLeftAna"
        Me.stbPanelLeftAna.Name = "stbPanelLeftAna"
        '
        'stbPanelLeftTempo
        '
        Me.stbPanelLeftTempo.Control = Me.pgbTempo
        Me.stbPanelLeftTempo.ControlWidth = 300
        Me.stbPanelLeftTempo.Key = "ContainerControlCommand1"
        Me.stbPanelLeftTempo.Name = "stbPanelLeftTempo"
        Me.stbPanelLeftTempo.Visible = False
        '
        'pgbTempo
        '
        Me.pgbTempo.Location = New System.Drawing.Point(48, 5)
        Me.pgbTempo.Name = "pgbTempo"
        Me.pgbTempo.Size = New System.Drawing.Size(300, 14)
        Me.pgbTempo.TabIndex = 5
        Me.pgbTempo.Visible = False
        '
        'stbPanelRight
        '
        Me.stbPanelRight.Key = "stbPanelRight"
        Me.stbPanelRight.Name = "stbPanelRight"
        '
        'File2
        '
        Me.File2.Key = "File"
        Me.File2.Name = "File2"
        '
        'OfficeFormAdorner1
        '
        Me.OfficeFormAdorner1.Form = Me
        Me.OfficeFormAdorner1.VisualStyle = Janus.Windows.Ribbon.VisualStyle.Office2010
        '
        'frmModello
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(969, 698)
        Me.Controls.Add(Me.stbModello)
        Me.Controls.Add(Me.grpModello)
        Me.Controls.Add(Me.TopRebar1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmModello"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Modello di Comunicazione Polivalente (Spesometro 2016)"
        CType(Me.grpModello, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpModello.ResumeLayout(False)
        CType(Me.tabModello, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabModello.ResumeLayout(False)
        Me.UiTabPageDati.ResumeLayout(False)
        CType(Me.UiGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox1.ResumeLayout(False)
        Me.UiGroupBox1.PerformLayout()
        CType(Me.UiGroupBox24, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox24.ResumeLayout(False)
        Me.UiGroupBox24.PerformLayout()
        CType(Me.grpFormato, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpFormato.ResumeLayout(False)
        Me.grpFormato.PerformLayout()
        CType(Me.UiGroupBox7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox7.ResumeLayout(False)
        CType(Me.UiGroupBox6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox6.ResumeLayout(False)
        Me.UiGroupBox6.PerformLayout()
        CType(Me.UiGroupBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox3.ResumeLayout(False)
        Me.UiGroupBox3.PerformLayout()
        CType(Me.UiGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox2.ResumeLayout(False)
        Me.UiGroupBox2.PerformLayout()
        CType(Me.UiGroupBox5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox5.ResumeLayout(False)
        Me.UiGroupBox5.PerformLayout()
        CType(Me.grpTipoModello, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpTipoModello.ResumeLayout(False)
        Me.grpTipoModello.PerformLayout()
        Me.UiTabPageFA.ResumeLayout(False)
        CType(Me.UiGroupBox15, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox15.ResumeLayout(False)
        Me.UiGroupBox15.PerformLayout()
        CType(Me.grpDettaglio1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDettaglio1.ResumeLayout(False)
        CType(Me.rptcFA, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiTabPageSA.ResumeLayout(False)
        CType(Me.UiGroupBox16, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox16.ResumeLayout(False)
        Me.UiGroupBox16.PerformLayout()
        CType(Me.grpDettaglio2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDettaglio2.ResumeLayout(False)
        CType(Me.rptcSA, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiTabPageBL.ResumeLayout(False)
        CType(Me.UiGroupBox17, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox17.ResumeLayout(False)
        Me.UiGroupBox17.PerformLayout()
        CType(Me.grpDettaglio3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDettaglio3.ResumeLayout(False)
        CType(Me.rptcBL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiTabPageFE.ResumeLayout(False)
        CType(Me.UiGroupBox18, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox18.ResumeLayout(False)
        Me.UiGroupBox18.PerformLayout()
        CType(Me.grpDettaglio4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDettaglio4.ResumeLayout(False)
        CType(Me.rptcFE, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiTabPageNE.ResumeLayout(False)
        CType(Me.UiGroupBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox4.ResumeLayout(False)
        Me.UiGroupBox4.PerformLayout()
        CType(Me.grpDettaglio5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDettaglio5.ResumeLayout(False)
        CType(Me.rptcNE, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiTabPageDF.ResumeLayout(False)
        CType(Me.UiGroupBox21, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox21.ResumeLayout(False)
        Me.UiGroupBox21.PerformLayout()
        CType(Me.UiGroupBox22, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox22.ResumeLayout(False)
        CType(Me.rptcDF, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiTabPageFR.ResumeLayout(False)
        CType(Me.UiGroupBox19, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox19.ResumeLayout(False)
        Me.UiGroupBox19.PerformLayout()
        CType(Me.UiGroupBox20, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox20.ResumeLayout(False)
        CType(Me.rptcFR, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiTabPageNR.ResumeLayout(False)
        CType(Me.UiGroupBox13, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox13.ResumeLayout(False)
        Me.UiGroupBox13.PerformLayout()
        CType(Me.UiGroupBox14, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox14.ResumeLayout(False)
        CType(Me.rptcNR, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiTabPageFN.ResumeLayout(False)
        CType(Me.UiGroupBox8, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox8.ResumeLayout(False)
        Me.UiGroupBox8.PerformLayout()
        CType(Me.UiGroupBox23, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox23.ResumeLayout(False)
        CType(Me.rptcFN, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiTabPageTU.ResumeLayout(False)
        CType(Me.UiGroupBox9, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox9.ResumeLayout(False)
        Me.UiGroupBox9.PerformLayout()
        CType(Me.UiGroupBox10, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox10.ResumeLayout(False)
        CType(Me.rptcTU, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiTabPageSE.ResumeLayout(False)
        CType(Me.UiGroupBox11, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox11.ResumeLayout(False)
        Me.UiGroupBox11.PerformLayout()
        CType(Me.UiGroupBox12, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox12.ResumeLayout(False)
        CType(Me.rptcSE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiCommandManagerStandard, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiContextMenuRighi, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiCommandBarMenu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiCommandBarBottoni, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TopRebar1.ResumeLayout(False)
        CType(Me.OfficeFormAdorner1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
