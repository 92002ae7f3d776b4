' Imports the 2015 sales and purchase document headers of company CodAnaAzienda into two grids of
' frmModello as one aggregated row per anagrafica, through the single routine ImportaAggregati. It
' opens the parcellazione connection and keeps it open across four passes, each over
' CODICEANA/PARTITAIVA/CODICEFISCALE groups. The first two passes fill rptcFA for anagrafiche
' where AnaEstera returns False. The last two fill rptcBL, first for clients and then for
' suppliers, where AnaEstera returns True and AnaEsteraBL_o_Intra returns False, adding name and
' address from CLIENTI or FORNITORI. Every pass builds its row in the module-level Dato array and
' adds it with frmModello.AggiungiRiga, while the progress bar, the InsRigoDaImportazione flag and
' the disabled form stay in place until the end. Any runtime error jumps to gestisci_errore, where
' GestioneERRORE decides between resuming and a cleanup that closes the recordsets and the
' connection.
Partial Module basImportaZallaFenParc

    Private Sub ImportaAggregati()
        ' From here on, any runtime error, including CLng on a Null or non-numeric amount, jumps
        ' to gestisci_errore, where GestioneERRORE decides whether execution resumes at the
        ' statement after the one that failed.
        On Error GoTo gestisci_errore

        ' The connection must be open before anything else, since every recordset below uses it;
        ' on failure the sub leaves before the form is disabled, so nothing needs restoring.
        If basModulo.ApriDBMondoJalvevioParcellazione = False Then Exit Sub

        ' The desktop folder holds the anomaly text file that is checked after the import.
        Dim CartTesto As String = System.Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)
        ' Deleting any earlier anomaly file first means that a file found at the end was created
        ' during this run, which is what the final message relies on.
        If System.IO.File.Exists(CartTesto & "\abacospesometro2016.txt") Then System.IO.File.Delete(CartTesto & "\abacospesometro2016.txt")

        ' Local alias for the target grid; it points at frmModello.rptcFA for the first two passes
        ' and is repointed to rptcBL before the third.
        Dim rptcFA As Janus.Windows.GridEX.GridEX

        Dim rs_ana As New ADODB.Recordset
        Dim rs_testate_doc As New ADODB.Recordset
        Dim rs_fatt As New ADODB.Recordset

        Dim annoImportazione As String
        ' Fixed year, concatenated as a bare number into every YEAR(...) filter below, e.g.
        ' YEAR(DataFattura)=2015.
        annoImportazione = 2015
        ' Reset for each anagrafica and set True as soon as any VAT slot of any matched document
        ' passes CodiceIVADaconsiderare; only then is a row added.
        Dim rigo_con_operazione As Boolean = False

        ' Raised for the whole import and lowered again after both grids have their totals.
        basModulo.InsRigoDaImportazione = True
        ' The form is disabled with a wait cursor for the whole synchronous import, and DoEvents
        ' lets it repaint the progress controls before the long database work starts.
        frmModello.Enabled = False
        frmModello.UseWaitCursor = True
        frmModello.Cursor = Cursors.WaitCursor
        frmModello.stbPanelLeftTempo.Visible = True
        frmModello.pgbTempo.Visible = True
        Application.DoEvents()

        rptcFA = frmModello.rptcFA

        ' First pass: distinct CODICEANA/PARTITAIVA/CODICEFISCALE combinations from the company's
        ' sales headers of the year. The same CODICEANA can appear in several groups when its
        ' documents carry different identifiers.
        rs_ana.Open("SELECT CODICEANA, PARTITAIVA, CODICEFISCALE FROM TESTATEDOC WHERE CODICEAZ=" & basModulo.CodAnaAzienda & " AND YEAR(DataFattura)=" & annoImportazione & " GROUP BY CODICEANA, PARTITAIVA, CODICEFISCALE ORDER BY CODICEANA", basmodulo.BaseMondoJalvevioParcellazione, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
        If rs_ana.EOF = False Then
            ' Walking to the last record and back makes the keyset cursor's RecordCount reliable
            ' before it sizes the bar; the +1 leaves headroom because the bar advances at most
            ' once per record.
            rs_ana.MoveLast()
            rs_ana.MoveFirst()

            frmModello.pgbTempo.Maximum = rs_ana.RecordCount + 1
            frmModello.pgbTempo.Value = frmModello.pgbTempo.Minimum
        End If

        Do While rs_ana.EOF = False
            ' Groups where both PARTITAIVA and CODICEFISCALE are empty fall into the empty branch
            ' and are skipped without moving the progress bar.
            If Len(rs_ana.Fields("PARTITAIVA").Value) = 0 And Len(rs_ana.Fields("CODICEFISCALE").Value) = 0 Then
            Else
                rigo_con_operazione = False

                ' Only anagrafiche for which AnaEstera(code, "C") returns False get an rptcFA row
                ' here; the True case is handled by the third pass.
                If AnaEstera(rs_ana("CODICEANA").Value, "C") = False Then

                    Dim tmpPar, TipoOperazioneParcellazione As String
                    ' Dato is shared module-level state reused for every row, so SvuotaDato runs
                    ' before any slot of this anagrafica is written.
                    SvuotaDato()

                    tmpPar = PIVAAna(rs_ana("CODICEANA").Value, "C")
                    TipoOperazioneParcellazione = ""
                    ' The PIVAAna result takes priority: the CFAAna value is looked up only when
                    ' it is blank. A row therefore carries one identifier in Dato(1) or Dato(2)
                    ' and leaves the other blank-based.
                    If Trim(tmpPar) = "" Then
                        'Se manca la partita iva allora si controlla il codice fiscale 
                        TipoOperazioneParcellazione = CFAAna(rs_ana("CODICEANA").Value, "C")
                    End If
                    ' Dato(1) and Dato(2) come from PIVAAna and CFAAna keyed by CODICEANA, not
                    ' from the grouped columns. They are also the key of the duplicate check
                    ' further down.
                    Dato(1) = VBL(TogliSpazi(tmpPar), 11)
                    Dato(2) = UCase(VBL(TogliSpazi(TipoOperazioneParcellazione), 16))
                    Dato(3) = ""

                    ' In VB.NET a Dim without an initializer inside a loop keeps the previous
                    ' iteration's value, so the explicit zeroing below is what keeps one
                    ' anagrafica's totals out of the next.
                    Dim gennas, tengha, gigio, micha, tigro, cimbro, pingo, calcio, foppa, gufo As Long
                    gennas = 0
                    tengha = 0
                    gigio = 0
                    foppa = 0
                    gufo = 0
                    calcio = 0
                    micha = 0
                    tigro = 0
                    cimbro = 0
                    pingo = 0

                    rs_fatt = New ADODB.Recordset
                    ' Sales headers of this anagrafica for the year, limited to TIPODOC 1, 2 and
                    ' 4. Type 2 is accumulated apart from types 1 and 4.
                    rs_fatt.Open("SELECT * FROM TESTATEDOC WHERE CODICEAZ=" & basModulo.CodAnaAzienda & " AND YEAR(DataFattura)=" & annoImportazione & " AND CODICEANA=" & rs_ana.Fields("CODICEANA").Value & " AND (TIPODOC='1' OR TIPODOC='2' OR TIPODOC='4')" & "", basmodulo.BaseMondoJalvevioParcellazione, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
                    Dim codiceDaConsiderare As Boolean = False

                    ' Each header has five VAT slots, CodIVA1..5 with matching
                    ' IMPONIBILEn/Impostan. A slot contributes only when its code is non-Null and
                    ' CodiceIVADaconsiderare accepts it.
                    Do While rs_fatt.EOF = False
                        codiceDaConsiderare = False


                        If Not IsDBNull(rs_fatt("CodIVA1").Value) Then
                            If CodiceIVADaconsiderare(rs_fatt("CodIVA1").Value) = True Then
                                codiceDaConsiderare = True
                            End If
                        End If

                        If codiceDaConsiderare Then
                            rigo_con_operazione = True
                            ' The document counters gennas and tengha rise only in this first-slot
                            ' block. A header whose first slot is rejected still adds the amounts
                            ' of its accepted later slots but is not counted.
                            If rs_fatt("tipodoc").Value = "2" Then
                                tengha = tengha + 1
                                ' CLng rounds each slot separately, with ties to even, before
                                ' summing. Two slots of 0.5 therefore add 0 + 0 = 0 rather than 1,
                                ' and 2.5 becomes 2 while 3.5 becomes 4.
                                calcio = calcio + CLng(rs_fatt("IMPONIBILE1").Value)
                                pingo = pingo + CLng(rs_fatt("Imposta1").Value)
                            Else
                                gennas = gennas + 1
                                micha = micha + CLng(rs_fatt("IMPONIBILE1").Value)
                                cimbro = cimbro + CLng(rs_fatt("Imposta1").Value)
                            End If
                        End If

                        ' Second slot: same test as the first, adding amounts only, into the same
                        ' sums selected by tipodoc.
                        codiceDaConsiderare = False
                        If Not IsDBNull(rs_fatt("CodIVA2").Value) Then
                            If CodiceIVADaconsiderare(rs_fatt("CodIVA2").Value) = True Then
                                codiceDaConsiderare = True
                            End If
                        End If
                        If codiceDaConsiderare Then
                            rigo_con_operazione = True
                            If rs_fatt("tipodoc").Value = "2" Then
                                calcio = calcio + CLng(rs_fatt("IMPONIBILE2").Value)
                                pingo = pingo + CLng(rs_fatt("Imposta2").Value)
                            Else
                                micha = micha + CLng(rs_fatt("IMPONIBILE2").Value)
                                cimbro = cimbro + CLng(rs_fatt("Imposta2").Value)
                            End If
                        End If

                        ' Third slot, amounts only.
                        codiceDaConsiderare = False
                        If Not IsDBNull(rs_fatt("CodIVA3").Value) Then
                            If CodiceIVADaconsiderare(rs_fatt("CodIVA3").Value) = True Then
                                codiceDaConsiderare = True
                            End If
                        End If
                        If codiceDaConsiderare Then
                            rigo_con_operazione = True
                            If rs_fatt("tipodoc").Value = "2" Then
                                calcio = calcio + CLng(rs_fatt("IMPONIBILE3").Value)
                                pingo = pingo + CLng(rs_fatt("Imposta3").Value)
                            Else
                                micha = micha + CLng(rs_fatt("IMPONIBILE3").Value)
                                cimbro = cimbro + CLng(rs_fatt("Imposta3").Value)
                            End If
                        End If

                        ' Fourth slot, amounts only.
                        codiceDaConsiderare = False
                        If Not IsDBNull(rs_fatt("CodIVA4").Value) Then
                            If CodiceIVADaconsiderare(rs_fatt("CodIVA4").Value) = True Then
                                codiceDaConsiderare = True
                            End If
                        End If
                        If codiceDaConsiderare Then
                            rigo_con_operazione = True
                            If rs_fatt("tipodoc").Value = "2" Then
                                calcio = calcio + CLng(rs_fatt("IMPONIBILE4").Value)
                                pingo = pingo + CLng(rs_fatt("Imposta4").Value)
                            Else
                                micha = micha + CLng(rs_fatt("IMPONIBILE4").Value)
                                cimbro = cimbro + CLng(rs_fatt("Imposta4").Value)
                            End If
                        End If

                        ' Fifth and last slot, amounts only.
                        codiceDaConsiderare = False
                        If Not IsDBNull(rs_fatt("CodIVA5").Value) Then
                            If CodiceIVADaconsiderare(rs_fatt("CodIVA5").Value) = True Then
                                codiceDaConsiderare = True
                            End If
                        End If
                        If codiceDaConsiderare Then
                            rigo_con_operazione = True
                            If rs_fatt("tipodoc").Value = "2" Then
                                calcio = calcio + CLng(rs_fatt("IMPONIBILE5").Value)
                                pingo = pingo + CLng(rs_fatt("Imposta5").Value)
                            Else
                                micha = micha + CLng(rs_fatt("IMPONIBILE5").Value)
                                cimbro = cimbro + CLng(rs_fatt("Imposta5").Value)
                            End If
                        End If

                        rs_fatt.MoveNext()

                    Loop

                    ' Closed and released before the variable is reused for the purchase query, so
                    ' the error handler sees only the recordset that is currently open.
                    rs_fatt.Close()
                    rs_fatt = Nothing

                    rs_fatt = New ADODB.Recordset
                    ' Purchase headers are matched on the grouped CODICEFISCALE and PARTITAIVA,
                    ' both compared exactly, rather than on CODICEANA, and filtered on the year of
                    ' DATAOPERAZIONE. Replace doubles each single quote so a value such as AB'C
                    ' becomes AB''C inside the quoted literal.
                    rs_fatt.Open("SELECT * FROM TESTATEDOCACQ WHERE CODICEAZ=" & basModulo.CodAnaAzienda & " AND YEAR(DATAOPERAZIONE)=" & annoImportazione & " AND CODICEFISCALE='" & Replace("" & rs_ana.Fields("CODICEFISCALE").Value, "'", "''") & "' " & " AND PARTITAIVA='" & Replace("" & rs_ana.Fields("PARTITAIVA").Value, "'", "''") & "' AND (TIPODOC='A' OR TIPODOC='N')" & "", basmodulo.BaseMondoJalvevioParcellazione, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
                    Do While rs_fatt.EOF = False

                        codiceDaConsiderare = False
                        If Not IsDBNull(rs_fatt("CodIVA1").Value) Then
                            If CodiceIVADaconsiderare(rs_fatt("CodIVA1").Value) = True Then
                                codiceDaConsiderare = True
                            End If
                        End If
                        If codiceDaConsiderare Then
                            rigo_con_operazione = True
                            ' TIPODOC 'N' goes to gennas/gigio/gufo and 'A' to tengha/tigro/foppa.
                            ' The two counters are therefore shared with the sales side: one
                            ' type-1 invoice, one type-2 invoice and two 'A' purchases with
                            ' accepted first slots give gennas 1 and tengha 3.
                            If rs_fatt("tipodoc").Value = "N" Then
                                gennas = gennas + 1
                                ' Worked case: an 'N' header with CodIVA1 and CodIVA2 accepted,
                                ' Imponibile 100 and 50, Imposta 22 and 10, adds 1 to gennas, 150
                                ' to gigio and 32 to gufo.
                                gigio = gigio + CLng(rs_fatt("Imponibile1").Value)
                                gufo = gufo + CLng(rs_fatt("Imposta1").Value)
                            Else
                                tengha = tengha + 1
                                tigro = tigro + CLng(rs_fatt("Imponibile1").Value)
                                foppa = foppa + CLng(rs_fatt("Imposta1").Value)
                            End If
                        End If
                        codiceDaConsiderare = False
                        If Not IsDBNull(rs_fatt("CodIVA2").Value) Then
                            If CodiceIVADaconsiderare(rs_fatt("CodIVA2").Value) = True Then
                                codiceDaConsiderare = True
                            End If
                        End If
                        If codiceDaConsiderare Then
                            rigo_con_operazione = True
                            If rs_fatt("tipodoc").Value = "N" Then
                                gigio = gigio + CLng(rs_fatt("Imponibile2").Value)
                                gufo = gufo + CLng(rs_fatt("Imposta2").Value)
                            Else
                                tigro = tigro + CLng(rs_fatt("Imponibile2").Value)
                                foppa = foppa + CLng(rs_fatt("Imposta2").Value)
                            End If
                        End If
                        codiceDaConsiderare = False
                        If Not IsDBNull(rs_fatt("CodIVA3").Value) Then
                            If CodiceIVADaconsiderare(rs_fatt("CodIVA3").Value) = True Then
                                codiceDaConsiderare = True
                            End If
                        End If
                        If codiceDaConsiderare Then
                            rigo_con_operazione = True
                            If rs_fatt("tipodoc").Value = "N" Then
                                gigio = gigio + CLng(rs_fatt("Imponibile3").Value)
                                gufo = gufo + CLng(rs_fatt("Imposta3").Value)
                            Else
                                tigro = tigro + CLng(rs_fatt("Imponibile3").Value)
                                foppa = foppa + CLng(rs_fatt("Imposta3").Value)
                            End If
                        End If
                        codiceDaConsiderare = False
                        If Not IsDBNull(rs_fatt("CodIVA4").Value) Then
                            If CodiceIVADaconsiderare(rs_fatt("CodIVA4").Value) = True Then
                                codiceDaConsiderare = True
                            End If
                        End If
                        If codiceDaConsiderare Then
                            rigo_con_operazione = True
                            If rs_fatt("tipodoc").Value = "N" Then
                                gigio = gigio + CLng(rs_fatt("Imponibile4").Value)
                                gufo = gufo + CLng(rs_fatt("Imposta4").Value)
                            Else
                                tigro = tigro + CLng(rs_fatt("Imponibile4").Value)
                                foppa = foppa + CLng(rs_fatt("Imposta4").Value)
                            End If
                        End If
                        codiceDaConsiderare = False
                        If Not IsDBNull(rs_fatt("CodIVA5").Value) Then
                            If CodiceIVADaconsiderare(rs_fatt("CodIVA5").Value) = True Then
                                codiceDaConsiderare = True
                            End If
                        End If
                        If codiceDaConsiderare Then
                            rigo_con_operazione = True
                            If rs_fatt("tipodoc").Value = "N" Then
                                gigio = gigio + CLng(rs_fatt("Imponibile5").Value)
                                gufo = gufo + CLng(rs_fatt("Imposta5").Value)
                            Else
                                tigro = tigro + CLng(rs_fatt("Imponibile5").Value)
                                foppa = foppa + CLng(rs_fatt("Imposta5").Value)
                            End If
                        End If
                        rs_fatt.MoveNext()

                    Loop
                    rs_fatt.Close()
                    rs_fatt = Nothing

                    ' A row is added only when some slot was accepted and CercaCFPIVAInItem finds
                    ' nothing for Dato(1) at column 1 and Dato(2) at column 2. Because
                    ' Dato(1)/Dato(2) depend only on CODICEANA, a second group of the same
                    ' anagrafica cannot add a second row.
                    If rigo_con_operazione AndAlso CercaCFPIVAInItem(rptcFA, 1, Dato(1), 2, Dato(2)) Is Nothing Then

                        ' Column layout of the rptcFA row: counts in Dato(4)/(5), then taxable/tax
                        ' pairs from the sales and purchase sums, with Dato(6) blank and
                        ' Dato(9)/(14) fixed at "0".
                        Dato(4) = VBL(TogliSpazi(gennas), 4)
                        Dato(5) = VBL(TogliSpazi(tengha), 4)
                        Dato(6) = ""
                        Dato(7) = VBL(TogliSpazi(micha), 9)
                        Dato(8) = VBL(TogliSpazi(cimbro), 9)
                        Dato(9) = "0"
                        Dato(10) = VBL(TogliSpazi(tigro), 9)
                        Dato(11) = VBL(TogliSpazi(foppa), 9)
                        Dato(12) = VBL(TogliSpazi(gigio), 9)
                        Dato(13) = VBL(TogliSpazi(gufo), 9)
                        Dato(14) = "0"
                        Dato(15) = VBL(TogliSpazi(calcio), 9)
                        Dato(16) = VBL(TogliSpazi(pingo), 9)
                        ' Every amount column leaves this loop as a number: a numeric string such
                        ' as "1500" becomes 1500, and anything IsNumeric rejects becomes 0,
                        ' including the "0" placeholders after conversion.
                        For i As Integer = 7 To 16
                            If Not IsNumeric(Dato(i)) Then
                                Dato(i) = 0
                            Else
                                Dato(i) = CLng(Dato(i))
                            End If
                        Next

                        ' Reached when neither lookup returned an identifier even though the
                        ' grouped row had one. The anagrafica is logged but its row is still
                        ' added.
                        If Trim(TipoOperazioneParcellazione & tmpPar) = "" Then
                            CreaLog("FA - Operazioni documentate da fattura esposte in forma aggregata: Il codice anagrafico " & rs_ana("codiceana").Value & " non ha né partita iva né codice fiscale")
                        End If

                        ' False and the sixteen Dato values are passed in column order; the
                        ' meaning of the Boolean lies with frmModello.AggiungiRiga.
                        frmModello.AggiungiRiga(rptcFA, False, Dato(1), Dato(2), Dato(3), Dato(4), Dato(5), Dato(6), Dato(7), Dato(8), Dato(9), Dato(10), Dato(11), Dato(12), Dato(13), Dato(14), Dato(15), Dato(16))

                    End If

                    ' Advances once per anagrafica that reached this branch, so the value never
                    ' passes the Maximum set above.
                    frmModello.pgbTempo.Value = frmModello.pgbTempo.Value + 1

                End If
            End If

            rs_ana.MoveNext()

        Loop

        rs_ana.Close()
        rs_ana = Nothing

        ' Second pass over the same sales groups, again for AnaEstera(code, "C") False. Here only
        ' purchase headers are summed, and only for anagrafiche that still have no row in rptcFA.
        rs_ana = New ADODB.Recordset
        rs_ana.Open("SELECT CODICEANA, PARTITAIVA, CODICEFISCALE FROM TESTATEDOC WHERE CODICEAZ=" & basModulo.CodAnaAzienda & " AND YEAR(DataFattura)=" & annoImportazione & " GROUP BY CODICEANA, PARTITAIVA, CODICEFISCALE ORDER BY CODICEANA", basmodulo.BaseMondoJalvevioParcellazione, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
        ' Same RecordCount preparation as the first pass; the bar restarts from Minimum.
        If rs_ana.EOF = False Then
            rs_ana.MoveLast()
            rs_ana.MoveFirst()

            frmModello.pgbTempo.Maximum = rs_ana.RecordCount + 1
            frmModello.pgbTempo.Value = frmModello.pgbTempo.Minimum
        End If

        Do While rs_ana.EOF = False
            If Len(rs_ana.Fields("PARTITAIVA").Value) = 0 And Len(rs_ana.Fields("CODICEFISCALE").Value) = 0 Then
            Else
                rigo_con_operazione = False

                ' Same identifier rules as the first pass, so Dato(1)/Dato(2) match what the first
                ' pass would have produced for this code.
                If AnaEstera(rs_ana("CODICEANA").Value, "C") = False Then

                    Dim tmpPar, TipoOperazioneParcellazione As String
                    SvuotaDato()

                    tmpPar = PIVAAna(rs_ana("CODICEANA").Value, "C")
                    TipoOperazioneParcellazione = ""
                    If Trim(tmpPar) = "" Then
                        'Se manca la partita iva allora si controlla il codice fiscale 
                        TipoOperazioneParcellazione = CFAAna(rs_ana("CODICEANA").Value, "C")
                    End If
                    Dato(1) = VBL(TogliSpazi(tmpPar), 11)
                    Dato(2) = UCase(VBL(TogliSpazi(TipoOperazioneParcellazione), 16))
                    Dato(3) = ""

                    ' The duplicate check runs before any query, so anagrafiche already given a
                    ' row by the first pass cost no further database reads.
                    If CercaCFPIVAInItem(rptcFA, 1, Dato(1), 2, Dato(2)) Is Nothing Then

                        ' Declared without initializers inside the loop, so this zeroing is what
                        ' resets them for each anagrafica.
                        Dim gennas, micha, tigro, getto, cimbro, pingo, calcio, cengia, tondo, foppa As Long
                        cengia = 0
                        gennas = 0
                        getto = 0
                        tondo = 0
                        foppa = 0
                        calcio = 0
                        micha = 0
                        tigro = 0
                        cimbro = 0
                        pingo = 0

                        rs_fatt = New ADODB.Recordset
                        ' Same purchase query as the first pass: exact match on the grouped
                        ' CODICEFISCALE and PARTITAIVA, year of DATAOPERAZIONE, types 'A' and 'N'.
                        rs_fatt.Open("SELECT * FROM TESTATEDOCACQ WHERE CODICEAZ=" & basModulo.CodAnaAzienda & " AND YEAR(DATAOPERAZIONE)=" & annoImportazione & " AND CODICEFISCALE='" & Replace("" & rs_ana.Fields("CODICEFISCALE").Value, "'", "''") & "' " & " AND PARTITAIVA='" & Replace("" & rs_ana.Fields("PARTITAIVA").Value, "'", "''") & "' AND (TIPODOC='A' OR TIPODOC='N')" & "", basmodulo.BaseMondoJalvevioParcellazione, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
                        Dim Codice_IVA_DaConsiderare As Boolean
                        Do While rs_fatt.EOF = False
                            Codice_IVA_DaConsiderare = False
                            Codice_IVA_DaConsiderare = False
                            If Not IsDBNull(rs_fatt("CodIVA1").Value) Then
                                If CodiceIVADaconsiderare(rs_fatt("CodIVA1").Value) = True Then
                                    Codice_IVA_DaConsiderare = True
                                End If
                            End If
                            If Codice_IVA_DaConsiderare Then
                                rigo_con_operazione = True
                                ' In this pass 'N' feeds gennas/calcio/cimbro and 'A' feeds
                                ' cengia/tigro/foppa; as before, only the first slot counts the
                                ' document.
                                If rs_fatt("tipodoc").Value = "N" Then
                                    gennas = gennas + 1
                                    calcio = calcio + CLng(rs_fatt("Imponibile1").Value)
                                    cimbro = cimbro + CLng(rs_fatt("Imposta1").Value)
                                Else
                                    cengia = cengia + 1
                                    tigro = tigro + CLng(rs_fatt("Imponibile1").Value)
                                    foppa = foppa + CLng(rs_fatt("Imposta1").Value)
                                End If
                            End If
                            Codice_IVA_DaConsiderare = False
                            If Not IsDBNull(rs_fatt("CodIVA2").Value) Then
                                If CodiceIVADaconsiderare(rs_fatt("CodIVA2").Value) = True Then
                                    Codice_IVA_DaConsiderare = True
                                End If
                            End If
                            ' Slots two to five repeat the test and add amounts only.
                            If Codice_IVA_DaConsiderare Then
                                rigo_con_operazione = True
                                If rs_fatt("tipodoc").Value = "N" Then
                                    calcio = calcio + CLng(rs_fatt("Imponibile2").Value)
                                    cimbro = cimbro + CLng(rs_fatt("Imposta2").Value)
                                Else
                                    tigro = tigro + CLng(rs_fatt("Imponibile2").Value)
                                    foppa = foppa + CLng(rs_fatt("Imposta2").Value)
                                End If
                            End If

                            Codice_IVA_DaConsiderare = False
                            If Not IsDBNull(rs_fatt("CodIVA3").Value) Then
                                If CodiceIVADaconsiderare(rs_fatt("CodIVA3").Value) = True Then
                                    Codice_IVA_DaConsiderare = True
                                End If
                            End If
                            If Codice_IVA_DaConsiderare Then
                                rigo_con_operazione = True
                                If rs_fatt("tipodoc").Value = "N" Then
                                    calcio = calcio + CLng(rs_fatt("Imponibile3").Value)
                                    cimbro = cimbro + CLng(rs_fatt("Imposta3").Value)
                                Else
                                    tigro = tigro + CLng(rs_fatt("Imponibile3").Value)
                                    foppa = foppa + CLng(rs_fatt("Imposta3").Value)
                                End If
                            End If

                            Codice_IVA_DaConsiderare = False
                            If Not IsDBNull(rs_fatt("CodIVA4").Value) Then
                                If CodiceIVADaconsiderare(rs_fatt("CodIVA4").Value) = True Then
                                    Codice_IVA_DaConsiderare = True
                                End If
                            End If
                            If Codice_IVA_DaConsiderare Then
                                rigo_con_operazione = True
                                If rs_fatt("tipodoc").Value = "N" Then
                                    calcio = calcio + CLng(rs_fatt("Imponibile4").Value)
                                    cimbro = cimbro + CLng(rs_fatt("Imposta4").Value)
                                Else
                                    tigro = tigro + CLng(rs_fatt("Imponibile4").Value)
                                    foppa = foppa + CLng(rs_fatt("Imposta4").Value)
                                End If
                            End If

                            Codice_IVA_DaConsiderare = False
                            If Not IsDBNull(rs_fatt("CodIVA5").Value) Then
                                If CodiceIVADaconsiderare(rs_fatt("CodIVA5").Value) = True Then
                                    Codice_IVA_DaConsiderare = True
                                End If
                            End If
                            If Codice_IVA_DaConsiderare Then
                                rigo_con_operazione = True
                                If rs_fatt("tipodoc").Value = "N" Then
                                    calcio = calcio + CLng(rs_fatt("Imponibile5").Value)
                                    cimbro = cimbro + CLng(rs_fatt("Imposta5").Value)
                                Else
                                    tigro = tigro + CLng(rs_fatt("Imponibile5").Value)
                                    foppa = foppa + CLng(rs_fatt("Imposta5").Value)
                                End If
                            End If

                            rs_fatt.MoveNext()

                        Loop
                        rs_fatt.Close()
                        rs_fatt = Nothing


                        ' Unlike the first pass, no duplicate check is needed here because it
                        ' already ran before the summing.
                        If rigo_con_operazione Then
                            ' Dato(4) takes the 'A' count and Dato(5) the 'N' count; the purchase
                            ' sums go to Dato(10)-(13).
                            Dato(4) = VBL(TogliSpazi(cengia), 4)
                            Dato(5) = VBL(TogliSpazi(gennas), 4)
                            Dato(6) = ""
                            Dato(7) = VBL(TogliSpazi(getto), 9)
                            Dato(8) = VBL(TogliSpazi(tondo), 9)
                            Dato(9) = "0"
                            Dato(10) = VBL(TogliSpazi(tigro), 9)
                            Dato(11) = VBL(TogliSpazi(foppa), 9)
                            Dato(12) = VBL(TogliSpazi(calcio), 9)
                            Dato(13) = VBL(TogliSpazi(cimbro), 9)
                            Dato(14) = "0"
                            Dato(15) = VBL(TogliSpazi(pingo), 9)
                            Dato(16) = VBL(TogliSpazi(micha), 9)
                            ' Same conversion of Dato(7)-(16) to numbers as in the first pass,
                            ' with non-numeric values becoming 0.
                            For i As Integer = 7 To 16
                                If Not IsNumeric(Dato(i)) Then
                                    Dato(i) = 0
                                Else
                                    Dato(i) = CLng(Dato(i))
                                End If
                            Next

                            ' Same log as the first pass, worded identically, for anagrafiche
                            ' whose lookups returned no identifier.
                            If Trim(TipoOperazioneParcellazione & tmpPar) = "" Then
                                CreaLog("FA - Operazioni documentate da fattura esposte in forma aggregata: Il codice anagrafico " & rs_ana("codiceana").Value & " non ha né partita iva né codice fiscale")
                            End If

                            frmModello.AggiungiRiga(rptcFA, False, Dato(1), Dato(2), Dato(3), Dato(4), Dato(5), Dato(6), Dato(7), Dato(8), Dato(9), Dato(10), Dato(11), Dato(12), Dato(13), Dato(14), Dato(15), Dato(16))

                        End If

                        ' Advances only for anagrafiche that passed the duplicate check, so it
                        ' stays below Maximum.
                        frmModello.pgbTempo.Value = frmModello.pgbTempo.Value + 1

                    End If

                End If

            End If

            rs_ana.MoveNext()

        Loop

        rs_ana.Close()
        rs_ana = Nothing

        ' The totals of rptcFA must be computed before rptcFA is repointed to rptcBL below; after
        ' that, the same variable refers to the other grid.
        Application.DoEvents()

        'calcola totali
        frmModello.CalcolaTotali(rptcFA)

        ' Third pass: the same sales groups, but only for anagrafiche where AnaEstera(code, "C")
        ' is True. These go to rptcBL with name and address columns.
        rs_ana = New ADODB.Recordset
        ' From here on, every AggiungiRiga, CercaRAGSOCInItem and CalcolaTotali call that receives
        ' rptcFA acts on frmModello.rptcBL.
        rptcFA = frmModello.rptcBL
        rs_ana.Open("SELECT CODICEANA, PARTITAIVA, CODICEFISCALE FROM TESTATEDOC WHERE CODICEAZ=" & basModulo.CodAnaAzienda & " AND YEAR(DataFattura)=" & annoImportazione & " GROUP BY CODICEANA, PARTITAIVA, CODICEFISCALE ORDER BY CODICEANA", basmodulo.BaseMondoJalvevioParcellazione, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
        If rs_ana.EOF = False Then
            rs_ana.MoveLast()
            rs_ana.MoveFirst()

            frmModello.pgbTempo.Maximum = rs_ana.RecordCount + 1
            frmModello.pgbTempo.Value = frmModello.pgbTempo.Minimum
        End If

        Do While rs_ana.EOF = False
            If Len(rs_ana.Fields("PARTITAIVA").Value) = 0 And Len(rs_ana.Fields("CODICEFISCALE").Value) = 0 Then
            Else
                rigo_con_operazione = False

                ' The True branch of the same test the first two passes use with False, so a
                ' client code is handled by exactly one of these pass groups.
                If AnaEstera(rs_ana("CODICEANA").Value, "C") = True Then

                    ' Foreign clients for which AnaEsteraBL_o_Intra returns True get no lookup
                    ' and no row.
                    If AnaEsteraBL_o_Intra(rs_ana("CODICEANA").Value, "C") = False Then

                        Dim rs_ana_cursor As ADODB.Recordset
                        SvuotaDato()

                        rs_ana_cursor = New ADODB.Recordset
                        ' CLIENTI is read by CODICEANA to fill the descriptive columns; if no
                        ' record exists, Dato(7)-(10) keep whatever SvuotaDato left.
                        rs_ana_cursor.Open("SELECT * FROM CLIENTI WHERE CodiceAna=" & rs_ana.Fields("codiceana").Value & "", basmodulo.BaseMondoJalvevioParcellazione, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
                        If rs_ana_cursor.EOF = False Then
                            ' Each descriptive field is written only when non-Null and passed
                            ' through VBL with its width: 60 for the name and 40 for town and
                            ' address.
                            If Not IsDBNull(rs_ana_cursor.Fields("RagioneSociale").Value) Then Dato(7) = VBL(rs_ana_cursor.Fields("RagioneSociale").Value, 60)
                            If Not IsDBNull(rs_ana_cursor.Fields("Comune").Value) Then Dato(8) = VBL(rs_ana_cursor.Fields("Comune").Value, 40)
                            ' CODICESTERO is passed without a Null check, and the result of
                            ' CodiceStato_da_CODICESTERO goes to Dato(9) with width 3.
                            Dato(9) = VBL(TogliSpazi(CodiceStato_da_CODICESTERO(rs_ana_cursor.Fields("CODICESTERO").Value)), 3)
                            If Not IsDBNull(rs_ana_cursor.Fields("Indirizzo").Value) Then Dato(10) = VBL(rs_ana_cursor.Fields("Indirizzo").Value, 40)
                            ' The street number is appended after a space and the result
                            ' re-limited to 40; for example "Via Roma" and "12" give "Via Roma
                            ' 12".
                            If Not IsDBNull(rs_ana_cursor.Fields("NumeroCivico").Value) Then Dato(10) = VBL(Dato(10) & " " & rs_ana_cursor.Fields("NumeroCivico").Value, 40)
                        End If
                        Dato(11) = ""
                        ' Only closed, not set to Nothing; it is declared inside the loop and
                        ' reassigned with New on the next anagrafica.
                        rs_ana_cursor.Close()

                        ' Dato(11)-(14) start blank; later only one of Dato(13)/(14) is set to
                        ' "X", depending on whether the row comes from this clients pass or the
                        ' suppliers pass.
                        Dato(12) = ""
                        Dato(13) = ""
                        Dato(14) = ""
                        'Analisi ciclo attivo
                        Dim gennas, tengha, gigio, micha, getto, cimbro, pingo, cengia, tondo, gufo As Long
                        ' Zeroed explicitly because these loop-scoped variables would otherwise
                        ' carry over between anagrafiche.
                        tengha = 0
                        gennas = 0
                        getto = 0
                        tondo = 0
                        cengia = 0
                        gufo = 0
                        gigio = 0
                        micha = 0
                        cimbro = 0
                        pingo = 0

                        rs_fatt = New ADODB.Recordset
                        ' Same sales query as the first pass, by CODICEANA, types 1, 2 and 4.
                        rs_fatt.Open("SELECT * FROM TESTATEDOC WHERE CODICEAZ=" & basModulo.CodAnaAzienda & " AND YEAR(DataFattura)=" & annoImportazione & " AND CODICEANA=" & rs_ana.Fields("CODICEANA").Value & " AND (TIPODOC='1' OR TIPODOC='2' OR TIPODOC='4')" & "", basmodulo.BaseMondoJalvevioParcellazione, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
                        Dim codiceDaConsiderare As Boolean = False
                        Do While rs_fatt.EOF = False

                            codiceDaConsiderare = False
                            If Not IsDBNull(rs_fatt("CodIVA1").Value) Then
                                If CodiceIVADaconsiderare(rs_fatt("CodIVA1").Value) = True Then
                                    codiceDaConsiderare = True
                                End If
                            End If
                            If codiceDaConsiderare Then
                                rigo_con_operazione = True
                                ' Here type 2 goes to tengha/micha/cimbro and types 1/4 go to
                                ' gennas/gigio/pingo; the counters rise only on the first slot.
                                If rs_fatt("tipodoc").Value = "2" Then
                                    tengha = tengha + 1
                                    micha = micha + CLng(rs_fatt("Imponibile1").Value)
                                    cimbro = cimbro + CLng(rs_fatt("Imposta1").Value)
                                Else
                                    gennas = gennas + 1
                                    gigio = gigio + CLng(rs_fatt("Imponibile1").Value)
                                    pingo = pingo + CLng(rs_fatt("Imposta1").Value)
                                End If
                            End If

                            ' Slots two to five add amounts only, with the same tipodoc split.
                            codiceDaConsiderare = False
                            If Not IsDBNull(rs_fatt("CodIVA2").Value) Then
                                If CodiceIVADaconsiderare(rs_fatt("CodIVA2").Value) = True Then
                                    codiceDaConsiderare = True
                                End If
                            End If
                            If codiceDaConsiderare Then
                                rigo_con_operazione = True
                                If rs_fatt("tipodoc").Value = "2" Then
                                    micha = micha + CLng(rs_fatt("Imponibile2").Value)
                                    cimbro = cimbro + CLng(rs_fatt("Imposta2").Value)
                                Else
                                    gigio = gigio + CLng(rs_fatt("Imponibile2").Value)
                                    pingo = pingo + CLng(rs_fatt("Imposta2").Value)
                                End If
                            End If

                            codiceDaConsiderare = False
                            If Not IsDBNull(rs_fatt("CodIVA3").Value) Then
                                If CodiceIVADaconsiderare(rs_fatt("CodIVA3").Value) = True Then
                                    codiceDaConsiderare = True
                                End If
                            End If
                            If codiceDaConsiderare Then
                                rigo_con_operazione = True
                                If rs_fatt("tipodoc").Value = "2" Then
                                    micha = micha + CLng(rs_fatt("Imponibile3").Value)
                                    cimbro = cimbro + CLng(rs_fatt("Imposta3").Value)
                                Else
                                    gigio = gigio + CLng(rs_fatt("Imponibile3").Value)
                                    pingo = pingo + CLng(rs_fatt("Imposta3").Value)
                                End If
                            End If

                            codiceDaConsiderare = False
                            If Not IsDBNull(rs_fatt("CodIVA4").Value) Then
                                If CodiceIVADaconsiderare(rs_fatt("CodIVA4").Value) = True Then
                                    codiceDaConsiderare = True
                                End If
                            End If
                            If codiceDaConsiderare Then
                                rigo_con_operazione = True
                                If rs_fatt("tipodoc").Value = "2" Then
                                    micha = micha + CLng(rs_fatt("Imponibile4").Value)
                                    cimbro = cimbro + CLng(rs_fatt("Imposta4").Value)
                                Else
                                    gigio = gigio + CLng(rs_fatt("Imponibile4").Value)
                                    pingo = pingo + CLng(rs_fatt("Imposta4").Value)
                                End If
                            End If

                            codiceDaConsiderare = False
                            If Not IsDBNull(rs_fatt("CodIVA5").Value) Then
                                If CodiceIVADaconsiderare(rs_fatt("CodIVA5").Value) = True Then
                                    codiceDaConsiderare = True
                                End If
                            End If
                            If codiceDaConsiderare Then
                                rigo_con_operazione = True
                                If rs_fatt("tipodoc").Value = "2" Then
                                    micha = micha + CLng(rs_fatt("Imponibile5").Value)
                                    cimbro = cimbro + CLng(rs_fatt("Imposta5").Value)
                                Else
                                    gigio = gigio + CLng(rs_fatt("Imponibile5").Value)
                                    pingo = pingo + CLng(rs_fatt("Imposta5").Value)
                                End If
                            End If

                            rs_fatt.MoveNext()

                        Loop
                        rs_fatt.Close()
                        rs_fatt = Nothing

                        rs_fatt = New ADODB.Recordset
                        ' Purchases are again matched on the exact grouped CODICEFISCALE and
                        ' PARTITAIVA pair and the year of DATAOPERAZIONE.
                        rs_fatt.Open("SELECT * FROM TESTATEDOCACQ WHERE CODICEAZ=" & basModulo.CodAnaAzienda & " AND YEAR(DATAOPERAZIONE)=" & annoImportazione & " AND CODICEFISCALE='" & Replace("" & rs_ana.Fields("CODICEFISCALE").Value, "'", "''") & "' " & " AND PARTITAIVA='" & Replace("" & rs_ana.Fields("PARTITAIVA").Value, "'", "''") & "' AND (TIPODOC='A' OR TIPODOC='N')" & "", basmodulo.BaseMondoJalvevioParcellazione, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
                        Do While rs_fatt.EOF = False

                            codiceDaConsiderare = False
                            If Not IsDBNull(rs_fatt("CodIVA1").Value) Then
                                If CodiceIVADaconsiderare(rs_fatt("CodIVA1").Value) = True Then
                                    codiceDaConsiderare = True
                                End If
                            End If
                            If codiceDaConsiderare Then
                                rigo_con_operazione = True
                                ' 'N' feeds tengha/cengia/tondo and 'A' feeds gennas/gufo/getto;
                                ' as with sales, only the first slot counts the document.
                                If rs_fatt("tipodoc").Value = "N" Then
                                    tengha = tengha + 1
                                    cengia = cengia + CLng(rs_fatt("Imponibile1").Value)
                                    tondo = tondo + CLng(rs_fatt("Imposta1").Value)
                                Else
                                    gennas = gennas + 1
                                    gufo = gufo + CLng(rs_fatt("Imponibile1").Value)
                                    getto = getto + CLng(rs_fatt("Imposta1").Value)
                                End If
                            End If

                            ' Slots two to five add amounts only.
                            codiceDaConsiderare = False
                            If Not IsDBNull(rs_fatt("CodIVA2").Value) Then
                                If CodiceIVADaconsiderare(rs_fatt("CodIVA2").Value) = True Then
                                    codiceDaConsiderare = True
                                End If
                            End If
                            If codiceDaConsiderare Then
                                rigo_con_operazione = True
                                If rs_fatt("tipodoc").Value = "N" Then
                                    cengia = cengia + CLng(rs_fatt("Imponibile2").Value)
                                    tondo = tondo + CLng(rs_fatt("Imposta2").Value)
                                Else
                                    gufo = gufo + CLng(rs_fatt("Imponibile2").Value)
                                    getto = getto + CLng(rs_fatt("Imposta2").Value)
                                End If
                            End If

                            codiceDaConsiderare = False
                            If Not IsDBNull(rs_fatt("CodIVA3").Value) Then
                                If CodiceIVADaconsiderare(rs_fatt("CodIVA3").Value) = True Then
                                    codiceDaConsiderare = True
                                End If
                            End If
                            If codiceDaConsiderare Then
                                rigo_con_operazione = True
                                If rs_fatt("tipodoc").Value = "N" Then
                                    cengia = cengia + CLng(rs_fatt("Imponibile3").Value)
                                    tondo = tondo + CLng(rs_fatt("Imposta3").Value)
                                Else
                                    gufo = gufo + CLng(rs_fatt("Imponibile3").Value)
                                    getto = getto + CLng(rs_fatt("Imposta3").Value)
                                End If
                            End If

                            codiceDaConsiderare = False
                            If Not IsDBNull(rs_fatt("CodIVA4").Value) Then
                                If CodiceIVADaconsiderare(rs_fatt("CodIVA4").Value) = True Then
                                    codiceDaConsiderare = True
                                End If
                            End If
                            If codiceDaConsiderare Then
                                rigo_con_operazione = True
                                If rs_fatt("tipodoc").Value = "N" Then
                                    cengia = cengia + CLng(rs_fatt("Imponibile4").Value)
                                    tondo = tondo + CLng(rs_fatt("Imposta4").Value)
                                Else
                                    gufo = gufo + CLng(rs_fatt("Imponibile4").Value)
                                    getto = getto + CLng(rs_fatt("Imposta4").Value)
                                End If
                            End If

                            codiceDaConsiderare = False
                            If Not IsDBNull(rs_fatt("CodIVA5").Value) Then
                                If CodiceIVADaconsiderare(rs_fatt("CodIVA5").Value) = True Then
                                    codiceDaConsiderare = True
                                End If
                            End If
                            If codiceDaConsiderare Then
                                rigo_con_operazione = True
                                If rs_fatt("tipodoc").Value = "N" Then
                                    cengia = cengia + CLng(rs_fatt("Imponibile5").Value)
                                    tondo = tondo + CLng(rs_fatt("Imposta5").Value)
                                Else
                                    gufo = gufo + CLng(rs_fatt("Imponibile5").Value)
                                    getto = getto + CLng(rs_fatt("Imposta5").Value)
                                End If
                            End If

                            rs_fatt.MoveNext()

                        Loop
                        rs_fatt.Close()
                        rs_fatt = Nothing

                        ' No grid lookup precedes this AggiungiRiga; the only gate is that some
                        ' slot was accepted.
                        If rigo_con_operazione Then

                            ' "X" in Dato(13) marks a row built from client data, as opposed to
                            ' Dato(14) in the suppliers pass.
                            Dato(13) = "X"
                            ' Amount layout of the rptcBL row: Dato(15)-(25), with Dato(17), (18)
                            ' and (23) fixed at "0".
                            Dato(15) = VBL(TogliSpazi(gigio), 9)
                            Dato(16) = VBL(TogliSpazi(pingo), 9)
                            Dato(17) = "0"
                            Dato(18) = "0"
                            Dato(19) = VBL(TogliSpazi(gufo), 9)
                            Dato(20) = VBL(TogliSpazi(getto), 9)
                            Dato(21) = VBL(TogliSpazi(cengia), 9)
                            Dato(22) = VBL(TogliSpazi(tondo), 9)
                            Dato(23) = "0"
                            Dato(24) = VBL(TogliSpazi(micha), 9)
                            Dato(25) = VBL(TogliSpazi(cimbro), 9)


                            ' Converts Dato(15)-(25) to numbers, with non-numeric values becoming
                            ' 0; the descriptive Dato(7)-(10) stay text.
                            For i As Integer = 15 To 25
                                If Not IsNumeric(Dato(i)) Then
                                    Dato(i) = 0
                                Else
                                    Dato(i) = CLng(Dato(i))
                                End If
                            Next

                            ' Twenty-five values are passed here against sixteen for rptcFA,
                            ' matching the wider column set of this grid.
                            frmModello.AggiungiRiga(rptcFA, False, Dato(1), Dato(2), Dato(3), Dato(4), Dato(5), Dato(6), Dato(7), Dato(8), Dato(9), Dato(10), Dato(11), Dato(12), Dato(13), Dato(14), Dato(15), Dato(16), Dato(17), Dato(18), Dato(19), Dato(20), Dato(21), Dato(22), Dato(23), Dato(24), Dato(25))
                        End If
                    End If
                End If

                ' Outside the AnaEstera test, so every group with an identifier advances the bar
                ' once, whether or not it produced a row.
                frmModello.pgbTempo.Value = frmModello.pgbTempo.Value + 1

            End If

            rs_ana.MoveNext()

        Loop

        rs_ana.Close()
        rs_ana = Nothing


        rs_ana = New ADODB.Recordset
        ' Fourth pass: groups taken from the purchase headers, filtered on the year of
        ' DataFattura, while the per-supplier query below filters on DATAOPERAZIONE.
        rs_ana.Open("SELECT CODICEANA, PARTITAIVA, CODICEFISCALE FROM TESTATEDOCACQ WHERE CODICEAZ=" & basModulo.CodAnaAzienda & " AND YEAR(DataFattura)=" & annoImportazione & " GROUP BY CODICEANA, PARTITAIVA, CODICEFISCALE ORDER BY CODICEANA", basmodulo.BaseMondoJalvevioParcellazione, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
        If rs_ana.EOF = False Then
            ' Same RecordCount preparation; the bar restarts for this pass.
            rs_ana.MoveLast()
            rs_ana.MoveFirst()

            frmModello.pgbTempo.Maximum = rs_ana.RecordCount + 1
            frmModello.pgbTempo.Value = frmModello.pgbTempo.Minimum
        End If

        Do While rs_ana.EOF = False

            If Len(rs_ana.Fields("PARTITAIVA").Value) = 0 And Len(rs_ana.Fields("CODICEFISCALE").Value) = 0 Then
            Else
                rigo_con_operazione = False

                ' AnaEstera and AnaEsteraBL_o_Intra are called with "F" here and the descriptive
                ' data comes from FORNITORI, against "C" and CLIENTI in the third pass.
                If AnaEstera(rs_ana("CODICEANA").Value, "F") = True Then

                    If AnaEsteraBL_o_Intra(rs_ana("CODICEANA").Value, "F") = False Then

                        Dim rs_ana_cursor As ADODB.Recordset
                        SvuotaDato()

                        rs_ana_cursor = New ADODB.Recordset
                        ' Same descriptive columns and widths as for clients, read from FORNITORI
                        ' by CODICEANA.
                        rs_ana_cursor.Open("SELECT * FROM FORNITORI WHERE CodiceAna=" & rs_ana.Fields("codiceana").Value & "", basmodulo.BaseMondoJalvevioParcellazione, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
                        If rs_ana_cursor.EOF = False Then
                            If Not IsDBNull(rs_ana_cursor.Fields("RagioneSociale").Value) Then Dato(7) = VBL(rs_ana_cursor.Fields("RagioneSociale").Value, 60)
                            If Not IsDBNull(rs_ana_cursor.Fields("Comune").Value) Then Dato(8) = VBL(rs_ana_cursor.Fields("Comune").Value, 40)
                            Dato(9) = VBL(TogliSpazi(CodiceStato_da_CODICESTERO(rs_ana_cursor.Fields("CODICESTERO").Value)), 3)
                            If Not IsDBNull(rs_ana_cursor.Fields("Indirizzo").Value) Then Dato(10) = VBL(rs_ana_cursor.Fields("Indirizzo").Value, 40)
                            If Not IsDBNull(rs_ana_cursor.Fields("NumeroCivico").Value) Then Dato(10) = VBL(Dato(10) & " " & rs_ana_cursor.Fields("NumeroCivico").Value, 40)
                        End If
                        ' Same blank columns as the clients pass; Dato(14) is set to "X" only if a
                        ' row is built.
                        Dato(11) = ""
                        rs_ana_cursor.Close()

                        Dato(12) = ""
                        Dato(13) = ""
                        Dato(14) = ""

                        'Analisi ciclo passivo
                        Dim gennas, tengha, tigro, getto, cimbro, pingo, calcio, tondo, foppa, gufo As Long
                        Dim Codice_IVA_DaConsiderare As Boolean
                        ' Loop-scoped counters, zeroed explicitly for each supplier.
                        tengha = 0
                        gennas = 0
                        calcio = 0
                        cimbro = 0
                        pingo = 0
                        tigro = 0
                        getto = 0
                        tondo = 0
                        foppa = 0
                        gufo = 0

                        Codice_IVA_DaConsiderare = False
                        ' When rptcBL already has a row whose column 7 equals this Dato(7), the
                        ' purchase query is skipped. rigo_con_operazione then stays False, so no
                        ' row is added.
                        If CercaRAGSOCInItem(rptcFA, 7, Dato(7)) Is Nothing Then
                            rs_fatt = New ADODB.Recordset
                            ' Exact match on the grouped CODICEFISCALE and PARTITAIVA, year of
                            ' DATAOPERAZIONE, types 'A' and 'N'.
                            rs_fatt.Open("SELECT * FROM TESTATEDOCACQ WHERE CODICEAZ=" & basModulo.CodAnaAzienda & " AND YEAR(DATAOPERAZIONE)=" & annoImportazione & " AND CODICEFISCALE='" & Replace("" & rs_ana.Fields("CODICEFISCALE").Value, "'", "''") & "' " & " AND PARTITAIVA='" & Replace("" & rs_ana.Fields("PARTITAIVA").Value, "'", "''") & "' AND (TIPODOC='A' OR TIPODOC='N')" & "", basmodulo.BaseMondoJalvevioParcellazione, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
                            Do While rs_fatt.EOF = False

                                Codice_IVA_DaConsiderare = False
                                If Not IsDBNull(rs_fatt("CodIVA1").Value) Then
                                    If CodiceIVADaconsiderare(rs_fatt("CodIVA1").Value) = True Then
                                        Codice_IVA_DaConsiderare = True
                                    End If
                                End If
                                If Codice_IVA_DaConsiderare Then
                                    rigo_con_operazione = True
                                    ' 'N' feeds tengha/calcio/cimbro and 'A' feeds
                                    ' gennas/tigro/foppa; only the first slot counts the document.
                                    If rs_fatt("tipodoc").Value = "N" Then
                                        tengha = tengha + 1
                                        calcio = calcio + CLng(rs_fatt("Imponibile1").Value)
                                        cimbro = cimbro + CLng(rs_fatt("Imposta1").Value)
                                    Else
                                        gennas = gennas + 1
                                        tigro = tigro + CLng(rs_fatt("Imponibile1").Value)
                                        foppa = foppa + CLng(rs_fatt("Imposta1").Value)
                                    End If
                                End If

                                ' Slots two to five add amounts only.
                                Codice_IVA_DaConsiderare = False
                                If Not IsDBNull(rs_fatt("CodIVA2").Value) Then
                                    If CodiceIVADaconsiderare(rs_fatt("CodIVA2").Value) = True Then
                                        Codice_IVA_DaConsiderare = True
                                    End If
                                End If
                                If Codice_IVA_DaConsiderare Then
                                    rigo_con_operazione = True
                                    If rs_fatt("tipodoc").Value = "N" Then
                                        calcio = calcio + CLng(rs_fatt("Imponibile2").Value)
                                        cimbro = cimbro + CLng(rs_fatt("Imposta2").Value)
                                    Else
                                        tigro = tigro + CLng(rs_fatt("Imponibile2").Value)
                                        foppa = foppa + CLng(rs_fatt("Imposta2").Value)
                                    End If
                                End If

                                Codice_IVA_DaConsiderare = False
                                If Not IsDBNull(rs_fatt("CodIVA3").Value) Then
                                    If CodiceIVADaconsiderare(rs_fatt("CodIVA3").Value) = True Then
                                        Codice_IVA_DaConsiderare = True
                                    End If
                                End If
                                If Codice_IVA_DaConsiderare Then
                                    rigo_con_operazione = True
                                    If rs_fatt("tipodoc").Value = "N" Then
                                        calcio = calcio + CLng(rs_fatt("Imponibile3").Value)
                                        cimbro = cimbro + CLng(rs_fatt("Imposta3").Value)
                                    Else
                                        tigro = tigro + CLng(rs_fatt("Imponibile3").Value)
                                        foppa = foppa + CLng(rs_fatt("Imposta3").Value)
                                    End If
                                End If

                                Codice_IVA_DaConsiderare = False
                                If Not IsDBNull(rs_fatt("CodIVA4").Value) Then
                                    If CodiceIVADaconsiderare(rs_fatt("CodIVA4").Value) = True Then
                                        Codice_IVA_DaConsiderare = True
                                    End If
                                End If
                                If Codice_IVA_DaConsiderare Then
                                    rigo_con_operazione = True
                                    If rs_fatt("tipodoc").Value = "N" Then
                                        calcio = calcio + CLng(rs_fatt("Imponibile4").Value)
                                        cimbro = cimbro + CLng(rs_fatt("Imposta4").Value)
                                    Else
                                        tigro = tigro + CLng(rs_fatt("Imponibile4").Value)
                                        foppa = foppa + CLng(rs_fatt("Imposta4").Value)
                                    End If
                                End If

                                Codice_IVA_DaConsiderare = False
                                If Not IsDBNull(rs_fatt("CodIVA5").Value) Then
                                    If CodiceIVADaconsiderare(rs_fatt("CodIVA5").Value) = True Then
                                        Codice_IVA_DaConsiderare = True
                                    End If
                                End If
                                If Codice_IVA_DaConsiderare Then
                                    rigo_con_operazione = True
                                    If rs_fatt("tipodoc").Value = "N" Then
                                        calcio = calcio + CLng(rs_fatt("Imponibile5").Value)
                                        cimbro = cimbro + CLng(rs_fatt("Imposta5").Value)
                                    Else
                                        tigro = tigro + CLng(rs_fatt("Imponibile5").Value)
                                        foppa = foppa + CLng(rs_fatt("Imposta5").Value)
                                    End If
                                End If
                                ' MoveNext at the end of each document; without it the loop would
                                ' never reach EOF.
                                rs_fatt.MoveNext()
                            Loop
                            rs_fatt.Close()
                            rs_fatt = Nothing
                        End If

                        If rigo_con_operazione Then

                            ' "X" in Dato(14) marks a supplier row, the counterpart of Dato(13) in
                            ' the clients pass.
                            Dato(14) = "X"
                            ' Dato(19)-(22) take the 'A' and 'N' sums; Dato(17), (18) and (23) are
                            ' fixed at "0".
                            Dato(15) = VBL(TogliSpazi(tondo), 9)
                            Dato(16) = VBL(TogliSpazi(pingo), 9)
                            Dato(17) = "0"
                            Dato(18) = "0"
                            Dato(19) = VBL(TogliSpazi(tigro), 9)
                            Dato(20) = VBL(TogliSpazi(foppa), 9)
                            Dato(21) = VBL(TogliSpazi(calcio), 9)
                            Dato(22) = VBL(TogliSpazi(cimbro), 9)
                            Dato(23) = "0"
                            Dato(24) = VBL(TogliSpazi(getto), 9)
                            Dato(25) = VBL(TogliSpazi(gufo), 9)

                            ' Same conversion of Dato(15)-(25) to numbers as in the clients pass.
                            For i As Integer = 15 To 25
                                If Not IsNumeric(Dato(i)) Then
                                    Dato(i) = 0
                                Else
                                    Dato(i) = CLng(Dato(i))
                                End If
                            Next

                            frmModello.AggiungiRiga(rptcFA, False, Dato(1), Dato(2), Dato(3), Dato(4), Dato(5), Dato(6), Dato(7), Dato(8), Dato(9), Dato(10), Dato(11), Dato(12), Dato(13), Dato(14), Dato(15), Dato(16), Dato(17), Dato(18), Dato(19), Dato(20), Dato(21), Dato(22), Dato(23), Dato(24), Dato(25))
                        End If
                    End If
                End If
                ' Outside the AnaEstera test, so the bar advances once for each group with an
                ' identifier.
                frmModello.pgbTempo.Value = frmModello.pgbTempo.Value + 1

            End If

            rs_ana.MoveNext()

        Loop

        rs_ana.Close()
        rs_ana = Nothing


        ' Totals for rptcBL, computed after both the clients pass and the suppliers pass have
        ' added their rows.
        Application.DoEvents()

        'calcola totali
        frmModello.CalcolaTotali(rptcFA)

        ' Lowered only after all rows are added and both grids have their totals.
        basModulo.InsRigoDaImportazione = False

        ' Hides the progress controls and restores the form before any message box, so the user
        ' can work with the grids as soon as the dialog closes.
        frmModello.stbPanelLeftTempo.Visible = False
        frmModello.pgbTempo.Visible = False
        frmModello.Enabled = True
        frmModello.UseWaitCursor = False
        frmModello.Cursor = Cursors.Default
        Application.DoEvents()

        ' The file was deleted at the start, so finding it means anomalies were written during
        ' this import; the user may open it through ApriLink or dismiss it.
        If System.IO.File.Exists(CartTesto & "\abacospesometro2016.txt") Then
            If MsgBox("Riscontrate anomalie nei quadri importati. Vuoi visualizzare il file con le anomalie?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.Critical, "Controllo Import Abaco") = MsgBoxResult.Yes Then
                Call ApriLink(CartTesto & "\abacospesometro2016.txt")
            End If
        Else
            MsgBox("Importazione terminata.", MsgBoxStyle.Information, "Importazione dati dettaglio Abaco")
        End If

        ' Closes the connection opened at the start, after the last recordset is closed.
        basModulo.BaseMondoJalvevioParcellazione.Close()

        ' Exit Sub keeps normal completion from falling into the handler.
        Exit Sub
gestisci_errore:
        ' Any answer other than "N" resumes at the statement after the failing one. A failed CLng,
        ' for example, just skips that single addition and the pass goes on.
        If GestioneERRORE(Err.Number, Err.Description, "Importazione dati aggregati ZallaFen Parc", False) <> "N" Then
            Resume Next
        Else
            ' On "N" the import is abandoned: whichever recordsets are still open are closed, then
            ' the connection, and RiabilitaModello is called.
            If rs_fatt IsNot Nothing AndAlso rs_fatt.State = ADODB.ObjectStateEnum.adStateOpen Then rs_fatt.Close()
            If rs_ana IsNot Nothing AndAlso rs_ana.State = ADODB.ObjectStateEnum.adStateOpen Then rs_ana.Close()
            If basModulo.BaseMondoJalvevioParcellazione.State = ADODB.ObjectStateEnum.adStateOpen Then basModulo.BaseMondoJalvevioParcellazione.Close()
            RiabilitaModello()
        End If
    End Sub


End Module
