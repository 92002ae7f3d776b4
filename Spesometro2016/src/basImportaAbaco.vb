''' <summary>
''' Imports the year's VAT movements and receipts from the database behind BaseJalvevio into the
''' grids of frmModello, either summed per party (ImportaAggregati) or listed per document
''' (ImportaDettagliato), with ImportaAbaco choosing between them. Each import opens the connection
''' with ApriDBJalvevio and locks the form. It then fills its grids one after another, calling
''' CalcolaTotali after each grid's last row, and finally restores the form, reports and closes the
''' connection. Rows are assembled in the shared Dato array, which SvuotaDato clears before most
''' rows and AggiungiRiga reads, while InsRigoDaImportazione stays True for the whole run. Small
''' lookup functions run one query per call against Anagrafiche, StatiEsteri and CodiciIVA to
''' classify parties and VAT codes, and TogliSpazi and VBL shape text for fixed-width columns.
''' Anomalies are appended to a desktop log that each import deletes first and checks at the end.
''' </summary>
Module basImportaAbaco

    ''' <summary>
    ''' "A" runs the aggregated import and "D" the detailed one. "BL" and "SE" only show a message,
    ''' and any other value does nothing. Messaggio runs in every case.
    ''' </summary>
    Public Sub ImportaAbaco(TipoDati_A_D_BL_SE As String)
        ' The comparison is on the whole string, so only the four exact values shown select a
        ' branch, and the two message branches leave the grids as they are.
        Select Case TipoDati_A_D_BL_SE
            Case "A"
                ImportaAggregati()
            Case "BL"
                MsgBox("Casistica non gestita!", MsgBoxStyle.Exclamation, "Abaco Enterprise")
            Case "D"
                ImportaDettagliato()
            Case "SE"
                MsgBox("Casistica non gestita!", MsgBoxStyle.Exclamation, "Abaco Enterprise")
        End Select
        ' Called after the chosen import has returned, so any message box that import showed has
        ' already been answered when this runs.
        basModulo.Messaggio()
    End Sub

    ''' <summary>
    ''' Fills the FA, SA and BL grids for the year in Anno. Nothing happens when ApriDBJalvevio returns
    ''' False.
    ''' </summary>
    Private Sub ImportaAggregati()
        ' The handler at errImportaAggregati covers every statement below. That includes errors
        ' raised inside CodiceIVADaconsiderare, which sets no handler of its own and so passes its
        ' errors back here.
        On Error GoTo errImportaAggregati
        ' Every query in this block runs on BaseJalvevio, which is closed only at the end of this
        ' block or by the error handler.
        If ApriDBJalvevio() Then
            Dim Anno As String
            ' The log path is built from the desktop folder here and again in CreaLog. Both must
            ' name the same file, because the final check looks for exactly what CreaLog writes.
            Dim DirAppoggio As String = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)
            ' The log is deleted first, so its existence at the end means anomalies were found in
            ' this run. CreaLog only appends, creating the file on its first write.
            If IO.File.Exists(DirAppoggio & "\abacospesometro2016.txt") Then
                IO.File.Delete(DirAppoggio & "\abacospesometro2016.txt")
            End If
            ' Griglia always points at the grid being filled. It is handed to AggiungiRiga for
            ' each row and to CalcolaTotali once the section ends.
            Dim Griglia As Janus.Windows.GridEX.GridEX
            Dim MovimentoQuery As ADODB.Recordset
            ' ElencoQuery, TestataQuery and MovimentoQuery are reused across parties and sections.
            ' Each Open below must therefore be matched by a Close before the same object is
            ' opened again, since ADO refuses to open a Recordset that is already open.
            Dim ElencoQuery As ADODB.Recordset = New ADODB.Recordset
            Dim TestataQuery As ADODB.Recordset = New ADODB.Recordset
            MovimentoQuery = New ADODB.Recordset

            ' The year is fixed. It is compared as a quoted string against AnnoIVA in every query.
            Anno = 2015

            ' Set before the first AggiungiRiga and cleared after the last CalcolaTotali, so it
            ' spans every row added to all three grids.
            InsRigoDaImportazione = True

            ' The form stays disabled for the whole import. DoEvents lets the cursor and progress
            ' bar repaint before the long loops start.
            frmModello.Enabled = False
            frmModello.UseWaitCursor = True
            frmModello.Cursor = Cursors.WaitCursor
            frmModello.stbPanelLeftTempo.Visible = True
            frmModello.pgbTempo.Visible = True
            Application.DoEvents()

            ' Filtro is appended to every MovIVA query in this sub but stays empty, so it adds no
            ' condition. Any value given to it must begin with " AND " to keep the SQL valid.
            Dim Filtro As String = ""
            Dim CFCliFor As String
            Dim PIVACliFor As String
            Dim DaConsiderare As Boolean
            ' The totals are Double so that fractional amounts survive the summing. They become
            ' whole numbers only once, after the last line of the party.
            Dim ImponibileAttivo As Double
            Dim ImponibileNoteRicevute As Double
            Dim ImponibileNoteEmesse As Double
            Dim ImponibilePassivo As Double
            Dim IvaAttivo As Double
            Dim IvaNoteRicevute As Double
            Dim IvaNoteEmesse As Double
            Dim IvaPassivo As Double
            Dim NDocAttivi As Long
            Dim NDocPassivi As Long
            Dim iFA As Integer
            Dim ImportoSA As Double
            Dim NOperazioniSA As Long
            ' The BL section keeps its own flag and totals rather than reusing the FA variables,
            ' and resets them for each foreign party it processes.
            Dim DaConsiderareBL As Boolean
            Dim ImponibileAttivoBL As Double
            Dim ImponibileNoteRicevuteBL As Double
            Dim ImponibileNoteEmesseBL As Double
            Dim ImponibilePassivoBL As Double
            Dim IvaAttivoBL As Double
            Dim IvaNoteRicevuteBL As Double
            Dim IvaNoteEmesseBL As Double
            Dim IvaPassivoBL As Double
            ' AnagraficaQuery and PersonaFisicaQuery are created fresh for each party in the BL
            ' section, so they need no reset between parties.
            Dim AnagraficaQuery As ADODB.Recordset
            Dim PersonaFisicaQuery As ADODB.Recordset
            ' iBL indexes the text columns (1 to 10) of the BL row, and iNumBL indexes its amount
            ' columns (15 to 25).
            Dim iBL As Integer
            Dim iNumBL As Integer

            ' The FA grid receives one row per domestic party that has at least one line whose VAT
            ' code is not excluded.
            Griglia = frmModello.rptcFA
            ' GROUP BY yields each party code once, in code order, and CodCF<>'' leaves out lines
            ' with no party as well as NULL codes. The keyset cursor supports the MoveLast and
            ' RecordCount calls that follow.
            ElencoQuery.Open("SELECT CodCF FROM MovIVA WHERE CODICEAZ='" & SqlTesto(CodAnaAzienda) & "' AND AnnoIVA='" & Anno & "'" & Filtro & " AND CodCF<>'' GROUP BY CodCF ORDER BY CodCF", BaseJalvevio, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
            If Not ElencoQuery.EOF Then
                ElencoQuery.MoveLast()
                ElencoQuery.MoveFirst()
                ' RecordCount is read after MoveLast so that it covers the whole result. The extra
                ' 1 keeps Value within Maximum after one increment per record, since setting a
                ' ProgressBar Value above Maximum throws.
                frmModello.pgbTempo.Maximum = ElencoQuery.RecordCount + 1
                ' The bar is restarted at the beginning of each section, so it shows the progress
                ' of the current grid only.
                frmModello.pgbTempo.Value = frmModello.pgbTempo.Minimum
            End If
            Do While Not ElencoQuery.EOF
                ' Foreign parties (non-zero IDStato) are left out of FA. Some of them are picked
                ' up by the BL section below.
                If Not AnaEstera(ElencoQuery.Fields("CodCF").Value) Then
                    ' Dato is shared by every section, so it is wiped before each party's row is
                    ' built.
                    SvuotaDato()
                    PIVACliFor = PIVAAna(ElencoQuery.Fields("CodCF").Value)
                    CFCliFor = ""
                    ' The tax code is fetched only when the VAT number is blank after Trim. A
                    ' party with a VAT number therefore always has an empty column 2.
                    If Trim(PIVACliFor) = "" Then
                        CFCliFor = CFAAna(ElencoQuery.Fields("CodCF").Value)
                    End If
                    ' TogliSpazi strips separators before the length cut, so "012 345 678 90"
                    ' becomes "01234567890" and fits the 11 characters exactly.
                    Dato(1) = VBL(TogliSpazi(PIVACliFor), 11)
                    ' The tax code is cleaned, cut to 16 characters and upper-cased, so a code
                    ' stored in lower case comes out in the same form as the others.
                    Dato(2) = UCase(VBL(TogliSpazi(CFCliFor), 16))
                    Dato(3) = ""
                    ' These counters and totals are declared once outside the loop. They must be
                    ' reset here for each party, or one party's figures would add onto the
                    ' previous party's.
                    NDocAttivi = 0
                    NDocPassivi = 0
                    ImponibileAttivo = 0
                    ImponibilePassivo = 0
                    IvaAttivo = 0
                    IvaPassivo = 0
                    ImponibileNoteRicevute = 0
                    ImponibileNoteEmesse = 0
                    IvaNoteRicevute = 0
                    IvaNoteEmesse = 0
                    ' This reads every non-intra line of the party for the year, across all
                    ' registers and both VE and AQ types. The same recordset serves the check pass
                    ' and the summing pass.
                    MovimentoQuery.Open("SELECT * FROM MovIVA WHERE CODICEAZ='" & SqlTesto(CodAnaAzienda) & "' AND AnnoIVA='" & Anno & "'" & Filtro & " AND CodCF='" & SqlTesto(ElencoQuery.Fields("CodCF").Value) & "' AND IntraUE=0", BaseJalvevio, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
                    ' This first pass only decides whether the party has at least one line whose
                    ' VAT code is not typed "Escluso". A party with none gets no row at all.
                    ' MoveFirst then rewinds the same recordset for the summing pass.
                    DaConsiderare = False
                    If Not MovimentoQuery.EOF Then
                        Do While Not MovimentoQuery.EOF
                            If CodiceIVADaconsiderare(MovimentoQuery.Fields("CodiceIVA").Value) Then
                                DaConsiderare = True
                            End If
                            MovimentoQuery.MoveNext()
                        Loop
                        MovimentoQuery.MoveFirst()
                    End If
                    If DaConsiderare Then
                        If Not MovimentoQuery.EOF Then
                            ' Only header rows (NRigo=1) are counted, so each document counts once
                            ' however many lines it has. Issued notes (VE with SNC) count on the
                            ' passive side and received notes (AQ with SNC) on the active side,
                            ' matching how the totals are paired below. Every header of the party
                            ' is counted, whether or not its lines pass CodiceIVADaconsiderare.
                            TestataQuery.Open("SELECT * FROM MovIVA WHERE CODICEAZ='" & SqlTesto(CodAnaAzienda) & "' AND AnnoIVA='" & Anno & "'" & Filtro & " AND CodCF='" & SqlTesto(ElencoQuery.Fields("CodCF").Value) & "' AND IntraUE=0  AND NRigo=1", BaseJalvevio, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
                            Do While Not TestataQuery.EOF
                                ' A TipoRegistro other than VE or AQ adds to neither count.
                                If TestataQuery.Fields("TipoRegistro").Value = "VE" Then
                                    If TestataQuery.Fields("SNC").Value = False Then
                                        NDocAttivi += 1
                                    Else
                                        NDocPassivi += 1
                                    End If
                                ElseIf TestataQuery.Fields("TipoRegistro").Value = "AQ" Then
                                    If TestataQuery.Fields("SNC").Value = False Then
                                        NDocPassivi += 1
                                    Else
                                        NDocAttivi += 1
                                    End If
                                End If
                                TestataQuery.MoveNext()
                            Loop
                            ' Closed for each party so that the next party can reopen
                            ' TestataQuery.
                            TestataQuery.Close()
                        End If
                        ' Each line goes to one of four buckets: VE without SNC is active, VE with
                        ' SNC is issued notes, AQ without SNC is passive, and AQ with SNC is
                        ' received notes. Lines of other register types, and lines whose code is
                        ' excluded, add nothing. For example, a VE line with SNC set and
                        ' Imponibile 20 adds 20 to ImponibileNoteEmesse and nothing to
                        ' ImponibileAttivo.
                        Do While Not MovimentoQuery.EOF
                            If CodiceIVADaconsiderare(MovimentoQuery.Fields("CodiceIVA").Value) Then
                                If MovimentoQuery.Fields("TipoRegistro").Value = "VE" Then
                                    If MovimentoQuery.Fields("SNC").Value = False Then
                                        ImponibileAttivo += CDbl(MovimentoQuery.Fields("Imponibile").Value)
                                        IvaAttivo += CDbl(MovimentoQuery.Fields("Imposta").Value)
                                    Else
                                        ImponibileNoteEmesse += CDbl(MovimentoQuery.Fields("Imponibile").Value)
                                        IvaNoteEmesse += CDbl(MovimentoQuery.Fields("Imposta").Value)
                                    End If
                                ElseIf MovimentoQuery.Fields("TipoRegistro").Value = "AQ" Then
                                    If MovimentoQuery.Fields("SNC").Value = False Then
                                        ImponibilePassivo += CDbl(MovimentoQuery.Fields("Imponibile").Value)
                                        IvaPassivo += CDbl(MovimentoQuery.Fields("Imposta").Value)
                                    Else
                                        ImponibileNoteRicevute += CDbl(MovimentoQuery.Fields("Imponibile").Value)
                                        IvaNoteRicevute += CDbl(MovimentoQuery.Fields("Imposta").Value)
                                    End If
                                End If
                            End If
                            MovimentoQuery.MoveNext()
                        Loop
                        ' Totals are rounded only here, after summing. Aggregated figures can
                        ' therefore differ from the detailed import, which rounds each line. For
                        ' example, two lines of 10.4 give CLng(20.8) = 21 here but 10 + 10 = 20 in
                        ' ImportaDettagliato. CLng rounds halves to even, so 2.5 becomes 2 and 3.5
                        ' becomes 4.
                        ImponibileAttivo = CLng(ImponibileAttivo)
                        IvaAttivo = CLng(IvaAttivo)
                        ImponibileNoteRicevute = CLng(ImponibileNoteRicevute)
                        IvaNoteRicevute = CLng(IvaNoteRicevute)
                        ' The count is zeroed when the active side nets to nothing after rounding,
                        ' for example invoices of 100 and received notes of -100. A document count
                        ' is never emitted without an amount behind it.
                        If ImponibileAttivo + IvaAttivo + ImponibileNoteRicevute + IvaNoteRicevute = 0 Then
                            NDocAttivi = 0
                        End If
                        ImponibilePassivo = CLng(ImponibilePassivo)
                        IvaPassivo = CLng(IvaPassivo)
                        ImponibileNoteEmesse = CLng(ImponibileNoteEmesse)
                        IvaNoteEmesse = CLng(IvaNoteEmesse)
                        ' Same rule for the passive side, which pairs purchases with issued notes.
                        If ImponibilePassivo + IvaPassivo + ImponibileNoteEmesse + IvaNoteEmesse = 0 Then
                            NDocPassivi = 0
                        End If
                        ' Counts are cut to four characters. TogliSpazi turns the Long into text
                        ' first, so 12 documents give "12".
                        Dato(4) = VBL(TogliSpazi(NDocAttivi), 4)
                        Dato(5) = VBL(TogliSpazi(NDocPassivi), 4)
                        ' Column 6 is always empty for FA rows.
                        Dato(6) = ""
                        ' The rounding above must come first. TogliSpazi strips dots and commas,
                        ' so a fractional amount would have its separator folded into the digits.
                        ' It also strips "-", so a negative total such as -500 is written as
                        ' "500". VBL then keeps only the first nine characters.
                        Dato(7) = VBL(TogliSpazi(ImponibileAttivo), 9)
                        Dato(8) = VBL(TogliSpazi(IvaAttivo), 9)
                        Dato(9) = "0"
                        Dato(10) = VBL(TogliSpazi(ImponibileNoteRicevute), 9)
                        Dato(11) = VBL(TogliSpazi(IvaNoteRicevute), 9)
                        Dato(12) = VBL(TogliSpazi(ImponibilePassivo), 9)
                        Dato(13) = VBL(TogliSpazi(IvaPassivo), 9)
                        Dato(14) = "0"
                        Dato(15) = VBL(TogliSpazi(ImponibileNoteEmesse), 9)
                        Dato(16) = VBL(TogliSpazi(IvaNoteEmesse), 9)
                        ' Columns 9 and 14 hold "0" and pass through unchanged. Any amount column
                        ' left empty or non-numeric becomes 0.
                        For iFA = 7 To 16
                            If Not IsNumeric(Dato(iFA)) Then
                                Dato(iFA) = 0
                            Else
                                ' An amount that VBL cut to nine characters stays cut, so a total
                                ' of 1234567890 became "123456789" and is stored here as
                                ' 123456789.
                                Dato(iFA) = CLng(Dato(iFA))
                            End If
                        Next
                        ' The party is logged, but its row is still added, so the grid can hold
                        ' parties with neither identifier.
                        If Trim(CFCliFor & PIVACliFor) = "" Then
                            CreaLog("FA - Operazioni documentate da fattura esposte in forma aggregata: Il codice anagrafico " & ElencoQuery.Fields("CodCF").Value & " non ha né partita iva né codice fiscale")
                        End If
                        ' The sixteen values go to the grid in the order of Dato(1) to Dato(16).
                        frmModello.AggiungiRiga(Griglia, False, Dato(1), Dato(2), Dato(3), Dato(4), Dato(5), Dato(6), Dato(7), Dato(8), Dato(9), Dato(10), Dato(11), Dato(12), Dato(13), Dato(14), Dato(15), Dato(16))
                    End If
                    ' Closed for every domestic party, whether or not a row was added, so the next
                    ' party can reopen MovimentoQuery.
                    MovimentoQuery.Close()
                    ' Only parties processed here advance the bar. Foreign parties skip the
                    ' increment, so the bar can stop short of full.
                    frmModello.pgbTempo.Value += 1
                End If
                ElencoQuery.MoveNext()
            Loop
            ' The party list is closed before the next section reopens ElencoQuery on another
            ' table.
            ElencoQuery.Close()
            ' DoEvents lets pending window messages run before CalcolaTotali works over the
            ' finished FA rows.
            Application.DoEvents()
            frmModello.CalcolaTotali(Griglia)

            ' The SA grid gets one row per tax code found in the receipts table for the year.
            Griglia = frmModello.rptcSA
            ' Parties come from the receipts table, grouped so each tax code appears once. The
            ' condition CodiceFiscale<>'' also drops NULL codes.
            ElencoQuery.Open("SELECT CodiceFiscale FROM CorrispettiviGest3000 WHERE CODICEAZ='" & SqlTesto(CodAnaAzienda) & "' AND AnnoIVA='" & Anno & "' AND CodiceFiscale<>'' GROUP BY CodiceFiscale ORDER BY CodiceFiscale", BaseJalvevio, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
            If Not ElencoQuery.EOF Then
                ElencoQuery.MoveLast()
                ElencoQuery.MoveFirst()
                frmModello.pgbTempo.Maximum = ElencoQuery.RecordCount + 1
                frmModello.pgbTempo.Value = frmModello.pgbTempo.Minimum
            End If
            Do While Not ElencoQuery.EOF
                ' Reset for each tax code, since both accumulate across the receipts loop below.
                NOperazioniSA = 0
                ImportoSA = 0
                ' Only receipts with Importo of at least 3600 are counted. A party whose receipts
                ' are all below that still gets a row, with 0 operations and amount 0.
                MovimentoQuery.Open("SELECT * FROM CorrispettiviGest3000 WHERE CODICEAZ='" & SqlTesto(CodAnaAzienda) & "' AND AnnoIVA='" & Anno & "' AND CodiceFiscale='" & SqlTesto(ElencoQuery.Fields("CodiceFiscale").Value) & "' AND Importo>=3600", BaseJalvevio, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
                Do While Not MovimentoQuery.EOF
                    NOperazioniSA += 1
                    ' Each receipt of the tax code counts as one operation and adds its full
                    ' Importo. For example, receipts of 4000 and 3600.5 give 2 operations and
                    ' 7600.5 before rounding.
                    ImportoSA += CDbl(MovimentoQuery.Fields("Importo").Value)
                    MovimentoQuery.MoveNext()
                Loop
                MovimentoQuery.Close()
                ' CLng rounds halves to even, so 7600.5 becomes 7600, while 7601.5 would become
                ' 7602.
                ImportoSA = CLng(ImportoSA)
                If Not IsDBNull(ElencoQuery.Fields("CodiceFiscale").Value) Then
                    ' The tax code is cleaned and cut to 16 characters but, unlike FA, not
                    ' upper-cased.
                    Dato(1) = VBL(TogliSpazi(ElencoQuery.Fields("CodiceFiscale").Value), 16)
                End If
                ' Count and amount are cut to 4 and 9 characters as in FA, and column 4 is left
                ' empty.
                Dato(2) = VBL(TogliSpazi(NOperazioniSA), 4)
                Dato(3) = VBL(TogliSpazi(ImportoSA), 9)
                Dato(4) = ""
                frmModello.AggiungiRiga(Griglia, False, Dato(1), Dato(2), Dato(3), Dato(4))
                ' Every tax code in the list advances the bar, unlike the FA loop.
                frmModello.pgbTempo.Value += 1
                ElencoQuery.MoveNext()
            Loop
            ElencoQuery.Close()
            Application.DoEvents()
            frmModello.CalcolaTotali(Griglia)

            ' The BL grid receives one row per foreign party whose state is flagged neither BL nor
            ' IntraUE and who has at least one line whose VAT code is not excluded.
            Griglia = frmModello.rptcBL
            ' Same party list as FA, read again. Each section makes its own pass over it.
            ElencoQuery.Open("SELECT CodCF FROM MovIVA WHERE CODICEAZ='" & SqlTesto(CodAnaAzienda) & "' AND AnnoIVA='" & Anno & "'" & Filtro & " AND CodCF<>'' GROUP BY CodCF ORDER BY CodCF", BaseJalvevio, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
            If Not ElencoQuery.EOF Then
                ElencoQuery.MoveLast()
                ElencoQuery.MoveFirst()
                frmModello.pgbTempo.Maximum = ElencoQuery.RecordCount + 1
                frmModello.pgbTempo.Value = frmModello.pgbTempo.Minimum
            End If
            Do While Not ElencoQuery.EOF
                ' BL takes foreign parties whose state carries neither the BL nor the IntraUE
                ' flag. AnaEsteraBL_o_Intra returns True when either flag is set, hence the
                ' Not.
                If AnaEstera(ElencoQuery.Fields("CodCF").Value) Then
                    If Not AnaEsteraBL_o_Intra(ElencoQuery.Fields("CodCF").Value) Then
                        ' Dato is cleared only for parties that reach this point. Other parties
                        ' add no row and need no reset.
                        SvuotaDato()
                        AnagraficaQuery = New ADODB.Recordset
                        ' The full party record is read here because the row needs the name and
                        ' address fields, not only the identifiers that PIVAAna and CFAAna return.
                        AnagraficaQuery.Open("SELECT * FROM Anagrafiche WHERE CodiceAna='" & SqlTesto(ElencoQuery.Fields("CodCF").Value) & "'", BaseJalvevio, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
                        ' When no party record is found, columns 1 to 10 stay empty. The amounts
                        ' below are still computed and the row is still added.
                        If Not AnagraficaQuery.EOF Then
                            ' Persona = 1 fills columns 1 to 6 from AnaPerFis. Any other value
                            ' fills columns 7 to 10 from the party record. A person with an empty
                            ' or null CodicePF leaves columns 1 to 6 blank.
                            If AnagraficaQuery.Fields("Persona").Value = 1 Then
                                If Not IsDBNull(AnagraficaQuery.Fields("CodicePF").Value) Then
                                    If Trim(AnagraficaQuery.Fields("CodicePF").Value) <> "" Then
                                        PersonaFisicaQuery = New ADODB.Recordset
                                        ' The person record is found through CodicePF, not through
                                        ' the party code itself.
                                        PersonaFisicaQuery.Open("SELECT * FROM AnaPerFis WHERE CodiceAna='" & SqlTesto(AnagraficaQuery.Fields("CodicePF").Value) & "'", BaseJalvevio, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
                                        If Not PersonaFisicaQuery.EOF Then
                                            If Not IsDBNull(PersonaFisicaQuery.Fields("Cognome").Value) Then
                                                ' Surname and first name are cut to 24 and 20
                                                ' characters. These text fields are not passed
                                                ' through TogliSpazi, so their spaces are kept.
                                                Dato(1) = VBL(PersonaFisicaQuery.Fields("Cognome").Value, 24)
                                            End If
                                            If Not IsDBNull(PersonaFisicaQuery.Fields("Nome").Value) Then
                                                Dato(2) = VBL(PersonaFisicaQuery.Fields("Nome").Value, 20)
                                            End If
                                            If Not IsDBNull(PersonaFisicaQuery.Fields("DataNascita").Value) Then
                                                ' ShortDate follows the current culture, and
                                                ' TogliSpazi removes dots and hyphens but not
                                                ' slashes. So "31.12.1980" becomes "31121980" while
                                                ' "31/12/1980" keeps its slashes, and at most 10
                                                ' characters are kept either way.
                                                Dato(3) = VBL(TogliSpazi(FormatDateTime(PersonaFisicaQuery.Fields("DataNascita").Value, DateFormat.ShortDate)), 10)
                                            End If
                                            If Not IsDBNull(PersonaFisicaQuery.Fields("ComuneNascita").Value) Then
                                                Dato(4) = VBL(PersonaFisicaQuery.Fields("ComuneNascita").Value, 40)
                                            End If
                                            If Not IsDBNull(PersonaFisicaQuery.Fields("ProvinciaNascita").Value) Then
                                                ' The province is cleaned and cut to two characters.
                                                Dato(5) = VBL(TogliSpazi(PersonaFisicaQuery.Fields("ProvinciaNascita").Value), 2)
                                            End If
                                            ' IDStato is known to be present and non-zero here,
                                            ' since AnaEstera returned True for this party. For a
                                            ' person the three-character state code goes to column
                                            ' 6.
                                            Dato(6) = VBL(TogliSpazi(CodiceStato_da_IDStato(AnagraficaQuery.Fields("IDStato").Value)), 3)
                                        End If
                                        ' Closed whether or not a person record was found.
                                        PersonaFisicaQuery.Close()
                                    End If
                                End If
                            Else
                                If Not IsDBNull(AnagraficaQuery.Fields("RagioneSociale").Value) Then
                                    ' A company name is cut to 60 characters and the town to 40,
                                    ' and the state code goes to column 9 instead of column 6.
                                    Dato(7) = VBL(AnagraficaQuery.Fields("RagioneSociale").Value, 60)
                                End If
                                If Not IsDBNull(AnagraficaQuery.Fields("Comune").Value) Then
                                    Dato(8) = VBL(AnagraficaQuery.Fields("Comune").Value, 40)
                                End If
                                Dato(9) = VBL(TogliSpazi(CodiceStato_da_IDStato(AnagraficaQuery.Fields("IDStato").Value)), 3)
                                If Not IsDBNull(AnagraficaQuery.Fields("Indirizzo").Value) Then
                                    Dato(10) = VBL(AnagraficaQuery.Fields("Indirizzo").Value, 40)
                                End If
                                If Not IsDBNull(AnagraficaQuery.Fields("NumeroCivico").Value) Then
                                    ' Address and house number are joined before truncating, so
                                    ' the number is the part lost when the total exceeds 40. For
                                    ' example, "Via Roma" and "12" give "Via Roma 12". With a null
                                    ' Indirizzo the result starts with a space.
                                    Dato(10) = VBL(Dato(10) & " " & AnagraficaQuery.Fields("NumeroCivico").Value, 40)
                                End If
                            End If
                        End If
                        ' Stored text can span several lines. Each CRLF pair becomes a space, so a
                        ' cell does not break. A lone CR or LF is left as it is.
                        For iBL = 1 To 10
                            If Dato(iBL) <> "" Then
                                Dato(iBL) = Replace(Dato(iBL), vbCrLf, " ")
                            End If
                        Next
                        ' Columns 11 to 14 start empty. Only 13 and 14 can be set, to "X", by the
                        ' header pass below.
                        Dato(11) = ""
                        ' AnagraficaQuery is closed only here, after the columns have been copied,
                        ' whether or not a record was found.
                        AnagraficaQuery.Close()
                        Dato(12) = ""
                        Dato(13) = ""
                        Dato(14) = ""
                        ' These BL totals are reset for every foreign party that reaches this
                        ' point.
                        ImponibileAttivoBL = 0
                        ImponibilePassivoBL = 0
                        IvaAttivoBL = 0
                        IvaPassivoBL = 0
                        ImponibileNoteRicevuteBL = 0
                        ImponibileNoteEmesseBL = 0
                        IvaNoteRicevuteBL = 0
                        IvaNoteEmesseBL = 0
                        ' Same query as in the FA pass. Rows with IntraUE set are excluded from
                        ' both the check and the totals.
                        MovimentoQuery.Open("SELECT * FROM MovIVA WHERE CODICEAZ='" & SqlTesto(CodAnaAzienda) & "' AND AnnoIVA='" & Anno & "'" & Filtro & " AND CodCF='" & SqlTesto(ElencoQuery.Fields("CodCF").Value) & "' AND IntraUE=0", BaseJalvevio, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
                        DaConsiderareBL = False
                        Do While Not MovimentoQuery.EOF
                            If CodiceIVADaconsiderare(MovimentoQuery.Fields("CodiceIVA").Value) Then
                                DaConsiderareBL = True
                            End If
                            MovimentoQuery.MoveNext()
                        Loop
                        MovimentoQuery.MoveFirst()
                        ' Parties with only excluded VAT codes get no BL row, even though their
                        ' name and address columns were already filled above.
                        If DaConsiderareBL Then
                            If Not MovimentoQuery.EOF Then
                                TestataQuery.Open("SELECT * FROM MovIVA WHERE CODICEAZ='" & SqlTesto(CodAnaAzienda) & "' AND AnnoIVA='" & Anno & "'" & Filtro & " AND CodCF='" & SqlTesto(ElencoQuery.Fields("CodCF").Value) & "' AND IntraUE=0  AND NRigo=1", BaseJalvevio, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
                                ' Column 14 becomes "X" as soon as any purchase header exists.
                                ' Column 13 is rewritten by every sales header, so only the last
                                ' one read decides it, and this query has no ORDER BY.
                                Do While Not TestataQuery.EOF
                                    If TestataQuery.Fields("TipoRegistro").Value = "VE" Then
                                        Dato(13) = "X"
                                        ' For example, a sales header whose NTESTATAAF is 5 sets
                                        ' column 13 to "X" and then clears it again at once.
                                        If TestataQuery.Fields("NTESTATAAF").Value <> 0 Then
                                            Dato(13) = ""
                                        End If
                                        If TestataQuery.Fields("NTestataUE").Value <> 0 Then
                                            Dato(13) = ""
                                        End If
                                    ElseIf TestataQuery.Fields("TipoRegistro").Value = "AQ" Then
                                        Dato(14) = "X"
                                    End If
                                    TestataQuery.MoveNext()
                                Loop
                                TestataQuery.Close()
                            End If
                            Do While Not MovimentoQuery.EOF
                                If CodiceIVADaconsiderare(MovimentoQuery.Fields("CodiceIVA").Value) Then
                                    If MovimentoQuery.Fields("TipoRegistro").Value = "VE" Then
                                        ' Sales lines whose document has a non-zero NTESTATAAF or
                                        ' NTestataUE are left out of the totals. Purchase lines
                                        ' have no such filter.
                                        If MovimentoQuery.Fields("NTESTATAAF").Value = 0 Then
                                            If MovimentoQuery.Fields("NTestataUE").Value = 0 Then
                                                If MovimentoQuery.Fields("SNC").Value = False Then
                                                    ImponibileAttivoBL += CDbl(MovimentoQuery.Fields("Imponibile").Value)
                                                    IvaAttivoBL += CDbl(MovimentoQuery.Fields("Imposta").Value)
                                                Else
                                                    ImponibileNoteEmesseBL += CDbl(MovimentoQuery.Fields("Imponibile").Value)
                                                    IvaNoteEmesseBL += CDbl(MovimentoQuery.Fields("Imposta").Value)
                                                End If
                                            End If
                                        End If
                                    ElseIf MovimentoQuery.Fields("TipoRegistro").Value = "AQ" Then
                                        If MovimentoQuery.Fields("SNC").Value = False Then
                                            ImponibilePassivoBL += CDbl(MovimentoQuery.Fields("Imponibile").Value)
                                            IvaPassivoBL += CDbl(MovimentoQuery.Fields("Imposta").Value)
                                        Else
                                            ImponibileNoteRicevuteBL += CDbl(MovimentoQuery.Fields("Imponibile").Value)
                                            IvaNoteRicevuteBL += CDbl(MovimentoQuery.Fields("Imposta").Value)
                                        End If
                                    End If
                                End If
                                MovimentoQuery.MoveNext()
                            Loop
                            ' Each total is rounded once, after its lines are summed. For example,
                            ' 1250.5 becomes 1250 and 1251.5 becomes 1252.
                            ImponibileAttivoBL = CLng(ImponibileAttivoBL)
                            IvaAttivoBL = CLng(IvaAttivoBL)
                            ImponibileNoteRicevuteBL = CLng(ImponibileNoteRicevuteBL)
                            IvaNoteRicevuteBL = CLng(IvaNoteRicevuteBL)
                            ImponibilePassivoBL = CLng(ImponibilePassivoBL)
                            IvaPassivoBL = CLng(IvaPassivoBL)
                            ImponibileNoteEmesseBL = CLng(ImponibileNoteEmesseBL)
                            IvaNoteEmesseBL = CLng(IvaNoteEmesseBL)
                            ' The amounts follow the order of FA columns 7 to 16, with an extra
                            ' fixed column 18 after the first fixed column and a fixed column 26
                            ' at the end.
                            Dato(15) = VBL(TogliSpazi(ImponibileAttivoBL), 9)
                            Dato(16) = VBL(TogliSpazi(IvaAttivoBL), 9)
                            ' Columns 17, 18 and 23 are fixed at "0", and column 26 at 0. The
                            ' normalising loop below covers columns 15 to 25 only.
                            Dato(17) = "0"
                            Dato(18) = "0"
                            Dato(19) = VBL(TogliSpazi(ImponibileNoteRicevuteBL), 9)
                            Dato(20) = VBL(TogliSpazi(IvaNoteRicevuteBL), 9)
                            Dato(21) = VBL(TogliSpazi(ImponibilePassivoBL), 9)
                            Dato(22) = VBL(TogliSpazi(IvaPassivoBL), 9)
                            Dato(23) = "0"
                            Dato(24) = VBL(TogliSpazi(ImponibileNoteEmesseBL), 9)
                            Dato(25) = VBL(TogliSpazi(IvaNoteEmesseBL), 9)
                            Dato(26) = 0
                            For iNumBL = 15 To 25
                                If Not IsNumeric(Dato(iNumBL)) Then
                                    Dato(iNumBL) = 0
                                Else
                                    Dato(iNumBL) = CLng(Dato(iNumBL))
                                End If
                            Next
                            ' All 26 columns go to the BL grid in order.
                            frmModello.AggiungiRiga(Griglia, False, Dato(1), Dato(2), Dato(3), Dato(4), Dato(5), Dato(6), Dato(7), Dato(8), Dato(9), Dato(10), Dato(11), Dato(12), Dato(13), Dato(14), Dato(15), Dato(16), Dato(17), Dato(18), Dato(19), Dato(20), Dato(21), Dato(22), Dato(23), Dato(24), Dato(25), Dato(26))
                        End If
                        ' MovimentoQuery is closed for each qualifying foreign party. Parties
                        ' skipped above never opened it.
                        MovimentoQuery.Close()
                    End If
                End If
                ' Every party in the list advances the bar here, foreign or not, unlike the FA
                ' loop.
                frmModello.pgbTempo.Value += 1
                ElencoQuery.MoveNext()
            Loop
            ElencoQuery.Close()
            Application.DoEvents()
            frmModello.CalcolaTotali(Griglia)

            ' Cleared only after CalcolaTotali has run on the last grid of this import.
            InsRigoDaImportazione = False

            ' Each setup step is undone before any message appears, so the grids are visible and
            ' the cursor is normal while the user answers.
            frmModello.stbPanelLeftTempo.Visible = False
            frmModello.pgbTempo.Visible = False
            frmModello.Enabled = True
            frmModello.UseWaitCursor = False
            frmModello.Cursor = Cursors.Default

            Application.DoEvents()

            ' The file can exist here only if CreaLog ran during this import, because it was
            ' deleted at the start.
            If IO.File.Exists(DirAppoggio & "\abacospesometro2016.txt") Then
                ' Answering Yes opens the log file through ApriLink. Any other answer just
                ' continues.
                If MsgBox("Riscontrate anomalie nei quadri importati. Vuoi visualizzare il file con le anomalie?", MsgBoxStyle.YesNo + MsgBoxStyle.Exclamation, "Controllo Import Abaco") = MsgBoxResult.Yes Then
                    ApriLink(DirAppoggio & "\abacospesometro2016.txt")
                End If
            Else
                ' Shown only when no anomaly was logged in this run.
                MsgBox("Importazione terminata.", MsgBoxStyle.Information, "Importazione dati dettaglio Abaco")
            End If
            ' The connection opened by ApriDBJalvevio is closed only after the user has answered the
            ' message.
            BaseJalvevio.Close()
        End If
        ' Keeps the normal path from falling into the error handler below.
        Exit Sub

errImportaAggregati:
        ' GestioneERRORE decides how to continue. Any answer other than "N" resumes at the
        ' statement after the failing one, so later fields, rows and grids are still processed.
        ' "N" leaves the sub.
        If GestioneERRORE(Err.Number, Err.Description, "Importazione dati aggregati Abaco", False) <> "N" Then Resume Next
        ' Reached only when GestioneERRORE answers "N". Here RiabilitaModello is called, while the
        ' normal path restores the form with the explicit steps above.
        RiabilitaModello()
        ' The state is tested first because closing a Connection that is not open raises an error.
        If BaseJalvevio.State = ADODB.ObjectStateEnum.adStateOpen Then BaseJalvevio.Close()
    End Sub

    ''' <summary>
    ''' Fills the FE, FR, NE, NR, DF, FN and SE grids with one row per document (per receipt for
    ''' DF). Like the aggregated import, it does nothing when ApriDBJalvevio returns False and reuses
    ''' the same desktop log.
    ''' </summary>
    Private Sub ImportaDettagliato()
        ' The handler at errImportaDettagliato covers this sub as in ImportaAggregati, including
        ' errors raised inside CodiceIVADaconsiderare.
        On Error GoTo errImportaDettagliato
        If ApriDBJalvevio() Then
            Dim Anno As String
            ' This is the same desktop file used by the aggregated import and CreaLog. It is
            ' deleted here so that its presence at the end reflects only this run.
            Dim DirAppoggio As String = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)
            If IO.File.Exists(DirAppoggio & "\abacospesometro2016.txt") Then
                IO.File.Delete(DirAppoggio & "\abacospesometro2016.txt")
            End If
            ' Filtro is set again before each section, so each grid reads a different slice of
            ' MovIVA.
            Dim Filtro As String
            Dim Griglia As Janus.Windows.GridEX.GridEX
            ' NRegistri is read afresh before each section, from the counter that matches the
            ' section's register type.
            Dim NRegistri As Integer
            Dim AziendaQuery As ADODB.Recordset
            Dim RigheQuery As ADODB.Recordset
            ' MovimentoQuery, AziendaQuery and RigheQuery are reused for every section and
            ' document, so each Open is paired with a Close before the next Open on the same
            ' object.
            Dim MovimentoQuery As ADODB.Recordset = New ADODB.Recordset
            AziendaQuery = New ADODB.Recordset
            RigheQuery = New ADODB.Recordset

            ' As in the aggregated import, the year is fixed and compared as a quoted string
            ' against AnnoIVA.
            Anno = 2015

            InsRigoDaImportazione = True

            frmModello.Enabled = False
            frmModello.UseWaitCursor = True
            frmModello.Cursor = Cursors.WaitCursor
            frmModello.stbPanelLeftTempo.Visible = True
            frmModello.pgbTempo.Visible = True
            Application.DoEvents()

            NRegistri = 0
            ' Registers are read as numbers 1 to this count. A null count leaves NRegistri at 0,
            ' and the loop below does not run.
            AziendaQuery.Open("SELECT NRegistriIVAVendite FROM Aziende WHERE CODICEAZ='" & SqlTesto(CodAnaAzienda) & "'", BaseJalvevio, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
            If Not IsDBNull(AziendaQuery.Fields("NRegistriIVAVendite").Value) Then
                ' For example, a stored count of 3 makes the loop below read registers 1, 2 and 3
                ' in turn.
                NRegistri = AziendaQuery.Fields("NRegistriIVAVendite").Value
            End If
            AziendaQuery.Close()
            ' The FE grid gets one row per sales invoice of a domestic party.
            Griglia = frmModello.rptcFE
            Dim TipoRegistro As String = "VE"
            ' SNC=0 keeps invoices and leaves variation notes to the NE section, and IntraUE=0
            ' leaves out intra-EU documents.
            Filtro = " AND SNC=0 AND IntraUE=0"
            Dim NRegistroFE As Integer
            Dim CFFE As String
            Dim ImponibileFE As Long
            Dim ImpostaFE As Long
            Dim PIVAFE As String
            For NRegistroFE = 1 To NRegistri
                ' Only header rows (NRigo=1) are listed, one per document, in protocol order. The
                ' amounts come from the separate line query below.
                MovimentoQuery.Open("SELECT * FROM MovIVA WHERE CODICEAZ='" & SqlTesto(CodAnaAzienda) & "' AND AnnoIVA='" & Anno & "' AND TipoRegistro='" & TipoRegistro & "' AND NRegistro=" & NRegistroFE & "" & Filtro & " AND NRigo=1 ORDER BY NProtocollo", BaseJalvevio, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
                If Not MovimentoQuery.EOF Then
                    MovimentoQuery.MoveLast()
                    MovimentoQuery.MoveFirst()
                    ' The bar is restarted for each register, so with several registers it fills
                    ' once per register.
                    frmModello.pgbTempo.Maximum = MovimentoQuery.RecordCount + 1
                    frmModello.pgbTempo.Value = frmModello.pgbTempo.Minimum
                End If
                Do While Not MovimentoQuery.EOF
                    ' Foreign parties are skipped here. The sales documents of some of them go to
                    ' FN instead.
                    If Not AnaEstera(MovimentoQuery.Fields("CodCF").Value) Then
                        SvuotaDato()
                        ' Same identifier rule as in FA: the tax code is looked up only when the
                        ' VAT number is blank after Trim.
                        PIVAFE = PIVAAna(MovimentoQuery.Fields("CodCF").Value)
                        CFFE = ""
                        If Trim(PIVAFE) = "" Then
                            CFFE = CFAAna(MovimentoQuery.Fields("CodCF").Value)
                        End If
                        ImponibileFE = 0
                        ImpostaFE = 0
                        ' Lines are fetched by Anno and NTestata, not AnnoIVA, and include the
                        ' header row itself. Each line is rounded with CLng before being added,
                        ' unlike the aggregated import.
                        RigheQuery.Open("SELECT Imponibile, Imposta, CodiceIVA  FROM MovIVA WHERE CODICEAZ='" & SqlTesto(CodAnaAzienda) & "' AND Anno='" & SqlTesto(MovimentoQuery.Fields("Anno").Value) & "' AND NTestata=" & MovimentoQuery.Fields("Ntestata").Value & "", BaseJalvevio, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
                        Do While Not RigheQuery.EOF
                            If CodiceIVADaconsiderare(RigheQuery.Fields("CodiceIVA").Value) Then
                                ' Amounts accumulate in Long, so the sum of rounded lines needs no
                                ' further rounding. Unlike FA, a document whose lines are all
                                ' excluded still gets a row, with amounts of 0.
                                ImponibileFE = ImponibileFE + CLng(RigheQuery.Fields("Imponibile").Value)
                                ImpostaFE = ImpostaFE + CLng(RigheQuery.Fields("Imposta").Value)
                            End If
                            RigheQuery.MoveNext()
                        Loop
                        RigheQuery.Close()
                        ' VAT number and tax code are cleaned and cut exactly as in FA.
                        Dato(1) = VBL(TogliSpazi(PIVAFE), 11)
                        Dato(2) = UCase(VBL(TogliSpazi(CFFE), 16))
                        ' Columns 3 to 5 are always empty for FE rows.
                        Dato(3) = ""
                        Dato(4) = ""
                        Dato(5) = ""
                        If Not IsDBNull(MovimentoQuery.Fields("Autofattura").Value) Then
                            ' The flag passes through DaBooleanAX into column 6. A null
                            ' Autofattura leaves the column empty.
                            Dato(6) = DaBooleanAX(MovimentoQuery.Fields("Autofattura").Value)
                        End If
                        If Not IsDBNull(MovimentoQuery.Fields("DataDoc").Value) Then
                            ' GeneralDate shows a time only when the stored value has one. A
                            ' date-only value gives just the short date.
                            Dato(7) = FormatDateTime(MovimentoQuery.Fields("DataDoc").Value, DateFormat.GeneralDate)
                        End If
                        If Not IsDBNull(MovimentoQuery.Fields("DataOperazione").Value) Then
                            Dato(8) = FormatDateTime(MovimentoQuery.Fields("DataOperazione").Value, DateFormat.GeneralDate)
                        End If
                        If Not IsDBNull(MovimentoQuery.Fields("NDoc").Value) Then
                            ' The document number does not go through TogliSpazi, so it keeps its
                            ' own characters, and it is cut to 10 characters.
                            Dato(9) = VBL(MovimentoQuery.Fields("NDoc").Value, 10)
                        End If
                        ' TogliSpazi turns the Long totals into text. As in FA, a negative total
                        ' loses its minus sign.
                        Dato(10) = VBL(TogliSpazi(ImponibileFE), 9)
                        Dato(11) = VBL(TogliSpazi(ImpostaFE), 9)
                        ' FE logs when both identifiers are empty. FR and NR log on the VAT number
                        ' alone, since their rows carry no tax code.
                        If Trim(CFFE & PIVAFE) = "" Then
                            CreaLog("FE-Fatture emesse: La reg. N. " & CStr(MovimentoQuery.Fields("NTestata").Value) & " doc. n." & Dato(9) & " del  " & Dato(7) & " con codice anagrafico " & MovimentoQuery.Fields("CodCF").Value & " non ha né partita iva né codice fiscale")
                        End If
                        ' Eleven values go to the FE grid, in the order of Dato(1) to Dato(11).
                        frmModello.AggiungiRiga(Griglia, False, Dato(1), Dato(2), Dato(3), Dato(4), Dato(5), Dato(6), Dato(7), Dato(8), Dato(9), Dato(10), Dato(11))
                        ' DoEvents after each row keeps the grid and bar painting through long
                        ' registers.
                        Application.DoEvents()
                    End If
                    ' The bar advances for every header, including those of foreign parties that
                    ' added no row.
                    frmModello.pgbTempo.Value += 1
                    MovimentoQuery.MoveNext()
                Loop
                ' Closed after each register so that the next register can reopen MovimentoQuery.
                MovimentoQuery.Close()
            Next
            Application.DoEvents()
            frmModello.CalcolaTotali(Griglia)

            NRegistri = 0
            AziendaQuery.Open("SELECT NRegistriIVAAcquisti FROM Aziende WHERE CODICEAZ='" & SqlTesto(CodAnaAzienda) & "'", BaseJalvevio, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
            If Not IsDBNull(AziendaQuery.Fields("NRegistriIVAAcquisti").Value) Then
                NRegistri = AziendaQuery.Fields("NRegistriIVAAcquisti").Value
            End If
            AziendaQuery.Close()
            ' The FR grid gets one row per purchase invoice of a domestic supplier, plus
            ' self-invoices of foreign suppliers whose state has neither flag.
            Griglia = frmModello.rptcFR
            TipoRegistro = "AQ"
            Filtro = " AND SNC=0 AND IntraUE=0"
            Dim NRegistroFR As Integer
            Dim ImponibileFR As Long
            Dim ImpostaFR As Long
            Dim PIVAFR As String
            Dim ImponibileAutofattura As Long
            Dim ImpostaAutofattura As Long
            Dim PIVAAzienda As String
            For NRegistroFR = 1 To NRegistri
                MovimentoQuery.Open("SELECT * FROM MovIVA WHERE CODICEAZ='" & SqlTesto(CodAnaAzienda) & "' AND AnnoIVA='" & Anno & "' AND TipoRegistro='" & TipoRegistro & "' AND NRegistro=" & NRegistroFR & "" & Filtro & " AND NRigo=1 ORDER BY NProtocollo", BaseJalvevio, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
                If Not MovimentoQuery.EOF Then
                    MovimentoQuery.MoveLast()
                    MovimentoQuery.MoveFirst()
                    frmModello.pgbTempo.Maximum = MovimentoQuery.RecordCount + 1
                    frmModello.pgbTempo.Value = frmModello.pgbTempo.Minimum
                End If
                Do While Not MovimentoQuery.EOF
                    If Not AnaEstera(MovimentoQuery.Fields("CodCF").Value) Then
                        SvuotaDato()
                        ' Received invoices carry only the VAT number, and column 2 stays empty.
                        PIVAFR = PIVAAna(MovimentoQuery.Fields("CodCF").Value)
                        ImponibileFR = 0
                        ImpostaFR = 0
                        ' Lines are read by Anno and NTestata as in FE, header row included, and
                        ' each line is rounded before being added.
                        RigheQuery.Open("SELECT Imponibile, Imposta, CodiceIVA  FROM MovIVA WHERE CODICEAZ='" & SqlTesto(CodAnaAzienda) & "' AND Anno='" & SqlTesto(MovimentoQuery.Fields("Anno").Value) & "' AND NTestata=" & MovimentoQuery.Fields("Ntestata").Value & "", BaseJalvevio, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
                        Do While Not RigheQuery.EOF
                            If CodiceIVADaconsiderare(RigheQuery.Fields("CodiceIVA").Value) Then
                                ImponibileFR = ImponibileFR + CLng(RigheQuery.Fields("Imponibile").Value)
                                ImpostaFR = ImpostaFR + CLng(RigheQuery.Fields("Imposta").Value)
                            End If
                            RigheQuery.MoveNext()
                        Loop
                        RigheQuery.Close()
                        Dato(1) = VBL(TogliSpazi(PIVAFR), 11)
                        Dato(2) = ""
                        If Not IsDBNull(MovimentoQuery.Fields("DataDoc").Value) Then
                            ' FR has no document number column. The document date fills column 3,
                            ' the operation date fills column 4, and column 5 stays empty.
                            Dato(3) = FormatDateTime(MovimentoQuery.Fields("DataDoc").Value, DateFormat.GeneralDate)
                        End If
                        If Not IsDBNull(MovimentoQuery.Fields("DataOperazione").Value) Then
                            Dato(4) = FormatDateTime(MovimentoQuery.Fields("DataOperazione").Value, DateFormat.GeneralDate)
                        End If
                        Dato(5) = ""
                        If Not IsDBNull(MovimentoQuery.Fields("ReverseCharge").Value) Then
                            ' The reverse-charge and self-invoice flags fill columns 6 and 7
                            ' through DaBooleanAX. A null flag leaves its column empty.
                            Dato(6) = DaBooleanAX(MovimentoQuery.Fields("ReverseCharge").Value)
                        End If
                        If Not IsDBNull(MovimentoQuery.Fields("Autofattura").Value) Then
                            Dato(7) = DaBooleanAX(MovimentoQuery.Fields("Autofattura").Value)
                        End If
                        Dato(8) = VBL(TogliSpazi(ImponibileFR), 9)
                        Dato(9) = VBL(TogliSpazi(ImpostaFR), 9)
                        If Trim(PIVAFR) = "" Then
                            ' The log line shows the operation date taken from column 4.
                            CreaLog("FR-Fatture ricevute: La reg. N. " & CStr(MovimentoQuery.Fields("NTestata").Value) & "  del  " & Dato(4) & " con codice anagrafico " & MovimentoQuery.Fields("CodCF").Value & " non ha partita iva.")
                        End If
                        frmModello.AggiungiRiga(Griglia, False, Dato(1), Dato(2), Dato(3), Dato(4), Dato(5), Dato(6), Dato(7), Dato(8), Dato(9))
                        Application.DoEvents()
                    Else
                        ' A foreign supplier whose state has neither flag appears in FR only for a
                        ' self-invoice. The row then carries the company's own VAT number.
                        If Not AnaEsteraBL_o_Intra(MovimentoQuery.Fields("CodCF").Value) Then
                            ' Any other foreign supplier, including those flagged BL or IntraUE,
                            ' adds no FR row.
                            If MovimentoQuery.Fields("Autofattura").Value Then
                                ' PIVAAna is given the company code here, not the supplier code.
                                PIVAAzienda = PIVAAna(CodAnaAzienda)
                                ImponibileAutofattura = 0
                                ImpostaAutofattura = 0
                                RigheQuery.Open("SELECT Imponibile, Imposta, CodiceIVA FROM MovIVA WHERE CODICEAZ='" & SqlTesto(CodAnaAzienda) & "' AND Anno='" & SqlTesto(MovimentoQuery.Fields("Anno").Value) & "' AND NTestata=" & MovimentoQuery.Fields("Ntestata").Value & "", BaseJalvevio, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
                                Do While Not RigheQuery.EOF
                                    If CodiceIVADaconsiderare(RigheQuery.Fields("CodiceIVA").Value) Then
                                        ImponibileAutofattura = ImponibileAutofattura + CLng(RigheQuery.Fields("Imponibile").Value)
                                        ImpostaAutofattura = ImpostaAutofattura + CLng(RigheQuery.Fields("Imposta").Value)
                                    End If
                                    RigheQuery.MoveNext()
                                Loop
                                RigheQuery.Close()
                                ' Apart from the VAT number, the row is built exactly like a
                                ' domestic FR row.
                                Dato(1) = VBL(TogliSpazi(PIVAAzienda), 11)
                                Dato(2) = ""
                                If Not IsDBNull(MovimentoQuery.Fields("DataDoc").Value) Then
                                    Dato(3) = FormatDateTime(MovimentoQuery.Fields("DataDoc").Value, DateFormat.GeneralDate)
                                End If
                                If Not IsDBNull(MovimentoQuery.Fields("DataOperazione").Value) Then
                                    Dato(4) = FormatDateTime(MovimentoQuery.Fields("DataOperazione").Value, DateFormat.GeneralDate)
                                End If
                                Dato(5) = ""
                                If Not IsDBNull(MovimentoQuery.Fields("ReverseCharge").Value) Then
                                    Dato(6) = DaBooleanAX(MovimentoQuery.Fields("ReverseCharge").Value)
                                End If
                                If Not IsDBNull(MovimentoQuery.Fields("Autofattura").Value) Then
                                    Dato(7) = DaBooleanAX(MovimentoQuery.Fields("Autofattura").Value)
                                End If
                                Dato(8) = VBL(TogliSpazi(ImponibileAutofattura), 9)
                                Dato(9) = VBL(TogliSpazi(ImpostaAutofattura), 9)
                                ' The log line names the supplier's code, while the VAT number
                                ' checked is the company's.
                                If Trim(PIVAAzienda) = "" Then
                                    CreaLog("FR-Fatture ricevute: La reg. N. " & CStr(MovimentoQuery.Fields("NTestata").Value) & "  del  " & Dato(4) & " con codice anagrafico " & MovimentoQuery.Fields("CodCF").Value & " non ha partita iva.")
                                End If
                                frmModello.AggiungiRiga(Griglia, False, Dato(1), Dato(2), Dato(3), Dato(4), Dato(5), Dato(6), Dato(7), Dato(8), Dato(9))
                                Application.DoEvents()
                            End If
                        End If
                    End If
                    ' Every header advances the bar, whichever branch it took.
                    frmModello.pgbTempo.Value += 1
                    MovimentoQuery.MoveNext()
                Loop
                MovimentoQuery.Close()
            Next
            Application.DoEvents()
            frmModello.CalcolaTotali(Griglia)

            NRegistri = 0
            AziendaQuery.Open("SELECT NRegistriIVAVendite FROM Aziende WHERE CODICEAZ='" & SqlTesto(CodAnaAzienda) & "'", BaseJalvevio, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
            If Not IsDBNull(AziendaQuery.Fields("NRegistriIVAVendite").Value) Then
                NRegistri = AziendaQuery.Fields("NRegistriIVAVendite").Value
            End If
            AziendaQuery.Close()
            ' The NE grid gets one row per issued variation note of a domestic party.
            Griglia = frmModello.rptcNE
            TipoRegistro = "VE"
            ' SNC<>0 selects the variation notes from the same sales registers that FE read with
            ' SNC=0.
            Filtro = " AND SNC<>0 AND IntraUE=0"
            Dim NRegistroNE As Integer
            Dim CFNE As String
            Dim ImponibileNE As Long
            Dim ImpostaNE As Long
            Dim PIVANE As String
            For NRegistroNE = 1 To NRegistri
                MovimentoQuery.Open("SELECT * FROM MovIVA WHERE CODICEAZ='" & SqlTesto(CodAnaAzienda) & "' AND AnnoIVA='" & Anno & "' AND TipoRegistro='" & TipoRegistro & "' AND NRegistro=" & NRegistroNE & "" & Filtro & " AND NRigo=1 ORDER BY NProtocollo", BaseJalvevio, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
                If Not MovimentoQuery.EOF Then
                    MovimentoQuery.MoveLast()
                    MovimentoQuery.MoveFirst()
                    frmModello.pgbTempo.Maximum = MovimentoQuery.RecordCount + 1
                    frmModello.pgbTempo.Value = frmModello.pgbTempo.Minimum
                End If
                Do While Not MovimentoQuery.EOF
                    If Not AnaEstera(MovimentoQuery.Fields("CodCF").Value) Then
                        SvuotaDato()
                        PIVANE = PIVAAna(MovimentoQuery.Fields("CodCF").Value)
                        CFNE = ""
                        ' Compared without Trim, unlike FE. A VAT number made only of spaces
                        ' therefore does not trigger the tax-code lookup.
                        If PIVANE = "" Then
                            CFNE = CFAAna(MovimentoQuery.Fields("CodCF").Value)
                        End If
                        ImponibileNE = 0
                        ImpostaNE = 0
                        RigheQuery.Open("SELECT Imponibile, Imposta, CodiceIVA  FROM MovIVA WHERE CODICEAZ='" & SqlTesto(CodAnaAzienda) & "' AND Anno='" & SqlTesto(MovimentoQuery.Fields("Anno").Value) & "' AND NTestata=" & MovimentoQuery.Fields("Ntestata").Value & "", BaseJalvevio, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
                        Do While Not RigheQuery.EOF
                            If CodiceIVADaconsiderare(RigheQuery.Fields("CodiceIVA").Value) Then
                                ImponibileNE = ImponibileNE + CLng(RigheQuery.Fields("Imponibile").Value)
                                ImpostaNE = ImpostaNE + CLng(RigheQuery.Fields("Imposta").Value)
                            End If
                            RigheQuery.MoveNext()
                        Loop
                        RigheQuery.Close()
                        Dato(1) = VBL(TogliSpazi(PIVANE), 11)
                        ' The tax code is upper-cased and cut to 16 characters as in FE.
                        Dato(2) = UCase(VBL(TogliSpazi(CFNE), 16))
                        If Not IsDBNull(MovimentoQuery.Fields("DataDoc").Value) Then
                            ' NE has no empty leading columns. The dates go to columns 3 and 4,
                            ' and the document number goes to column 5.
                            Dato(3) = FormatDateTime(MovimentoQuery.Fields("DataDoc").Value, DateFormat.GeneralDate)
                        End If
                        If Not IsDBNull(MovimentoQuery.Fields("DataOperazione").Value) Then
                            Dato(4) = FormatDateTime(MovimentoQuery.Fields("DataOperazione").Value, DateFormat.GeneralDate)
                        End If
                        If Not IsDBNull(MovimentoQuery.Fields("NDoc").Value) Then
                            Dato(5) = VBL(MovimentoQuery.Fields("NDoc").Value, 10)
                        End If
                        ' Amounts go to columns 6 and 7, with the minus sign removed as elsewhere.
                        Dato(6) = VBL(TogliSpazi(ImponibileNE), 9)
                        Dato(7) = VBL(TogliSpazi(ImpostaNE), 9)
                        ' Trim makes a VAT number of only spaces count as blank here, even though
                        ' it was enough to skip the tax-code lookup above. Such a document is
                        ' therefore logged.
                        If Trim(CFNE & PIVANE) = "" Then
                            CreaLog("NE-Note variazione emesse: La reg. N. " & CStr(MovimentoQuery.Fields("NTestata").Value) & " doc. n." & Dato(5) & " del  " & Dato(3) & " con codice anagrafico " & MovimentoQuery.Fields("CodCF").Value & " non ha ne partita iva ne codice fiscale")
                        End If
                        ' Seven values go to the NE grid.
                        frmModello.AggiungiRiga(Griglia, False, Dato(1), Dato(2), Dato(3), Dato(4), Dato(5), Dato(6), Dato(7))
                        Application.DoEvents()
                    End If
                    frmModello.pgbTempo.Value += 1
                    MovimentoQuery.MoveNext()
                Loop
                MovimentoQuery.Close()
            Next
            Application.DoEvents()
            frmModello.CalcolaTotali(Griglia)

            NRegistri = 0
            AziendaQuery.Open("SELECT NRegistriIVAAcquisti FROM Aziende WHERE CODICEAZ='" & SqlTesto(CodAnaAzienda) & "'", BaseJalvevio, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
            If Not IsDBNull(AziendaQuery.Fields("NRegistriIVAAcquisti").Value) Then
                NRegistri = AziendaQuery.Fields("NRegistriIVAAcquisti").Value
            End If
            AziendaQuery.Close()
            ' The NR grid gets one row per received variation note of a domestic supplier,
            ' identified by VAT number only.
            Griglia = frmModello.rptcNR
            TipoRegistro = "AQ"
            Filtro = " AND SNC<>0 AND IntraUE=0"
            Dim NRegistroNR As Integer
            Dim ImponibileNR As Long
            Dim ImpostaNR As Long
            Dim PIVANR As String
            For NRegistroNR = 1 To NRegistri
                MovimentoQuery.Open("SELECT * FROM MovIVA WHERE CODICEAZ='" & SqlTesto(CodAnaAzienda) & "' AND AnnoIVA='" & Anno & "' AND TipoRegistro='" & TipoRegistro & "' AND NRegistro=" & NRegistroNR & "" & Filtro & " AND NRigo=1 ORDER BY NProtocollo", BaseJalvevio, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
                If Not MovimentoQuery.EOF Then
                    MovimentoQuery.MoveLast()
                    MovimentoQuery.MoveFirst()
                    frmModello.pgbTempo.Maximum = MovimentoQuery.RecordCount + 1
                    frmModello.pgbTempo.Value = frmModello.pgbTempo.Minimum
                End If
                Do While Not MovimentoQuery.EOF
                    If Not AnaEstera(MovimentoQuery.Fields("CodCF").Value) Then
                        SvuotaDato()
                        PIVANR = PIVAAna(MovimentoQuery.Fields("CodCF").Value)
                        ImponibileNR = 0
                        ImpostaNR = 0
                        RigheQuery.Open("SELECT Imponibile, Imposta, CodiceIVA  FROM MovIVA WHERE CODICEAZ='" & SqlTesto(CodAnaAzienda) & "' AND Anno='" & SqlTesto(MovimentoQuery.Fields("Anno").Value) & "' AND NTestata=" & MovimentoQuery.Fields("Ntestata").Value & "", BaseJalvevio, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
                        Do While Not RigheQuery.EOF
                            If CodiceIVADaconsiderare(RigheQuery.Fields("CodiceIVA").Value) Then
                                ImponibileNR = ImponibileNR + CLng(RigheQuery.Fields("Imponibile").Value)
                                ImpostaNR = ImpostaNR + CLng(RigheQuery.Fields("Imposta").Value)
                            End If
                            RigheQuery.MoveNext()
                        Loop
                        RigheQuery.Close()
                        ' NR rows carry no tax-code column, so the dates move up to columns 2 and
                        ' 3.
                        Dato(1) = VBL(TogliSpazi(PIVANR), 11)
                        If Not IsDBNull(MovimentoQuery.Fields("DataDoc").Value) Then
                            Dato(2) = FormatDateTime(MovimentoQuery.Fields("DataDoc").Value, DateFormat.GeneralDate)
                        End If
                        If Not IsDBNull(MovimentoQuery.Fields("DataOperazione").Value) Then
                            Dato(3) = FormatDateTime(MovimentoQuery.Fields("DataOperazione").Value, DateFormat.GeneralDate)
                        End If
                        Dato(4) = VBL(TogliSpazi(ImponibileNR), 9)
                        Dato(5) = VBL(TogliSpazi(ImpostaNR), 9)
                        If Trim(PIVANR) = "" Then
                            CreaLog("NR-Note variazione ricevute: La reg. N. " & CStr(MovimentoQuery.Fields("NTestata").Value) & "  del  " & Dato(2) & " con codice anagrafico " & MovimentoQuery.Fields("CodCF").Value & " non ha partita iva.")
                        End If
                        ' Five values go to the NR grid.
                        frmModello.AggiungiRiga(Griglia, False, Dato(1), Dato(2), Dato(3), Dato(4), Dato(5))
                        Application.DoEvents()
                        frmModello.pgbTempo.Value += 1
                    End If
                    MovimentoQuery.MoveNext()
                Loop
                MovimentoQuery.Close()
            Next
            Application.DoEvents()
            frmModello.CalcolaTotali(Griglia)

            NRegistri = 0
            AziendaQuery.Open("SELECT NRegistriIVACorrispettivi FROM Aziende WHERE CODICEAZ='" & SqlTesto(CodAnaAzienda) & "'", BaseJalvevio, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
            If Not IsDBNull(AziendaQuery.Fields("NRegistriIVACorrispettivi").Value) Then
                NRegistri = AziendaQuery.Fields("NRegistriIVACorrispettivi").Value
            End If
            AziendaQuery.Close()
            ' The DF grid gets one row per receipt rather than one per tax code.
            Griglia = frmModello.rptcDF
            Dim ImponibileDF As Long
            Dim ImpostaDF As Long
            ' DF runs only when the company has at least one receipts register. The register
            ' number is not used in the query, which reads every receipt of the year.
            If NRegistri > 0 Then
                ' Each receipt of at least 3600 becomes its own row, in operation-date order.
                ' Unlike SA nothing is grouped, and receipts without a tax code are included and
                ' logged.
                MovimentoQuery.Open("SELECT * FROM CorrispettiviGest3000 WHERE CODICEAZ='" & SqlTesto(CodAnaAzienda) & "' AND AnnoIVA='" & Anno & "' AND Importo>=3600 ORDER BY DataOp", BaseJalvevio, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
                If Not MovimentoQuery.EOF Then
                    MovimentoQuery.MoveLast()
                    MovimentoQuery.MoveFirst()
                    frmModello.pgbTempo.Maximum = MovimentoQuery.RecordCount + 1
                    frmModello.pgbTempo.Value = frmModello.pgbTempo.Minimum
                End If
                Do While Not MovimentoQuery.EOF
                    ' Dato is cleared for each receipt, so a null field leaves its column empty
                    ' rather than repeating the previous receipt's value.
                    SvuotaDato()
                    ImponibileDF = 0
                    ImpostaDF = 0
                    ' Opening a Recordset that is already open raises an error, so a recordset
                    ' left open by an earlier section is closed here.
                    If RigheQuery.State = ADODB.ObjectStateEnum.adStateOpen Then RigheQuery.Close()
                    If Not IsDBNull(MovimentoQuery.Fields("CodiceFiscale").Value) Then
                        ' The tax code is cleaned and cut to 16 characters, without upper-casing.
                        Dato(1) = VBL(TogliSpazi(MovimentoQuery.Fields("CodiceFiscale").Value), 16)
                    End If
                    If Not IsDBNull(MovimentoQuery.Fields("DataOP").Value) Then
                        ' The operation date is formatted like the document dates of the other
                        ' sections.
                        Dato(2) = FormatDateTime(MovimentoQuery.Fields("DataOp").Value, DateFormat.GeneralDate)
                    End If
                    If Not IsDBNull(MovimentoQuery.Fields("Importo").Value) Then
                        ' The amount is rounded before TogliSpazi so that its decimal separator is
                        ' not folded into the digits.
                        Dato(3) = VBL(TogliSpazi(CLng(MovimentoQuery.Fields("Importo").Value)), 9)
                    End If
                    ' Column 4 is always empty for DF rows.
                    Dato(4) = ""
                    ' Dato(1) is empty here when CodiceFiscale is null, because SvuotaDato cleared
                    ' it, or when the stored code held only characters that TogliSpazi removes.
                    If Trim(Dato(1)) = "" Then
                        CreaLog("DF-Operazioni senza fattura: Il dettaglio scontrino del  " & Dato(2) & " non ha il codice fiscale")
                    End If
                    frmModello.AggiungiRiga(Griglia, False, Dato(1), Dato(2), Dato(3), Dato(4))
                    Application.DoEvents()
                    ' Every receipt advances the bar, since none is skipped.
                    frmModello.pgbTempo.Value += 1
                    MovimentoQuery.MoveNext()
                Loop
                MovimentoQuery.Close()
            End If
            ' CalcolaTotali runs on the DF grid even when the section was skipped because no
            ' receipts register exists.
            frmModello.CalcolaTotali(Griglia)

            NRegistri = 0
            AziendaQuery.Open("SELECT NRegistriIVAVendite FROM Aziende WHERE CODICEAZ='" & SqlTesto(CodAnaAzienda) & "'", BaseJalvevio, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
            If Not IsDBNull(AziendaQuery.Fields("NRegistriIVAVendite").Value) Then
                NRegistri = AziendaQuery.Fields("NRegistriIVAVendite").Value
            End If
            AziendaQuery.Close()
            ' The FN grid gets one row per sales invoice of a foreign party whose state has
            ' neither flag. The row carries the party's name and address instead of identifiers.
            Griglia = frmModello.rptcFN
            TipoRegistro = "VE"
            ' FN takes sales invoices with no AF or UE link. This is the same exclusion the BL
            ' totals apply line by line.
            Filtro = " AND SNC=0 AND IntraUE=0 AND NTESTATAAF=0 AND NTESTATAUE=0"
            Dim NRegistroFN As Integer
            Dim AnagraficaFN As ADODB.Recordset
            Dim StatoFN As ADODB.Recordset
            Dim CFFN As String
            Dim ImponibileFN As Long
            Dim ImpostaFN As Long
            Dim PIVAFN As String
            Dim PersonaFisicaFN As ADODB.Recordset
            Dim iFN As Integer
            For NRegistroFN = 1 To NRegistri
                MovimentoQuery.Open("SELECT * FROM MovIVA WHERE CODICEAZ='" & SqlTesto(CodAnaAzienda) & "' AND AnnoIVA='" & Anno & "' AND TipoRegistro='" & TipoRegistro & "' AND NRegistro=" & NRegistroFN & "" & Filtro & " AND NRigo=1 ORDER BY NProtocollo", BaseJalvevio, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
                If Not MovimentoQuery.EOF Then
                    MovimentoQuery.MoveLast()
                    MovimentoQuery.MoveFirst()
                    frmModello.pgbTempo.Maximum = MovimentoQuery.RecordCount + 1
                    frmModello.pgbTempo.Value = frmModello.pgbTempo.Minimum
                End If
                Do While Not MovimentoQuery.EOF
                    ' Only foreign parties whose state has neither flag are taken, as in BL.
                    If AnaEstera(MovimentoQuery.Fields("CodCF").Value) Then
                        If Not AnaEsteraBL_o_Intra(MovimentoQuery.Fields("CodCF").Value) Then
                            SvuotaDato()
                            ' AnagraficaFN is created anew for each qualifying document.
                            AnagraficaFN = New ADODB.Recordset
                            StatoFN = New ADODB.Recordset
                            AnagraficaFN.Open("SELECT * FROM Anagrafiche WHERE CodiceAna='" & SqlTesto(MovimentoQuery.Fields("CodCF").Value) & "'", BaseJalvevio, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
                            ' Unlike BL, a document whose party record is missing adds no row at
                            ' all.
                            If Not AnagraficaFN.EOF Then
                                PIVAFN = PIVAAna(MovimentoQuery.Fields("CodCF").Value)
                                CFFN = ""
                                If PIVAFN = "" Then
                                    CFFN = CFAAna(MovimentoQuery.Fields("CodCF").Value)
                                End If
                                ImponibileFN = 0
                                ImpostaFN = 0
                                ' Every line is rounded before being added. Unlike BL, nothing
                                ' checks that at least one VAT code counts, so a document with
                                ' only excluded codes still gets a row with amounts of 0.
                                RigheQuery.Open("SELECT Imponibile, Imposta, CodiceIVA FROM MovIVA WHERE CODICEAZ='" & SqlTesto(CodAnaAzienda) & "' AND Anno='" & SqlTesto(MovimentoQuery.Fields("Anno").Value) & "' AND NTestata=" & MovimentoQuery.Fields("Ntestata").Value & "", BaseJalvevio, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
                                Do While Not RigheQuery.EOF
                                    If CodiceIVADaconsiderare(RigheQuery.Fields("CodiceIVA").Value) Then
                                        ImponibileFN = ImponibileFN + CLng(RigheQuery.Fields("Imponibile").Value)
                                        ImpostaFN = ImpostaFN + CLng(RigheQuery.Fields("Imposta").Value)
                                    End If
                                    RigheQuery.MoveNext()
                                Loop
                                RigheQuery.Close()
                                ' The person and company branches fill columns 1 to 6 or 7 to 10
                                ' exactly as in BL.
                                If AnagraficaFN.Fields("Persona").Value = 1 Then
                                    If Not IsDBNull(AnagraficaFN.Fields("CodicePF").Value) Then
                                        If Trim(AnagraficaFN.Fields("CodicePF").Value) <> "" Then
                                            PersonaFisicaFN = New ADODB.Recordset
                                            PersonaFisicaFN.Open("SELECT * FROM AnaPerFis WHERE CodiceAna='" & SqlTesto(AnagraficaFN.Fields("CodicePF").Value) & "'", BaseJalvevio, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
                                            If Not PersonaFisicaFN.EOF Then
                                                If Not IsDBNull(PersonaFisicaFN.Fields("Cognome").Value) Then
                                                    Dato(1) = VBL(PersonaFisicaFN.Fields("Cognome").Value, 24)
                                                End If
                                                If Not IsDBNull(PersonaFisicaFN.Fields("Nome").Value) Then
                                                    Dato(2) = VBL(PersonaFisicaFN.Fields("Nome").Value, 20)
                                                End If
                                                If Not IsDBNull(PersonaFisicaFN.Fields("DataNascita").Value) Then
                                                    Dato(3) = VBL(TogliSpazi(FormatDateTime(PersonaFisicaFN.Fields("DataNascita").Value, DateFormat.ShortDate)), 10)
                                                End If
                                                If Not IsDBNull(PersonaFisicaFN.Fields("ComuneNascita").Value) Then
                                                    Dato(4) = VBL(PersonaFisicaFN.Fields("ComuneNascita").Value, 40)
                                                End If
                                                If Not IsDBNull(PersonaFisicaFN.Fields("ProvinciaNascita").Value) Then
                                                    Dato(5) = VBL(TogliSpazi(PersonaFisicaFN.Fields("ProvinciaNascita").Value), 2)
                                                End If
                                                Dato(6) = VBL(TogliSpazi(CodiceStato_da_IDStato(AnagraficaFN.Fields("IDStato").Value)), 3)
                                            End If
                                            PersonaFisicaFN.Close()
                                        End If
                                    End If
                                Else
                                    If Not IsDBNull(AnagraficaFN.Fields("RagioneSociale").Value) Then
                                        Dato(7) = VBL(AnagraficaFN.Fields("RagioneSociale").Value, 60)
                                    End If
                                    If Not IsDBNull(AnagraficaFN.Fields("Comune").Value) Then
                                        Dato(8) = VBL(AnagraficaFN.Fields("Comune").Value, 40)
                                    End If
                                    Dato(9) = VBL(TogliSpazi(CodiceStato_da_IDStato(AnagraficaFN.Fields("IDStato").Value)), 3)
                                    If Not IsDBNull(AnagraficaFN.Fields("Indirizzo").Value) Then
                                        Dato(10) = VBL(AnagraficaFN.Fields("Indirizzo").Value, 40)
                                    End If
                                    If Not IsDBNull(AnagraficaFN.Fields("NumeroCivico").Value) Then
                                        Dato(10) = VBL(Dato(10) & " " & AnagraficaFN.Fields("NumeroCivico").Value, 40)
                                    End If
                                End If
                                ' As in BL, CRLF pairs in the text columns become spaces.
                                For iFN = 1 To 10
                                    If Dato(iFN) <> "" Then
                                        Dato(iFN) = Replace(Dato(iFN), vbCrLf, " ")
                                    End If
                                Next
                                If Not IsDBNull(MovimentoQuery.Fields("DataDoc").Value) Then
                                    Dato(11) = FormatDateTime(MovimentoQuery.Fields("DataDoc").Value, DateFormat.GeneralDate)
                                End If
                                If Not IsDBNull(MovimentoQuery.Fields("DataOperazione").Value) Then
                                    Dato(12) = FormatDateTime(MovimentoQuery.Fields("DataOperazione").Value, DateFormat.GeneralDate)
                                End If
                                ' When an operation date exists, column 11 is cleared, so each row
                                ' carries one date: the operation date if present, otherwise the
                                ' document date.
                                If Trim(Dato(12)) <> "" Then
                                    Dato(11) = ""
                                End If
                                ' The document number is cut to 10 characters and goes to column
                                ' 13.
                                If Not IsDBNull(MovimentoQuery.Fields("NDoc").Value) Then
                                    Dato(13) = VBL(MovimentoQuery.Fields("NDoc").Value, 10)
                                End If
                                Dato(14) = ""
                                ' Amounts go to columns 15 and 16, and column 14 is left empty.
                                Dato(15) = VBL(TogliSpazi(ImponibileFN), 9)
                                Dato(16) = VBL(TogliSpazi(ImpostaFN), 9)
                                ' Column 14 is not passed. The grid receives columns 1 to 13, then
                                ' 15 and 16.
                                frmModello.AggiungiRiga(Griglia, False, Dato(1), Dato(2), Dato(3), Dato(4), Dato(5), Dato(6), Dato(7), Dato(8), Dato(9), Dato(10), Dato(11), Dato(12), Dato(13), Dato(15), Dato(16))
                                Application.DoEvents()
                            End If
                        End If
                    End If
                    ' Every header advances the bar, including those of domestic parties.
                    frmModello.pgbTempo.Value += 1
                    MovimentoQuery.MoveNext()
                Loop
                MovimentoQuery.Close()
            Next
            frmModello.CalcolaTotali(Griglia)

            NRegistri = 0
            AziendaQuery.Open("SELECT NRegistriIVAAcquisti FROM Aziende WHERE CODICEAZ='" & SqlTesto(CodAnaAzienda) & "'", BaseJalvevio, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
            If Not IsDBNull(AziendaQuery.Fields("NRegistriIVAAcquisti").Value) Then
                NRegistri = AziendaQuery.Fields("NRegistriIVAAcquisti").Value
            End If
            AziendaQuery.Close()
            ' The SE grid gets one row per purchase invoice from a foreign supplier whose state
            ' has neither flag. The row is built like FN plus a VAT-number column.
            Griglia = frmModello.rptcSE
            TipoRegistro = "AQ"
            ' Unlike FN, purchase documents with a non-zero NTESTATAAF or NTESTATAUE are not
            ' filtered out.
            Filtro = " AND SNC=0 AND IntraUE=0"
            Dim NRegistroSE As Integer
            Dim AnagraficaSE As ADODB.Recordset
            Dim StatoSE As ADODB.Recordset
            Dim CFSE As String
            Dim ImponibileSE As Long
            Dim ImpostaSE As Long
            Dim PIVASE As String
            Dim PersonaFisicaSE As ADODB.Recordset
            Dim iSE As Integer
            For NRegistroSE = 1 To NRegistri
                MovimentoQuery.Open("SELECT * FROM MovIVA WHERE CODICEAZ='" & SqlTesto(CodAnaAzienda) & "' AND AnnoIVA='" & Anno & "' AND TipoRegistro='" & TipoRegistro & "' AND NRegistro=" & NRegistroSE & "" & Filtro & " AND NRigo=1 ORDER BY NProtocollo", BaseJalvevio, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
                If Not MovimentoQuery.EOF Then
                    MovimentoQuery.MoveLast()
                    MovimentoQuery.MoveFirst()
                    frmModello.pgbTempo.Maximum = MovimentoQuery.RecordCount + 1
                    frmModello.pgbTempo.Value = frmModello.pgbTempo.Minimum
                End If
                Do While Not MovimentoQuery.EOF
                    If AnaEstera(MovimentoQuery.Fields("CodCF").Value) Then
                        If Not AnaEsteraBL_o_Intra(MovimentoQuery.Fields("CodCF").Value) Then
                            SvuotaDato()
                            AnagraficaSE = New ADODB.Recordset
                            StatoSE = New ADODB.Recordset
                            AnagraficaSE.Open("SELECT * FROM Anagrafiche WHERE CodiceAna='" & SqlTesto(MovimentoQuery.Fields("CodCF").Value) & "'", BaseJalvevio, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
                            If Not AnagraficaSE.EOF Then
                                PIVASE = PIVAAna(MovimentoQuery.Fields("CodCF").Value)
                                CFSE = ""
                                If PIVASE = "" Then
                                    CFSE = CFAAna(MovimentoQuery.Fields("CodCF").Value)
                                End If
                                ImponibileSE = 0
                                ImpostaSE = 0
                                RigheQuery.Open("SELECT Imponibile, Imposta, CodiceIVA FROM MovIVA WHERE CODICEAZ='" & SqlTesto(CodAnaAzienda) & "' AND Anno='" & SqlTesto(MovimentoQuery.Fields("Anno").Value) & "' AND NTestata=" & MovimentoQuery.Fields("Ntestata").Value & "", BaseJalvevio, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
                                Do While Not RigheQuery.EOF
                                    If CodiceIVADaconsiderare(RigheQuery.Fields("CodiceIVA").Value) Then
                                        ImponibileSE = ImponibileSE + CLng(RigheQuery.Fields("Imponibile").Value)
                                        ImpostaSE = ImpostaSE + CLng(RigheQuery.Fields("Imposta").Value)
                                    End If
                                    RigheQuery.MoveNext()
                                Loop
                                RigheQuery.Close()
                                ' The person and company branches are the same as in FN and BL,
                                ' filling columns 1 to 6 or 7 to 10.
                                If AnagraficaSE.Fields("Persona").Value = 1 Then
                                    If Not IsDBNull(AnagraficaSE.Fields("CodicePF").Value) Then
                                        If Trim(AnagraficaSE.Fields("CodicePF").Value) <> "" Then
                                            PersonaFisicaSE = New ADODB.Recordset
                                            PersonaFisicaSE.Open("SELECT * FROM AnaPerFis WHERE CodiceAna='" & SqlTesto(AnagraficaSE.Fields("CodicePF").Value) & "'", BaseJalvevio, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
                                            If Not PersonaFisicaSE.EOF Then
                                                If Not IsDBNull(PersonaFisicaSE.Fields("Cognome").Value) Then
                                                    Dato(1) = VBL(PersonaFisicaSE.Fields("Cognome").Value, 24)
                                                End If
                                                If Not IsDBNull(PersonaFisicaSE.Fields("Nome").Value) Then
                                                    Dato(2) = VBL(PersonaFisicaSE.Fields("Nome").Value, 20)
                                                End If
                                                If Not IsDBNull(PersonaFisicaSE.Fields("DataNascita").Value) Then
                                                    Dato(3) = VBL(TogliSpazi(FormatDateTime(PersonaFisicaSE.Fields("DataNascita").Value, DateFormat.ShortDate)), 10)
                                                End If
                                                If Not IsDBNull(PersonaFisicaSE.Fields("ComuneNascita").Value) Then
                                                    Dato(4) = VBL(PersonaFisicaSE.Fields("ComuneNascita").Value, 40)
                                                End If
                                                If Not IsDBNull(PersonaFisicaSE.Fields("ProvinciaNascita").Value) Then
                                                    Dato(5) = VBL(TogliSpazi(PersonaFisicaSE.Fields("ProvinciaNascita").Value), 2)
                                                End If
                                                Dato(6) = VBL(TogliSpazi(CodiceStato_da_IDStato(AnagraficaSE.Fields("IDStato").Value)), 3)
                                            End If
                                            PersonaFisicaSE.Close()
                                        End If
                                    End If
                                Else
                                    If Not IsDBNull(AnagraficaSE.Fields("RagioneSociale").Value) Then
                                        Dato(7) = VBL(AnagraficaSE.Fields("RagioneSociale").Value, 60)
                                    End If
                                    If Not IsDBNull(AnagraficaSE.Fields("Comune").Value) Then
                                        Dato(8) = VBL(AnagraficaSE.Fields("Comune").Value, 40)
                                    End If
                                    Dato(9) = VBL(TogliSpazi(CodiceStato_da_IDStato(AnagraficaSE.Fields("IDStato").Value)), 3)
                                    If Not IsDBNull(AnagraficaSE.Fields("Indirizzo").Value) Then
                                        Dato(10) = VBL(AnagraficaSE.Fields("Indirizzo").Value, 40)
                                    End If
                                    If Not IsDBNull(AnagraficaSE.Fields("NumeroCivico").Value) Then
                                        Dato(10) = VBL(Dato(10) & " " & AnagraficaSE.Fields("NumeroCivico").Value, 40)
                                    End If
                                End If
                                For iSE = 1 To 10
                                    If Dato(iSE) <> "" Then
                                        Dato(iSE) = Replace(Dato(iSE), vbCrLf, " ")
                                    End If
                                Next
                                Dato(11) = ""
                                ' Column 11 gets the VAT number only for state code "037". The
                                ' code may sit in the person's column 6 or the company's column 9.
                                ' Otherwise column 11 stays empty.
                                If Dato(6) = "037" Then
                                    ' VBL receives the stored PartitaIVA without TogliSpazi, so
                                    ' any separators in it are kept within the 11 characters.
                                    Dato(11) = VBL(AnagraficaSE.Fields("PartitaIVA").Value, 11)
                                End If
                                If Dato(9) = "037" Then
                                    Dato(11) = VBL(AnagraficaSE.Fields("PartitaIVA").Value, 11)
                                End If
                                ' The document date goes to column 12 and the operation date to
                                ' column 13.
                                If Not IsDBNull(MovimentoQuery.Fields("DataDoc").Value) Then
                                    Dato(12) = FormatDateTime(MovimentoQuery.Fields("DataDoc").Value, DateFormat.GeneralDate)
                                End If
                                If Not IsDBNull(MovimentoQuery.Fields("DataOperazione").Value) Then
                                    Dato(13) = FormatDateTime(MovimentoQuery.Fields("DataOperazione").Value, DateFormat.GeneralDate)
                                End If
                                If Not IsDBNull(MovimentoQuery.Fields("DataOperazione").Value) Then
                                    Dato(14) = FormatDateTime(MovimentoQuery.Fields("DataOperazione").Value, DateFormat.GeneralDate)
                                End If
                                If Not IsDBNull(MovimentoQuery.Fields("NDoc").Value) Then
                                    Dato(14) = VBL(MovimentoQuery.Fields("NDoc").Value, 10)
                                End If
                                ' Amounts go to columns 15 and 16 as in FN.
                                Dato(15) = VBL(TogliSpazi(ImponibileSE), 9)
                                Dato(16) = VBL(TogliSpazi(ImpostaSE), 9)
                                frmModello.AggiungiRiga(Griglia, False, Dato(1), Dato(2), Dato(3), Dato(4), Dato(5), Dato(6), Dato(7), Dato(8), Dato(9), Dato(10), Dato(11), Dato(12), Dato(13), Dato(15), Dato(16))
                                Application.DoEvents()
                            End If
                        End If
                    End If
                    ' Every header advances the bar here as well.
                    frmModello.pgbTempo.Value += 1
                    MovimentoQuery.MoveNext()
                Loop
                MovimentoQuery.Close()
            Next
            Application.DoEvents()
            frmModello.CalcolaTotali(Griglia)

            ' Cleared only after the last grid of the detailed import has been totalled.
            InsRigoDaImportazione = False

            frmModello.stbPanelLeftTempo.Visible = False
            frmModello.pgbTempo.Visible = False
            frmModello.Enabled = True
            frmModello.UseWaitCursor = False
            frmModello.Cursor = Cursors.Default

            Application.DoEvents()

            ' This is the same end-of-run check as in the aggregated import, on the same file.
            If IO.File.Exists(DirAppoggio & "\abacospesometro2016.txt") Then
                If MsgBox("Riscontrate anomalie nei quadri importati. Vuoi visualizzare il file con le anomalie?", MsgBoxStyle.YesNo + MsgBoxStyle.Exclamation, "Controllo Import Abaco") = MsgBoxResult.Yes Then
                    ApriLink(DirAppoggio & "\abacospesometro2016.txt")
                End If
            Else
                MsgBox("Importazione terminata.", MsgBoxStyle.Information, "Importazione dati dettaglio Abaco")
            End If
            ' The connection is closed only after the user has answered the final message.
            BaseJalvevio.Close()
        End If
        Exit Sub

errImportaDettagliato:
        ' As in ImportaAggregati, any answer other than "N" resumes at the statement after the
        ' failing one.
        If GestioneERRORE(Err.Number, Err.Description, "Importazione dati dettaglio Abaco", False) <> "N" Then Resume Next
        RiabilitaModello()
        If BaseJalvevio.State = ADODB.ObjectStateEnum.adStateOpen Then BaseJalvevio.Close()
    End Sub

    ''' <summary>
    ''' Returns the party's PartitaIVA as stored, spaces included. Returns "" when the party is
    ''' missing or the field is null. Callers clean it with TogliSpazi.
    ''' </summary>
    Private Function PIVAAna(ByVal CodiceAna As String) As String
        On Error GoTo errPIVAAna
        Dim AnaQuery As ADODB.Recordset
        AnaQuery = New ADODB.Recordset
        ' The result is set to "" before the query, so any path that does not reach the assignment
        ' below returns "".
        PIVAAna = ""
        ' The party code is quoted through SqlTesto, so a code containing an apostrophe still
        ' forms a valid literal.
        AnaQuery.Open("SELECT PartitaIVA FROM Anagrafiche WHERE CodiceAna='" & SqlTesto(CodiceAna) & "'", BaseJalvevio, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
        If Not AnaQuery.EOF Then
            ' A non-null value is returned as stored, so a VAT number of only spaces comes back as
            ' spaces. Callers decide, with or without Trim, whether it counts as blank.
            If IsDBNull(AnaQuery.Fields("PartitaIVA").Value) = False Then PIVAAna = AnaQuery.Fields("PartitaIVA").Value
        End If
        AnaQuery.Close()
        Exit Function
errPIVAAna:
        If GestioneERRORE(Err.Number, Err.Description, "PIVAAna", False) <> "N" Then Resume Next
    End Function

    ''' <summary>
    ''' Same contract as PIVAAna, for CodiceFiscale.
    ''' </summary>
    Private Function CFAAna(ByVal CodiceAna As String) As String
        On Error GoTo errCFAAna
        Dim AnaQuery As ADODB.Recordset
        AnaQuery = New ADODB.Recordset
        CFAAna = ""
        ' Same query shape as PIVAAna, on the CodiceFiscale column. Every caller uses it only
        ' after finding the VAT number blank.
        AnaQuery.Open("SELECT CodiceFiscale FROM Anagrafiche WHERE CodiceAna='" & SqlTesto(CodiceAna) & "'", BaseJalvevio, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
        If Not AnaQuery.EOF Then
            If IsDBNull(AnaQuery.Fields("CodiceFiscale").Value) = False Then CFAAna = AnaQuery.Fields("CodiceFiscale").Value
        End If
        AnaQuery.Close()
        Exit Function
errCFAAna:
        If GestioneERRORE(Err.Number, Err.Description, "CFAAna", False) <> "N" Then Resume Next
    End Function

    ''' <summary>
    ''' True only when IDStato is present and non-zero. An unknown party code or a null IDStato
    ''' counts as domestic.
    ''' </summary>
    Private Function AnaEstera(ByVal CodiceAna As String) As Boolean
        On Error GoTo errAnaEstera
        Dim AnaQuery As ADODB.Recordset
        AnaQuery = New ADODB.Recordset
        ' The default False is what an unknown party code or a null IDStato leaves in place.
        AnaEstera = False
        AnaQuery.Open("SELECT IDStato FROM Anagrafiche WHERE CodiceAna='" & SqlTesto(CodiceAna) & "'", BaseJalvevio, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
        If Not AnaQuery.EOF Then
            If IsDBNull(AnaQuery.Fields("IDStato").Value) = False Then
                ' Only a non-zero IDStato counts as foreign. For example, IDStato 12 makes the
                ' party foreign, while 0 is treated like a missing state.
                If AnaQuery.Fields("IDStato").Value <> 0 Then
                    AnaEstera = True
                End If
            End If
        End If
        AnaQuery.Close()
        Exit Function
errAnaEstera:
        If GestioneERRORE(Err.Number, Err.Description, "AnaEstera", False) <> "N" Then Resume Next
    End Function

    ''' <summary>
    ''' Returns True when the party's state is flagged BL or IntraUE. Returns False for domestic
    ''' parties, unknown codes, and states missing from StatiEsteri.
    ''' </summary>
    Private Function AnaEsteraBL_o_Intra(ByVal CodiceAna As String) As Boolean
        On Error GoTo errAnaEsteraBL_o_Intra
        Dim AnaQuery As ADODB.Recordset
        Dim StatiQuery As ADODB.Recordset
        AnaQuery = New ADODB.Recordset
        StatiQuery = New ADODB.Recordset
        AnaEsteraBL_o_Intra = False
        AnaQuery.Open("SELECT IDStato FROM Anagrafiche WHERE CodiceAna='" & SqlTesto(CodiceAna) & "'", BaseJalvevio, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
        If Not AnaQuery.EOF Then
            If IsDBNull(AnaQuery.Fields("IDStato").Value) = False Then
                If AnaQuery.Fields("IDStato").Value <> 0 Then
                    ' The state is looked up by its numeric ID, so the value is concatenated
                    ' without quotes.
                    StatiQuery.Open("SELECT * FROM StatiEsteri WHERE ID=" & AnaQuery.Fields("IDStato").Value & "", BaseJalvevio, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
                    If Not StatiQuery.EOF Then
                        ' The two flags are tested separately. Either one alone makes the result
                        ' True, and a state with both flags also gives True.
                        If StatiQuery.Fields("BL").Value Then
                            AnaEsteraBL_o_Intra = True
                        End If
                        If StatiQuery.Fields("IntraUE").Value Then
                            AnaEsteraBL_o_Intra = True
                        End If
                    End If
                    ' StatiQuery is closed inside the branch that opened it, so paths that never
                    ' open it never close it.
                    StatiQuery.Close()
                End If
            End If
        End If
        AnaQuery.Close()
        Exit Function
errAnaEsteraBL_o_Intra:
        If GestioneERRORE(Err.Number, Err.Description, "AnaEsteraNoBL_e_NoIntra", False) <> "N" Then Resume Next
    End Function

    ''' <summary>
    ''' Returns "000" when IDStato has no row in StatiEsteri, so the three-character column is still
    ''' filled.
    ''' </summary>
    Private Function CodiceStato_da_IDStato(ByVal IDStato As Integer) As String
        On Error GoTo errCodiceStato_da_IDStato
        Dim StatiQuery As ADODB.Recordset
        StatiQuery = New ADODB.Recordset
        ' Callers pass the result through TogliSpazi and cut it to three characters.
        CodiceStato_da_IDStato = "000"
        ' IDStato is an Integer, so it goes into the SQL without quotes.
        StatiQuery.Open("SELECT CodiceStato FROM StatiEsteri WHERE ID=" & IDStato & "", BaseJalvevio, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
        If Not StatiQuery.EOF Then
            ' The stored CodiceStato is returned unchanged. Cleaning and the length cut happen in
            ' the callers.
            CodiceStato_da_IDStato = StatiQuery.Fields("CodiceStato").Value
        End If
        StatiQuery.Close()
        Exit Function
errCodiceStato_da_IDStato:
        If GestioneERRORE(Err.Number, Err.Description, "CodiceStato_da_IDStato", False) <> "N" Then Resume Next
    End Function

    ''' <summary>
    ''' Removes spaces, dots, hyphens, colons, semicolons, commas and CRLF pairs. For example, "IT
    ''' 012.345-67" becomes "IT01234567". On numbers this drops decimal separators and the minus
    ''' sign alike.
    ''' </summary>
    Private Function TogliSpazi(tsCampo) As String
        ' The parameter has no declared type, so a number passed in is turned into text before the
        ' first Replace. For example, the Long 500 becomes "500", which no later step changes.
        TogliSpazi = Trim(Replace(tsCampo, " ", ""))
        TogliSpazi = Trim(Replace(TogliSpazi, ".", ""))
        TogliSpazi = Trim(Replace(TogliSpazi, "-", ""))
        TogliSpazi = Trim(Replace(TogliSpazi, ":", ""))
        TogliSpazi = Trim(Replace(TogliSpazi, ";", ""))
        TogliSpazi = Trim(Replace(TogliSpazi, ",", ""))
        ' CRLF pairs are removed last, so a value split over two lines, such as "AB" and "CD", is
        ' joined as "ABCD" with nothing between the parts.
        TogliSpazi = Trim(Replace(TogliSpazi, vbCrLf, ""))
    End Function

    ''' <summary>
    ''' Keeps at most vblLen characters from the left. Shorter or empty text comes back unchanged,
    ''' so VBL("Via Roma 12", 8) = "Via Roma". DBNull does not convert to String, which is why
    ''' callers test IsDBNull first.
    ''' </summary>
    Private Function VBL(ByVal vblCampo As String, ByVal vblLen As Integer) As String
        VBL = Left(vblCampo, vblLen)
    End Function

    ''' <summary>
    ''' Clears every slot of the shared Dato array, index 0 included, so no value from the previous
    ''' row carries into the next one.
    ''' </summary>
    Private Sub SvuotaDato()
        Dim i As Integer
        ' The upper bound is read from the array itself, so the loop follows whatever size Dato
        ' has.
        For i = 0 To UBound(Dato)
            Dato(i) = ""
        Next
    End Sub

    ''' <summary>
    ''' Opens, appends one line and closes the desktop log on every call. The first call creates the
    ''' file, and the import routines treat its existence as the sign that anomalies were found.
    ''' </summary>
    Private Sub CreaLog(ByVal Testo As String)
        Dim DirAppoggio As String = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)
        Dim copyFile As IO.StreamWriter
        ' AppendText creates the file when it does not exist and otherwise opens it at its end, so
        ' the lines of one run accumulate in call order.
        copyFile = IO.File.AppendText(DirAppoggio & "\abacospesometro2016.txt")
        copyFile.WriteLine(Testo)
        copyFile.Flush()
        ' Closing after each line leaves no handle open on the file between calls, including when
        ' the import ends and checks for the file and opens it.
        copyFile.Close()
    End Sub

    ''' <summary>
    ''' True unless the code's Tipo is exactly "Escluso". A code missing from CodiciIVA, or one with
    ''' a null Tipo, counts. Each call runs its own query, once per line examined.
    ''' </summary>
    Private Function CodiceIVADaconsiderare(CIVA As String) As Boolean
        Dim IVAQuery As ADODB.Recordset
        IVAQuery = New ADODB.Recordset

        CodiceIVADaconsiderare = True

        IVAQuery.Open("SELECT Tipo From CodiciIVA WHERE CodiceIVA='" & SqlTesto(CIVA) & "'", BaseJalvevio, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
        If Not IVAQuery.EOF Then
            If Not IsDBNull(IVAQuery.Fields("Tipo").Value) Then
                If IVAQuery.Fields("Tipo").Value = "Escluso" Then
                    CodiceIVADaconsiderare = False
                End If
            End If
        End If
        IVAQuery.Close()
        Exit Function
        If GestioneERRORE(Err.Number, Err.Description, "CodiceIVADaconsiderare", False) <> "N" Then Resume Next
    End Function

    ''' <summary>
    ''' Doubles single quotes for use inside a quoted SQL literal, so "L'Aquila" becomes
    ''' "L''Aquila". Nothing and DBNull both give "".
    ''' </summary>
    Private Function SqlTesto(ByVal Valore As Object) As String
        SqlTesto = Replace(Convert.ToString(Valore), "'", "''")
    End Function

End Module
