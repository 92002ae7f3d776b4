' Sets up the form for one combination of model type and data kind. It stores the two codes it is
' given, marks the matching "X" labels and copies the protocol numbers when the model type is "1"
' or "2". It then rebuilds the column layout of each Janus GridEX grid that belongs to the chosen
' data kind. CreaColonne does all of this in a fixed order: the model-type block runs first, then
' the status caption, then one Select Case branch for "A", "D", "BL" or "SE". Each branch enables
' the tab pages it uses and sets the year label and the period controls. For each of its grids,
' the branch clears the columns and adds them again with captions, alignment, number format and
' source field name, and the string passed to Add is also the key that later lines use to reach
' the column.
Imports Janus.Windows.GridEX
Imports ADODB
Imports Microsoft.Win32
Imports System.Data.OleDb
Imports ZallaFenGestioneErrore

Partial Public Class frmModello
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Works entirely through side effects on the form's controls and two form-level members, and
    ''' returns nothing. cProtocolloTelematico and cProtocollo are read only when the model type is
    ''' "1" or "2". If the data-kind code is not "A", "D", "BL" or "SE", no grid, tab page, year
    ''' label or period control is touched, but the model-type labels and the status caption are
    ''' still updated. Nothing here clears labels marked "X" or tab pages enabled by an earlier
    ''' call.
    ''' </summary>
    Public Sub CreaColonne(ByVal cTipoModello As String, ByVal cProtocolloTelematico As String, ByVal cProtocollo As String, ByVal cTipoDati_A_D_BL_SE As String)

        ' Both codes are kept in form-level members before any branch runs, so they hold the raw
        ' arguments even when a code matches no branch. The comparisons below read these members,
        ' not the parameters.
        TipoModello = cTipoModello
        TipoDati_A_D_BL_SE = cTipoDati_A_D_BL_SE

        ' CREA COLONNE PROSPETTO 
        If TipoModello = "0" Then
            ' Model type "0" marks only its own box. The two protocol labels keep whatever text
            ' they already had.
            lblTIPOINVIO_0.Text = "X"
        ElseIf TipoModello = "1" Then
            ' Model type "1" marks its box and copies both protocol strings: the telematic
            ' protocol goes to lblPROTOCOLLO_SOST_ANN and the plain protocol goes to
            ' lblPROTOCOLLO.
            lblTIPOINVIO_1.Text = "X"
            lblPROTOCOLLO_SOST_ANN.Text = cProtocolloTelematico
            lblPROTOCOLLO.Text = cProtocollo
        ElseIf TipoModello = "2" Then
            ' Model type "2" copies the protocols in the same way as "1" and also disables a block
            ' of tab pages just below.
            lblTIPOINVIO_2.Text = "X"
            lblPROTOCOLLO_SOST_ANN.Text = cProtocolloTelematico
            lblPROTOCOLLO.Text = cProtocollo
            ' The loop covers indices 1 to 11 inclusive, which is eleven pages, and leaves page 0
            ' as it is, so tabModello must have at least twelve pages. The Select Case below runs
            ' after this loop and enables its pages by name. As a result, under model type "2",
            ' any of these eleven pages that the chosen branch names ends up enabled again, and
            ' the rest stay disabled.
            For loop1 As Integer = 1 To 11
                tabModello.TabPages(loop1).Enabled = False
            Next
        End If

        ' The status panel shows the caption of the model-type group. This runs for every model
        ' type, including values that matched none of the three cases above.
        stbPanelLeft.Text = grpTipoModello.Text

        ' Picks which grids to rebuild. Two branches share a grid: "A" and "BL" both rebuild
        ' rptcBL, and "D" and "SE" both rebuild rptcSE. The code for a shared grid appears once in
        ' each of its branches, so it must be changed in both places to stay the same.
        Select Case TipoDati_A_D_BL_SE

            ' Data kind "A" rebuilds three grids, rptcFA, rptcSA and rptcBL, fixes the year at
            ' 2015 and locks every period control.
            Case "A"
                ' The Integer 2015 is converted to the text "2015" when it is assigned to the
                ' label's Text.
                lblANNO.Text = 2015
                ' Under "A", "D" and "BL" both period options and both spinners are disabled and
                ' the first option is unchecked. Only "SE" enables the first option and the month
                ' spinner.
                optPeriodo1.Enabled = False
                optPeriodo2.Enabled = False
                optPeriodo1.Checked = False
                udMese.Enabled = False
                udTrimestre.Enabled = False
                ' Marks the data-kind-A box. The "BL" branch marks this same box as well as its
                ' own lblBL.
                lblTIPO_DATI_A.Text = "X"

                ' Pages are reached by name here, so the order of the tab pages does not matter
                ' for these lines. This method only ever sets Enabled to True on named pages. The
                ' single place it disables pages is the index loop run for model type "2".
                tabModello.TabPages("UiTabPageFA").Enabled = True
                ' COLUMNS HEADER
                rptcFA.RootTable.HeaderLines = 3
                ' Together with the three header lines set just above, this lets long captions
                ' such as "12) Pass. Tot.imponibile, non imp., esenti" wrap within the header,
                ' centered, rather than widening the column.
                rptcFA.RootTable.HeaderFormatStyle.TextAlignment = TextAlignment.Center
                ' Unbound mode means the grid does not take its rows from a bound data source. The
                ' layout comes only from the columns added in the lines below.
                rptcFA.BoundMode = BoundMode.Unbound
                ' SVUOTA LE COLONNE
                rptcFA.RootTable.Columns.Clear()
                ' Because the column collection was emptied just above, the grid ends up holding
                ' only these columns even if it was set up before. The order of the Add calls is
                ' the order shown from left to right. "Prog." comes first and is hidden; its width
                ' of 50 matters only if it is made visible.
                rptcFA.RootTable.Columns.Add("Prog.")
                rptcFA.RootTable.Columns("Prog.").Width = 50
                rptcFA.RootTable.Columns("Prog.").Visible = False
                ' The numeric prefix in each caption follows the order of the Add calls, from 1 to
                ' 16. Each caption string is also the key looked up further down, including the
                ' trailing period in columns 11 and 16, so renaming a caption here means renaming
                ' every lookup of it.
                rptcFA.RootTable.Columns.Add("1) Partita IVA")
                rptcFA.RootTable.Columns.Add("2) Codice fiscale")
                rptcFA.RootTable.Columns.Add("3) Docum. Riepilog.")
                rptcFA.RootTable.Columns.Add("4) N. Op. Attive")
                rptcFA.RootTable.Columns.Add("5) N. Op. Passive")
                rptcFA.RootTable.Columns.Add("6) Noleggio Leasing")
                rptcFA.RootTable.Columns.Add("7) Att. Tot.imponibile, non imp., esenti")
                rptcFA.RootTable.Columns.Add("8) Att. Tot.imposta")
                rptcFA.RootTable.Columns.Add("9) Att. Oper. con IVA non esposta")
                rptcFA.RootTable.Columns.Add("10) Att. Tot. note di variazione")
                rptcFA.RootTable.Columns.Add("11) Att. Tot imposta note di variazione.")
                rptcFA.RootTable.Columns.Add("12) Pass. Tot.imponibile, non imp., esenti")
                rptcFA.RootTable.Columns.Add("13) Pass. Tot.imposta")
                rptcFA.RootTable.Columns.Add("14) Pass. Oper. con IVA non esposta")
                rptcFA.RootTable.Columns.Add("15) Pass. Tot. note di variazione")
                rptcFA.RootTable.Columns.Add("16) Pass. Tot imposta note di variazione.")
                ' FORMAT COLUMNS
                rptcFA.RootTable.Columns("6) Noleggio Leasing").TextAlignment = TextAlignment.Center
                ' Far alignment puts the twelve numeric columns (4, 5 and 7 to 16) against the
                ' right edge in a left-to-right layout, so their digits line up. Column 6, on the
                ' line above, is centered, and columns 1 to 3 keep the default alignment.
                rptcFA.RootTable.Columns("4) N. Op. Attive").TextAlignment = TextAlignment.Far
                rptcFA.RootTable.Columns("5) N. Op. Passive").TextAlignment = TextAlignment.Far
                rptcFA.RootTable.Columns("7) Att. Tot.imponibile, non imp., esenti").TextAlignment = TextAlignment.Far
                rptcFA.RootTable.Columns("8) Att. Tot.imposta").TextAlignment = TextAlignment.Far
                rptcFA.RootTable.Columns("9) Att. Oper. con IVA non esposta").TextAlignment = TextAlignment.Far
                rptcFA.RootTable.Columns("10) Att. Tot. note di variazione").TextAlignment = TextAlignment.Far
                rptcFA.RootTable.Columns("11) Att. Tot imposta note di variazione.").TextAlignment = TextAlignment.Far
                rptcFA.RootTable.Columns("12) Pass. Tot.imponibile, non imp., esenti").TextAlignment = TextAlignment.Far
                rptcFA.RootTable.Columns("13) Pass. Tot.imposta").TextAlignment = TextAlignment.Far
                rptcFA.RootTable.Columns("14) Pass. Oper. con IVA non esposta").TextAlignment = TextAlignment.Far
                rptcFA.RootTable.Columns("15) Pass. Tot. note di variazione").TextAlignment = TextAlignment.Far
                rptcFA.RootTable.Columns("16) Pass. Tot imposta note di variazione.").TextAlignment = TextAlignment.Far

                ' The same twelve columns switch to user-defined formatting, which pairs each
                ' column with the FormatString assigned to it below. Columns left at their default
                ' mode show the raw value.
                rptcFA.RootTable.Columns("4) N. Op. Attive").FormatMode = FormatMode.UserDefined
                rptcFA.RootTable.Columns("5) N. Op. Passive").FormatMode = FormatMode.UserDefined
                rptcFA.RootTable.Columns("7) Att. Tot.imponibile, non imp., esenti").FormatMode = FormatMode.UserDefined
                rptcFA.RootTable.Columns("8) Att. Tot.imposta").FormatMode = FormatMode.UserDefined
                rptcFA.RootTable.Columns("9) Att. Oper. con IVA non esposta").FormatMode = FormatMode.UserDefined
                rptcFA.RootTable.Columns("10) Att. Tot. note di variazione").FormatMode = FormatMode.UserDefined
                rptcFA.RootTable.Columns("11) Att. Tot imposta note di variazione.").FormatMode = FormatMode.UserDefined
                rptcFA.RootTable.Columns("12) Pass. Tot.imponibile, non imp., esenti").FormatMode = FormatMode.UserDefined
                rptcFA.RootTable.Columns("13) Pass. Tot.imposta").FormatMode = FormatMode.UserDefined
                rptcFA.RootTable.Columns("14) Pass. Oper. con IVA non esposta").FormatMode = FormatMode.UserDefined
                rptcFA.RootTable.Columns("15) Pass. Tot. note di variazione").FormatMode = FormatMode.UserDefined
                rptcFA.RootTable.Columns("16) Pass. Tot imposta note di variazione.").FormatMode = FormatMode.UserDefined

                ' The composite format "{0:#,###}" groups thousands and drops decimals by
                ' rounding. For example, 1234567 shows as "1,234,567", or as "1.234.567" under an
                ' Italian culture, because the group separator comes from the current culture.
                ' 999.6 rounds to "1,000", and -1500 shows as "-1,500". A zero shows as an empty
                ' cell, because every digit placeholder is optional.
                rptcFA.RootTable.Columns("4) N. Op. Attive").FormatString = "{0:#,###}"
                rptcFA.RootTable.Columns("5) N. Op. Passive").FormatString = "{0:#,###}"
                rptcFA.RootTable.Columns("7) Att. Tot.imponibile, non imp., esenti").FormatString = "{0:#,###}"
                rptcFA.RootTable.Columns("8) Att. Tot.imposta").FormatString = "{0:#,###}"
                rptcFA.RootTable.Columns("9) Att. Oper. con IVA non esposta").FormatString = "{0:#,###}"
                rptcFA.RootTable.Columns("10) Att. Tot. note di variazione").FormatString = "{0:#,###}"
                rptcFA.RootTable.Columns("11) Att. Tot imposta note di variazione.").FormatString = "{0:#,###}"
                rptcFA.RootTable.Columns("12) Pass. Tot.imponibile, non imp., esenti").FormatString = "{0:#,###}"
                rptcFA.RootTable.Columns("13) Pass. Tot.imposta").FormatString = "{0:#,###}"
                rptcFA.RootTable.Columns("14) Pass. Oper. con IVA non esposta").FormatString = "{0:#,###}"
                rptcFA.RootTable.Columns("15) Pass. Tot. note di variazione").FormatString = "{0:#,###}"
                rptcFA.RootTable.Columns("16) Pass. Tot imposta note di variazione.").FormatString = "{0:#,###}"

                ' DATA MEMBER
                rptcFA.RootTable.Columns("Prog.").DataMember = "PROGRESSIVO"
                ' The source must expose fields with exactly these names. This grid uses the short
                ' names PIVA and CF, while rptcFE, rptcNE, rptcFR and rptcNR use PARTITA_IVA and
                ' CODICE_FISCALE, so a record source cannot be swapped between them unchanged.
                rptcFA.RootTable.Columns("1) Partita IVA").DataMember = "PIVA"
                rptcFA.RootTable.Columns("2) Codice fiscale").DataMember = "CF"
                rptcFA.RootTable.Columns("3) Docum. Riepilog.").DataMember = "DOC_RIEPILOGATIVO"
                rptcFA.RootTable.Columns("4) N. Op. Attive").DataMember = "N_ATTIVE"
                rptcFA.RootTable.Columns("5) N. Op. Passive").DataMember = "N_PASSIVE"
                rptcFA.RootTable.Columns("6) Noleggio Leasing").DataMember = "NOLEGGIO_LEASING"
                ' Columns 7 to 11 read ATTIVE_* fields and columns 12 to 16 read PASSIVE_* fields.
                ' The _NC suffix goes with the two "note di variazione" captions in each group.
                rptcFA.RootTable.Columns("7) Att. Tot.imponibile, non imp., esenti").DataMember = "ATTIVE_IMPONIBILE"
                rptcFA.RootTable.Columns("8) Att. Tot.imposta").DataMember = "ATTIVE_IMPOSTA"
                rptcFA.RootTable.Columns("9) Att. Oper. con IVA non esposta").DataMember = "ATTIVE_IVA_NO_ESPOSTA"
                rptcFA.RootTable.Columns("10) Att. Tot. note di variazione").DataMember = "ATTIVE_NC"
                rptcFA.RootTable.Columns("11) Att. Tot imposta note di variazione.").DataMember = "ATTIVE_IMPOSTA_NC"
                rptcFA.RootTable.Columns("12) Pass. Tot.imponibile, non imp., esenti").DataMember = "PASSIVE_IMPONIBILE"
                rptcFA.RootTable.Columns("13) Pass. Tot.imposta").DataMember = "PASSIVE_IMPOSTA"
                rptcFA.RootTable.Columns("14) Pass. Oper. con IVA non esposta").DataMember = "PASSIVE_IVA_NO_ESPOSTA"
                rptcFA.RootTable.Columns("15) Pass. Tot. note di variazione").DataMember = "PASSIVE_NC"
                rptcFA.RootTable.Columns("16) Pass. Tot imposta note di variazione.").DataMember = "PASSIVE_IMPOSTA_NC"


                ' Second grid of branch "A". It follows the same steps as rptcFA: header, unbound
                ' mode, clear, then add the columns. It has four visible columns after the hidden
                ' "Prog.".
                tabModello.TabPages("UiTabPageSA").Enabled = True
                ' COLUMNS HEADER
                rptcSA.RootTable.HeaderLines = 3
                rptcSA.RootTable.HeaderFormatStyle.TextAlignment = TextAlignment.Center
                rptcSA.BoundMode = BoundMode.Unbound
                ' SVUOTA LE COLONNE
                rptcSA.RootTable.Columns.Clear()
                rptcSA.RootTable.Columns.Add("Prog.")
                rptcSA.RootTable.Columns("Prog.").Width = 50
                rptcSA.RootTable.Columns("Prog.").Visible = False
                ' The caption strings here are independent of the ones in rptcFA. Only the hidden
                ' "Prog." key is the same in every grid.
                rptcSA.RootTable.Columns.Add("1) Codice Fiscale del Cliente")
                rptcSA.RootTable.Columns.Add("2) N. delle operazioni")
                rptcSA.RootTable.Columns.Add("3) Importo complessivo")
                rptcSA.RootTable.Columns.Add("4) Noleggio Leasing")

                ' FORMAT COLUMNS
                rptcSA.RootTable.Columns("4) Noleggio Leasing").TextAlignment = TextAlignment.Center
                ' Column 4 is centered on the line above. The count in column 2 and the amount in
                ' column 3 are right-aligned and, just below, get the same thousands format as
                ' rptcFA.
                rptcSA.RootTable.Columns("2) N. delle operazioni").TextAlignment = TextAlignment.Far
                rptcSA.RootTable.Columns("3) Importo complessivo").TextAlignment = TextAlignment.Far

                rptcSA.RootTable.Columns("2) N. delle operazioni").FormatMode = FormatMode.UserDefined
                rptcSA.RootTable.Columns("3) Importo complessivo").FormatMode = FormatMode.UserDefined

                ' Both formatted columns use the rules described for rptcFA. A count of 1200
                ' operations shows as "1,200" under an English culture, and a count of zero shows
                ' as blank.
                rptcSA.RootTable.Columns("2) N. delle operazioni").FormatString = "{0:#,###}"
                rptcSA.RootTable.Columns("3) Importo complessivo").FormatString = "{0:#,###}"

                ' DATA MEMBER
                rptcSA.RootTable.Columns("Prog.").DataMember = "PROGRESSIVO"
                ' CF and NOLEGGIO_LEASING are the same field names that rptcFA uses. N_OPERAZIONI
                ' and IMPORTO are specific to this grid in this branch.
                rptcSA.RootTable.Columns("1) Codice Fiscale del Cliente").DataMember = "CF"
                rptcSA.RootTable.Columns("2) N. delle operazioni").DataMember = "N_OPERAZIONI"
                rptcSA.RootTable.Columns("3) Importo complessivo").DataMember = "IMPORTO"
                rptcSA.RootTable.Columns("4) Noleggio Leasing").DataMember = "NOLEGGIO_LEASING"

                ' Third grid of branch "A". This block matches the one in branch "BL" line for
                ' line, so the two data kinds show rptcBL in the same way only as long as both
                ' copies are edited together.
                tabModello.TabPages("UiTabPageBL").Enabled = True
                ' COLUMNS HEADER
                rptcBL.RootTable.HeaderLines = 3
                rptcBL.RootTable.HeaderFormatStyle.TextAlignment = TextAlignment.Center
                rptcBL.BoundMode = BoundMode.Unbound
                ' SVUOTA LE COLONNE
                rptcBL.RootTable.Columns.Clear()
                rptcBL.RootTable.Columns.Add("Prog.")
                rptcBL.RootTable.Columns("Prog.").Width = 50
                rptcBL.RootTable.Columns("Prog.").Visible = False
                ' The captions are numbered as section.field, from 1.1 to 8.2, which gives 25
                ' visible columns. With the hidden "Prog." in front and "ID_ANA" added after them,
                ' the grid holds 27 columns.
                rptcBL.RootTable.Columns.Add("1.1) Cognome")
                rptcBL.RootTable.Columns.Add("1.2) Nome")
                rptcBL.RootTable.Columns.Add("1.3) Data di nascita")
                rptcBL.RootTable.Columns.Add("1.4) Comune/Stato estero di nascita")
                rptcBL.RootTable.Columns.Add("1.5) Prov.")
                rptcBL.RootTable.Columns.Add("1.6) Cod. Stato Est.")
                rptcBL.RootTable.Columns.Add("1.7) Denominazione/Ragione sociale")
                rptcBL.RootTable.Columns.Add("1.8) Città estera della sede legale")
                rptcBL.RootTable.Columns.Add("1.9) Cod. Stato est. sede")
                rptcBL.RootTable.Columns.Add("1.10) Indirizzo estero della sede legale")
                rptcBL.RootTable.Columns.Add("2.1) Codice identificativo IVA")
                rptcBL.RootTable.Columns.Add("2.2) Op. con paesi con fisc. priv.")
                rptcBL.RootTable.Columns.Add("2.3) Op. con soggetti non resid.")
                rptcBL.RootTable.Columns.Add("2.4) Acq. servizi da non resid.")
                rptcBL.RootTable.Columns.Add("3.1) Att. Tot.imponibile, non imp., esenti")
                rptcBL.RootTable.Columns.Add("3.2) Att. Tot.imposta")
                rptcBL.RootTable.Columns.Add("4.1) Att. Oper. no IVA cessione beni")
                rptcBL.RootTable.Columns.Add("4.2) Att. Oper. no IVA prest. servizi")
                rptcBL.RootTable.Columns.Add("5.1) Att. Tot imponibile note di variazione.")
                rptcBL.RootTable.Columns.Add("5.2) Att. Tot imposta note di variazione.")
                rptcBL.RootTable.Columns.Add("6.1) Pass. Tot.imponibile, non imp., esenti")
                rptcBL.RootTable.Columns.Add("6.2) Pass. Tot.imposta")
                rptcBL.RootTable.Columns.Add("7.1) Pass. Oper. con IVA non esposta")
                rptcBL.RootTable.Columns.Add("8.1) Pass. Tot. note di variazione")
                rptcBL.RootTable.Columns.Add("8.2) Pass. Tot imposta note di variazione.")

                ' ID_ANA NON VISIBILE
                rptcBL.RootTable.Columns.Add("ID_ANA")
                ' ID_ANA is added after all visible columns, so it sits at the far right, and it
                ' is hidden. Its key, caption and source field all use the same string "ID_ANA".
                ' Only rptcBL and rptcSE carry this column.
                rptcBL.RootTable.Columns("ID_ANA").Visible = False

                ' FORMAT COLUMNS
                rptcBL.RootTable.Columns("2.2) Op. con paesi con fisc. priv.").TextAlignment = TextAlignment.Center
                ' Three columns in section 2 (2.2 to 2.4) are centered on these lines. The eleven
                ' amount columns, from 3.1 to 8.2, are right-aligned. The identity columns in
                ' section 1 and 2.1 keep the default alignment.
                rptcBL.RootTable.Columns("2.3) Op. con soggetti non resid.").TextAlignment = TextAlignment.Center
                rptcBL.RootTable.Columns("2.4) Acq. servizi da non resid.").TextAlignment = TextAlignment.Center
                rptcBL.RootTable.Columns("3.1) Att. Tot.imponibile, non imp., esenti").TextAlignment = TextAlignment.Far
                rptcBL.RootTable.Columns("3.2) Att. Tot.imposta").TextAlignment = TextAlignment.Far
                rptcBL.RootTable.Columns("4.1) Att. Oper. no IVA cessione beni").TextAlignment = TextAlignment.Far
                rptcBL.RootTable.Columns("4.2) Att. Oper. no IVA prest. servizi").TextAlignment = TextAlignment.Far
                rptcBL.RootTable.Columns("5.1) Att. Tot imponibile note di variazione.").TextAlignment = TextAlignment.Far
                rptcBL.RootTable.Columns("5.2) Att. Tot imposta note di variazione.").TextAlignment = TextAlignment.Far
                rptcBL.RootTable.Columns("6.1) Pass. Tot.imponibile, non imp., esenti").TextAlignment = TextAlignment.Far
                rptcBL.RootTable.Columns("6.2) Pass. Tot.imposta").TextAlignment = TextAlignment.Far
                rptcBL.RootTable.Columns("7.1) Pass. Oper. con IVA non esposta").TextAlignment = TextAlignment.Far
                rptcBL.RootTable.Columns("8.1) Pass. Tot. note di variazione").TextAlignment = TextAlignment.Far
                rptcBL.RootTable.Columns("8.2) Pass. Tot imposta note di variazione.").TextAlignment = TextAlignment.Far

                ' The same eleven amount columns take user-defined formatting. The birth date in
                ' 1.3 gets no format here, so it shows in the grid's default way.
                rptcBL.RootTable.Columns("3.1) Att. Tot.imponibile, non imp., esenti").FormatMode = FormatMode.UserDefined
                rptcBL.RootTable.Columns("3.2) Att. Tot.imposta").FormatMode = FormatMode.UserDefined
                rptcBL.RootTable.Columns("4.1) Att. Oper. no IVA cessione beni").FormatMode = FormatMode.UserDefined
                rptcBL.RootTable.Columns("4.2) Att. Oper. no IVA prest. servizi").FormatMode = FormatMode.UserDefined
                rptcBL.RootTable.Columns("5.1) Att. Tot imponibile note di variazione.").FormatMode = FormatMode.UserDefined
                rptcBL.RootTable.Columns("5.2) Att. Tot imposta note di variazione.").FormatMode = FormatMode.UserDefined
                rptcBL.RootTable.Columns("6.1) Pass. Tot.imponibile, non imp., esenti").FormatMode = FormatMode.UserDefined
                rptcBL.RootTable.Columns("6.2) Pass. Tot.imposta").FormatMode = FormatMode.UserDefined
                rptcBL.RootTable.Columns("7.1) Pass. Oper. con IVA non esposta").FormatMode = FormatMode.UserDefined
                rptcBL.RootTable.Columns("8.1) Pass. Tot. note di variazione").FormatMode = FormatMode.UserDefined
                rptcBL.RootTable.Columns("8.2) Pass. Tot imposta note di variazione.").FormatMode = FormatMode.UserDefined

                ' The thousands format is the same as in rptcFA, so a value of 250000 shows as
                ' "250,000" under an English culture and a zero shows blank.
                rptcBL.RootTable.Columns("3.1) Att. Tot.imponibile, non imp., esenti").FormatString = "{0:#,###}"
                rptcBL.RootTable.Columns("3.2) Att. Tot.imposta").FormatString = "{0:#,###}"
                rptcBL.RootTable.Columns("4.1) Att. Oper. no IVA cessione beni").FormatString = "{0:#,###}"
                rptcBL.RootTable.Columns("4.2) Att. Oper. no IVA prest. servizi").FormatString = "{0:#,###}"
                rptcBL.RootTable.Columns("5.1) Att. Tot imponibile note di variazione.").FormatString = "{0:#,###}"
                rptcBL.RootTable.Columns("5.2) Att. Tot imposta note di variazione.").FormatString = "{0:#,###}"
                rptcBL.RootTable.Columns("6.1) Pass. Tot.imponibile, non imp., esenti").FormatString = "{0:#,###}"
                rptcBL.RootTable.Columns("6.2) Pass. Tot.imposta").FormatString = "{0:#,###}"
                rptcBL.RootTable.Columns("7.1) Pass. Oper. con IVA non esposta").FormatString = "{0:#,###}"
                rptcBL.RootTable.Columns("8.1) Pass. Tot. note di variazione").FormatString = "{0:#,###}"
                rptcBL.RootTable.Columns("8.2) Pass. Tot imposta note di variazione.").FormatString = "{0:#,###}"

                ' DATA MEMBER
                rptcBL.RootTable.Columns("Prog.").DataMember = "PROGRESSIVO"
                ' This grid prefixes its amount fields with A_ and P_, where rptcFA uses ATTIVE_
                ' and PASSIVE_. Column 7.1 reads P_IMPORTO_NO_IVA, and 8.1 reads P_NC_IMPONIBILE
                ' even though its caption does not say "imponibile".
                rptcBL.RootTable.Columns("1.1) Cognome").DataMember = "COGNOME"
                rptcBL.RootTable.Columns("1.2) Nome").DataMember = "NOME"
                rptcBL.RootTable.Columns("1.3) Data di nascita").DataMember = "DATA_NASCITA"
                rptcBL.RootTable.Columns("1.4) Comune/Stato estero di nascita").DataMember = "COMUNE_NASCITA"
                rptcBL.RootTable.Columns("1.5) Prov.").DataMember = "PROVINCIA_NASCITA"
                ' Column 1.6 reads STATO_ESTERO_DOMICILIO and 1.9 reads STATO_ESTERO_SEDE_LEGALE.
                ' rptcFN and rptcSE use the same pair of field names for their columns 6 and 9.
                rptcBL.RootTable.Columns("1.6) Cod. Stato Est.").DataMember = "STATO_ESTERO_DOMICILIO"
                rptcBL.RootTable.Columns("1.7) Denominazione/Ragione sociale").DataMember = "DENOMINAZIONE"
                rptcBL.RootTable.Columns("1.8) Città estera della sede legale").DataMember = "CITTA_SEDE_LEGALE"
                rptcBL.RootTable.Columns("1.9) Cod. Stato est. sede").DataMember = "STATO_ESTERO_SEDE_LEGALE"
                rptcBL.RootTable.Columns("1.10) Indirizzo estero della sede legale").DataMember = "INDIRIZZO_SEDE_LEGALE"
                rptcBL.RootTable.Columns("2.1) Codice identificativo IVA").DataMember = "CODICE_IVA"
                rptcBL.RootTable.Columns("2.2) Op. con paesi con fisc. priv.").DataMember = "OP_BL"
                rptcBL.RootTable.Columns("2.3) Op. con soggetti non resid.").DataMember = "OP_NO_RESIDENTI"
                rptcBL.RootTable.Columns("2.4) Acq. servizi da non resid.").DataMember = "ACQ_SERVIZI_NO_RESIDENTI"
                rptcBL.RootTable.Columns("3.1) Att. Tot.imponibile, non imp., esenti").DataMember = "A_IMPONIBILE"
                rptcBL.RootTable.Columns("3.2) Att. Tot.imposta").DataMember = "A_IMPOSTA"
                rptcBL.RootTable.Columns("4.1) Att. Oper. no IVA cessione beni").DataMember = "A_IMPORTO_BENI"
                rptcBL.RootTable.Columns("4.2) Att. Oper. no IVA prest. servizi").DataMember = "A_IMPORTO_SERVIZI"
                rptcBL.RootTable.Columns("5.1) Att. Tot imponibile note di variazione.").DataMember = "A_NC_IMPONIBILE"
                rptcBL.RootTable.Columns("5.2) Att. Tot imposta note di variazione.").DataMember = "A_NC_IMPOSTA"
                rptcBL.RootTable.Columns("6.1) Pass. Tot.imponibile, non imp., esenti").DataMember = "P_IMPONIBILE"
                rptcBL.RootTable.Columns("6.2) Pass. Tot.imposta").DataMember = "P_IMPOSTA"
                rptcBL.RootTable.Columns("7.1) Pass. Oper. con IVA non esposta").DataMember = "P_IMPORTO_NO_IVA"
                rptcBL.RootTable.Columns("8.1) Pass. Tot. note di variazione").DataMember = "P_NC_IMPONIBILE"
                rptcBL.RootTable.Columns("8.2) Pass. Tot imposta note di variazione.").DataMember = "P_NC_IMPOSTA"

                ' ID_ANA 
                rptcBL.RootTable.Columns("ID_ANA").DataMember = "ID_ANA"

            ' Data kind "D" uses the same year and the same locked period controls as "A", but
            ' marks the data-kind-D box. It rebuilds eight grids in a row: rptcFE, rptcNE, rptcDF,
            ' rptcFR, rptcNR, rptcFN, rptcTU and rptcSE.
            Case "D"

                lblANNO.Text = 2015
                optPeriodo1.Enabled = False
                optPeriodo2.Enabled = False
                optPeriodo1.Checked = False
                udMese.Enabled = False
                udTrimestre.Enabled = False
                lblTIPO_DATI_D.Text = "X"

                ' First grid of branch "D". It has eleven visible columns after the hidden
                ' "Prog.".
                tabModello.TabPages("UiTabPageFE").Enabled = True
                ' COLUMNS HEADER
                rptcFE.RootTable.HeaderLines = 3
                rptcFE.RootTable.HeaderFormatStyle.TextAlignment = TextAlignment.Center
                rptcFE.BoundMode = BoundMode.Unbound
                ' SVUOTA LE COLONNE
                rptcFE.RootTable.Columns.Clear()
                rptcFE.RootTable.Columns.Add("Prog.")
                rptcFE.RootTable.Columns("Prog.").Width = 50
                rptcFE.RootTable.Columns("Prog.").Visible = False
                ' Unlike rptcFA, this grid lists single documents, with a document date, a
                ' registration date and a number, rather than counts and totals.
                rptcFE.RootTable.Columns.Add("1) Partita IVA")
                rptcFE.RootTable.Columns.Add("2) Codice fiscale")
                rptcFE.RootTable.Columns.Add("3) Docum. Riepilog.")
                rptcFE.RootTable.Columns.Add("4) Iva non esposta in fattura")
                rptcFE.RootTable.Columns.Add("5) Noleggio Leasing")
                rptcFE.RootTable.Columns.Add("6) Auto Fattura")
                rptcFE.RootTable.Columns.Add("7) Data documento")
                rptcFE.RootTable.Columns.Add("8) Data registr.")
                rptcFE.RootTable.Columns.Add("9) N. Fatt./Doc.Riep.")
                rptcFE.RootTable.Columns.Add("10) Importo")
                rptcFE.RootTable.Columns.Add("11) Imposta")

                ' FORMAT COLUMNS
                rptcFE.RootTable.Columns("3) Docum. Riepilog.").TextAlignment = TextAlignment.Center
                ' Columns 3, 4 and 6 are centered, with column 3 on the line above. Column 5,
                ' "Noleggio Leasing", keeps the default alignment here, unlike in rptcFA and
                ' rptcDF. Only columns 10 and 11 are right-aligned.
                rptcFE.RootTable.Columns("4) Iva non esposta in fattura").TextAlignment = TextAlignment.Center
                rptcFE.RootTable.Columns("6) Auto Fattura").TextAlignment = TextAlignment.Center
                rptcFE.RootTable.Columns("10) Importo").TextAlignment = TextAlignment.Far
                rptcFE.RootTable.Columns("11) Imposta").TextAlignment = TextAlignment.Far

                ' Only Importo and Imposta get the thousands format. The two date columns, 7 and
                ' 8, and the document number in column 9 show their values as they are.
                rptcFE.RootTable.Columns("10) Importo").FormatMode = FormatMode.UserDefined
                rptcFE.RootTable.Columns("11) Imposta").FormatMode = FormatMode.UserDefined

                rptcFE.RootTable.Columns("10) Importo").FormatString = "{0:#,###}"
                rptcFE.RootTable.Columns("11) Imposta").FormatString = "{0:#,###}"

                ' DATA MEMBER
                rptcFE.RootTable.Columns("Prog.").DataMember = "PROGRESSIVO"
                ' Tax number and fiscal code read PARTITA_IVA and CODICE_FISCALE here, not the
                ' PIVA and CF of rptcFA. DATA_DOC, DATA_REG and N_DOC recur with the same names in
                ' most grids of this branch.
                rptcFE.RootTable.Columns("1) Partita IVA").DataMember = "PARTITA_IVA"
                rptcFE.RootTable.Columns("2) Codice fiscale").DataMember = "CODICE_FISCALE"
                rptcFE.RootTable.Columns("3) Docum. Riepilog.").DataMember = "DOC_RIEPILOGATIVO"
                rptcFE.RootTable.Columns("4) Iva non esposta in fattura").DataMember = "IVA_NON_ESPOSTA"
                rptcFE.RootTable.Columns("5) Noleggio Leasing").DataMember = "NOLEGGIO_LEASING"
                rptcFE.RootTable.Columns("6) Auto Fattura").DataMember = "AUTOFATTURA"
                rptcFE.RootTable.Columns("7) Data documento").DataMember = "DATA_DOC"
                rptcFE.RootTable.Columns("8) Data registr.").DataMember = "DATA_REG"
                rptcFE.RootTable.Columns("9) N. Fatt./Doc.Riep.").DataMember = "N_DOC"
                rptcFE.RootTable.Columns("10) Importo").DataMember = "IMPORTO"
                rptcFE.RootTable.Columns("11) Imposta").DataMember = "IMPOSTA"

                ' Second grid of branch "D". It has seven visible columns, and none of them is
                ' centered.
                tabModello.TabPages("UiTabPageNE").Enabled = True
                ' COLUMNS HEADER
                rptcNE.RootTable.HeaderLines = 3
                rptcNE.RootTable.HeaderFormatStyle.TextAlignment = TextAlignment.Center
                rptcNE.BoundMode = BoundMode.Unbound
                ' SVUOTA LE COLONNE
                rptcNE.RootTable.Columns.Clear()
                rptcNE.RootTable.Columns.Add("Prog.")
                rptcNE.RootTable.Columns("Prog.").Width = 50
                rptcNE.RootTable.Columns("Prog.").Visible = False
                rptcNE.RootTable.Columns.Add("1) Partita IVA")
                rptcNE.RootTable.Columns.Add("2) Codice fiscale")
                rptcNE.RootTable.Columns.Add("3) Data documento")
                rptcNE.RootTable.Columns.Add("4) Data registr.")
                rptcNE.RootTable.Columns.Add("5) N. Nota")
                rptcNE.RootTable.Columns.Add("6) Importo")
                rptcNE.RootTable.Columns.Add("7) Imposta")

                ' FORMAT COLUMNS
                rptcNE.RootTable.Columns("6) Importo").TextAlignment = TextAlignment.Far
                ' Only the amount in column 6 and the tax in column 7 are right-aligned. Both are
                ' formatted just below in the same way as rptcFE.
                rptcNE.RootTable.Columns("7) Imposta").TextAlignment = TextAlignment.Far

                rptcNE.RootTable.Columns("6) Importo").FormatMode = FormatMode.UserDefined
                rptcNE.RootTable.Columns("7) Imposta").FormatMode = FormatMode.UserDefined

                rptcNE.RootTable.Columns("6) Importo").FormatString = "{0:#,###}"
                rptcNE.RootTable.Columns("7) Imposta").FormatString = "{0:#,###}"

                ' DATA MEMBER
                rptcNE.RootTable.Columns("Prog.").DataMember = "PROGRESSIVO"
                ' The field names match rptcFE. Column 5 is captioned "N. Nota" but reads the same
                ' N_DOC field.
                rptcNE.RootTable.Columns("1) Partita IVA").DataMember = "PARTITA_IVA"
                rptcNE.RootTable.Columns("2) Codice fiscale").DataMember = "CODICE_FISCALE"
                rptcNE.RootTable.Columns("3) Data documento").DataMember = "DATA_DOC"
                rptcNE.RootTable.Columns("4) Data registr.").DataMember = "DATA_REG"
                rptcNE.RootTable.Columns("5) N. Nota").DataMember = "N_DOC"
                rptcNE.RootTable.Columns("6) Importo").DataMember = "IMPORTO"
                rptcNE.RootTable.Columns("7) Imposta").DataMember = "IMPOSTA"

                ' Third grid of branch "D". It has four visible columns and carries a single
                ' operation date rather than a document date and a registration date.
                tabModello.TabPages("UiTabPageDF").Enabled = True
                ' COLUMNS HEADER
                rptcDF.RootTable.HeaderLines = 3
                rptcDF.RootTable.HeaderFormatStyle.TextAlignment = TextAlignment.Center
                rptcDF.BoundMode = BoundMode.Unbound
                ' SVUOTA LE COLONNE
                rptcDF.RootTable.Columns.Clear()
                rptcDF.RootTable.Columns.Add("Prog.")
                rptcDF.RootTable.Columns("Prog.").Width = 50
                rptcDF.RootTable.Columns("Prog.").Visible = False
                rptcDF.RootTable.Columns.Add("1) Codice fiscale cliente")
                rptcDF.RootTable.Columns.Add("2) Data operazione")
                rptcDF.RootTable.Columns.Add("3) Importo compl.")
                rptcDF.RootTable.Columns.Add("4) Noleggio Leasing")

                ' FORMAT COLUMNS
                rptcDF.RootTable.Columns("4) Noleggio Leasing").TextAlignment = TextAlignment.Center
                ' Column 4 is centered on the line above. Column 3 is the only right-aligned and
                ' formatted column in this grid.
                rptcDF.RootTable.Columns("3) Importo compl.").TextAlignment = TextAlignment.Far

                rptcDF.RootTable.Columns("3) Importo compl.").FormatMode = FormatMode.UserDefined
                rptcDF.RootTable.Columns("3) Importo compl.").FormatString = "{0:#,###}"

                ' DATA MEMBER
                rptcDF.RootTable.Columns("Prog.").DataMember = "PROGRESSIVO"
                ' The fiscal code reads CF, as in rptcFA and rptcSA, not CODICE_FISCALE. The date
                ' reads DATA_OP, a name no other grid here uses.
                rptcDF.RootTable.Columns("1) Codice fiscale cliente").DataMember = "CF"
                rptcDF.RootTable.Columns("2) Data operazione").DataMember = "DATA_OP"
                rptcDF.RootTable.Columns("3) Importo compl.").DataMember = "IMPORTO"
                rptcDF.RootTable.Columns("4) Noleggio Leasing").DataMember = "NOLEGGIO_LEASING"

                ' Fourth grid of branch "D". It has nine visible columns, and it has a tax number
                ' column but no fiscal code column.
                tabModello.TabPages("UiTabPageFR").Enabled = True
                ' COLUMNS HEADER
                rptcFR.RootTable.HeaderLines = 3
                rptcFR.RootTable.HeaderFormatStyle.TextAlignment = TextAlignment.Center
                rptcFR.BoundMode = BoundMode.Unbound
                ' SVUOTA LE COLONNE
                rptcFR.RootTable.Columns.Clear()
                rptcFR.RootTable.Columns.Add("Prog.")
                rptcFR.RootTable.Columns("Prog.").Width = 50
                rptcFR.RootTable.Columns("Prog.").Visible = False
                rptcFR.RootTable.Columns.Add("1) Partita IVA")
                rptcFR.RootTable.Columns.Add("2) Docum. Riepilog.")
                rptcFR.RootTable.Columns.Add("3) Data documento")
                rptcFR.RootTable.Columns.Add("4) Data registr.")
                rptcFR.RootTable.Columns.Add("5) Iva non esposta in fattura")
                rptcFR.RootTable.Columns.Add("6) Oper.in reverse charge")
                rptcFR.RootTable.Columns.Add("7) Auto Fattura")
                rptcFR.RootTable.Columns.Add("8) Importo")
                rptcFR.RootTable.Columns.Add("9) Imposta")

                ' FORMAT COLUMNS
                rptcFR.RootTable.Columns("2) Docum. Riepilog.").TextAlignment = TextAlignment.Center
                ' Columns 2, 5, 6 and 7 are centered, with column 2 on the line above. Columns 8
                ' and 9 are right-aligned.
                rptcFR.RootTable.Columns("5) Iva non esposta in fattura").TextAlignment = TextAlignment.Center
                rptcFR.RootTable.Columns("6) Oper.in reverse charge").TextAlignment = TextAlignment.Center
                rptcFR.RootTable.Columns("7) Auto Fattura").TextAlignment = TextAlignment.Center
                rptcFR.RootTable.Columns("8) Importo").TextAlignment = TextAlignment.Far
                rptcFR.RootTable.Columns("9) Imposta").TextAlignment = TextAlignment.Far

                rptcFR.RootTable.Columns("8) Importo").FormatMode = FormatMode.UserDefined
                rptcFR.RootTable.Columns("9) Imposta").FormatMode = FormatMode.UserDefined

                rptcFR.RootTable.Columns("8) Importo").FormatString = "{0:#,###}"
                rptcFR.RootTable.Columns("9) Imposta").FormatString = "{0:#,###}"

                ' DATA MEMBER
                rptcFR.RootTable.Columns("Prog.").DataMember = "PROGRESSIVO"
                ' OP_REV_CHARGE, read by column 6, appears only in this grid. The other names
                ' match rptcFE.
                rptcFR.RootTable.Columns("1) Partita IVA").DataMember = "PARTITA_IVA"
                rptcFR.RootTable.Columns("2) Docum. Riepilog.").DataMember = "DOC_RIEPILOGATIVO"
                rptcFR.RootTable.Columns("3) Data documento").DataMember = "DATA_DOC"
                rptcFR.RootTable.Columns("4) Data registr.").DataMember = "DATA_REG"
                rptcFR.RootTable.Columns("5) Iva non esposta in fattura").DataMember = "IVA_NON_ESPOSTA"
                rptcFR.RootTable.Columns("6) Oper.in reverse charge").DataMember = "OP_REV_CHARGE"
                rptcFR.RootTable.Columns("7) Auto Fattura").DataMember = "AUTOFATTURA"
                rptcFR.RootTable.Columns("8) Importo").DataMember = "IMPORTO"
                rptcFR.RootTable.Columns("9) Imposta").DataMember = "IMPOSTA"

                ' Fifth grid of branch "D". It is the smallest grid in the branch, with five
                ' visible columns: tax number, two dates, amount and tax.
                tabModello.TabPages("UiTabPageNR").Enabled = True
                ' COLUMNS HEADER
                rptcNR.RootTable.HeaderLines = 3
                rptcNR.RootTable.HeaderFormatStyle.TextAlignment = TextAlignment.Center
                rptcNR.BoundMode = BoundMode.Unbound
                ' SVUOTA LE COLONNE
                rptcNR.RootTable.Columns.Clear()
                rptcNR.RootTable.Columns.Add("Prog.")
                rptcNR.RootTable.Columns("Prog.").Width = 50
                rptcNR.RootTable.Columns("Prog.").Visible = False
                rptcNR.RootTable.Columns.Add("1) Partita IVA")
                rptcNR.RootTable.Columns.Add("2) Data documento")
                rptcNR.RootTable.Columns.Add("3) Data registr.")
                rptcNR.RootTable.Columns.Add("4) Importo")
                rptcNR.RootTable.Columns.Add("5) Imposta")

                ' FORMAT COLUMNS
                rptcNR.RootTable.Columns("4) Importo").TextAlignment = TextAlignment.Far
                ' As in rptcNE, only the amount and the tax are right-aligned and formatted.
                rptcNR.RootTable.Columns("5) Imposta").TextAlignment = TextAlignment.Far

                rptcNR.RootTable.Columns("4) Importo").FormatMode = FormatMode.UserDefined
                rptcNR.RootTable.Columns("5) Imposta").FormatMode = FormatMode.UserDefined

                rptcNR.RootTable.Columns("4) Importo").FormatString = "{0:#,###}"
                rptcNR.RootTable.Columns("5) Imposta").FormatString = "{0:#,###}"

                ' DATA MEMBER
                rptcNR.RootTable.Columns("Prog.").DataMember = "PROGRESSIVO"
                ' This grid has no document number column, so unlike its neighbours it does not
                ' read N_DOC.
                rptcNR.RootTable.Columns("1) Partita IVA").DataMember = "PARTITA_IVA"
                rptcNR.RootTable.Columns("2) Data documento").DataMember = "DATA_DOC"
                rptcNR.RootTable.Columns("3) Data registr.").DataMember = "DATA_REG"
                rptcNR.RootTable.Columns("4) Importo").DataMember = "IMPORTO"
                rptcNR.RootTable.Columns("5) Imposta").DataMember = "IMPOSTA"

                ' Sixth grid of branch "D". It has sixteen visible columns. Columns 1 to 10 hold
                ' identity and foreign-seat data with the same captions as columns 1 to 10 of
                ' rptcSE, but rptcSE inserts "11) Codice ident. IVA" after them, so the later
                ' numbers in the two grids do not line up.
                tabModello.TabPages("UiTabPageFN").Enabled = True
                ' COLUMNS HEADER
                rptcFN.RootTable.HeaderLines = 3
                rptcFN.RootTable.HeaderFormatStyle.TextAlignment = TextAlignment.Center
                rptcFN.BoundMode = BoundMode.Unbound
                ' SVUOTA LE COLONNE
                rptcFN.RootTable.Columns.Clear()
                rptcFN.RootTable.Columns.Add("Prog.")
                rptcFN.RootTable.Columns("Prog.").Width = 50
                rptcFN.RootTable.Columns("Prog.").Visible = False
                rptcFN.RootTable.Columns.Add("1) Cognome")
                rptcFN.RootTable.Columns.Add("2) Nome")
                rptcFN.RootTable.Columns.Add("3) Data di nascita")
                rptcFN.RootTable.Columns.Add("4) Comune/Stato estero di nascita")
                rptcFN.RootTable.Columns.Add("5) Prov.")
                rptcFN.RootTable.Columns.Add("6) Cod. Stato Est.")
                rptcFN.RootTable.Columns.Add("7) Denominazione/Ragione sociale")
                rptcFN.RootTable.Columns.Add("8) Città estera della sede legale")
                rptcFN.RootTable.Columns.Add("9) Cod. Stato est. sede")
                rptcFN.RootTable.Columns.Add("10) Indirizzo estero della sede legale")
                rptcFN.RootTable.Columns.Add("11) Data emissione doc/fatt.")
                rptcFN.RootTable.Columns.Add("12) Data reg.fatura")
                rptcFN.RootTable.Columns.Add("13) N.Fattura")
                rptcFN.RootTable.Columns.Add("14) Noleggio Leasing")
                rptcFN.RootTable.Columns.Add("15) Importo")
                rptcFN.RootTable.Columns.Add("16) Imposta")

                ' FORMAT COLUMNS
                rptcFN.RootTable.Columns("15) Importo").TextAlignment = TextAlignment.Far
                ' Only columns 15 and 16 are right-aligned and formatted. Column 14, "Noleggio
                ' Leasing", is not centered here.
                rptcFN.RootTable.Columns("16) Imposta").TextAlignment = TextAlignment.Far

                rptcFN.RootTable.Columns("15) Importo").FormatMode = FormatMode.UserDefined
                rptcFN.RootTable.Columns("16) Imposta").FormatMode = FormatMode.UserDefined

                rptcFN.RootTable.Columns("15) Importo").FormatString = "{0:#,###}"
                rptcFN.RootTable.Columns("16) Imposta").FormatString = "{0:#,###}"

                ' DATA MEMBER
                rptcFN.RootTable.Columns("Prog.").DataMember = "PROGRESSIVO"
                ' Columns 1 to 10 read the same fields as section 1 of rptcBL, from COGNOME
                ' through INDIRIZZO_SEDE_LEGALE. The remaining columns read the document fields
                ' shared with rptcFE.
                rptcFN.RootTable.Columns("1) Cognome").DataMember = "COGNOME"
                rptcFN.RootTable.Columns("2) Nome").DataMember = "NOME"
                rptcFN.RootTable.Columns("3) Data di nascita").DataMember = "DATA_NASCITA"
                rptcFN.RootTable.Columns("4) Comune/Stato estero di nascita").DataMember = "COMUNE_NASCITA"
                rptcFN.RootTable.Columns("5) Prov.").DataMember = "PROVINCIA_NASCITA"
                rptcFN.RootTable.Columns("6) Cod. Stato Est.").DataMember = "STATO_ESTERO_DOMICILIO"
                rptcFN.RootTable.Columns("7) Denominazione/Ragione sociale").DataMember = "DENOMINAZIONE"
                rptcFN.RootTable.Columns("8) Città estera della sede legale").DataMember = "CITTA_SEDE_LEGALE"
                rptcFN.RootTable.Columns("9) Cod. Stato est. sede").DataMember = "STATO_ESTERO_SEDE_LEGALE"
                rptcFN.RootTable.Columns("10) Indirizzo estero della sede legale").DataMember = "INDIRIZZO_SEDE_LEGALE"
                rptcFN.RootTable.Columns("11) Data emissione doc/fatt.").DataMember = "DATA_DOC"
                rptcFN.RootTable.Columns("12) Data reg.fatura").DataMember = "DATA_REG"
                rptcFN.RootTable.Columns("13) N.Fattura").DataMember = "N_DOC"
                rptcFN.RootTable.Columns("14) Noleggio Leasing").DataMember = "NOLEGGIO_LEASING"
                rptcFN.RootTable.Columns("15) Importo").DataMember = "IMPORTO"
                rptcFN.RootTable.Columns("16) Imposta").DataMember = "IMPOSTA"

                ' Seventh grid of branch "D". It has thirteen visible columns and uses residence
                ' fields instead of registered-seat and company-name fields.
                tabModello.TabPages("UiTabPageTU").Enabled = True
                ' COLUMNS HEADER
                rptcTU.RootTable.HeaderLines = 3
                rptcTU.RootTable.HeaderFormatStyle.TextAlignment = TextAlignment.Center
                rptcTU.BoundMode = BoundMode.Unbound
                ' SVUOTA LE COLONNE
                rptcTU.RootTable.Columns.Clear()
                rptcTU.RootTable.Columns.Add("Prog.")
                rptcTU.RootTable.Columns("Prog.").Width = 50
                rptcTU.RootTable.Columns("Prog.").Visible = False
                rptcTU.RootTable.Columns.Add("1) Cognome")
                rptcTU.RootTable.Columns.Add("2) Nome")
                rptcTU.RootTable.Columns.Add("3) Data di nascita")
                rptcTU.RootTable.Columns.Add("4) Comune/Stato estero di nascita")
                rptcTU.RootTable.Columns.Add("5) Prov.")
                rptcTU.RootTable.Columns.Add("6) Città estera della residenza")
                rptcTU.RootTable.Columns.Add("7) Cod. Stato est.")
                rptcTU.RootTable.Columns.Add("8) Indirizzo estero della residenza")
                rptcTU.RootTable.Columns.Add("9) Data emissione doc/fatt.")
                rptcTU.RootTable.Columns.Add("10) Data reg.fatura")
                rptcTU.RootTable.Columns.Add("11) N.Fattura")
                rptcTU.RootTable.Columns.Add("12) Imponibile/Importo")
                rptcTU.RootTable.Columns.Add("13) Imposta")

                ' FORMAT COLUMNS
                rptcTU.RootTable.Columns("12) Imponibile/Importo").TextAlignment = TextAlignment.Far
                ' The last two columns, amount and tax, are the only ones right-aligned and given
                ' the thousands format.
                rptcTU.RootTable.Columns("13) Imposta").TextAlignment = TextAlignment.Far

                rptcTU.RootTable.Columns("12) Imponibile/Importo").FormatMode = FormatMode.UserDefined
                rptcTU.RootTable.Columns("13) Imposta").FormatMode = FormatMode.UserDefined

                rptcTU.RootTable.Columns("12) Imponibile/Importo").FormatString = "{0:#,###}"
                rptcTU.RootTable.Columns("13) Imposta").FormatString = "{0:#,###}"

                ' DATA MEMBER
                rptcTU.RootTable.Columns("Prog.").DataMember = "PROGRESSIVO"
                ' Columns 6 to 8 read CITTA_ESTERO_RESIDENZA, STATO_ESTERO_RESIDENZA and
                ' INDIRIZZO_RESIDENZA, names used only in this grid. Column 12 is captioned
                ' "Imponibile/Importo" but reads IMPORTO.
                rptcTU.RootTable.Columns("1) Cognome").DataMember = "COGNOME"
                rptcTU.RootTable.Columns("2) Nome").DataMember = "NOME"
                rptcTU.RootTable.Columns("3) Data di nascita").DataMember = "DATA_NASCITA"
                rptcTU.RootTable.Columns("4) Comune/Stato estero di nascita").DataMember = "COMUNE_NASCITA"
                rptcTU.RootTable.Columns("5) Prov.").DataMember = "PROVINCIA_NASCITA"
                rptcTU.RootTable.Columns("6) Città estera della residenza").DataMember = "CITTA_ESTERO_RESIDENZA"
                rptcTU.RootTable.Columns("7) Cod. Stato est.").DataMember = "STATO_ESTERO_RESIDENZA"
                rptcTU.RootTable.Columns("8) Indirizzo estero della residenza").DataMember = "INDIRIZZO_RESIDENZA"
                rptcTU.RootTable.Columns("9) Data emissione doc/fatt.").DataMember = "DATA_DOC"
                rptcTU.RootTable.Columns("10) Data reg.fatura").DataMember = "DATA_REG"
                rptcTU.RootTable.Columns("11) N.Fattura").DataMember = "N_DOC"
                rptcTU.RootTable.Columns("12) Imponibile/Importo").DataMember = "IMPORTO"
                rptcTU.RootTable.Columns("13) Imposta").DataMember = "IMPOSTA"

                ' Last grid of branch "D". Its column block is the same as the one in branch "SE",
                ' so changes to the layout of rptcSE must be made in both places.
                tabModello.TabPages("UiTabPageSE").Enabled = True
                ' COLUMNS HEADER
                rptcSE.RootTable.HeaderLines = 3
                rptcSE.RootTable.HeaderFormatStyle.TextAlignment = TextAlignment.Center
                rptcSE.BoundMode = BoundMode.Unbound
                ' SVUOTA LE COLONNE
                rptcSE.RootTable.Columns.Clear()
                rptcSE.RootTable.Columns.Add("Prog.")
                rptcSE.RootTable.Columns("Prog.").Width = 50
                rptcSE.RootTable.Columns("Prog.").Visible = False
                ' Sixteen visible columns follow the hidden "Prog.". Column 11 holds a VAT
                ' identification code, which rptcFN lacks.
                rptcSE.RootTable.Columns.Add("1) Cognome")
                rptcSE.RootTable.Columns.Add("2) Nome")
                rptcSE.RootTable.Columns.Add("3) Data di nascita")
                rptcSE.RootTable.Columns.Add("4) Comune/Stato estero di nascita")
                rptcSE.RootTable.Columns.Add("5) Prov.")
                rptcSE.RootTable.Columns.Add("6) Cod. Stato Est.")
                rptcSE.RootTable.Columns.Add("7) Denominazione/Ragione sociale")
                rptcSE.RootTable.Columns.Add("8) Città estera della sede legale")
                rptcSE.RootTable.Columns.Add("9) Cod. Stato est. sede")
                rptcSE.RootTable.Columns.Add("10) Indirizzo estero della sede legale")
                rptcSE.RootTable.Columns.Add("11) Codice ident. IVA")
                rptcSE.RootTable.Columns.Add("12) Data emissione doc/fatt.")
                rptcSE.RootTable.Columns.Add("13) Data reg.fatura")
                rptcSE.RootTable.Columns.Add("14) N.Fattura")
                rptcSE.RootTable.Columns.Add("15) Importo")
                rptcSE.RootTable.Columns.Add("16) Imposta")

                ' ID_ANA NON VISIBILE
                rptcSE.RootTable.Columns.Add("ID_ANA")
                ' As in rptcBL, the hidden ID_ANA column goes after every visible column and reads
                ' a field of the same name.
                rptcSE.RootTable.Columns("ID_ANA").Visible = False

                ' FORMAT COLUMNS
                rptcSE.RootTable.Columns("15) Importo").TextAlignment = TextAlignment.Far
                ' Only columns 15 and 16 are right-aligned and formatted.
                rptcSE.RootTable.Columns("16) Imposta").TextAlignment = TextAlignment.Far

                rptcSE.RootTable.Columns("15) Importo").FormatMode = FormatMode.UserDefined
                rptcSE.RootTable.Columns("16) Imposta").FormatMode = FormatMode.UserDefined

                rptcSE.RootTable.Columns("15) Importo").FormatString = "{0:#,###}"
                rptcSE.RootTable.Columns("16) Imposta").FormatString = "{0:#,###}"

                ' DATA MEMBER
                rptcSE.RootTable.Columns("Prog.").DataMember = "PROGRESSIVO"
                ' The field names match rptcFN for columns 1 to 10. Column 11 reads CODICE_IVA, as
                ' column 2.1 of rptcBL does.
                rptcSE.RootTable.Columns("1) Cognome").DataMember = "COGNOME"
                rptcSE.RootTable.Columns("2) Nome").DataMember = "NOME"
                rptcSE.RootTable.Columns("3) Data di nascita").DataMember = "DATA_NASCITA"
                rptcSE.RootTable.Columns("4) Comune/Stato estero di nascita").DataMember = "COMUNE_NASCITA"
                rptcSE.RootTable.Columns("5) Prov.").DataMember = "PROVINCIA_NASCITA"
                rptcSE.RootTable.Columns("6) Cod. Stato Est.").DataMember = "STATO_ESTERO_DOMICILIO"
                rptcSE.RootTable.Columns("7) Denominazione/Ragione sociale").DataMember = "DENOMINAZIONE"
                rptcSE.RootTable.Columns("8) Città estera della sede legale").DataMember = "CITTA_SEDE_LEGALE"
                rptcSE.RootTable.Columns("9) Cod. Stato est. sede").DataMember = "STATO_ESTERO_SEDE_LEGALE"
                rptcSE.RootTable.Columns("10) Indirizzo estero della sede legale").DataMember = "INDIRIZZO_SEDE_LEGALE"
                rptcSE.RootTable.Columns("11) Codice ident. IVA").DataMember = "CODICE_IVA"
                rptcSE.RootTable.Columns("12) Data emissione doc/fatt.").DataMember = "DATA_DOC"
                rptcSE.RootTable.Columns("13) Data reg.fatura").DataMember = "DATA_REG"
                rptcSE.RootTable.Columns("14) N.Fattura").DataMember = "N_DOC"
                rptcSE.RootTable.Columns("15) Importo").DataMember = "IMPORTO"
                rptcSE.RootTable.Columns("16) Imposta").DataMember = "IMPOSTA"

                ' ID_ANA 
                rptcSE.RootTable.Columns("ID_ANA").DataMember = "ID_ANA"


            ' Data kind "BL" rebuilds only rptcBL, using the same code as branch "A", and marks
            ' both the data-kind-A box and lblBL. The year and the locked period controls are the
            ' same as in "A".
            Case "BL"

                lblANNO.Text = 2015
                optPeriodo1.Enabled = False
                optPeriodo2.Enabled = False
                optPeriodo1.Checked = False
                udMese.Enabled = False
                udTrimestre.Enabled = False
                lblTIPO_DATI_A.Text = "X"
                lblBL.Text = "X"

                ' Under "BL" this is the only page the Select Case enables. The other pages keep
                ' the state they had before the call, apart from the index loop run for model type
                ' "2".
                tabModello.TabPages("UiTabPageBL").Enabled = True
                ' COLUMNS HEADER
                rptcBL.RootTable.HeaderLines = 3
                rptcBL.RootTable.HeaderFormatStyle.TextAlignment = TextAlignment.Center
                rptcBL.BoundMode = BoundMode.Unbound
                ' SVUOTA LE COLONNE
                rptcBL.RootTable.Columns.Clear()
                rptcBL.RootTable.Columns.Add("Prog.")
                rptcBL.RootTable.Columns("Prog.").Width = 50
                rptcBL.RootTable.Columns("Prog.").Visible = False
                ' The captions, and so the lookup keys, must stay identical to those in branch
                ' "A", so that both branches leave rptcBL with the same columns.
                rptcBL.RootTable.Columns.Add("1.1) Cognome")
                rptcBL.RootTable.Columns.Add("1.2) Nome")
                rptcBL.RootTable.Columns.Add("1.3) Data di nascita")
                rptcBL.RootTable.Columns.Add("1.4) Comune/Stato estero di nascita")
                rptcBL.RootTable.Columns.Add("1.5) Prov.")
                rptcBL.RootTable.Columns.Add("1.6) Cod. Stato Est.")
                rptcBL.RootTable.Columns.Add("1.7) Denominazione/Ragione sociale")
                rptcBL.RootTable.Columns.Add("1.8) Città estera della sede legale")
                rptcBL.RootTable.Columns.Add("1.9) Cod. Stato est. sede")
                rptcBL.RootTable.Columns.Add("1.10) Indirizzo estero della sede legale")
                rptcBL.RootTable.Columns.Add("2.1) Codice identificativo IVA")
                rptcBL.RootTable.Columns.Add("2.2) Op. con paesi con fisc. priv.")
                rptcBL.RootTable.Columns.Add("2.3) Op. con soggetti non resid.")
                rptcBL.RootTable.Columns.Add("2.4) Acq. servizi da non resid.")
                rptcBL.RootTable.Columns.Add("3.1) Att. Tot.imponibile, non imp., esenti")
                rptcBL.RootTable.Columns.Add("3.2) Att. Tot.imposta")
                rptcBL.RootTable.Columns.Add("4.1) Att. Oper. no IVA cessione beni")
                rptcBL.RootTable.Columns.Add("4.2) Att. Oper. no IVA prest. servizi")
                rptcBL.RootTable.Columns.Add("5.1) Att. Tot imponibile note di variazione.")
                rptcBL.RootTable.Columns.Add("5.2) Att. Tot imposta note di variazione.")
                rptcBL.RootTable.Columns.Add("6.1) Pass. Tot.imponibile, non imp., esenti")
                rptcBL.RootTable.Columns.Add("6.2) Pass. Tot.imposta")
                rptcBL.RootTable.Columns.Add("7.1) Pass. Oper. con IVA non esposta")
                rptcBL.RootTable.Columns.Add("8.1) Pass. Tot. note di variazione")
                rptcBL.RootTable.Columns.Add("8.2) Pass. Tot imposta note di variazione.")

                ' ID_ANA NON VISIBILE
                rptcBL.RootTable.Columns.Add("ID_ANA")
                ' The hidden ID_ANA column is added after the 25 visible columns, as in branch
                ' "A".
                rptcBL.RootTable.Columns("ID_ANA").Visible = False

                ' FORMAT COLUMNS
                rptcBL.RootTable.Columns("2.2) Op. con paesi con fisc. priv.").TextAlignment = TextAlignment.Center
                ' The alignment rules are the same as in branch "A": section 2.2 to 2.4 centered,
                ' 3.1 to 8.2 right-aligned.
                rptcBL.RootTable.Columns("2.3) Op. con soggetti non resid.").TextAlignment = TextAlignment.Center
                rptcBL.RootTable.Columns("2.4) Acq. servizi da non resid.").TextAlignment = TextAlignment.Center
                rptcBL.RootTable.Columns("3.1) Att. Tot.imponibile, non imp., esenti").TextAlignment = TextAlignment.Far
                rptcBL.RootTable.Columns("3.2) Att. Tot.imposta").TextAlignment = TextAlignment.Far
                rptcBL.RootTable.Columns("4.1) Att. Oper. no IVA cessione beni").TextAlignment = TextAlignment.Far
                rptcBL.RootTable.Columns("4.2) Att. Oper. no IVA prest. servizi").TextAlignment = TextAlignment.Far
                rptcBL.RootTable.Columns("5.1) Att. Tot imponibile note di variazione.").TextAlignment = TextAlignment.Far
                rptcBL.RootTable.Columns("5.2) Att. Tot imposta note di variazione.").TextAlignment = TextAlignment.Far
                rptcBL.RootTable.Columns("6.1) Pass. Tot.imponibile, non imp., esenti").TextAlignment = TextAlignment.Far
                rptcBL.RootTable.Columns("6.2) Pass. Tot.imposta").TextAlignment = TextAlignment.Far
                rptcBL.RootTable.Columns("7.1) Pass. Oper. con IVA non esposta").TextAlignment = TextAlignment.Far
                rptcBL.RootTable.Columns("8.1) Pass. Tot. note di variazione").TextAlignment = TextAlignment.Far
                rptcBL.RootTable.Columns("8.2) Pass. Tot imposta note di variazione.").TextAlignment = TextAlignment.Far

                ' Eleven amount columns switch to user-defined formatting, matching branch "A".
                rptcBL.RootTable.Columns("3.1) Att. Tot.imponibile, non imp., esenti").FormatMode = FormatMode.UserDefined
                rptcBL.RootTable.Columns("3.2) Att. Tot.imposta").FormatMode = FormatMode.UserDefined
                rptcBL.RootTable.Columns("4.1) Att. Oper. no IVA cessione beni").FormatMode = FormatMode.UserDefined
                rptcBL.RootTable.Columns("4.2) Att. Oper. no IVA prest. servizi").FormatMode = FormatMode.UserDefined
                rptcBL.RootTable.Columns("5.1) Att. Tot imponibile note di variazione.").FormatMode = FormatMode.UserDefined
                rptcBL.RootTable.Columns("5.2) Att. Tot imposta note di variazione.").FormatMode = FormatMode.UserDefined
                rptcBL.RootTable.Columns("6.1) Pass. Tot.imponibile, non imp., esenti").FormatMode = FormatMode.UserDefined
                rptcBL.RootTable.Columns("6.2) Pass. Tot.imposta").FormatMode = FormatMode.UserDefined
                rptcBL.RootTable.Columns("7.1) Pass. Oper. con IVA non esposta").FormatMode = FormatMode.UserDefined
                rptcBL.RootTable.Columns("8.1) Pass. Tot. note di variazione").FormatMode = FormatMode.UserDefined
                rptcBL.RootTable.Columns("8.2) Pass. Tot imposta note di variazione.").FormatMode = FormatMode.UserDefined

                rptcBL.RootTable.Columns("3.1) Att. Tot.imponibile, non imp., esenti").FormatString = "{0:#,###}"
                rptcBL.RootTable.Columns("3.2) Att. Tot.imposta").FormatString = "{0:#,###}"
                rptcBL.RootTable.Columns("4.1) Att. Oper. no IVA cessione beni").FormatString = "{0:#,###}"
                rptcBL.RootTable.Columns("4.2) Att. Oper. no IVA prest. servizi").FormatString = "{0:#,###}"
                rptcBL.RootTable.Columns("5.1) Att. Tot imponibile note di variazione.").FormatString = "{0:#,###}"
                rptcBL.RootTable.Columns("5.2) Att. Tot imposta note di variazione.").FormatString = "{0:#,###}"
                rptcBL.RootTable.Columns("6.1) Pass. Tot.imponibile, non imp., esenti").FormatString = "{0:#,###}"
                rptcBL.RootTable.Columns("6.2) Pass. Tot.imposta").FormatString = "{0:#,###}"
                rptcBL.RootTable.Columns("7.1) Pass. Oper. con IVA non esposta").FormatString = "{0:#,###}"
                rptcBL.RootTable.Columns("8.1) Pass. Tot. note di variazione").FormatString = "{0:#,###}"
                rptcBL.RootTable.Columns("8.2) Pass. Tot imposta note di variazione.").FormatString = "{0:#,###}"

                ' DATA MEMBER
                rptcBL.RootTable.Columns("Prog.").DataMember = "PROGRESSIVO"
                ' The field mapping is the same as in branch "A", so the same record source fits
                ' rptcBL under either data kind.
                rptcBL.RootTable.Columns("1.1) Cognome").DataMember = "COGNOME"
                rptcBL.RootTable.Columns("1.2) Nome").DataMember = "NOME"
                rptcBL.RootTable.Columns("1.3) Data di nascita").DataMember = "DATA_NASCITA"
                rptcBL.RootTable.Columns("1.4) Comune/Stato estero di nascita").DataMember = "COMUNE_NASCITA"
                rptcBL.RootTable.Columns("1.5) Prov.").DataMember = "PROVINCIA_NASCITA"
                rptcBL.RootTable.Columns("1.6) Cod. Stato Est.").DataMember = "STATO_ESTERO_DOMICILIO"
                rptcBL.RootTable.Columns("1.7) Denominazione/Ragione sociale").DataMember = "DENOMINAZIONE"
                rptcBL.RootTable.Columns("1.8) Città estera della sede legale").DataMember = "CITTA_SEDE_LEGALE"
                rptcBL.RootTable.Columns("1.9) Cod. Stato est. sede").DataMember = "STATO_ESTERO_SEDE_LEGALE"
                rptcBL.RootTable.Columns("1.10) Indirizzo estero della sede legale").DataMember = "INDIRIZZO_SEDE_LEGALE"
                rptcBL.RootTable.Columns("2.1) Codice identificativo IVA").DataMember = "CODICE_IVA"
                rptcBL.RootTable.Columns("2.2) Op. con paesi con fisc. priv.").DataMember = "OP_BL"
                rptcBL.RootTable.Columns("2.3) Op. con soggetti non resid.").DataMember = "OP_NO_RESIDENTI"
                rptcBL.RootTable.Columns("2.4) Acq. servizi da non resid.").DataMember = "ACQ_SERVIZI_NO_RESIDENTI"
                rptcBL.RootTable.Columns("3.1) Att. Tot.imponibile, non imp., esenti").DataMember = "A_IMPONIBILE"
                rptcBL.RootTable.Columns("3.2) Att. Tot.imposta").DataMember = "A_IMPOSTA"
                rptcBL.RootTable.Columns("4.1) Att. Oper. no IVA cessione beni").DataMember = "A_IMPORTO_BENI"
                rptcBL.RootTable.Columns("4.2) Att. Oper. no IVA prest. servizi").DataMember = "A_IMPORTO_SERVIZI"
                rptcBL.RootTable.Columns("5.1) Att. Tot imponibile note di variazione.").DataMember = "A_NC_IMPONIBILE"
                rptcBL.RootTable.Columns("5.2) Att. Tot imposta note di variazione.").DataMember = "A_NC_IMPOSTA"
                rptcBL.RootTable.Columns("6.1) Pass. Tot.imponibile, non imp., esenti").DataMember = "P_IMPONIBILE"
                rptcBL.RootTable.Columns("6.2) Pass. Tot.imposta").DataMember = "P_IMPOSTA"
                rptcBL.RootTable.Columns("7.1) Pass. Oper. con IVA non esposta").DataMember = "P_IMPORTO_NO_IVA"
                rptcBL.RootTable.Columns("8.1) Pass. Tot. note di variazione").DataMember = "P_NC_IMPONIBILE"
                rptcBL.RootTable.Columns("8.2) Pass. Tot imposta note di variazione.").DataMember = "P_NC_IMPOSTA"

                ' ID_ANA 
                rptcBL.RootTable.Columns("ID_ANA").DataMember = "ID_ANA"

            ' Data kind "SE" is the only branch that sets the year to 2016. It marks both the
            ' data-kind-D box and lblSE, and it rebuilds only rptcSE.
            Case "SE"
                lblTIPO_DATI_D.Text = "X"
                lblANNO.Text = 2016
                lblSE.Text = "X"

                ' This is the only branch that turns period selection on. The first option is
                ' enabled and checked and the month spinner is enabled, while the second option
                ' and the quarter spinner stay disabled, so only a month can be chosen.
                optPeriodo1.Enabled = True
                optPeriodo2.Enabled = False
                optPeriodo1.Checked = True
                udMese.Enabled = True
                udTrimestre.Enabled = False

                ' Under "SE" this is the only page the Select Case enables. Pages enabled by an
                ' earlier call stay as they were.
                tabModello.TabPages("UiTabPageSE").Enabled = True
                ' COLUMNS HEADER
                rptcSE.RootTable.HeaderLines = 3
                rptcSE.RootTable.HeaderFormatStyle.TextAlignment = TextAlignment.Center
                rptcSE.BoundMode = BoundMode.Unbound
                ' SVUOTA LE COLONNE
                rptcSE.RootTable.Columns.Clear()
                rptcSE.RootTable.Columns.Add("Prog.")
                rptcSE.RootTable.Columns("Prog.").Width = 50
                rptcSE.RootTable.Columns("Prog.").Visible = False
                ' The captions must match the ones in branch "D" exactly, because both branches
                ' rebuild rptcSE and later code finds the columns by these keys.
                rptcSE.RootTable.Columns.Add("1) Cognome")
                rptcSE.RootTable.Columns.Add("2) Nome")
                rptcSE.RootTable.Columns.Add("3) Data di nascita")
                rptcSE.RootTable.Columns.Add("4) Comune/Stato estero di nascita")
                rptcSE.RootTable.Columns.Add("5) Prov.")
                rptcSE.RootTable.Columns.Add("6) Cod. Stato Est.")
                rptcSE.RootTable.Columns.Add("7) Denominazione/Ragione sociale")
                rptcSE.RootTable.Columns.Add("8) Città estera della sede legale")
                rptcSE.RootTable.Columns.Add("9) Cod. Stato est. sede")
                rptcSE.RootTable.Columns.Add("10) Indirizzo estero della sede legale")
                rptcSE.RootTable.Columns.Add("11) Codice ident. IVA")
                rptcSE.RootTable.Columns.Add("12) Data emissione doc/fatt.")
                rptcSE.RootTable.Columns.Add("13) Data reg.fatura")
                rptcSE.RootTable.Columns.Add("14) N.Fattura")
                rptcSE.RootTable.Columns.Add("15) Importo")
                rptcSE.RootTable.Columns.Add("16) Imposta")

                ' ID_ANA NON VISIBILE
                rptcSE.RootTable.Columns.Add("ID_ANA")
                ' The hidden ID_ANA column goes after the sixteen visible columns, as in branch
                ' "D".
                rptcSE.RootTable.Columns("ID_ANA").Visible = False

                ' FORMAT COLUMNS
                rptcSE.RootTable.Columns("15) Importo").TextAlignment = TextAlignment.Far
                ' Only Importo and Imposta are right-aligned. Just below, they get the thousands
                ' format, under which 1234.5 shows as "1,235" and zero shows blank.
                rptcSE.RootTable.Columns("16) Imposta").TextAlignment = TextAlignment.Far

                rptcSE.RootTable.Columns("15) Importo").FormatMode = FormatMode.UserDefined
                rptcSE.RootTable.Columns("16) Imposta").FormatMode = FormatMode.UserDefined

                rptcSE.RootTable.Columns("15) Importo").FormatString = "{0:#,###}"
                rptcSE.RootTable.Columns("16) Imposta").FormatString = "{0:#,###}"

                ' DATA MEMBER
                rptcSE.RootTable.Columns("Prog.").DataMember = "PROGRESSIVO"
                ' The mapping is the same as in branch "D", ending with the hidden ID_ANA column
                ' reading the ID_ANA field.
                rptcSE.RootTable.Columns("1) Cognome").DataMember = "COGNOME"
                rptcSE.RootTable.Columns("2) Nome").DataMember = "NOME"
                rptcSE.RootTable.Columns("3) Data di nascita").DataMember = "DATA_NASCITA"
                rptcSE.RootTable.Columns("4) Comune/Stato estero di nascita").DataMember = "COMUNE_NASCITA"
                rptcSE.RootTable.Columns("5) Prov.").DataMember = "PROVINCIA_NASCITA"
                rptcSE.RootTable.Columns("6) Cod. Stato Est.").DataMember = "STATO_ESTERO_DOMICILIO"
                rptcSE.RootTable.Columns("7) Denominazione/Ragione sociale").DataMember = "DENOMINAZIONE"
                rptcSE.RootTable.Columns("8) Città estera della sede legale").DataMember = "CITTA_SEDE_LEGALE"
                rptcSE.RootTable.Columns("9) Cod. Stato est. sede").DataMember = "STATO_ESTERO_SEDE_LEGALE"
                rptcSE.RootTable.Columns("10) Indirizzo estero della sede legale").DataMember = "INDIRIZZO_SEDE_LEGALE"
                rptcSE.RootTable.Columns("11) Codice ident. IVA").DataMember = "CODICE_IVA"
                rptcSE.RootTable.Columns("12) Data emissione doc/fatt.").DataMember = "DATA_DOC"
                rptcSE.RootTable.Columns("13) Data reg.fatura").DataMember = "DATA_REG"
                rptcSE.RootTable.Columns("14) N.Fattura").DataMember = "N_DOC"
                rptcSE.RootTable.Columns("15) Importo").DataMember = "IMPORTO"
                rptcSE.RootTable.Columns("16) Imposta").DataMember = "IMPOSTA"

                ' ID_ANA 
                rptcSE.RootTable.Columns("ID_ANA").DataMember = "ID_ANA"

        End Select


    End Sub

End Class
