' Lets the user pick one of eleven model options and then either write a sample
' semicolon-separated file for that model or import such a file into the matching grid on
' frmModello. The sample writer emits one header line of numbered column titles and one line of
' format masks. The importer loads the file with Chilkat.Csv and rejects it unless its column
' count equals the count the sample writer produces for the same model. It then cleans each cell
' with TogliSpazi and VBL, stores it in the shared Dato array and hands the row to
' frmModello.AggiungiRiga. SvuotaDato clears Dato before every row, InsRigoDaImportazione is
' raised while rows are added, and afterwards the grid is refetched and its totals recalculated.
' AbilitaOpt decides which options can be chosen, based on which tab pages of frmModello are
' enabled.
Imports System.IO
Public Class frmImportaCSV

    ''' <summary>
    ''' Writes a two-line template for the checked model: a header of numbered titles, then one row
    ''' of masks. In the masks, 9 marks a digit, A a character, X a flag and GG/MM/AAAA a
    ''' day/month/year date. Each branch fills as many mask cells as the import routine later
    ''' expects columns for that model, so a generated file passes the column-count check in
    ''' cmdImporta_Click.
    ''' </summary>
    Private Sub cmdGeneraFileEsempio_Click(sender As System.Object, e As System.EventArgs) Handles cmdGeneraFileEsempio.Click
        ' Only the header lines are joined with this constant. Each mask string carries its own
        ' literal ";", so changing pSeparatore alone would change the header line but not the data
        ' line.
        Const pSeparatore As String = ";"
        Dim strFilePathName As String = ""

        ' Entr. Generazione campi.
        Dim entrVetCampi(25) As String
        ' entrVetCampi, declared just above with upper bound 25, is filled from index 1 and index
        ' 0 is never read. Its bound of 25 is exactly enough for the widest model, BL, which uses
        ' cells 1 to 25. entrStringa accumulates the joined data row.
        Dim entrStringa As String = ""
        Dim entrRiga As Integer = 0


        ' The header is built by repeated concatenation. Every title except the last is followed
        ' by pSeparatore, so a header with n titles contains n-1 separators and splits into n
        ' columns.
        Dim tslIntestazione$ = ""

        ' Only the suggested name in the save dialog depends on the model. The file written later
        ' is decided again by the same option checks, so the name and the content follow the same
        ' selection.
        If optModelloFA.Checked Then
            SaveFileDialogCSV.FileName = "dettaglioFA.csv"
        ElseIf optModelloSA.Checked Then
            SaveFileDialogCSV.FileName = "dettaglioSA.csv"
        ElseIf optModelloBL.Checked Then
            SaveFileDialogCSV.FileName = "dettaglioBL.csv"
        ElseIf optModelloFE.Checked Then
            SaveFileDialogCSV.FileName = "dettaglioFE.csv"
        ElseIf optModelloNE.Checked Then
            SaveFileDialogCSV.FileName = "dettaglioNE.csv"
        ElseIf optModelloDF.Checked Then
            SaveFileDialogCSV.FileName = "dettaglioDF.csv"
        ElseIf optModelloFR.Checked Then
            SaveFileDialogCSV.FileName = "dettaglioFR.csv"
        ElseIf optModelloNR.Checked Then
            SaveFileDialogCSV.FileName = "dettaglioNR.csv"
        ElseIf optModelloFN.Checked Then
            SaveFileDialogCSV.FileName = "dettaglioFN.csv"
        ElseIf optModelloTU.Checked Then
            SaveFileDialogCSV.FileName = "dettaglioTU.csv"
        ElseIf optModelloSE.Checked Then
            SaveFileDialogCSV.FileName = "dettaglioSE.csv"
        End If

        SaveFileDialogCSV.Title = "Crea file CSV"
        ' The dialog opens in the user's Documents folder each time, whatever folder was used
        ' before.
        SaveFileDialogCSV.InitialDirectory = System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)

        ' Cancelling, or confirming with an empty name, leaves before the form is disabled, so
        ' these exits need no cursor or Enabled reset.
        If SaveFileDialogCSV.ShowDialog() = Windows.Forms.DialogResult.Cancel Then Exit Sub

        strFilePathName = SaveFileDialogCSV.FileName

        If strFilePathName = "" Then
            Exit Sub
        End If

        ' The form stays disabled with a wait cursor until either the Catch block or the end of
        ' the method restores it. Every exit after this point must undo both settings.
        Me.Enabled = False
        Me.UseWaitCursor = True
        Try

        ' An existing file at the chosen path is deleted first. A failure here, such as the file
        ' being locked, is caught by the Catch below and shown as a message.
        If File.Exists(strFilePathName) Then
            Kill(strFilePathName)
        End If

        If optModelloFA.Checked Then
            ' The StreamWriter opens with append set to False and UTF-8 encoding, which in .NET
            ' writes a byte-order mark at the start of the file. The Using block disposes the
            ' writer even if a WriteLine throws.
            Using objWriter As New System.IO.StreamWriter(strFilePathName, False, System.Text.Encoding.UTF8)
                tslIntestazione$ = ""
                ' FA header: sixteen titles joined with ";". The numbers in the titles match the
                ' cell positions 1 to 16 of entrVetCampi below.
                tslIntestazione$ = tslIntestazione & "1) Partita IVA" & pSeparatore
                tslIntestazione$ = tslIntestazione & "2) Codice fiscale" & pSeparatore
                tslIntestazione$ = tslIntestazione & "3) Docum. Riepilog." & pSeparatore
                tslIntestazione$ = tslIntestazione & "4) N. Op. Attive" & pSeparatore
                tslIntestazione$ = tslIntestazione & "5) N. Op. Passive" & pSeparatore
                tslIntestazione$ = tslIntestazione & "6) Noleggio Leasing" & pSeparatore
                tslIntestazione$ = tslIntestazione & "7) Att. Tot.imponibile, non imp., esenti" & pSeparatore
                tslIntestazione$ = tslIntestazione & "8) Att. Tot.imposta" & pSeparatore
                tslIntestazione$ = tslIntestazione & "9) Att. Oper. con IVA non esposta" & pSeparatore
                tslIntestazione$ = tslIntestazione & "10) Att. Tot. note di variazione" & pSeparatore
                tslIntestazione$ = tslIntestazione & "11) Att. Tot imposta note di variazione." & pSeparatore
                tslIntestazione$ = tslIntestazione & "12) Pass. Tot.imponibile, non imp., esenti" & pSeparatore
                tslIntestazione$ = tslIntestazione & "13) Pass. Tot.imposta" & pSeparatore
                tslIntestazione$ = tslIntestazione & "14) Pass. Oper. con IVA non esposta" & pSeparatore
                tslIntestazione$ = tslIntestazione & "15) Pass. Tot. note di variazione" & pSeparatore
                tslIntestazione$ = tslIntestazione & "16) Pass. Tot imposta note di variazione."

                ' Each mask's width matches the truncation the importer applies to that column.
                ' For example, 11 nines for the VAT number match VBL(...,11), 16 characters for
                ' the fiscal code match VBL(...,16), and nine-digit amounts match VBL(...,9).
                entrVetCampi(1) = "99999999999;"
                entrVetCampi(2) = "AAAAAA99A99A999A;"
                entrVetCampi(3) = "X;"
                entrVetCampi(4) = "9999;"
                entrVetCampi(5) = "9999;"
                entrVetCampi(6) = "A;"

                entrVetCampi(7) = "999999999;"
                entrVetCampi(8) = "999999999;"
                entrVetCampi(9) = "999999999;"
                entrVetCampi(10) = "999999999;"
                entrVetCampi(11) = "999999999;"
                entrVetCampi(12) = "999999999;"
                entrVetCampi(13) = "999999999;"
                entrVetCampi(14) = "999999999;"
                entrVetCampi(15) = "999999999;"
                ' The last cell has no trailing ";", so the 16 cells concatenate into exactly 16
                ' columns. A trailing separator would create an empty 17th column and fail the
                ' import check.
                entrVetCampi(16) = "999999999"

                ' The header is written before the mask row. A file generated here should
                ' therefore be imported with the header checkbox ticked, so that the title line is
                ' not read as data.
                objWriter.WriteLine(tslIntestazione$)

                entrStringa = ""
                ' The loop bound must equal the number of filled cells, and that number must equal
                ' rptcNumColumnOK for FA in cmdImporta_Click (16). If either side changes, the
                ' other must change too.
                For entrRiga = 1 To 16
                    entrStringa = entrStringa & entrVetCampi(entrRiga)
                Next
                objWriter.WriteLine(entrStringa)
                objWriter.Close()
            End Using
        ElseIf optModelloSA.Checked Then
            ' SA template: four columns, namely fiscal code, operation count, total amount and a
            ' single-letter leasing code. This matches rptcNumColumnOK = 4.
            Using objWriter As New System.IO.StreamWriter(strFilePathName, False, System.Text.Encoding.UTF8)
                tslIntestazione$ = ""
                tslIntestazione$ = tslIntestazione & "1) Codice Fiscale del Cliente" & pSeparatore
                tslIntestazione$ = tslIntestazione & "2) N. delle operazioni" & pSeparatore
                tslIntestazione$ = tslIntestazione & "3) Importo complessivo" & pSeparatore
                tslIntestazione$ = tslIntestazione & "4) Noleggio Leasing"

                entrVetCampi(1) = "AAAAAA99A99A999A;"
                entrVetCampi(2) = "9999;"
                entrVetCampi(3) = "999999999;"
                entrVetCampi(4) = "A"

                objWriter.WriteLine(tslIntestazione$)

                entrStringa = ""
                For entrRiga = 1 To 4
                    entrStringa = entrStringa & entrVetCampi(entrRiga)
                Next
                objWriter.WriteLine(entrStringa)
                objWriter.Close()
            End Using
        ElseIf optModelloBL.Checked Then
            ' BL template: 25 columns whose titles are numbered by section (1.1 to 8.2) rather
            ' than 1 to n. The data row still has 25 cells, matching rptcNumColumnOK = 25.
            Using objWriter As New System.IO.StreamWriter(strFilePathName, False, System.Text.Encoding.UTF8)
                tslIntestazione$ = ""
                tslIntestazione$ = tslIntestazione & "1.1) Cognome" & pSeparatore
                tslIntestazione$ = tslIntestazione & "1.2) Nome" & pSeparatore
                tslIntestazione$ = tslIntestazione & "1.3) Data di nascita" & pSeparatore
                tslIntestazione$ = tslIntestazione & "1.4) Comune/Stato estero di nascita" & pSeparatore
                tslIntestazione$ = tslIntestazione & "1.5) Prov." & pSeparatore
                tslIntestazione$ = tslIntestazione & "1.6) Cod. Stato Est." & pSeparatore
                tslIntestazione$ = tslIntestazione & "1.7) Denominazione/Ragione sociale" & pSeparatore
                tslIntestazione$ = tslIntestazione & "1.8) Città estera della sede legale" & pSeparatore
                tslIntestazione$ = tslIntestazione & "1.9) Cod. Stato est. sede" & pSeparatore
                tslIntestazione$ = tslIntestazione & "1.10) Indirizzo estero della sede legale" & pSeparatore

                tslIntestazione$ = tslIntestazione & "2.1) Codice identificativo IVA" & pSeparatore
                tslIntestazione$ = tslIntestazione & "2.2) Op. con paesi con fisc. priv." & pSeparatore
                tslIntestazione$ = tslIntestazione & "2.3) Op. con soggetti non resid." & pSeparatore
                tslIntestazione$ = tslIntestazione & "2.4) Acq. servizi da non resid." & pSeparatore
                tslIntestazione$ = tslIntestazione & "3.1) Att. Tot.imponibile, non imp., esenti" & pSeparatore
                tslIntestazione$ = tslIntestazione & "3.2) Att. Tot.imposta" & pSeparatore
                tslIntestazione$ = tslIntestazione & "4.1) Att. Oper. no IVA cessione beni" & pSeparatore
                tslIntestazione$ = tslIntestazione & "4.2) Att. Oper. no IVA prest. servizi" & pSeparatore
                tslIntestazione$ = tslIntestazione & "5.1) Att. Tot imponibile note di variazione." & pSeparatore
                tslIntestazione$ = tslIntestazione & "5.2) Att. Tot imposta note di variazione." & pSeparatore
                tslIntestazione$ = tslIntestazione & "6.1) Pass. Tot.imponibile, non imp., esenti" & pSeparatore
                tslIntestazione$ = tslIntestazione & "6.2) Pass. Tot.imposta" & pSeparatore
                tslIntestazione$ = tslIntestazione & "7.1) Pass. Oper. con IVA non esposta" & pSeparatore
                tslIntestazione$ = tslIntestazione & "8.1) Pass. Tot. note di variazione" & pSeparatore
                tslIntestazione$ = tslIntestazione & "8.2) Pass. Tot imposta note di variazione."

                ' Text mask widths (24, 20, 40, 2, 3, 60, 40, 3, 40) equal the VBL lengths applied
                ' to columns 0 to 9 in the BL import branch, so the template shows the longest
                ' value that survives import.
                entrVetCampi(1) = "AAAAAAAAAAAAAAAAAAAAAAAA;"
                entrVetCampi(2) = "AAAAAAAAAAAAAAAAAAAA;"
                entrVetCampi(3) = "GG/MM/AAAA;"
                entrVetCampi(4) = "AAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAA;"
                entrVetCampi(5) = "AA;"
                entrVetCampi(6) = "AAA;"
                entrVetCampi(7) = "AAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAA;"
                entrVetCampi(8) = "AAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAA;"
                entrVetCampi(9) = "AAA;"
                entrVetCampi(10) = "AAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAA;"

                entrVetCampi(11) = "AAAAAAAAAAAAAAAA;"
                entrVetCampi(12) = "X;"
                entrVetCampi(13) = "X;"
                entrVetCampi(14) = "X;"

                ' Eleven amount cells, 15 to 25, each nine digits. The importer converts these
                ' with CLng after stripping separators.
                entrVetCampi(15) = "999999999;"
                entrVetCampi(16) = "999999999;"
                entrVetCampi(17) = "999999999;"
                entrVetCampi(18) = "999999999;"
                entrVetCampi(19) = "999999999;"
                entrVetCampi(20) = "999999999;"
                entrVetCampi(21) = "999999999;"
                entrVetCampi(22) = "999999999;"
                entrVetCampi(23) = "999999999;"
                entrVetCampi(24) = "999999999;"
                entrVetCampi(25) = "999999999"

                objWriter.WriteLine(tslIntestazione$)

                entrStringa = ""
                For entrRiga = 1 To 25
                    entrStringa = entrStringa & entrVetCampi(entrRiga)
                Next
                objWriter.WriteLine(entrStringa)
                objWriter.Close()
            End Using
        ElseIf optModelloFE.Checked Then
            ' FE template: eleven columns. Two of them are GG/MM/AAAA dates and one is a
            ' 16-character document number, matching rptcNumColumnOK = 11.
            Using objWriter As New System.IO.StreamWriter(strFilePathName, False, System.Text.Encoding.UTF8)
                tslIntestazione$ = ""
                tslIntestazione$ = tslIntestazione & "1) Partita IVA" & pSeparatore
                tslIntestazione$ = tslIntestazione & "2) Codice fiscale" & pSeparatore
                tslIntestazione$ = tslIntestazione & "3) Docum. Riepilog." & pSeparatore
                tslIntestazione$ = tslIntestazione & "4) Iva non esposta in fattura" & pSeparatore
                tslIntestazione$ = tslIntestazione & "5) Noleggio Leasing" & pSeparatore
                tslIntestazione$ = tslIntestazione & "6) Auto Fattura" & pSeparatore
                tslIntestazione$ = tslIntestazione & "7) Data documento" & pSeparatore
                tslIntestazione$ = tslIntestazione & "8) Data registr." & pSeparatore
                tslIntestazione$ = tslIntestazione & "9) N. Fatt./Doc.Riep." & pSeparatore
                tslIntestazione$ = tslIntestazione & "10) Importo" & pSeparatore
                tslIntestazione$ = tslIntestazione & "11) Imposta"


                entrVetCampi(1) = "99999999999;" ' P.Iva.
                entrVetCampi(2) = "AAAAAA99A99A999A;" ' Cod. Fiscale.
                entrVetCampi(3) = "X;" ' Docum. Ripeil.
                entrVetCampi(4) = "X;" ' IVA non esposta
                entrVetCampi(5) = "A;" ' NOleggio Leasing
                entrVetCampi(6) = "X;" ' Auto Fattura
                entrVetCampi(7) = "GG/MM/AAAA;" 'Data documento
                entrVetCampi(8) = "GG/MM/AAAA;" 'Data registrazione
                entrVetCampi(9) = "AAAAAAAAAAAAAAAA;" ''N.Fatt./Doc Riep.
                entrVetCampi(10) = "999999999;" 'Importo
                entrVetCampi(11) = "999999999" 'imposta


                objWriter.WriteLine(tslIntestazione$)

                entrStringa = ""
                For entrRiga = 1 To 11
                    entrStringa = entrStringa & entrVetCampi(entrRiga)
                Next
                objWriter.WriteLine(entrStringa)
                objWriter.Close()
            End Using
        ElseIf optModelloNE.Checked Then
            ' NE template: seven columns. The importer keeps a minus sign in this model's two
            ' amount columns, so negative values can be entered there.
            Using objWriter As New System.IO.StreamWriter(strFilePathName, False, System.Text.Encoding.UTF8)
                tslIntestazione$ = ""
                tslIntestazione$ = tslIntestazione & "1) Partita IVA" & pSeparatore
                tslIntestazione$ = tslIntestazione & "2) Codice fiscale" & pSeparatore
                tslIntestazione$ = tslIntestazione & "3) Data documento" & pSeparatore
                tslIntestazione$ = tslIntestazione & "4) Data registr." & pSeparatore
                tslIntestazione$ = tslIntestazione & "5) N. Nota" & pSeparatore
                tslIntestazione$ = tslIntestazione & "6) Importo" & pSeparatore
                tslIntestazione$ = tslIntestazione & "7) Imposta"


                entrVetCampi(1) = "99999999999;" ' P.Iva.
                entrVetCampi(2) = "AAAAAA99A99A999A;" ' Cod. Fiscale.
                entrVetCampi(3) = "GG/MM/AAAA;" 'Data documento
                entrVetCampi(4) = "GG/MM/AAAA;" 'Data registrazione
                entrVetCampi(5) = "AAAAAAAAAAAAAAAA;" ''N. Nota
                entrVetCampi(6) = "999999999;" 'Importo
                entrVetCampi(7) = "999999999" 'imposta


                objWriter.WriteLine(tslIntestazione$)

                entrStringa = ""
                For entrRiga = 1 To 7
                    entrStringa = entrStringa & entrVetCampi(entrRiga)
                Next
                objWriter.WriteLine(entrStringa)
                objWriter.Close()
            End Using
        ElseIf optModelloDF.Checked Then
            ' DF template: four columns, namely fiscal code, operation date, amount and leasing
            ' letter. This matches rptcNumColumnOK = 4.
            Using objWriter As New System.IO.StreamWriter(strFilePathName, False, System.Text.Encoding.UTF8)
                tslIntestazione$ = ""
                tslIntestazione$ = tslIntestazione & "1) Codice fiscale cliente" & pSeparatore
                tslIntestazione$ = tslIntestazione & "2) Data operazione" & pSeparatore
                tslIntestazione$ = tslIntestazione & "3) Importo compl." & pSeparatore
                tslIntestazione$ = tslIntestazione & "4) Noleggio Leasing"


                entrVetCampi(1) = "AAAAAA99A99A999A;"  ' Cod. Fiscale.
                entrVetCampi(2) = "GG/MM/AAAA;"        ' Data operazione
                entrVetCampi(3) = "999999999;"         'Importo
                entrVetCampi(4) = "A"                  'Noleggio Leasing


                objWriter.WriteLine(tslIntestazione$)

                entrStringa = ""
                For entrRiga = 1 To 4
                    entrStringa = entrStringa & entrVetCampi(entrRiga)
                Next
                objWriter.WriteLine(entrStringa)
                objWriter.Close()
            End Using
        ElseIf optModelloFR.Checked Then
            ' FR template: nine columns with three X flags, at cells 5 to 7, between the dates and
            ' the amounts. This matches rptcNumColumnOK = 9.
            Using objWriter As New System.IO.StreamWriter(strFilePathName, False, System.Text.Encoding.UTF8)
                tslIntestazione$ = ""
                tslIntestazione$ = tslIntestazione & "1) Partita IVA" & pSeparatore
                tslIntestazione$ = tslIntestazione & "2) Docum. Riepilog." & pSeparatore
                tslIntestazione$ = tslIntestazione & "3) Data documento" & pSeparatore
                tslIntestazione$ = tslIntestazione & "4) Data registr." & pSeparatore
                tslIntestazione$ = tslIntestazione & "5) Iva non esposta in fattura" & pSeparatore
                tslIntestazione$ = tslIntestazione & "6) Oper.in reverse charge" & pSeparatore
                tslIntestazione$ = tslIntestazione & "7) Auto Fattura" & pSeparatore
                tslIntestazione$ = tslIntestazione & "8) Importo" & pSeparatore
                tslIntestazione$ = tslIntestazione & "9) Imposta"

                entrVetCampi(1) = "99999999999;" ' P.Iva.
                entrVetCampi(2) = "X;" ' Docum. Ripeil.
                entrVetCampi(3) = "GG/MM/AAAA;" 'Data documento
                entrVetCampi(4) = "GG/MM/AAAA;" 'Data registrazione
                entrVetCampi(5) = "X;" ' IVA non esposta
                entrVetCampi(6) = "X;"
                entrVetCampi(7) = "X;"
                entrVetCampi(8) = "999999999;" 'Importo
                entrVetCampi(9) = "999999999" 'imposta


                objWriter.WriteLine(tslIntestazione$)

                entrStringa = ""
                For entrRiga = 1 To 9
                    entrStringa = entrStringa & entrVetCampi(entrRiga)
                Next
                objWriter.WriteLine(entrStringa)
                objWriter.Close()
            End Using
        ElseIf optModelloNR.Checked Then
            ' NR template: five columns. As with NE, the importer keeps a minus sign in the two
            ' amount columns.
            Using objWriter As New System.IO.StreamWriter(strFilePathName, False, System.Text.Encoding.UTF8)
                tslIntestazione$ = ""
                tslIntestazione$ = tslIntestazione & "1) Partita IVA" & pSeparatore
                tslIntestazione$ = tslIntestazione & "2) Data documento" & pSeparatore
                tslIntestazione$ = tslIntestazione & "3) Data registr." & pSeparatore
                tslIntestazione$ = tslIntestazione & "4) Importo" & pSeparatore
                tslIntestazione$ = tslIntestazione & "5) Imposta"

                entrVetCampi(1) = "99999999999;" ' P.Iva.
                entrVetCampi(2) = "GG/MM/AAAA;" 'Data documento
                entrVetCampi(3) = "GG/MM/AAAA;" 'Data registrazione
                entrVetCampi(4) = "999999999;" 'Importo
                entrVetCampi(5) = "999999999" 'imposta


                objWriter.WriteLine(tslIntestazione$)

                entrStringa = ""
                For entrRiga = 1 To 5
                    entrStringa = entrStringa & entrVetCampi(entrRiga)
                Next
                objWriter.WriteLine(entrStringa)
                objWriter.Close()
            End Using
        ElseIf optModelloFN.Checked Then
            ' FN template: sixteen columns, with the same ten personal and registered-office
            ' columns as BL followed by dates, number, leasing letter and amounts. This matches
            ' rptcNumColumnOK = 16.
            Using objWriter As New System.IO.StreamWriter(strFilePathName, False, System.Text.Encoding.UTF8)
                tslIntestazione$ = ""
                tslIntestazione$ = tslIntestazione & "1) Cognome" & pSeparatore
                tslIntestazione$ = tslIntestazione & "2) Nome" & pSeparatore
                tslIntestazione$ = tslIntestazione & "3) Data di nascita" & pSeparatore
                tslIntestazione$ = tslIntestazione & "4) Comune/Stato estero di nascita" & pSeparatore
                tslIntestazione$ = tslIntestazione & "5) Prov." & pSeparatore
                tslIntestazione$ = tslIntestazione & "6) Cod. Stato Est." & pSeparatore
                tslIntestazione$ = tslIntestazione & "7) Denominazione/Ragione sociale" & pSeparatore
                tslIntestazione$ = tslIntestazione & "8) Città estera della sede legale" & pSeparatore
                tslIntestazione$ = tslIntestazione & "9) Cod. Stato est. sede" & pSeparatore
                tslIntestazione$ = tslIntestazione & "10) Indirizzo estero della sede legale" & pSeparatore
                tslIntestazione$ = tslIntestazione & "11) Data emissione doc/fatt." & pSeparatore
                tslIntestazione$ = tslIntestazione & "12) Data reg.fatura" & pSeparatore
                tslIntestazione$ = tslIntestazione & "13) N.Fattura" & pSeparatore
                tslIntestazione$ = tslIntestazione & "14) Noleggio Leasing" & pSeparatore
                tslIntestazione$ = tslIntestazione & "15) Importo" & pSeparatore
                tslIntestazione$ = tslIntestazione & "16) Imposta"

                entrVetCampi(1) = "AAAAAAAAAAAAAAAAAAAAAAAA;"
                entrVetCampi(2) = "AAAAAAAAAAAAAAAAAAAA;"
                entrVetCampi(3) = "GG/MM/AAAA;"
                entrVetCampi(4) = "AAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAA;"
                entrVetCampi(5) = "AA;"
                entrVetCampi(6) = "AAA;"
                entrVetCampi(7) = "AAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAA;"
                entrVetCampi(8) = "AAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAA;"
                entrVetCampi(9) = "AAA;"
                entrVetCampi(10) = "AAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAA;"
                entrVetCampi(11) = "GG/MM/AAAA;"
                entrVetCampi(12) = "GG/MM/AAAA;"
                entrVetCampi(13) = "AAAAAAAAAAAAAAAA;"
                entrVetCampi(14) = "A;"
                entrVetCampi(15) = "999999999;"
                entrVetCampi(16) = "999999999"

                objWriter.WriteLine(tslIntestazione$)

                entrStringa = ""
                For entrRiga = 1 To 16
                    entrStringa = entrStringa & entrVetCampi(entrRiga)
                Next
                objWriter.WriteLine(entrStringa)
                objWriter.Close()
            End Using
        ElseIf optModelloTU.Checked Then
            ' TU template: thirteen columns; it has residence address fields instead of the
            ' registered-office block. This matches rptcNumColumnOK = 13.
            Using objWriter As New System.IO.StreamWriter(strFilePathName, False, System.Text.Encoding.UTF8)
                tslIntestazione$ = ""
                tslIntestazione$ = tslIntestazione & "1) Cognome" & pSeparatore
                tslIntestazione$ = tslIntestazione & "2) Nome" & pSeparatore
                tslIntestazione$ = tslIntestazione & "3) Data di nascita" & pSeparatore
                tslIntestazione$ = tslIntestazione & "4) Comune/Stato estero di nascita" & pSeparatore
                tslIntestazione$ = tslIntestazione & "5) Prov." & pSeparatore
                tslIntestazione$ = tslIntestazione & "6) Città estera della residenza" & pSeparatore
                tslIntestazione$ = tslIntestazione & "7) Cod. Stato est." & pSeparatore
                tslIntestazione$ = tslIntestazione & "8) Indirizzo estero della residenza" & pSeparatore
                tslIntestazione$ = tslIntestazione & "9) Data emissione doc/fatt." & pSeparatore
                tslIntestazione$ = tslIntestazione & "10) Data reg.fatura" & pSeparatore
                tslIntestazione$ = tslIntestazione & "11) N.Fattura" & pSeparatore
                tslIntestazione$ = tslIntestazione & "12) Imponibile/Importo" & pSeparatore
                tslIntestazione$ = tslIntestazione & "13) Imposta"

                entrVetCampi(1) = "AAAAAAAAAAAAAAAAAAAAAAAA;"
                entrVetCampi(2) = "AAAAAAAAAAAAAAAAAAAA;"
                entrVetCampi(3) = "GG/MM/AAAA;"
                entrVetCampi(4) = "AAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAA;"
                entrVetCampi(5) = "AA;"
                entrVetCampi(6) = "AAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAA;"
                entrVetCampi(7) = "AAA;"
                entrVetCampi(8) = "AAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAA;"
                entrVetCampi(9) = "GG/MM/AAAA;"
                entrVetCampi(10) = "GG/MM/AAAA;"
                entrVetCampi(11) = "AAAAAAAAAAAAAAAA;"
                entrVetCampi(12) = "999999999;"
                entrVetCampi(13) = "999999999"

                objWriter.WriteLine(tslIntestazione$)

                entrStringa = ""
                For entrRiga = 1 To 13
                    entrStringa = entrStringa & entrVetCampi(entrRiga)
                Next
                objWriter.WriteLine(entrStringa)
                objWriter.Close()
            End Using
        ElseIf optModelloSE.Checked Then
            ' SE template: sixteen columns, including a VAT identification code at cell 11 before
            ' the two dates. This matches rptcNumColumnOK = 16.
            Using objWriter As New System.IO.StreamWriter(strFilePathName, False, System.Text.Encoding.UTF8)


                tslIntestazione$ = ""
                tslIntestazione$ = tslIntestazione & "1) Cognome" & pSeparatore
                tslIntestazione$ = tslIntestazione & "2) Nome" & pSeparatore
                tslIntestazione$ = tslIntestazione & "3) Data di nascita" & pSeparatore
                tslIntestazione$ = tslIntestazione & "4) Comune/Stato estero di nascita" & pSeparatore
                tslIntestazione$ = tslIntestazione & "5) Prov." & pSeparatore
                tslIntestazione$ = tslIntestazione & "6) Cod. Stato Est." & pSeparatore
                tslIntestazione$ = tslIntestazione & "7) Denominazione/Ragione sociale" & pSeparatore
                tslIntestazione$ = tslIntestazione & "8) Città estera della sede legale" & pSeparatore
                tslIntestazione$ = tslIntestazione & "9) Cod. Stato est. sede" & pSeparatore
                tslIntestazione$ = tslIntestazione & "10) Indirizzo estero della sede legale" & pSeparatore
                tslIntestazione$ = tslIntestazione & "11) Codice ident. IVA" & pSeparatore
                tslIntestazione$ = tslIntestazione & "12) Data emissione doc/fatt." & pSeparatore
                tslIntestazione$ = tslIntestazione & "13) Data reg.fatura" & pSeparatore
                tslIntestazione$ = tslIntestazione & "14) N.Fattura" & pSeparatore
                tslIntestazione$ = tslIntestazione & "15) Importo" & pSeparatore
                tslIntestazione$ = tslIntestazione & "16) Imposta"

                entrVetCampi(1) = "AAAAAAAAAAAAAAAAAAAAAAAA;"
                entrVetCampi(2) = "AAAAAAAAAAAAAAAAAAAA;"
                entrVetCampi(3) = "GG/MM/AAAA;"
                entrVetCampi(4) = "AAAAAAAAAAAAAAAAAAAA;"
                entrVetCampi(5) = "AA;"
                entrVetCampi(6) = "AAA;"
                entrVetCampi(7) = "AAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAA;"
                entrVetCampi(8) = "AAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAA;"
                entrVetCampi(9) = "AAA;"
                entrVetCampi(10) = "AAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAA;"

                entrVetCampi(11) = "AAAAAAAAAAAAAAAAA;"

                entrVetCampi(12) = "GG/MM/AAAA;"
                entrVetCampi(13) = "GG/MM/AAAA;"
                entrVetCampi(14) = "AAAAAAAAAAAAAAAAA;"
                entrVetCampi(15) = "999999999;"
                entrVetCampi(16) = "999999999"

                objWriter.WriteLine(tslIntestazione$)

                entrStringa = ""
                For entrRiga = 1 To 16
                    entrStringa = entrStringa & entrVetCampi(entrRiga)
                Next
                objWriter.WriteLine(entrStringa)
                objWriter.Close()
            End Using
        End If


        Catch ex As Exception
            ' On any exception the form is re-enabled, the message is shown and the method
            ' returns, so the success message at the end is not shown.
            Me.Enabled = True
            Me.UseWaitCursor = False
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Crea file")
            Exit Sub
        End Try

        ' Reached only when the Try block finished without an exception.
        MsgBox("Creazione file ultimata.", MsgBoxStyle.Information, "Crea file")

        Me.Enabled = True
        Me.UseWaitCursor = False
    End Sub

    ''' <summary>
    ''' Imports every data row of a chosen CSV into the grid of the checked model. The order is:
    ''' load and validate the column count, then clean and add each row with a progress display,
    ''' then refetch the grid and recalculate totals, then optionally run the formal check. Errors
    ''' are routed through the unstructured handler at L0.
    ''' </summary>
    Private Sub cmdImporta_Click(sender As System.Object, e As System.EventArgs) Handles cmdImporta.Click
        ' Any runtime error jumps to L0, including errors inside the row loop. There
        ' GestioneERRORE's answer decides whether execution resumes after the failing statement or
        ' the import is abandoned.
        On Error GoTo L0

        ' rptc starts on the FA grid and is reassigned below to the grid of the checked option. If
        ' no option is checked it stays on FA, but rptcNumColumnOK stays 0 and the column check
        ' stops the import.
        Dim rptc As Janus.Windows.GridEX.GridEX = frmModello.rptcFA
        ' La cartella dell'applicazione.
        Dim pPercorsoDoc$ = My.Application.Info.DirectoryPath & "\"
        Dim objCsv As New Chilkat.Csv
        Dim DocOk As Boolean

        ' Tells Chilkat whether the first line holds column names rather than data, which affects
        ' what NumRows and NumColumns report below.
        objCsv.HasColumnNames = chkIntestazioneSuPrimaRigaCSV.Checked

        ' The delimiter matches the one the sample generator writes. A comma-separated file would
        ' load as a single column and fail the count check.
        objCsv.Delimiter = ";"

        OpenFileDialogCSV.Title = "Seleziona file CSV"
        OpenFileDialogCSV.InitialDirectory = System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)

        If OpenFileDialogCSV.ShowDialog() = Windows.Forms.DialogResult.Cancel Then Exit Sub

        Dim strFilePathName As String = OpenFileDialogCSV.FileName

        ' If loading fails, Chilkat's LastErrorText is shown and the method exits before the form
        ' is disabled, so nothing needs restoring.
        DocOk = objCsv.LoadFile(strFilePathName)

        If DocOk <> True Then
            MsgBox(objCsv.LastErrorText, MsgBoxStyle.Critical, Me.Text)
            Exit Sub
        End If

        ' From here on, every exit must re-enable the form and reset both the cursor and the
        ' status bar. The column-check exit, the normal end and the L0 abandon branch each do so.
        Me.Enabled = False
        Me.UseWaitCursor = True

        Me.Cursor = Cursors.WaitCursor

        Dim rptcIndex As Long = 0

        Me.UiStatusBar1.Panels(0).Text = "Importazioni dati modello... Attendere. " & rptcIndex

        ' The row and column counts are read once here and drive both the loop bound and the
        ' progress bar maximum.
        Dim rptcCountRowCSV As Long = objCsv.NumRows
        Dim rptcIndexRowCSV As Long = 0
        Dim rptcNumColumnCSV As Long = objCsv.NumColumns
        Dim rptcNumColumnOK As Integer = 0

        ' Maps the checked option to the expected column count and target grid. The counts equal
        ' the cell counts the sample generator writes for the same model, for example FA 16, BL 25
        ' and NR 5.
        If optModelloFA.Checked Then
            rptcNumColumnOK = 16
            rptc = frmModello.rptcFA
        ElseIf optModelloSA.Checked Then
            rptcNumColumnOK = 4
            rptc = frmModello.rptcSA
        ElseIf optModelloBL.Checked Then
            rptcNumColumnOK = 25
            rptc = frmModello.rptcBL
        ElseIf optModelloFE.Checked Then
            rptcNumColumnOK = 11
            rptc = frmModello.rptcFE
        ElseIf optModelloNE.Checked Then
            rptcNumColumnOK = 7
            rptc = frmModello.rptcNE
        ElseIf optModelloDF.Checked Then
            rptcNumColumnOK = 4
            rptc = frmModello.rptcDF
        ElseIf optModelloFR.Checked Then
            rptcNumColumnOK = 9
            rptc = frmModello.rptcFR
        ElseIf optModelloNR.Checked Then
            rptcNumColumnOK = 5
            rptc = frmModello.rptcNR
        ElseIf optModelloFN.Checked Then
            rptcNumColumnOK = 16
            rptc = frmModello.rptcFN
        ElseIf optModelloTU.Checked Then
            rptcNumColumnOK = 13
            rptc = frmModello.rptcTU
        ElseIf optModelloSE.Checked Then
            rptcNumColumnOK = 16
            rptc = frmModello.rptcSE
        End If

        ' A file is accepted only with exactly the expected number of columns. For example, 15
        ' columns for FA produces the message "15 ... invece che le 16" and an early exit with the
        ' UI restored.
        If rptcNumColumnCSV <> rptcNumColumnOK Then
            MsgBox("Nel file sono presenti " & rptcNumColumnCSV & " colonne invece che le " & rptcNumColumnOK & " richieste. File non conforme.", MsgBoxStyle.Information, "Controllo")
            Me.UseWaitCursor = False
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            UiStatusBar1.Panels(0).Text = ""
            Exit Sub
        End If

        ' Panels(1) serves as a progress bar from 0 up to the number of CSV rows. It is advanced
        ' once per imported row and hidden again at the end.
        UiStatusBar1.Panels(1).Visible = True
        UiStatusBar1.Panels(1).ProgressBarMaxValue = rptcCountRowCSV
        UiStatusBar1.Panels(1).ProgressBarMinValue = 0
        UiStatusBar1.Panels(1).ProgressBarValue = 0

        ' Rows are 0-based in Chilkat, so the loop runs from 0 to NumRows-1. An empty file skips
        ' the loop and goes straight to refetch and totals.
        For rptcIndexRowCSV = 0 To rptcCountRowCSV - 1
            ' Svuota i dati da inserire.
            SvuotaDato()
            ' Indica che sto importando.
            InsRigoDaImportazione = True

            Dato(0) = "1"

            If optModelloFA.Checked Then
                ' The VAT number is cut to 11 characters after separators are stripped. The fiscal
                ' code is read, uppercased and cut to 16 only when the VAT number is blank;
                ' otherwise it is forced to "", so a row keeps at most one of the two.
                Dato(1) = VBL(TogliSpazi(objCsv.GetCell(rptcIndexRowCSV, 0)), 11)
                If Trim(Dato(1)) = "" Then
                    Dato(2) = UCase(VBL(TogliSpazi(objCsv.GetCell(rptcIndexRowCSV, 1)), 16))
                Else
                    Dato(2) = ""
                End If
                ' Flag columns accept only X. The value is cut to one character and uppercased
                ' first, so "x" and "Xyz" both become "X", while any other value becomes empty.
                Dato(3) = UCase(VBL(TogliSpazi(objCsv.GetCell(rptcIndexRowCSV, 2)), 1))
                If Dato(3) <> "X" Then Dato(3) = ""
                ' Counts are cut to four digits and converted with CInt; a non-numeric cell such
                ' as "n/a" becomes 0.
                Dato(4) = VBL(TogliSpazi(objCsv.GetCell(rptcIndexRowCSV, 3)), 4)
                If Not IsNumeric(Dato(4)) Then Dato(4) = 0 Else Dato(4) = CInt(Dato(4))
                Dato(5) = VBL(TogliSpazi(objCsv.GetCell(rptcIndexRowCSV, 4)), 4)
                If Not IsNumeric(Dato(5)) Then Dato(5) = 0 Else Dato(5) = CInt(Dato(5))
                ' The leasing code keeps only A to E after uppercasing its first character. For
                ' example, "b" becomes "B", while "F" or "1" becomes "".
                Dato(6) = UCase(VBL(TogliSpazi(objCsv.GetCell(rptcIndexRowCSV, 5)), 1))
                If Dato(6) <> "A" Then
                    If Dato(6) <> "B" Then
                        If Dato(6) <> "C" Then
                            If Dato(6) <> "D" Then
                                If Dato(6) <> "E" Then
                                    Dato(6) = ""
                                End If
                            End If
                        End If
                    End If
                End If
                ' Amounts pass through TogliSpazi, which drops spaces, dots, dashes, colons,
                ' semicolons and commas, before being cut to nine characters. For example,
                ' "1.234,56" becomes "123456" and "-500" becomes "500".
                Dato(7) = VBL(TogliSpazi(objCsv.GetCell(rptcIndexRowCSV, 6)), 9)
                Dato(8) = VBL(TogliSpazi(objCsv.GetCell(rptcIndexRowCSV, 7)), 9)
                Dato(9) = VBL(TogliSpazi(objCsv.GetCell(rptcIndexRowCSV, 8)), 9)
                Dato(10) = VBL(TogliSpazi(objCsv.GetCell(rptcIndexRowCSV, 9)), 9)
                Dato(11) = VBL(TogliSpazi(objCsv.GetCell(rptcIndexRowCSV, 10)), 9)
                Dato(12) = VBL(TogliSpazi(objCsv.GetCell(rptcIndexRowCSV, 11)), 9)
                Dato(13) = VBL(TogliSpazi(objCsv.GetCell(rptcIndexRowCSV, 12)), 9)
                Dato(14) = VBL(TogliSpazi(objCsv.GetCell(rptcIndexRowCSV, 13)), 9)
                Dato(15) = VBL(TogliSpazi(objCsv.GetCell(rptcIndexRowCSV, 14)), 9)
                Dato(16) = VBL(TogliSpazi(objCsv.GetCell(rptcIndexRowCSV, 15)), 9)

                ' Carriage-return/line-feed pairs inside the text cells (VAT number, fiscal code,
                ' flag) are turned into spaces, so a quoted multi-line cell lands on one line in
                ' the grid.
                Dim index As Integer = 0
                For index = 1 To 3
                    If Dato(index) <> "" Then Dato(index) = Replace(Dato(index), vbNewLine, " ")
                Next

                If Dato(6) <> "" Then Dato(6) = Replace(Dato(6), vbNewLine, " ")

                ' Each of the ten amount cells becomes a Long, or 0 if it is not numeric. Nine
                ' digits at most, up to 999999999, fit in a Long.
                For index = 7 To 16
                    If Not IsNumeric(Dato(index)) Then Dato(index) = 0 Else Dato(index) = CLng(Dato(index))
                Next

                ' Arguments are passed in the same order as the CSV columns, 1 to 16. The False is
                ' the same in every branch of this loop.
                frmModello.AggiungiRiga(rptc, False, _
                                       Dato(1), Dato(2), Dato(3), Dato(4), Dato(5), Dato(6), Dato(7), Dato(8), Dato(9), Dato(10), _
                                       Dato(11), Dato(12), Dato(13), Dato(14), Dato(15), Dato(16))

            ElseIf optModelloSA.Checked Then
                ' SA: the fiscal code is always read here, since this model has no VAT-number
                ' column. The count and amount are converted with CInt, and non-numeric values
                ' become 0.
                Dato(1) = UCase(VBL(TogliSpazi(objCsv.GetCell(rptcIndexRowCSV, 0)), 16))
                Dato(2) = VBL(TogliSpazi(objCsv.GetCell(rptcIndexRowCSV, 1)), 4)
                If Not IsNumeric(Dato(2)) Then Dato(2) = 0 Else Dato(2) = CInt(Dato(2))
                Dato(3) = VBL(TogliSpazi(objCsv.GetCell(rptcIndexRowCSV, 2)), 9)
                If Not IsNumeric(Dato(3)) Then Dato(3) = 0 Else Dato(3) = CInt(Dato(3))
                Dato(4) = UCase(VBL(TogliSpazi(objCsv.GetCell(rptcIndexRowCSV, 3)), 1))
                If Dato(4) <> "A" Then
                    If Dato(4) <> "B" Then
                        If Dato(4) <> "C" Then
                            If Dato(4) <> "D" Then
                                If Dato(4) <> "E" Then
                                    Dato(4) = ""
                                End If
                            End If
                        End If
                    End If
                End If
                If Dato(1) <> "" Then Dato(1) = Replace(Dato(1), vbNewLine, " ")
                If Dato(4) <> "" Then Dato(4) = Replace(Dato(4), vbNewLine, " ")

                frmModello.AggiungiRiga(rptc, False, Dato(1), Dato(2), Dato(3), Dato(4))
            ElseIf optModelloBL.Checked Then
                ' In the personal-data models (BL, FN, TU, SE), names, places and addresses skip
                ' TogliSpazi and are only cut to length. Internal spaces and punctuation therefore
                ' survive, for example "DE LUCA" or "Via Roma, 1".
                Dato(1) = VBL(objCsv.GetCell(rptcIndexRowCSV, 0), 24)
                Dato(2) = VBL(objCsv.GetCell(rptcIndexRowCSV, 1), 20)
                Dato(3) = VBL(TogliSpazi(objCsv.GetCell(rptcIndexRowCSV, 2)), 10)
                ' TogliSpazi removes dots and dashes but keeps slashes, so only slash-separated
                ' dates such as "05/03/2016" keep their separators. A value IsDate rejects becomes
                ' "", and an accepted one is rewritten in the system's short date format.
                If Not IsDate(Dato(3)) Then Dato(3) = "" Else Dato(3) = FormatDateTime(CDate(Dato(3)), DateFormat.ShortDate)
                Dato(4) = VBL(objCsv.GetCell(rptcIndexRowCSV, 3), 40)
                Dato(5) = VBL(TogliSpazi(objCsv.GetCell(rptcIndexRowCSV, 4)), 2)
                Dato(6) = VBL(TogliSpazi(objCsv.GetCell(rptcIndexRowCSV, 5)), 3)
                Dato(7) = VBL(objCsv.GetCell(rptcIndexRowCSV, 6), 60)
                Dato(8) = VBL(objCsv.GetCell(rptcIndexRowCSV, 7), 40)
                Dato(9) = VBL(TogliSpazi(objCsv.GetCell(rptcIndexRowCSV, 8)), 3)
                Dato(10) = VBL(objCsv.GetCell(rptcIndexRowCSV, 9), 40)

                ' The VAT identification code is cut to 16 characters without stripping, so its
                ' spaces and punctuation are kept.
                Dato(11) = VBL(objCsv.GetCell(rptcIndexRowCSV, 10), 16)
                Dato(12) = UCase(VBL(TogliSpazi(objCsv.GetCell(rptcIndexRowCSV, 11)), 1))
                If Dato(12) <> "X" Then Dato(12) = ""
                Dato(13) = UCase(VBL(TogliSpazi(objCsv.GetCell(rptcIndexRowCSV, 12)), 1))
                If Dato(13) <> "X" Then Dato(13) = ""
                Dato(14) = UCase(VBL(TogliSpazi(objCsv.GetCell(rptcIndexRowCSV, 13)), 1))
                If Dato(14) <> "X" Then Dato(14) = ""
                Dato(15) = VBL(TogliSpazi(objCsv.GetCell(rptcIndexRowCSV, 14)), 9)
                Dato(16) = VBL(TogliSpazi(objCsv.GetCell(rptcIndexRowCSV, 15)), 9)
                Dato(17) = VBL(TogliSpazi(objCsv.GetCell(rptcIndexRowCSV, 16)), 9)
                Dato(18) = VBL(TogliSpazi(objCsv.GetCell(rptcIndexRowCSV, 17)), 9)
                Dato(19) = VBL(TogliSpazi(objCsv.GetCell(rptcIndexRowCSV, 18)), 9)
                Dato(20) = VBL(TogliSpazi(objCsv.GetCell(rptcIndexRowCSV, 19)), 9)
                Dato(21) = VBL(TogliSpazi(objCsv.GetCell(rptcIndexRowCSV, 20)), 9)
                Dato(22) = VBL(TogliSpazi(objCsv.GetCell(rptcIndexRowCSV, 21)), 9)
                Dato(23) = VBL(TogliSpazi(objCsv.GetCell(rptcIndexRowCSV, 22)), 9)
                Dato(24) = VBL(TogliSpazi(objCsv.GetCell(rptcIndexRowCSV, 23)), 9)
                Dato(25) = VBL(TogliSpazi(objCsv.GetCell(rptcIndexRowCSV, 24)), 9)

                Dim index As Integer = 0
                For index = 1 To 2
                    If Dato(index) <> "" Then Dato(index) = Replace(Dato(index), vbNewLine, " ")
                Next

                ' Text cleanup covers cells 4 to 14. Cell 3 is skipped because it is already
                ' either "" or a formatted date.
                For index = 4 To 14
                    If Dato(index) <> "" Then Dato(index) = Replace(Dato(index), vbNewLine, " ")
                Next

                For index = 15 To 25
                    If Not IsNumeric(Dato(index)) Then Dato(index) = 0 Else Dato(index) = CLng(Dato(index))
                Next
                ' BL passes one more argument than it has CSV columns; Dato(26) is always 0 here.
                Dato(26) = 0

                frmModello.AggiungiRiga(rptc, False, _
                                       Dato(1), Dato(2), Dato(3), Dato(4), Dato(5), Dato(6), Dato(7), Dato(8), Dato(9), _
                                       Dato(10), Dato(11), Dato(12), Dato(13), Dato(14), Dato(15), Dato(16), Dato(17), _
                                       Dato(18), Dato(19), Dato(20), Dato(21), Dato(22), Dato(23), Dato(24), Dato(25), Dato(26))
            ElseIf optModelloFE.Checked Then
                ' FE reads VAT number and fiscal code the same way as FA: the fiscal code is kept
                ' only when the VAT number is blank.
                Dato(1) = VBL(TogliSpazi(objCsv.GetCell(rptcIndexRowCSV, 0)), 11)
                If Trim(Dato(1)) = "" Then
                    Dato(2) = UCase(VBL(TogliSpazi(objCsv.GetCell(rptcIndexRowCSV, 1)), 16))
                Else
                    Dato(2) = ""
                End If
                Dato(3) = UCase(VBL(TogliSpazi(objCsv.GetCell(rptcIndexRowCSV, 2)), 1))
                If Dato(3) <> "X" Then Dato(3) = ""
                Dato(4) = UCase(VBL(TogliSpazi(objCsv.GetCell(rptcIndexRowCSV, 3)), 1))
                If Dato(4) <> "X" Then Dato(4) = ""
                Dato(5) = UCase(VBL(TogliSpazi(objCsv.GetCell(rptcIndexRowCSV, 4)), 1))
                If Dato(5) <> "A" Then
                    If Dato(5) <> "B" Then
                        If Dato(5) <> "C" Then
                            If Dato(5) <> "D" Then
                                If Dato(5) <> "E" Then
                                    Dato(5) = ""
                                End If
                            End If
                        End If
                    End If
                End If
                Dato(6) = UCase(VBL(TogliSpazi(objCsv.GetCell(rptcIndexRowCSV, 5)), 1))
                If Dato(6) <> "X" Then Dato(6) = ""

                Dato(7) = VBL(TogliSpazi(objCsv.GetCell(rptcIndexRowCSV, 6)), 10)
                If Not IsDate(Dato(7)) Then Dato(7) = "" Else Dato(7) = FormatDateTime(CDate(Dato(7)), DateFormat.ShortDate)
                Dato(8) = VBL(TogliSpazi(objCsv.GetCell(rptcIndexRowCSV, 7)), 10)
                If Not IsDate(Dato(8)) Then Dato(8) = "" Else Dato(8) = FormatDateTime(CDate(Dato(8)), DateFormat.ShortDate)
                ' The document number is cut to 16 characters but not stripped, so values like
                ' "12/A" keep their slash.
                Dato(9) = VBL(objCsv.GetCell(rptcIndexRowCSV, 8), 16)


                Dato(10) = VBL(TogliSpazi(objCsv.GetCell(rptcIndexRowCSV, 9)), 9)
                If Not IsNumeric(Dato(10)) Then Dato(10) = 0 Else Dato(10) = CLng(Dato(10))
                Dato(11) = VBL(TogliSpazi(objCsv.GetCell(rptcIndexRowCSV, 10)), 9)
                If Not IsNumeric(Dato(11)) Then Dato(11) = 0 Else Dato(11) = CLng(Dato(11))

                Dim index As Integer = 0
                For index = 1 To 6
                    If Dato(index) <> "" Then Dato(index) = Replace(Dato(index), vbNewLine, " ")
                Next

                ' Dato(12) is not assigned in the FE branch. After SvuotaDato it reaches
                ' AggiungiRiga as Nothing.
                frmModello.AggiungiRiga(rptc, False, _
                                        Dato(1), Dato(2), Dato(3), Dato(4), Dato(5), Dato(6), Dato(7), Dato(8), Dato(9), Dato(10), Dato(11), Dato(12))
            ElseIf optModelloNE.Checked Then
                Dato(1) = VBL(TogliSpazi(objCsv.GetCell(rptcIndexRowCSV, 0)), 11)
                If Trim(Dato(1)) = "" Then
                    Dato(2) = UCase(VBL(TogliSpazi(objCsv.GetCell(rptcIndexRowCSV, 1)), 16))
                Else
                    Dato(2) = ""
                End If
                Dato(3) = VBL(TogliSpazi(objCsv.GetCell(rptcIndexRowCSV, 2)), 10)
                If Not IsDate(Dato(3)) Then Dato(3) = "" Else Dato(3) = FormatDateTime(CDate(Dato(3)), DateFormat.ShortDate)
                Dato(4) = VBL(TogliSpazi(objCsv.GetCell(rptcIndexRowCSV, 3)), 10)
                If Not IsDate(Dato(4)) Then Dato(4) = "" Else Dato(4) = FormatDateTime(CDate(Dato(4)), DateFormat.ShortDate)
                Dato(5) = VBL(objCsv.GetCell(rptcIndexRowCSV, 4), 16)

                ' Here TogliSpazi is called with NU True, so the dash is kept. For example,
                ' "-1.500" becomes "-1500", and CLng then gives -1500 instead of 1500.
                Dato(6) = VBL(TogliSpazi(objCsv.GetCell(rptcIndexRowCSV, 5), True), 9)
                If Not IsNumeric(Dato(6)) Then Dato(6) = 0 Else Dato(6) = CLng(Dato(6))
                Dato(7) = VBL(TogliSpazi(objCsv.GetCell(rptcIndexRowCSV, 6), True), 9)
                If Not IsNumeric(Dato(7)) Then Dato(7) = 0 Else Dato(7) = CLng(Dato(7))

                Dim index As Integer = 0
                For index = 1 To 2
                    If Dato(index) <> "" Then Dato(index) = Replace(Dato(index), vbNewLine, " ")
                Next

                If Dato(5) <> "" Then Dato(5) = Replace(Dato(5), vbNewLine, " ")

                frmModello.AggiungiRiga(rptc, False, _
                                        Dato(1), Dato(2), Dato(3), Dato(4), Dato(5), Dato(6), Dato(7))
            ElseIf optModelloDF.Checked Then
                ' DF: the fiscal code is the only identifier. The date is checked with IsDate, the
                ' amount uses CLng, and the leasing letter is limited to A to E.
                Dato(1) = UCase(VBL(TogliSpazi(objCsv.GetCell(rptcIndexRowCSV, 0)), 16))
                Dato(2) = VBL(TogliSpazi(objCsv.GetCell(rptcIndexRowCSV, 1)), 10)
                If Not IsDate(Dato(2)) Then Dato(2) = "" Else Dato(2) = FormatDateTime(CDate(Dato(2)), DateFormat.ShortDate)
                Dato(3) = VBL(TogliSpazi(objCsv.GetCell(rptcIndexRowCSV, 2)), 9)
                If Not IsNumeric(Dato(3)) Then Dato(3) = 0 Else Dato(3) = CLng(Dato(3))
                Dato(4) = UCase(VBL(TogliSpazi(objCsv.GetCell(rptcIndexRowCSV, 3)), 1))
                If Dato(4) <> "A" Then
                    If Dato(4) <> "B" Then
                        If Dato(4) <> "C" Then
                            If Dato(4) <> "D" Then
                                If Dato(4) <> "E" Then
                                    Dato(4) = ""
                                End If
                            End If
                        End If
                    End If
                End If
                If Dato(1) <> "" Then Dato(1) = Replace(Dato(1), vbNewLine, " ")
                If Dato(4) <> "" Then Dato(4) = Replace(Dato(4), vbNewLine, " ")

                frmModello.AggiungiRiga(rptc, False, _
                                        Dato(1), Dato(2), Dato(3), Dato(4))
            ElseIf optModelloFR.Checked Then
                ' FR takes only a VAT number, with no fiscal-code fallback. Columns 2 and 5 to 7
                ' are X-only flags.
                Dato(1) = VBL(TogliSpazi(objCsv.GetCell(rptcIndexRowCSV, 0)), 11)
                Dato(2) = UCase(VBL(TogliSpazi(objCsv.GetCell(rptcIndexRowCSV, 1)), 1))
                If Dato(2) <> "X" Then Dato(2) = ""

                Dato(3) = VBL(TogliSpazi(objCsv.GetCell(rptcIndexRowCSV, 2)), 10)
                If Not IsDate(Dato(3)) Then Dato(3) = "" Else Dato(3) = FormatDateTime(CDate(Dato(3)), DateFormat.ShortDate)
                Dato(4) = VBL(TogliSpazi(objCsv.GetCell(rptcIndexRowCSV, 3)), 10)
                If Not IsDate(Dato(4)) Then Dato(4) = "" Else Dato(4) = FormatDateTime(CDate(Dato(4)), DateFormat.ShortDate)

                Dato(5) = UCase(VBL(TogliSpazi(objCsv.GetCell(rptcIndexRowCSV, 4)), 1))
                If Dato(5) <> "X" Then Dato(5) = ""
                Dato(6) = UCase(VBL(TogliSpazi(objCsv.GetCell(rptcIndexRowCSV, 5)), 1))
                If Dato(6) <> "X" Then Dato(6) = ""
                Dato(7) = UCase(VBL(TogliSpazi(objCsv.GetCell(rptcIndexRowCSV, 6)), 1))
                If Dato(7) <> "X" Then Dato(7) = ""

                Dato(8) = VBL(TogliSpazi(objCsv.GetCell(rptcIndexRowCSV, 7)), 9)
                If Not IsNumeric(Dato(8)) Then Dato(8) = 0 Else Dato(8) = CLng(Dato(8))
                Dato(9) = VBL(TogliSpazi(objCsv.GetCell(rptcIndexRowCSV, 8)), 9)
                If Not IsNumeric(Dato(9)) Then Dato(9) = 0 Else Dato(9) = CLng(Dato(9))

                Dim index As Integer = 0
                For index = 1 To 2
                    If Dato(index) <> "" Then Dato(index) = Replace(Dato(index), vbNewLine, " ")
                Next

                For index = 5 To 7
                    If Dato(index) <> "" Then Dato(index) = Replace(Dato(index), vbNewLine, " ")
                Next

                frmModello.AggiungiRiga(rptc, False, _
                                        Dato(1), Dato(2), Dato(3), Dato(4), Dato(5), Dato(6), Dato(7), Dato(8), Dato(9))
            ElseIf optModelloNR.Checked Then
                ' NR: like NE, both amounts keep a leading minus through TogliSpazi's NU argument.
                Dato(1) = VBL(TogliSpazi(objCsv.GetCell(rptcIndexRowCSV, 0)), 11)
                Dato(2) = VBL(TogliSpazi(objCsv.GetCell(rptcIndexRowCSV, 1)), 10)
                If Not IsDate(Dato(2)) Then Dato(2) = "" Else Dato(2) = FormatDateTime(CDate(Dato(2)), DateFormat.ShortDate)
                Dato(3) = VBL(TogliSpazi(objCsv.GetCell(rptcIndexRowCSV, 2)), 10)
                If Not IsDate(Dato(3)) Then Dato(3) = "" Else Dato(3) = FormatDateTime(CDate(Dato(3)), DateFormat.ShortDate)
                Dato(4) = VBL(TogliSpazi(objCsv.GetCell(rptcIndexRowCSV, 3), True), 9)
                If Not IsNumeric(Dato(4)) Then Dato(4) = 0 Else Dato(4) = CLng(Dato(4))
                Dato(5) = VBL(TogliSpazi(objCsv.GetCell(rptcIndexRowCSV, 4), True), 9)
                If Not IsNumeric(Dato(5)) Then Dato(5) = 0 Else Dato(5) = CLng(Dato(5))

                If Dato(1) <> "" Then Dato(1) = Replace(Dato(1), vbNewLine, " ")

                frmModello.AggiungiRiga(rptc, False, _
                                        Dato(1), Dato(2), Dato(3), Dato(4), Dato(5))
            ElseIf optModelloFN.Checked Then
                ' FN repeats BL's ten personal and office columns, then two dates, a 16-character
                ' invoice number, a leasing letter from A to E and two amounts.
                Dato(1) = VBL(objCsv.GetCell(rptcIndexRowCSV, 0), 24)
                Dato(2) = VBL(objCsv.GetCell(rptcIndexRowCSV, 1), 20)
                Dato(3) = VBL(TogliSpazi(objCsv.GetCell(rptcIndexRowCSV, 2)), 10)
                If Not IsDate(Dato(3)) Then Dato(3) = "" Else Dato(3) = FormatDateTime(CDate(Dato(3)), DateFormat.ShortDate)
                Dato(4) = VBL(objCsv.GetCell(rptcIndexRowCSV, 3), 40)
                Dato(5) = VBL(TogliSpazi(objCsv.GetCell(rptcIndexRowCSV, 4)), 2)
                Dato(6) = VBL(TogliSpazi(objCsv.GetCell(rptcIndexRowCSV, 5)), 3)
                Dato(7) = VBL(objCsv.GetCell(rptcIndexRowCSV, 6), 60)
                Dato(8) = VBL(objCsv.GetCell(rptcIndexRowCSV, 7), 40)
                Dato(9) = VBL(TogliSpazi(objCsv.GetCell(rptcIndexRowCSV, 8)), 3)
                Dato(10) = VBL(objCsv.GetCell(rptcIndexRowCSV, 9), 40)

                Dato(11) = VBL(TogliSpazi(objCsv.GetCell(rptcIndexRowCSV, 10)), 10)
                If Not IsDate(Dato(11)) Then Dato(11) = "" Else Dato(11) = FormatDateTime(CDate(Dato(11)), DateFormat.ShortDate)
                Dato(12) = VBL(TogliSpazi(objCsv.GetCell(rptcIndexRowCSV, 11)), 10)
                If Not IsDate(Dato(12)) Then Dato(12) = "" Else Dato(12) = FormatDateTime(CDate(Dato(12)), DateFormat.ShortDate)
                Dato(13) = VBL(objCsv.GetCell(rptcIndexRowCSV, 12), 16)
                Dato(14) = UCase(VBL(TogliSpazi(objCsv.GetCell(rptcIndexRowCSV, 13)), 1))
                If Dato(14) <> "A" Then
                    If Dato(14) <> "B" Then
                        If Dato(14) <> "C" Then
                            If Dato(14) <> "D" Then
                                If Dato(14) <> "E" Then
                                    Dato(14) = ""
                                End If
                            End If
                        End If
                    End If
                End If
                Dato(15) = VBL(TogliSpazi(objCsv.GetCell(rptcIndexRowCSV, 14)), 9)
                If Not IsNumeric(Dato(15)) Then Dato(15) = 0 Else Dato(15) = CLng(Dato(15))
                Dato(16) = VBL(TogliSpazi(objCsv.GetCell(rptcIndexRowCSV, 15)), 9)
                If Not IsNumeric(Dato(16)) Then Dato(16) = 0 Else Dato(16) = CLng(Dato(16))

                Dim index As Integer = 0
                For index = 1 To 2
                    If Dato(index) <> "" Then Dato(index) = Replace(Dato(index), vbNewLine, " ")
                Next

                For index = 4 To 10
                    If Dato(index) <> "" Then Dato(index) = Replace(Dato(index), vbNewLine, " ")
                Next

                For index = 13 To 14
                    If Dato(index) <> "" Then Dato(index) = Replace(Dato(index), vbNewLine, " ")
                Next

                frmModello.AggiungiRiga(rptc, False, Dato(1), Dato(2), Dato(3), Dato(4), Dato(5), Dato(6), Dato(7), Dato(8), Dato(9), Dato(10), _
                                                                               Dato(11), Dato(12), Dato(13), Dato(14), Dato(15), Dato(16))
            ElseIf optModelloTU.Checked Then
                ' TU has residence fields in columns 5 to 7; column 6 (Dato(7)) is the only one of
                ' them stripped by TogliSpazi.
                Dato(1) = VBL(objCsv.GetCell(rptcIndexRowCSV, 0), 24)
                Dato(2) = VBL(objCsv.GetCell(rptcIndexRowCSV, 1), 20)
                Dato(3) = VBL(TogliSpazi(objCsv.GetCell(rptcIndexRowCSV, 2)), 10)
                If Not IsDate(Dato(3)) Then Dato(3) = "" Else Dato(3) = FormatDateTime(CDate(Dato(3)), DateFormat.ShortDate)
                Dato(4) = VBL(objCsv.GetCell(rptcIndexRowCSV, 3), 40)
                Dato(5) = VBL(TogliSpazi(objCsv.GetCell(rptcIndexRowCSV, 4)), 2)
                Dato(6) = VBL(objCsv.GetCell(rptcIndexRowCSV, 5), 40)
                Dato(7) = VBL(TogliSpazi(objCsv.GetCell(rptcIndexRowCSV, 6)), 3)
                Dato(8) = VBL(objCsv.GetCell(rptcIndexRowCSV, 7), 40)
                Dato(9) = VBL(TogliSpazi(objCsv.GetCell(rptcIndexRowCSV, 8)), 10)
                If Not IsDate(Dato(9)) Then Dato(9) = "" Else Dato(9) = FormatDateTime(CDate(Dato(9)), DateFormat.ShortDate)
                Dato(10) = VBL(TogliSpazi(objCsv.GetCell(rptcIndexRowCSV, 9)), 10)
                If Not IsDate(Dato(10)) Then Dato(10) = "" Else Dato(10) = FormatDateTime(CDate(Dato(10)), DateFormat.ShortDate)
                Dato(11) = VBL(objCsv.GetCell(rptcIndexRowCSV, 10), 16)

                Dato(12) = VBL(TogliSpazi(objCsv.GetCell(rptcIndexRowCSV, 11)), 9)
                If Not IsNumeric(Dato(12)) Then Dato(12) = 0 Else Dato(12) = CLng(Dato(12))
                Dato(13) = VBL(TogliSpazi(objCsv.GetCell(rptcIndexRowCSV, 12)), 9)
                If Not IsNumeric(Dato(13)) Then Dato(13) = 0 Else Dato(13) = CLng(Dato(13))


                Dim index As Integer = 0
                For index = 1 To 2
                    If Dato(index) <> "" Then Dato(index) = Replace(Dato(index), vbNewLine, " ")
                Next

                For index = 4 To 8
                    If Dato(index) <> "" Then Dato(index) = Replace(Dato(index), vbNewLine, " ")
                Next


                frmModello.AggiungiRiga(rptc, False, Dato(1), Dato(2), Dato(3), Dato(4), Dato(5), Dato(6), Dato(7), Dato(8), _
                                                                      Dato(9), Dato(10), Dato(11), Dato(12), Dato(13))
            ElseIf optModelloSE.Checked Then
                ' SE follows the FN layout up to column 9, then has a VAT code, two dates, an
                ' invoice number and two amounts.
                Dato(1) = VBL(objCsv.GetCell(rptcIndexRowCSV, 0), 24)
                Dato(2) = VBL(objCsv.GetCell(rptcIndexRowCSV, 1), 20)
                Dato(3) = VBL(TogliSpazi(objCsv.GetCell(rptcIndexRowCSV, 2)), 10)
                If Not IsDate(Dato(3)) Then Dato(3) = "" Else Dato(3) = FormatDateTime(CDate(Dato(3)), DateFormat.ShortDate)
                Dato(4) = VBL(objCsv.GetCell(rptcIndexRowCSV, 3), 40)
                Dato(5) = VBL(TogliSpazi(objCsv.GetCell(rptcIndexRowCSV, 4)), 2)
                Dato(6) = VBL(TogliSpazi(objCsv.GetCell(rptcIndexRowCSV, 5)), 3)
                Dato(7) = VBL(objCsv.GetCell(rptcIndexRowCSV, 6), 60)
                Dato(8) = VBL(objCsv.GetCell(rptcIndexRowCSV, 7), 40)
                Dato(9) = VBL(TogliSpazi(objCsv.GetCell(rptcIndexRowCSV, 8)), 3)
                Dato(10) = VBL(objCsv.GetCell(rptcIndexRowCSV, 9), 40)
                Dato(11) = VBL(objCsv.GetCell(rptcIndexRowCSV, 10), 16) ' Codice ident. IVA

                Dato(12) = VBL(TogliSpazi(objCsv.GetCell(rptcIndexRowCSV, 11)), 10)
                If Not IsDate(Dato(12)) Then Dato(12) = "" Else Dato(12) = FormatDateTime(CDate(Dato(12)), DateFormat.ShortDate)
                Dato(13) = VBL(TogliSpazi(objCsv.GetCell(rptcIndexRowCSV, 12)), 10)
                If Not IsDate(Dato(13)) Then Dato(13) = "" Else Dato(13) = FormatDateTime(CDate(Dato(13)), DateFormat.ShortDate)
                Dato(14) = VBL(objCsv.GetCell(rptcIndexRowCSV, 13), 16)

                Dato(15) = VBL(TogliSpazi(objCsv.GetCell(rptcIndexRowCSV, 14)), 9)
                If Not IsNumeric(Dato(15)) Then Dato(15) = 0 Else Dato(15) = CLng(Dato(15))
                Dato(16) = VBL(TogliSpazi(objCsv.GetCell(rptcIndexRowCSV, 15)), 9)
                If Not IsNumeric(Dato(16)) Then Dato(16) = 0 Else Dato(16) = CLng(Dato(16))
                ' SE passes one extra argument beyond its 16 CSV columns; it is always 0.
                Dato(17) = 0 ' per Dato(17)

                Dim index As Integer = 0
                For index = 1 To 2
                    If Dato(index) <> "" Then Dato(index) = Replace(Dato(index), vbNewLine, " ")
                Next

                For index = 4 To 11
                    If Dato(index) <> "" Then Dato(index) = Replace(Dato(index), vbNewLine, " ")
                Next
                frmModello.AggiungiRiga(rptc, False, _
                                                                     Dato(1), Dato(2), Dato(3), Dato(4), Dato(5), Dato(6), Dato(7), Dato(8), Dato(9), Dato(10), _
                                                                     Dato(11), Dato(12), Dato(13), Dato(14), Dato(15), Dato(16), Dato(17))
            End If

            ' The counter counts rows handed to AggiungiRiga, including rows reached again through
            ' Resume Next after an error. It feeds both the progress bar and the status text.
            rptcIndex = rptcIndex + 1
            UiStatusBar1.Panels(1).ProgressBarValue = rptcIndex

            UiStatusBar1.Panels(0).Text = "Importazioni dati modello... Attendere. " & rptcIndex & " righe importate."
            ' DoEvents lets the disabled form repaint the progress bar and status text while the
            ' loop runs on the UI thread.
            Application.DoEvents()
        Next

        ' Indica la fine dell'importazione.
        InsRigoDaImportazione = False

        ' InsRigoDaImportazione is lowered, just above, before the grid refetch and total
        ' calculation run.
        UiStatusBar1.Panels(1).ProgressBarValue = 0
        UiStatusBar1.Panels(0).Text = "Calcolo totali modello... Attendere."
        Application.DoEvents()

        ' The grid refetches its rows once, after all rows are added, rather than once per row.
        rptc.Refetch()
        Application.DoEvents()

        ' Totals are recalculated on the grid that received the rows.
        frmModello.CalcolaTotali(rptc)

        Me.Enabled = True
        Me.UseWaitCursor = False

        Me.Cursor = Cursors.Default

        UiStatusBar1.Panels(1).Visible = False

        UiStatusBar1.Panels(0).Text = ""
        Application.DoEvents()

        ' The formal check runs only if the user answers Yes, after the form has been restored.
        If MsgBox("Importazione terminata. Vuoi eseguire il controllo formale dei quadri?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Controllo Formale") = MsgBoxResult.Yes Then
            frmModello.ControlloFormale()
        End If


        ' Return keeps the normal path from falling into the error handler label below.
        Return
L0:
        ' If GestioneERRORE returns anything but "N", execution resumes after the failing
        ' statement, and inside the loop that means the import continues. On "N", the import flag,
        ' form and status bar are reset and the method ends without refetching or totalling.
        If GestioneERRORE(Err.Number, Err.Description, Me.Text & " cmdImporta_Click", False) <> "N" Then
            Resume Next
        Else
            InsRigoDaImportazione = False
            Me.Enabled = True
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            UiStatusBar1.Panels(1).Visible = False
            UiStatusBar1.Panels(0).Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Removes spaces and the characters ". : ; ," from the value, and removes "-" too unless NU is
    ''' True, trimming after each step. For example, "12.345,6" gives "123456", while "-1 000" gives
    ''' "1000", or "-1000" with NU True.
    ''' </summary>
    Private Function TogliSpazi(ByVal tsCampo As String, Optional ByVal NU As Boolean = False) As String

        TogliSpazi = Trim(Replace(tsCampo, " ", ""))
        TogliSpazi = Trim(Replace(TogliSpazi, ".", ""))
        If NU = False Then
            TogliSpazi = Trim(Replace(TogliSpazi, "-", ""))
        End If

        TogliSpazi = Trim(Replace(TogliSpazi, ":", ""))
        TogliSpazi = Trim(Replace(TogliSpazi, ";", ""))
        TogliSpazi = Trim(Replace(TogliSpazi, ",", ""))

        Return TogliSpazi
    End Function

    ''' <summary>
    ''' Returns at most the first vblLen characters. Shorter input is returned unchanged, for
    ''' example VBL("ABC", 10) gives "ABC", and a Nothing input gives "" through Strings.Left.
    ''' </summary>
    Private Function VBL(ByVal vblCampo As String, ByVal vblLen As Integer) As String
        VBL = Strings.Left(vblCampo, vblLen)

        Return VBL
    End Function

    Private Sub cmdEsci_Click(sender As System.Object, e As System.EventArgs) Handles cmdEsci.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The form is disposed as soon as it closes, so each time it is shown it must be a newly
    ''' created instance.
    ''' </summary>
    Private Sub frmImportaCSV_FormClosed(sender As System.Object, e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Me.Dispose()
    End Sub
    ''' <summary>
    ''' Sets every element of the shared Dato array to Nothing, across its whole declared range. The
    ''' import loop calls it before each row so that values from the previous row cannot reach cells
    ''' the next model branch leaves unassigned.
    ''' </summary>
    Private Sub SvuotaDato()
        Dim BsIndex As Integer

        For BsIndex = LBound(Dato) To UBound(Dato)
            Dato(BsIndex) = Nothing
        Next
    End Sub

    ''' <summary>
    ''' Enables each model option only when the tab page of the same model on frmModello is enabled,
    ''' then preselects a default.
    ''' </summary>
    Public Sub AbilitaOpt()
        optModelloFA.Enabled = frmModello.tabModello.TabPages("UiTabPageFA").Enabled
        optModelloSA.Enabled = frmModello.tabModello.TabPages("UiTabPageSA").Enabled
        optModelloBL.Enabled = frmModello.tabModello.TabPages("UiTabPageBL").Enabled
        optModelloFE.Enabled = frmModello.tabModello.TabPages("UiTabPageFE").Enabled
        optModelloNE.Enabled = frmModello.tabModello.TabPages("UiTabPageNE").Enabled
        optModelloDF.Enabled = frmModello.tabModello.TabPages("UiTabPageDF").Enabled
        optModelloFR.Enabled = frmModello.tabModello.TabPages("UiTabPageFR").Enabled
        optModelloNR.Enabled = frmModello.tabModello.TabPages("UiTabPageNR").Enabled
        optModelloFN.Enabled = frmModello.tabModello.TabPages("UiTabPageFN").Enabled
        optModelloTU.Enabled = frmModello.tabModello.TabPages("UiTabPageTU").Enabled
        optModelloSE.Enabled = frmModello.tabModello.TabPages("UiTabPageSE").Enabled

        ' The default is the first enabled option among FA, BL, FE and TU, in that order. The
        ' other models are never preselected, and if none of these four is enabled the current
        ' check state is left as it is.
        If optModelloFA.Enabled = True Then
            optModelloFA.Checked = True
        Else
            If optModelloBL.Enabled = True Then
                optModelloBL.Checked = True
            Else
                If optModelloFE.Enabled = True Then
                    optModelloFE.Checked = True
                Else
                    If optModelloTU.Enabled = True Then
                        optModelloTU.Checked = True
                    End If
                End If
            End If
        End If
    End Sub
End Class
