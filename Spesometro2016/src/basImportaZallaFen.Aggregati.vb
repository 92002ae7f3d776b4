' Builds the FA and BL grids of frmModello from one year of issued and received invoice headers,
' read over the BaseMondoJalvevioFatturazione connection. Four passes run in a fixed order, and
' each walks a grouped list of parties. Passes one and two fill rptcFA with domestic customers,
' pass three fills rptcBL with foreign customers, and pass four adds foreign suppliers to that
' same grid. For every party, up to five VAT slots per document are summed when
' CodiceIVADaconsiderare accepts their code. The shared Dato array is prepared with SvuotaDato,
' filled, turned to numbers where needed and handed to frmModello.AggiungiRiga. CalcolaTotali runs
' once per grid after its passes, and the form stays disabled with a progress bar until the end or
' until the error handler stops the import.
Imports System.IO
Imports ADODB
Imports Janus.Windows.GridEX

Partial Module basImportaZallaFen

    ''' <summary>
    ''' Runs the whole import without arguments. It reads the company code CodAnaAzienda and the
    ''' shared connection, and writes through frmModello and the Dato array. Errors jump to
    ''' errImportaAggregati, which can resume at the next statement, so a failing step inside a pass
    ''' can leave that party's totals partly summed while the loop carries on.
    ''' </summary>
    Private Sub ImportaAggregati()

        On Error GoTo errImportaAggregati

        ' The connection opened here is used by every query below and is closed both at the normal
        ' end and in the error handler.
        If Not ApriDBMondoJalvevio() Then
            Exit Sub
        End If

        Dim DataDal As String
        Dim DesktopPath As String

        DesktopPath = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)

        ' The anomaly file is removed before any pass runs. If it exists at the end, it was
        ' created during this run, and that is what triggers the question to open it.
        If File.Exists(DesktopPath & "\abacospesometro2016.txt") Then
            File.Delete(DesktopPath & "\abacospesometro2016.txt")
        End If

        ' adotestate drives the outer party loop of each pass. adodettagli is created anew for
        ' each detail query and closed right after it.
        Dim rg As Janus.Windows.GridEX.GridEX
        Dim adotestate As New ADODB.Recordset
        Dim adotype As New ADODB.Recordset
        Dim adodettagli As New ADODB.Recordset

        ' The year is stored as text ("2015" after the implicit conversion) and spliced into every
        ' YEAR(...) filter, so all four passes and their detail queries read the same year.
        DataDal = 2015
        ' Skip is reused by every party in every pass. It is reset to False per party and turned
        ' True as soon as one VAT slot qualifies, and only then is a row built.
        Dim Skip As Boolean = False

        ' Held True for the whole import and set back to False once all four passes are done or
        ' the import is stopped.
        InsRigoDaImportazione = True

        ' The form is disabled and shows a wait cursor for the whole import. DoEvents lets the
        ' progress panel paint before the first query blocks the UI thread.
        frmModello.Enabled = False
        frmModello.UseWaitCursor = True
        frmModello.Cursor = Cursors.WaitCursor
        frmModello.stbPanelLeftTempo.Visible = True
        frmModello.pgbTempo.Visible = True
        Application.DoEvents()

        ' rg points at the FA grid for passes one and two, and is switched to rptcBL only after
        ' CalcolaTotali has run on this grid.
        rg = frmModello.rptcFA

        Dim AnaPIVAAgg As String
        Dim AnaCFAgg As String

        adotestate.Open("SELECT CODICEANA, PARTITAIVA, CODICEFISCALE FROM TESTATEDOC WHERE CODICEAZ=" & CodAnaAzienda _
                        & " AND YEAR(DataFattura)=" & DataDal _
                        & " GROUP BY CODICEANA, PARTITAIVA, CODICEFISCALE ORDER BY CODICEANA", BaseMondoJalvevioFatturazione, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)

        ' MoveLast then MoveFirst makes RecordCount cover every row of the keyset cursor before
        ' the bar is sized. The extra 1 keeps the value, which grows by at most one per record,
        ' within the maximum. With no records the bar keeps its earlier settings.
        If Not adotestate.EOF Then
            adotestate.MoveLast()
            adotestate.MoveFirst()
            frmModello.pgbTempo.Maximum = adotestate.RecordCount + 1
            frmModello.pgbTempo.Value = frmModello.pgbTempo.Minimum
        End If

        ' Records with neither VAT number nor fiscal code go straight to MoveNext and do not
        ' advance the bar. A non-empty identifier on either side is enough to continue.
        Do While Not adotestate.EOF
            If Len(adotestate.Fields("PARTITAIVA").Value) = 0 And _
                Len(adotestate.Fields("CODICEFISCALE").Value) = 0 Then
                GoTo AggiungiProgressAgg
            End If
            Skip = False
            'viene elaborato solo se NON è di tipo estero
            If Not AnaEstera(adotestate.Fields("CODICEANA").Value, "C") Then

                ' Dato is shared by every party and every pass, so it is prepared again here
                ' before this party's fields are written.
                Call SvuotaDato()

                ' QUADRO FA

                'prendo la partita iva o il codice fiscale del cliente
                AnaPIVAAgg = PIVAAna(adotestate.Fields("CODICEANA").Value, "C")
                AnaCFAgg = ""
                ' The identifiers come from the party's master data, not from the grouped document
                ' row. The fiscal code is looked up only when the VAT number is blank, so a party
                ' with a VAT number leaves Dato(2) empty.
                If Trim(AnaPIVAAgg) = "" Then
                    AnaCFAgg = CFAAna(adotestate.Fields("CODICEANA").Value, "C")
                End If

                ' Dato(1) and Dato(2) are also the keys that CercaCFPIVAInItem compares with grid
                ' columns 1 and 2 before a row is added.
                Dato(1) = VBL(TogliSpazi(AnaPIVAAgg), 11)
                Dato(2) = UCase(VBL(TogliSpazi(AnaCFAgg), 16))
                Dato(3) = "" 'codice stat0

                ' Each total has an initializer, which runs again on every loop iteration, so all
                ' ten restart at zero per party. Being Long, a sum with a fractional amount is
                ' rounded on assignment: 10 + 2.6 is stored as 13.
                Dim FARicSemplif As Long = 0
                Dim FAEmSemplif As Long = 0
                Dim FARicImpTotSogg As Long = 0
                Dim FARicNDImpTotSogg As Long = 0
                Dim FARicImposteTot As Long = 0
                Dim FARicNDImposteTot As Long = 0
                Dim FAEmImpTotSogg As Long = 0
                Dim FAEmNDImpTotSogg As Long = 0
                Dim FAEmImposteTot As Long = 0
                Dim FAEmNDImposteTot As Long = 0

                ' FATTURE EMESSE
                adodettagli = New ADODB.Recordset
                ' Issued documents of types 1, 2 and 4 for this party code. CODICEANA and the
                ' company code are spliced in without quotes.
                adodettagli.Open("SELECT * FROM TESTATEDOC WHERE CODICEAZ=" & CodAnaAzienda _
                                 & " AND YEAR(DataFattura)=" & DataDal _
                                 & " AND CODICEANA=" & adotestate.Fields("CODICEANA").Value _
                                 & " AND (TIPODOC='1' OR TIPODOC='2' OR TIPODOC='4')", BaseMondoJalvevioFatturazione, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)

                Dim CDA As Boolean
                CDA = False
                Do While Not adodettagli.EOF
                    ' CDA is cleared before each of the five slots, so a qualifying slot never
                    ' carries over to the next one.
                    CDA = False
                    ' A slot counts only when its VAT code is not null and CodiceIVADaconsiderare
                    ' accepts it. The document counters move only on slot 1, while slots 2 to 5
                    ' add amounts but no count. Example: a type 1 document with qualifying slots 1
                    ' and 3 adds 1 to FARicSemplif, and both slots' amounts to FARicImpTotSogg and
                    ' FARicImposteTot.
                    If Not IsDBNull(adodettagli.Fields("CodIVA1").Value) Then
                        If CodiceIVADaconsiderare(adodettagli.Fields("CodIVA1").Value) Then CDA = True
                    End If
                    If CDA Then
                        Skip = True
                        ' Issued type 2 documents feed FAEmSemplif and the FAEm...ND totals. Types
                        ' 1 and 4 feed FARicSemplif and the FARic totals.
                        If adodettagli.Fields("tipodoc").Value = "2" Then
                            'NOTE DI VARIAZIONE
                            FAEmSemplif = FAEmSemplif + 1
                            FAEmNDImpTotSogg = FAEmNDImpTotSogg + adodettagli.Fields("IMPONIBILE1").Value
                            FAEmNDImposteTot = FAEmNDImposteTot + adodettagli.Fields("Imposta1").Value
                        Else
                            FARicSemplif = FARicSemplif + 1
                            FARicImpTotSogg = FARicImpTotSogg + adodettagli.Fields("IMPONIBILE1").Value
                            FARicImposteTot = FARicImposteTot + adodettagli.Fields("Imposta1").Value
                        End If
                    End If
                    CDA = False
                    If Not IsDBNull(adodettagli.Fields("CodIVA2").Value) Then
                        If CodiceIVADaconsiderare(adodettagli.Fields("CodIVA2").Value) Then CDA = True
                    End If
                    If CDA Then
                        Skip = True
                        If adodettagli.Fields("tipodoc").Value = "2" Then
                            'NOTE DI VARIAZIONE
                            FAEmNDImpTotSogg = FAEmNDImpTotSogg + adodettagli.Fields("IMPONIBILE2").Value
                            FAEmNDImposteTot = FAEmNDImposteTot + adodettagli.Fields("Imposta2").Value
                        Else
                            FARicImpTotSogg = FARicImpTotSogg + adodettagli.Fields("IMPONIBILE2").Value
                            FARicImposteTot = FARicImposteTot + adodettagli.Fields("Imposta2").Value
                        End If
                    End If
                    CDA = False
                    If Not IsDBNull(adodettagli.Fields("CodIVA3").Value) Then
                        If CodiceIVADaconsiderare(adodettagli.Fields("CodIVA3").Value) Then CDA = True
                    End If
                    If CDA Then
                        Skip = True
                        If adodettagli.Fields("tipodoc").Value = "2" Then
                            'NOTE DI VARIAZIONE
                            FAEmNDImpTotSogg = FAEmNDImpTotSogg + adodettagli.Fields("IMPONIBILE3").Value
                            FAEmNDImposteTot = FAEmNDImposteTot + adodettagli.Fields("Imposta3").Value
                        Else
                            FARicImpTotSogg = FARicImpTotSogg + adodettagli.Fields("IMPONIBILE3").Value
                            FARicImposteTot = FARicImposteTot + adodettagli.Fields("Imposta3").Value
                        End If
                    End If
                    CDA = False
                    If Not IsDBNull(adodettagli.Fields("CodIVA4").Value) Then
                        If CodiceIVADaconsiderare(adodettagli.Fields("CodIVA4").Value) Then CDA = True
                    End If
                    If CDA Then
                        Skip = True
                        If adodettagli.Fields("tipodoc").Value = "2" Then
                            'NOTE DI VARIAZIONE
                            FAEmNDImpTotSogg = FAEmNDImpTotSogg + adodettagli.Fields("IMPONIBILE4").Value
                            FAEmNDImposteTot = FAEmNDImposteTot + adodettagli.Fields("Imposta4").Value
                        Else
                            FARicImpTotSogg = FARicImpTotSogg + adodettagli.Fields("IMPONIBILE4").Value
                            FARicImposteTot = FARicImposteTot + adodettagli.Fields("Imposta4").Value
                        End If
                    End If
                    CDA = False
                    If Not IsDBNull(adodettagli.Fields("CodIVA5").Value) Then
                        If CodiceIVADaconsiderare(adodettagli.Fields("CodIVA5").Value) Then CDA = True
                    End If
                    If CDA Then
                        Skip = True
                        If adodettagli.Fields("tipodoc").Value = "2" Then
                            'NOTE DI VARIAZIONE
                            FAEmNDImpTotSogg = FAEmNDImpTotSogg + adodettagli.Fields("IMPONIBILE5").Value
                            FAEmNDImposteTot = FAEmNDImposteTot + adodettagli.Fields("Imposta5").Value
                        Else
                            FARicImpTotSogg = FARicImpTotSogg + adodettagli.Fields("IMPONIBILE5").Value
                            FARicImposteTot = FARicImposteTot + adodettagli.Fields("Imposta5").Value
                        End If
                    End If

                    adodettagli.MoveNext()

                Loop
                ' The detail recordset is closed and dropped after each query, so no detail cursor
                ' stays open across parties.
                adodettagli.Close()
                adodettagli = Nothing

                ' FATTURE RICEVUTE
                adodettagli = New ADODB.Recordset
                ' Received documents are matched on the grouped row's fiscal code and VAT number
                ' text, not on the party code. Single quotes are doubled, and the & "" step turns
                ' a null field into an empty string. Here the year is taken from DATAOPERAZIONE.
                adodettagli.Open("SELECT * FROM TESTATEDOCACQ WHERE CODICEAZ=" & CodAnaAzienda _
                                 & " AND YEAR(DATAOPERAZIONE)=" & DataDal _
                                 & " AND CODICEFISCALE='" & Replace(adotestate.Fields("CODICEFISCALE").Value & "", "'", "''") _
                                 & "' " & " AND PARTITAIVA='" & Replace(adotestate.Fields("PARTITAIVA").Value & "", "'", "''") _
                                 & "' AND (TIPODOC='A' OR TIPODOC='N')", BaseMondoJalvevioFatturazione, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)

                Do While Not adodettagli.EOF
                    CDA = False
                    If Not IsDBNull(adodettagli.Fields("CodIVA1").Value) Then
                        If CodiceIVADaconsiderare(adodettagli.Fields("CodIVA1").Value) Then CDA = True
                    End If
                    If CDA Then
                        Skip = True
                        ' On the received side the mapping is reversed. Type N documents feed
                        ' FARicSemplif and the FARic...ND totals, and type A documents feed
                        ' FAEmSemplif and the FAEm totals, again counting on slot 1 only.
                        If adodettagli.Fields("tipodoc").Value = "N" Then
                            'NOTE DI VARIAZIONE
                            FARicSemplif = FARicSemplif + 1
                            FARicNDImpTotSogg = FARicNDImpTotSogg + adodettagli.Fields("Imponibile1").Value
                            FARicNDImposteTot = FARicNDImposteTot + adodettagli.Fields("Imposta1").Value
                        Else
                            FAEmSemplif = FAEmSemplif + 1
                            FAEmImpTotSogg = FAEmImpTotSogg + adodettagli.Fields("Imponibile1").Value
                            FAEmImposteTot = FAEmImposteTot + adodettagli.Fields("Imposta1").Value
                        End If
                    End If

                    CDA = False
                    If Not IsDBNull(adodettagli.Fields("CodIVA2").Value) Then
                        If CodiceIVADaconsiderare(adodettagli.Fields("CodIVA2").Value) Then CDA = True
                    End If
                    If CDA Then
                        Skip = True
                        If adodettagli.Fields("tipodoc").Value = "N" Then
                            'NOTE DI VARIAZIONE
                            FARicNDImpTotSogg = FARicNDImpTotSogg + adodettagli.Fields("Imponibile2").Value
                            FARicNDImposteTot = FARicNDImposteTot + adodettagli.Fields("Imposta2").Value
                        Else
                            FAEmImpTotSogg = FAEmImpTotSogg + adodettagli.Fields("Imponibile2").Value
                            FAEmImposteTot = FAEmImposteTot + adodettagli.Fields("Imposta2").Value
                        End If
                    End If

                    CDA = False
                    If Not IsDBNull(adodettagli.Fields("CodIVA3").Value) Then
                        If CodiceIVADaconsiderare(adodettagli.Fields("CodIVA3").Value) Then CDA = True
                    End If
                    If CDA Then
                        Skip = True
                        If adodettagli.Fields("tipodoc").Value = "N" Then
                            'NOTE DI VARIAZIONE
                            FARicNDImpTotSogg = FARicNDImpTotSogg + adodettagli.Fields("Imponibile3").Value
                            FARicNDImposteTot = FARicNDImposteTot + adodettagli.Fields("Imposta3").Value
                        Else
                            FAEmImpTotSogg = FAEmImpTotSogg + adodettagli.Fields("Imponibile3").Value
                            FAEmImposteTot = FAEmImposteTot + adodettagli.Fields("Imposta3").Value
                        End If
                    End If

                    CDA = False
                    If Not IsDBNull(adodettagli.Fields("CodIVA4").Value) Then
                        If CodiceIVADaconsiderare(adodettagli.Fields("CodIVA4").Value) Then CDA = True
                    End If
                    If CDA Then
                        Skip = True
                        If adodettagli.Fields("tipodoc").Value = "N" Then
                            'NOTE DI VARIAZIONE
                            FARicNDImpTotSogg = FARicNDImpTotSogg + adodettagli.Fields("Imponibile4").Value
                            FARicNDImposteTot = FARicNDImposteTot + adodettagli.Fields("Imposta4").Value
                        Else
                            FAEmImpTotSogg = FAEmImpTotSogg + adodettagli.Fields("Imponibile4").Value
                            FAEmImposteTot = FAEmImposteTot + adodettagli.Fields("Imposta4").Value
                        End If
                    End If

                    CDA = False
                    If Not IsDBNull(adodettagli.Fields("CodIVA5").Value) Then
                        If CodiceIVADaconsiderare(adodettagli.Fields("CodIVA5").Value) Then CDA = True
                    End If
                    If CDA Then
                        Skip = True
                        If adodettagli.Fields("tipodoc").Value = "N" Then
                            'NOTE DI VARIAZIONE
                            FARicNDImpTotSogg = FARicNDImpTotSogg + adodettagli.Fields("Imponibile5").Value
                            FARicNDImposteTot = FARicNDImposteTot + adodettagli.Fields("Imposta5").Value
                        Else
                            FAEmImpTotSogg = FAEmImpTotSogg + adodettagli.Fields("Imponibile5").Value
                            FAEmImposteTot = FAEmImposteTot + adodettagli.Fields("Imposta5").Value
                        End If
                    End If

                    adodettagli.MoveNext()

                Loop
                adodettagli.Close()
                adodettagli = Nothing


                ' Skip is True once at least one VAT slot of this party qualified. Parties with no
                ' qualifying slot, or whose identifiers already have a row, get no row.
                If Skip AndAlso CercaCFPIVAInItem(rg, 1, Dato(1), 2, Dato(2)) Is Nothing Then

                    ' Counts go out through VBL with width 4 and amounts with width 9. Dato(6) is
                    ' left blank, and Dato(9) and Dato(14) are fixed to "0".
                    Dato(4) = VBL(TogliSpazi(FARicSemplif), 4)
                    Dato(5) = VBL(TogliSpazi(FAEmSemplif), 4)
                    Dato(6) = ""
                    Dato(7) = VBL(TogliSpazi(FARicImpTotSogg), 9)
                    Dato(8) = VBL(TogliSpazi(FARicImposteTot), 9)
                    Dato(9) = "0"
                    Dato(10) = VBL(TogliSpazi(FAEmImpTotSogg), 9)
                    Dato(11) = VBL(TogliSpazi(FAEmImposteTot), 9)
                    Dato(12) = VBL(TogliSpazi(FARicNDImpTotSogg), 9)
                    Dato(13) = VBL(TogliSpazi(FARicNDImposteTot), 9)
                    Dato(14) = "0"
                    Dato(15) = VBL(TogliSpazi(FAEmNDImpTotSogg), 9)
                    Dato(16) = VBL(TogliSpazi(FAEmNDImposteTot), 9)

                    Dim xDato As Integer

                    ' Columns 7 to 16 are turned back into numbers for the grid. Any text that
                    ' IsNumeric rejects becomes 0, so the "0" fillers and any unparsable amount
                    ' all end up as zero.
                    For xDato = 7 To 16
                        If Not IsNumeric(Dato(xDato)) Then
                            Dato(xDato) = 0
                        Else
                            Dato(xDato) = CLng(Dato(xDato))
                        End If
                    Next

                    ' This log entry fires when both identifiers came back blank from the master
                    ' data, even though the grouped row passed the check at the top of the loop.
                    ' The row is still added after logging.
                    If Trim(AnaCFAgg & AnaPIVAAgg) = "" Then
                        CreaLog("FA - Operazioni documentate da fattura esposte in forma aggregata: Il codice anagrafico " & adotestate.Fields("codiceana").Value & " non ha né partita iva né codice fiscale")
                    End If

                    ' Values are passed by position, so Dato(n) fills the n-th value argument of
                    ' AggiungiRiga after the grid and the False flag.
                    frmModello.AggiungiRiga(rg, False, Dato(1), Dato(2), Dato(3), Dato(4), Dato(5), Dato(6), Dato(7), Dato(8), Dato(9), Dato(10), Dato(11), Dato(12), Dato(13), Dato(14), Dato(15), Dato(16))

                End If

                ' The bar advances only for domestic parties. Foreign parties in this pass reach
                ' MoveNext without a step.
                frmModello.pgbTempo.Value = frmModello.pgbTempo.Value + 1
            End If

AggiungiProgressAgg:

            ' MoveNext is the single point where each iteration ends, shared by the identifier
            ' check and the normal path.
            adotestate.MoveNext()

        Loop
        adotestate.Close()
        adotestate = Nothing

        adotestate = New ADODB.Recordset

        ' Pass two reopens the same grouped customer list and walks it again against the FA grid.
        adotestate.Open("SELECT CODICEANA, PARTITAIVA, CODICEFISCALE FROM TESTATEDOC WHERE CODICEAZ=" & CodAnaAzienda _
                        & " AND YEAR(DataFattura)=" & DataDal _
                        & " GROUP BY CODICEANA, PARTITAIVA, CODICEFISCALE ORDER BY CODICEANA", BaseMondoJalvevioFatturazione, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)

        ' The bar is sized again for pass two in the same way; if this query is empty, the bar
        ' keeps pass one's final state.
        If Not adotestate.EOF Then
            adotestate.MoveLast()
            adotestate.MoveFirst()
            frmModello.pgbTempo.Maximum = adotestate.RecordCount + 1
            frmModello.pgbTempo.Value = frmModello.pgbTempo.Minimum
        End If

        Do While Not adotestate.EOF
            If Len(adotestate.Fields("PARTITAIVA").Value) = 0 And _
                Len(adotestate.Fields("CODICEFISCALE").Value) = 0 Then
                GoTo AggiungiProgressiveB
            End If
            Skip = False

            'viene elaborato solo se NON è di tipo estero
            If Not AnaEstera(adotestate.Fields("CODICEANA").Value, "C") Then

                ' Dato is prepared again, so nothing from the last pass-one row reaches this
                ' party.
                Call SvuotaDato()

                ' QUADRO BL

                'prendo la partita iva o il codice fiscale del cliente
                Dim AnaPIVABL As String
                ' Same identifier rule as pass one: the fiscal code is read only when the VAT
                ' number is blank.
                AnaPIVABL = PIVAAna(adotestate.Fields("CODICEANA").Value, "C")
                Dim AnaCFBL As String
                AnaCFBL = ""
                If Trim(AnaPIVABL) = "" Then
                    AnaCFBL = CFAAna(adotestate.Fields("CODICEANA").Value, "C")
                End If

                Dato(1) = VBL(TogliSpazi(AnaPIVABL), 11)
                Dato(2) = UCase(VBL(TogliSpazi(AnaCFBL), 16))
                Dato(3) = "" 'codice stat0

                ' Pass two works only on domestic customers that pass one left without a row in
                ' the FA grid. Only received documents are read here. The progress step sits
                ' inside this check, so parties already in the grid do not advance the bar.
                If CercaCFPIVAInItem(rg, 1, Dato(1), 2, Dato(2)) Is Nothing Then
                    ' All ten totals restart at zero for each party through their initializers.
                    ' ImportoTot, ImportoOmagg, EmRicevDiff and NDDiff are never added to in this
                    ' pass, so they reach the row as 0.
                    Dim EmRicevSempl As Long = 0
                    Dim EmRicevDiff As Long = 0
                    Dim ImportoTotSogg As Long = 0
                    Dim ImportoOmagSogg As Long = 0
                    Dim ImponibileImporti As Long = 0
                    Dim ImpostaImporti As Long = 0
                    Dim ImportoTot As Long = 0
                    Dim ImportoOmagg As Long = 0
                    Dim NDSempl As Long = 0
                    Dim NDDiff As Long = 0

                    adodettagli = New ADODB.Recordset
                    ' Same received-documents query as in pass one, matched on the grouped row's
                    ' fiscal code and VAT number, with quotes doubled.
                    adodettagli.Open("SELECT * FROM TESTATEDOCACQ WHERE CODICEAZ=" & CodAnaAzienda _
                                     & " AND YEAR(DATAOPERAZIONE)=" & DataDal _
                                     & " AND CODICEFISCALE='" & Replace(adotestate.Fields("CODICEFISCALE").Value & "", "'", "''") _
                                     & "' " & " AND PARTITAIVA='" & Replace(adotestate.Fields("PARTITAIVA").Value & "", "'", "''") _
                                     & "' AND (TIPODOC='A' OR TIPODOC='N')", BaseMondoJalvevioFatturazione, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)

                    Dim CDA As Boolean
                    Do While Not adodettagli.EOF
                        CDA = False
                        CDA = False
                        If Not IsDBNull(adodettagli.Fields("CodIVA1").Value) Then
                            If CodiceIVADaconsiderare(adodettagli.Fields("CodIVA1").Value) Then CDA = True
                        End If
                        If CDA Then
                            Skip = True
                            ' Type N documents feed NDSempl, counted on slot 1 only, plus the
                            ' ImponibileImporti and ImpostaImporti totals. Type A documents feed
                            ' EmRicevSempl plus the ImportoTotSogg and ImportoOmagSogg totals.
                            If adodettagli.Fields("tipodoc").Value = "N" Then
                                'NOTE DI VARIAZIONE
                                NDSempl = NDSempl + 1
                                ImponibileImporti = ImponibileImporti + adodettagli.Fields("Imponibile1").Value
                                ImpostaImporti = ImpostaImporti + adodettagli.Fields("Imposta1").Value

                            Else
                                EmRicevSempl = EmRicevSempl + 1
                                ImportoTotSogg = ImportoTotSogg + adodettagli.Fields("Imponibile1").Value
                                ImportoOmagSogg = ImportoOmagSogg + adodettagli.Fields("Imposta1").Value

                            End If
                        End If

                        CDA = False
                        If Not IsDBNull(adodettagli.Fields("CodIVA2").Value) Then
                            If CodiceIVADaconsiderare(adodettagli.Fields("CodIVA2").Value) Then CDA = True
                        End If
                        If CDA Then
                            Skip = True
                            If adodettagli.Fields("tipodoc").Value = "N" Then
                                'NOTE DI VARIAZIONE
                                ImponibileImporti = ImponibileImporti + adodettagli.Fields("Imponibile2").Value
                                ImpostaImporti = ImpostaImporti + adodettagli.Fields("Imposta2").Value

                            Else
                                ImportoTotSogg = ImportoTotSogg + adodettagli.Fields("Imponibile2").Value
                                ImportoOmagSogg = ImportoOmagSogg + adodettagli.Fields("Imposta2").Value

                            End If
                        End If

                        CDA = False
                        If Not IsDBNull(adodettagli.Fields("CodIVA3").Value) Then
                            If CodiceIVADaconsiderare(adodettagli.Fields("CodIVA3").Value) Then CDA = True
                        End If
                        If CDA Then
                            Skip = True
                            If adodettagli.Fields("tipodoc").Value = "N" Then
                                'NOTE DI VARIAZIONE
                                ImponibileImporti = ImponibileImporti + adodettagli.Fields("Imponibile3").Value
                                ImpostaImporti = ImpostaImporti + adodettagli.Fields("Imposta3").Value

                            Else
                                ImportoTotSogg = ImportoTotSogg + adodettagli.Fields("Imponibile3").Value
                                ImportoOmagSogg = ImportoOmagSogg + adodettagli.Fields("Imposta3").Value

                            End If
                        End If

                        CDA = False
                        If Not IsDBNull(adodettagli.Fields("CodIVA4").Value) Then
                            If CodiceIVADaconsiderare(adodettagli.Fields("CodIVA4").Value) Then CDA = True
                        End If
                        If CDA Then
                            Skip = True
                            If adodettagli.Fields("tipodoc").Value = "N" Then
                                'NOTE DI VARIAZIONE
                                ImponibileImporti = ImponibileImporti + adodettagli.Fields("Imponibile4").Value
                                ImpostaImporti = ImpostaImporti + adodettagli.Fields("Imposta4").Value

                            Else
                                ImportoTotSogg = ImportoTotSogg + adodettagli.Fields("Imponibile4").Value
                                ImportoOmagSogg = ImportoOmagSogg + adodettagli.Fields("Imposta4").Value

                            End If
                        End If

                        CDA = False
                        If Not IsDBNull(adodettagli.Fields("CodIVA5").Value) Then
                            If CodiceIVADaconsiderare(adodettagli.Fields("CodIVA5").Value) Then CDA = True
                        End If
                        If CDA Then
                            Skip = True
                            If adodettagli.Fields("tipodoc").Value = "N" Then
                                'NOTE DI VARIAZIONE
                                ImponibileImporti = ImponibileImporti + adodettagli.Fields("Imponibile5").Value
                                ImpostaImporti = ImpostaImporti + adodettagli.Fields("Imposta5").Value

                            Else
                                ImportoTotSogg = ImportoTotSogg + adodettagli.Fields("Imponibile5").Value
                                ImportoOmagSogg = ImportoOmagSogg + adodettagli.Fields("Imposta5").Value

                            End If
                        End If

                        adodettagli.MoveNext()

                    Loop

                    adodettagli.Close()
                    adodettagli = Nothing

                    If Skip Then

                        ' The row keeps pass one's sixteen-column layout. Counts go in Dato(4) and
                        ' Dato(5), amounts in Dato(7) to Dato(16), and fillers in Dato(6), Dato(9)
                        ' and Dato(14).
                        Dato(4) = VBL(TogliSpazi(NDSempl), 4)
                        Dato(5) = VBL(TogliSpazi(EmRicevSempl), 4)
                        Dato(6) = ""
                        Dato(7) = VBL(TogliSpazi(ImportoTot), 9)
                        Dato(8) = VBL(TogliSpazi(ImportoOmagg), 9)
                        Dato(9) = "0"
                        Dato(10) = VBL(TogliSpazi(ImportoTotSogg), 9)
                        Dato(11) = VBL(TogliSpazi(ImportoOmagSogg), 9)
                        Dato(12) = VBL(TogliSpazi(ImponibileImporti), 9)
                        Dato(13) = VBL(TogliSpazi(ImpostaImporti), 9)
                        Dato(14) = "0"
                        Dato(15) = VBL(TogliSpazi(EmRicevDiff), 9)
                        Dato(16) = VBL(TogliSpazi(NDDiff), 9)

                        Dim xDato As Integer
                        ' Same normalisation as in pass one: columns 7 to 16 become Long, and any
                        ' non-numeric text becomes 0.
                        For xDato = 7 To 16
                            If Not IsNumeric(Dato(xDato)) Then
                                Dato(xDato) = 0
                            Else
                                Dato(xDato) = CLng(Dato(xDato))
                            End If
                        Next

                        ' The log text names the FA section because these rows go into the same FA
                        ' grid as pass one's rows.
                        If Trim(AnaCFBL & AnaPIVABL) = "" Then
                            CreaLog("FA - Operazioni documentate da fattura esposte in forma aggregata: Il codice anagrafico " & adotestate.Fields("codiceana").Value & " non ha né partita iva né codice fiscale")
                        End If

                        frmModello.AggiungiRiga(rg, False, Dato(1), Dato(2), Dato(3), Dato(4), Dato(5), Dato(6), Dato(7), Dato(8), Dato(9), Dato(10), Dato(11), Dato(12), Dato(13), Dato(14), Dato(15), Dato(16))

                    End If

                    ' The step happens whenever the grid had no matching row, even if Skip stayed
                    ' False and no row was added.
                    frmModello.pgbTempo.Value = frmModello.pgbTempo.Value + 1
                End If
            End If
AggiungiProgressiveB:

            adotestate.MoveNext()

        Loop
        adotestate.Close()
        adotestate = Nothing


        Application.DoEvents()
        ' FA totals are computed once, after both domestic passes have added all their rows.
        frmModello.CalcolaTotali(rg)

        adotestate = New ADODB.Recordset

        ' From here on rg is the BL grid. Passes three and four both add to it, and pass four's
        ' name lookup also sees the rows that pass three added.
        rg = frmModello.rptcBL

        ' Pass three walks the same grouped customer list again, but keeps only the customers
        ' flagged as foreign.
        adotestate.Open("SELECT CODICEANA, PARTITAIVA, CODICEFISCALE FROM TESTATEDOC WHERE CODICEAZ=" & CodAnaAzienda _
                        & " AND YEAR(DataFattura)=" & DataDal _
                        & " GROUP BY CODICEANA, PARTITAIVA, CODICEFISCALE ORDER BY CODICEANA", BaseMondoJalvevioFatturazione, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)


        If Not adotestate.EOF Then
            adotestate.MoveLast()
            adotestate.MoveFirst()
            frmModello.pgbTempo.Maximum = adotestate.RecordCount + 1
            frmModello.pgbTempo.Value = frmModello.pgbTempo.Minimum
        End If

        Do While Not adotestate.EOF
            If Len(adotestate.Fields("PARTITAIVA").Value) = 0 And _
                Len(adotestate.Fields("CODICEFISCALE").Value) = 0 Then
                GoTo ProssimoCliente
            End If
            Skip = False
            ' This test is the opposite of the one in passes one and two: only customers that
            ' AnaEstera flags as foreign are processed, and domestic ones fall through to the
            ' progress step.
            If AnaEstera(adotestate.Fields("CODICEANA").Value, "C") Then

                ' Foreign customers flagged by AnaEsteraBL_o_Intra get no row but still
                ' advance the bar.
                If AnaEsteraBL_o_Intra(adotestate.Fields("CODICEANA").Value, "C") Then GoTo AggiungiProgressive

                Call SvuotaDato()
                Dim adoclienti As ADODB.Recordset
                adoclienti = New ADODB.Recordset
                ' Customer master data supplies name (width 60), town (40), state code (3) and
                ' address (40). A null field leaves whatever SvuotaDato put in Dato, and if no
                ' CLIENTI row exists, Dato(7) to Dato(10) all keep those values.
                adoclienti.Open("SELECT * FROM CLIENTI WHERE CodiceAna=" & adotestate.Fields("codiceana").Value _
                                & "", BaseMondoJalvevioFatturazione, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)

                If Not adoclienti.EOF Then
                    If Not IsDBNull(adoclienti.Fields("RagioneSociale").Value) Then
                        Dato(7) = VBL(adoclienti.Fields("RagioneSociale").Value, 60)
                    End If
                    If Not IsDBNull(adoclienti.Fields("Comune").Value) Then
                        Dato(8) = VBL(adoclienti.Fields("Comune").Value, 40)
                    End If
                    ' Unlike the other master-data fields, CODICESTERO is passed to
                    ' CodiceStato_da_CODICESTERO without a null check.
                    Dato(9) = VBL(TogliSpazi(CodiceStato_da_CODICESTERO(adoclienti.Fields("CODICESTERO").Value)), 3)
                    If Not IsDBNull(adoclienti.Fields("Indirizzo").Value) Then
                        Dato(10) = VBL(adoclienti.Fields("Indirizzo").Value, 40)
                    End If
                    If Not IsDBNull(adoclienti.Fields("NumeroCivico").Value) Then
                        ' The civic number is appended after a space and the joined text goes
                        ' through VBL with the same width 40 used for the street alone.
                        Dato(10) = VBL(Dato(10) & " " & adoclienti.Fields("NumeroCivico").Value, 40)
                    End If
                End If

                Dato(11) = ""

                adoclienti.Close()

                ' Dato(11) to Dato(14) start blank. Dato(13) is set to "X" later, and only if a
                ' row is built.
                Dato(12) = ""
                Dato(13) = ""
                Dato(14) = ""

                ' The totals reset per customer through their initializers. EmRicevSempl and
                ' EmRicevDiff are counted in this pass, but none of the row fields below reads
                ' them.
                Dim EmRicevSempl As Long = 0
                Dim EmRicevDiff As Long = 0
                Dim ImportoTotSogg As Long = 0
                Dim ImportoOmagSogg As Long = 0
                Dim ImponibileImporti As Long = 0
                Dim ImpostaImporti As Long = 0
                Dim ImportoTot As Long = 0
                Dim ImportoOmagg As Long = 0
                Dim NDSempl As Long = 0
                Dim NDDiff As Long = 0

                ' FATTURE EMESSE
                adodettagli = New ADODB.Recordset
                ' Issued documents for this customer, with the same type and year filter as in
                ' pass one.
                adodettagli.Open("SELECT * FROM TESTATEDOC WHERE CODICEAZ=" & CodAnaAzienda _
                                 & " AND YEAR(DataFattura)=" & DataDal _
                                 & " AND CODICEANA=" & adotestate.Fields("CODICEANA").Value _
                                 & " AND (TIPODOC='1' OR TIPODOC='2' OR TIPODOC='4')", BaseMondoJalvevioFatturazione, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)

                Dim CDA As Boolean
                CDA = False
                Do While Not adodettagli.EOF
                    CDA = False
                    If Not IsDBNull(adodettagli.Fields("CodIVA1").Value) Then
                        If CodiceIVADaconsiderare(adodettagli.Fields("CodIVA1").Value) Then CDA = True
                    End If
                    If CDA Then
                        Skip = True
                        ' Issued type 2: EmRicevSempl counts on slot 1, and the amounts go to
                        ' NDSempl and NDDiff, which here hold sums, not counts. Types 1 and 4:
                        ' EmRicevDiff counts on slot 1, and the amounts go to ImportoTotSogg and
                        ' ImportoOmagSogg.
                        If adodettagli.Fields("tipodoc").Value = "2" Then
                            'NOTE DI VARIAZIONE
                            EmRicevSempl = EmRicevSempl + 1
                            NDSempl = NDSempl + adodettagli.Fields("Imponibile1").Value
                            NDDiff = NDDiff + adodettagli.Fields("Imposta1").Value

                        Else
                            EmRicevDiff = EmRicevDiff + 1
                            ImportoTotSogg = ImportoTotSogg + adodettagli.Fields("Imponibile1").Value
                            ImportoOmagSogg = ImportoOmagSogg + adodettagli.Fields("Imposta1").Value

                        End If
                    End If
                    CDA = False
                    If Not IsDBNull(adodettagli.Fields("CodIVA2").Value) Then
                        If CodiceIVADaconsiderare(adodettagli.Fields("CodIVA2").Value) Then CDA = True
                    End If
                    If CDA Then
                        Skip = True
                        If adodettagli.Fields("tipodoc").Value = "2" Then
                            'NOTE DI VARIAZIONE
                            NDSempl = NDSempl + adodettagli.Fields("Imponibile2").Value
                            NDDiff = NDDiff + adodettagli.Fields("Imposta2").Value

                        Else
                            ImportoTotSogg = ImportoTotSogg + adodettagli.Fields("Imponibile2").Value
                            ImportoOmagSogg = ImportoOmagSogg + adodettagli.Fields("Imposta2").Value

                        End If
                    End If
                    CDA = False
                    If Not IsDBNull(adodettagli.Fields("CodIVA3").Value) Then
                        If CodiceIVADaconsiderare(adodettagli.Fields("CodIVA3").Value) Then CDA = True
                    End If
                    If CDA Then
                        Skip = True
                        If adodettagli.Fields("tipodoc").Value = "2" Then
                            'NOTE DI VARIAZIONE
                            NDSempl = NDSempl + adodettagli.Fields("Imponibile3").Value
                            NDDiff = NDDiff + adodettagli.Fields("Imposta3").Value

                        Else
                            ImportoTotSogg = ImportoTotSogg + adodettagli.Fields("Imponibile3").Value
                            ImportoOmagSogg = ImportoOmagSogg + adodettagli.Fields("Imposta3").Value

                        End If
                    End If
                    CDA = False
                    If Not IsDBNull(adodettagli.Fields("CodIVA4").Value) Then
                        If CodiceIVADaconsiderare(adodettagli.Fields("CodIVA4").Value) Then CDA = True
                    End If
                    If CDA Then
                        Skip = True
                        If adodettagli.Fields("tipodoc").Value = "2" Then
                            'NOTE DI VARIAZIONE
                            NDSempl = NDSempl + adodettagli.Fields("Imponibile4").Value
                            NDDiff = NDDiff + adodettagli.Fields("Imposta4").Value

                        Else
                            ImportoTotSogg = ImportoTotSogg + adodettagli.Fields("Imponibile4").Value
                            ImportoOmagSogg = ImportoOmagSogg + adodettagli.Fields("Imposta4").Value

                        End If
                    End If
                    CDA = False
                    If Not IsDBNull(adodettagli.Fields("CodIVA5").Value) Then
                        If CodiceIVADaconsiderare(adodettagli.Fields("CodIVA5").Value) Then CDA = True
                    End If
                    If CDA Then
                        Skip = True
                        If adodettagli.Fields("tipodoc").Value = "2" Then
                            'NOTE DI VARIAZIONE
                            NDSempl = NDSempl + adodettagli.Fields("Imponibile5").Value
                            NDDiff = NDDiff + adodettagli.Fields("Imposta5").Value

                        Else
                            ImportoTotSogg = ImportoTotSogg + adodettagli.Fields("Imponibile5").Value
                            ImportoOmagSogg = ImportoOmagSogg + adodettagli.Fields("Imposta5").Value

                        End If
                    End If

                    adodettagli.MoveNext()

                Loop
                adodettagli.Close()
                adodettagli = Nothing

                ' FATTURE RICEVUTE
                adodettagli = New ADODB.Recordset
                ' Received documents matched on the grouped row's fiscal code and VAT number, as
                ' in the domestic passes.
                adodettagli.Open("SELECT * FROM TESTATEDOCACQ WHERE CODICEAZ=" & CodAnaAzienda _
                                 & " AND YEAR(DATAOPERAZIONE)=" & DataDal _
                                 & " AND CODICEFISCALE='" & Replace(adotestate.Fields("CODICEFISCALE").Value & "", "'", "''") _
                                 & "' " & " AND PARTITAIVA='" & Replace(adotestate.Fields("PARTITAIVA").Value & "", "'", "''") _
                                 & "' AND (TIPODOC='A' OR TIPODOC='N')", BaseMondoJalvevioFatturazione, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)

                Do While Not adodettagli.EOF
                    CDA = False
                    If Not IsDBNull(adodettagli.Fields("CodIVA1").Value) Then
                        If CodiceIVADaconsiderare(adodettagli.Fields("CodIVA1").Value) Then CDA = True
                    End If
                    If CDA Then
                        Skip = True
                        ' Received type N amounts go to ImportoTot and ImportoOmagg, and type A
                        ' amounts go to ImponibileImporti and ImpostaImporti. On slot 1 both kinds
                        ' bump the same two counters already used for issued documents.
                        If adodettagli.Fields("tipodoc").Value = "N" Then
                            'NOTE DI VARIAZIONE
                            EmRicevSempl = EmRicevSempl + 1
                            ImportoTot = ImportoTot + adodettagli.Fields("Imponibile1").Value
                            ImportoOmagg = ImportoOmagg + adodettagli.Fields("Imposta1").Value

                        Else
                            EmRicevDiff = EmRicevDiff + 1
                            ImponibileImporti = ImponibileImporti + adodettagli.Fields("Imponibile1").Value
                            ImpostaImporti = ImpostaImporti + adodettagli.Fields("Imposta1").Value

                        End If
                    End If
                    CDA = False
                    If Not IsDBNull(adodettagli.Fields("CodIVA2").Value) Then
                        If CodiceIVADaconsiderare(adodettagli.Fields("CodIVA2").Value) Then CDA = True
                    End If
                    If CDA Then
                        Skip = True
                        If adodettagli.Fields("tipodoc").Value = "N" Then
                            'NOTE DI VARIAZIONE
                            ImportoTot = ImportoTot + adodettagli.Fields("Imponibile2").Value
                            ImportoOmagg = ImportoOmagg + adodettagli.Fields("Imposta2").Value

                        Else
                            ImponibileImporti = ImponibileImporti + adodettagli.Fields("Imponibile2").Value
                            ImpostaImporti = ImpostaImporti + adodettagli.Fields("Imposta2").Value

                        End If
                    End If
                    CDA = False
                    If Not IsDBNull(adodettagli.Fields("CodIVA3").Value) Then
                        If CodiceIVADaconsiderare(adodettagli.Fields("CodIVA3").Value) Then CDA = True
                    End If
                    If CDA Then
                        Skip = True
                        If adodettagli.Fields("tipodoc").Value = "N" Then
                            'NOTE DI VARIAZIONE
                            ImportoTot = ImportoTot + adodettagli.Fields("Imponibile3").Value
                            ImportoOmagg = ImportoOmagg + adodettagli.Fields("Imposta3").Value

                        Else
                            ImponibileImporti = ImponibileImporti + adodettagli.Fields("Imponibile3").Value
                            ImpostaImporti = ImpostaImporti + adodettagli.Fields("Imposta3").Value

                        End If
                    End If
                    CDA = False
                    If Not IsDBNull(adodettagli.Fields("CodIVA4").Value) Then
                        If CodiceIVADaconsiderare(adodettagli.Fields("CodIVA4").Value) Then CDA = True
                    End If
                    If CDA Then
                        Skip = True
                        If adodettagli.Fields("tipodoc").Value = "N" Then
                            'NOTE DI VARIAZIONE
                            ImportoTot = ImportoTot + adodettagli.Fields("Imponibile4").Value
                            ImportoOmagg = ImportoOmagg + adodettagli.Fields("Imposta4").Value

                        Else
                            ImponibileImporti = ImponibileImporti + adodettagli.Fields("Imponibile4").Value
                            ImpostaImporti = ImpostaImporti + adodettagli.Fields("Imposta4").Value

                        End If
                    End If
                    CDA = False
                    If Not IsDBNull(adodettagli.Fields("CodIVA5").Value) Then
                        If CodiceIVADaconsiderare(adodettagli.Fields("CodIVA5").Value) Then CDA = True
                    End If
                    If CDA Then
                        Skip = True
                        If adodettagli.Fields("tipodoc").Value = "N" Then
                            'NOTE DI VARIAZIONE
                            ImportoTot = ImportoTot + adodettagli.Fields("Imponibile5").Value
                            ImportoOmagg = ImportoOmagg + adodettagli.Fields("Imposta5").Value

                        Else
                            ImponibileImporti = ImponibileImporti + adodettagli.Fields("Imponibile5").Value
                            ImpostaImporti = ImpostaImporti + adodettagli.Fields("Imposta5").Value

                        End If
                    End If

                    adodettagli.MoveNext()

                Loop
                adodettagli.Close()
                adodettagli = Nothing


                ' No grid lookup comes before this row. So each grouped record of a foreign
                ' customer with a qualifying slot adds its own row, even when the same customer
                ' code appears in several grouped records.
                If Skip Then

                    ' Customer rows carry "X" in Dato(13), while pass four marks Dato(14) instead.
                    ' Amounts fill Dato(15) to Dato(25), with Dato(17), Dato(18) and Dato(23) as
                    ' "0" fillers.
                    Dato(13) = "X"
                    Dato(15) = VBL(TogliSpazi(ImportoTotSogg), 9)
                    Dato(16) = VBL(TogliSpazi(ImportoOmagSogg), 9)
                    Dato(17) = "0"
                    Dato(18) = "0"
                    Dato(19) = VBL(TogliSpazi(ImponibileImporti), 9)
                    Dato(20) = VBL(TogliSpazi(ImpostaImporti), 9)
                    Dato(21) = VBL(TogliSpazi(ImportoTot), 9)
                    Dato(22) = VBL(TogliSpazi(ImportoOmagg), 9)
                    Dato(23) = "0"
                    Dato(24) = VBL(TogliSpazi(NDSempl), 9)
                    Dato(25) = VBL(TogliSpazi(NDDiff), 9)

                    Dim xDato As Integer
                    ' Columns 15 to 25 become Long values, and non-numeric text becomes 0. Columns
                    ' 1 to 14 stay as text, including the name and address fields.
                    For xDato = 15 To 25
                        If Not IsNumeric(Dato(xDato)) Then
                            Dato(xDato) = 0
                        Else
                            Dato(xDato) = CLng(Dato(xDato))
                        End If
                    Next

                    ' Twenty-five values are passed by position here, against sixteen for the FA
                    ' grid.
                    frmModello.AggiungiRiga(rg, False, Dato(1), Dato(2), Dato(3), Dato(4), Dato(5), Dato(6), Dato(7), Dato(8), Dato(9), Dato(10), Dato(11), Dato(12), Dato(13), Dato(14), Dato(15), Dato(16), Dato(17), Dato(18), Dato(19), Dato(20), Dato(21), Dato(22), Dato(23), Dato(24), Dato(25))

                End If

            End If

AggiungiProgressive:
            frmModello.pgbTempo.Value = frmModello.pgbTempo.Value + 1
' Reached only by the identifier check at the top of the loop, and skips the progress step.
ProssimoCliente:
            adotestate.MoveNext()

        Loop
        adotestate.Close()
        adotestate = Nothing


        'GRID BL
        adotestate = New ADODB.Recordset

        ' Pass four groups received documents instead, so suppliers are the parties. Its year
        ' filter uses DataFattura, while the detail query below uses DATAOPERAZIONE.
        adotestate.Open("SELECT CODICEANA, PARTITAIVA, CODICEFISCALE FROM TESTATEDOCACQ WHERE CODICEAZ=" & CodAnaAzienda _
                        & " AND YEAR(DataFattura)=" & DataDal _
                        & " GROUP BY CODICEANA, PARTITAIVA, CODICEFISCALE ORDER BY CODICEANA", BaseMondoJalvevioFatturazione, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)

        If Not adotestate.EOF Then
            adotestate.MoveLast()
            adotestate.MoveFirst()
            frmModello.pgbTempo.Maximum = adotestate.RecordCount + 1
            frmModello.pgbTempo.Value = frmModello.pgbTempo.Minimum
        End If

        Do While Not adotestate.EOF
            If Len(adotestate.Fields("PARTITAIVA").Value) = 0 And _
                Len(adotestate.Fields("CODICEFISCALE").Value) = 0 Then
                GoTo ProssimoFornitore
            End If
            Skip = False
            ' Only parties that AnaEstera flags as foreign for the "F" side are processed. Those
            ' that AnaEsteraBL_o_Intra also flags jump to the progress step without a row.
            If AnaEstera(adotestate.Fields("CODICEANA").Value, "F") Then
                If AnaEsteraBL_o_Intra(adotestate.Fields("CODICEANA").Value, "F") Then GoTo AggiungiProgressive2

                Call SvuotaDato()
                Dim adofornitori As ADODB.Recordset
                adofornitori = New ADODB.Recordset
                ' Supplier master data fills the same columns as the customer data in pass three,
                ' with the same null handling and the same unchecked CODICESTERO.
                adofornitori.Open("SELECT * FROM FORNITORI WHERE CodiceAna=" & adotestate.Fields("codiceana").Value _
                                & "", BaseMondoJalvevioFatturazione, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)

                If Not adofornitori.EOF Then
                    If Not IsDBNull(adofornitori.Fields("RagioneSociale").Value) Then
                        Dato(7) = VBL(adofornitori.Fields("RagioneSociale").Value, 60)
                    End If
                    If Not IsDBNull(adofornitori.Fields("Comune").Value) Then
                        Dato(8) = VBL(adofornitori.Fields("Comune").Value, 40)
                    End If
                    Dato(9) = VBL(TogliSpazi(CodiceStato_da_CODICESTERO(adofornitori.Fields("CODICESTERO").Value)), 3)
                    If Not IsDBNull(adofornitori.Fields("Indirizzo").Value) Then
                        Dato(10) = VBL(adofornitori.Fields("Indirizzo").Value, 40)
                    End If
                    If Not IsDBNull(adofornitori.Fields("NumeroCivico").Value) Then
                        Dato(10) = VBL(Dato(10) & " " & adofornitori.Fields("NumeroCivico").Value, 40)
                    End If
                End If

                Dato(11) = ""
                adofornitori.Close()

                Dato(12) = ""
                Dato(13) = ""
                Dato(14) = ""

                Dim EmRicevSempl As Long = 0
                Dim EmRicevDiff As Long = 0
                Dim ImportoTotSogg As Long = 0
                Dim ImportoOmagSogg As Long = 0
                Dim ImponibileImporti As Long = 0
                Dim ImpostaImporti As Long = 0
                Dim ImportoTot As Long = 0
                Dim ImportoOmagg As Long = 0
                Dim NDSempl As Long = 0
                Dim NDDiff As Long = 0
                Dim CDA As Boolean = False

                ' Duplicates are judged by name alone. A supplier whose Dato(7) already appears in
                ' grid column 7, including a customer row from pass three, gets no detail query.
                ' Since Skip then stays False, it also gets no row.
                If CercaRAGSOCInItem(rg, 7, Dato(7)) Is Nothing Then
                    adodettagli = New ADODB.Recordset
                    adodettagli.Open("SELECT * FROM TESTATEDOCACQ WHERE CODICEAZ=" & CodAnaAzienda _
                                     & " AND YEAR(DATAOPERAZIONE)=" & DataDal _
                                     & " AND CODICEFISCALE='" & Replace(adotestate.Fields("CODICEFISCALE").Value & "", "'", "''") _
                                     & "' " & " AND PARTITAIVA='" & Replace(adotestate.Fields("PARTITAIVA").Value & "", "'", "''") _
                                     & "' AND (TIPODOC='A' OR TIPODOC='N')", BaseMondoJalvevioFatturazione, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)


                    Do While Not adodettagli.EOF
                        CDA = False
                        If Not IsDBNull(adodettagli.Fields("CodIVA1").Value) Then
                            If CodiceIVADaconsiderare(adodettagli.Fields("CodIVA1").Value) Then CDA = True
                        End If
                        If CDA Then
                            Skip = True
                            ' Type N: NDSempl counts on slot 1, and the amounts go to
                            ' ImponibileImporti and ImpostaImporti. Type A: EmRicevSempl counts on
                            ' slot 1, and the amounts go to ImportoTotSogg and ImportoOmagSogg.
                            If adodettagli.Fields("tipodoc").Value = "N" Then
                                'NOTE DI VARIAZIONE
                                NDSempl = NDSempl + 1
                                ImponibileImporti = ImponibileImporti + adodettagli.Fields("Imponibile1").Value
                                ImpostaImporti = ImpostaImporti + adodettagli.Fields("Imposta1").Value

                            Else
                                EmRicevSempl = EmRicevSempl + 1
                                ImportoTotSogg = ImportoTotSogg + adodettagli.Fields("Imponibile1").Value
                                ImportoOmagSogg = ImportoOmagSogg + adodettagli.Fields("Imposta1").Value

                            End If
                        End If

                        CDA = False
                        If Not IsDBNull(adodettagli.Fields("CodIVA2").Value) Then
                            If CodiceIVADaconsiderare(adodettagli.Fields("CodIVA2").Value) Then CDA = True
                        End If
                        If CDA Then
                            Skip = True
                            If adodettagli.Fields("tipodoc").Value = "N" Then
                                'NOTE DI VARIAZIONE
                                ImponibileImporti = ImponibileImporti + adodettagli.Fields("Imponibile2").Value
                                ImpostaImporti = ImpostaImporti + adodettagli.Fields("Imposta2").Value

                            Else
                                ImportoTotSogg = ImportoTotSogg + adodettagli.Fields("Imponibile2").Value
                                ImportoOmagSogg = ImportoOmagSogg + adodettagli.Fields("Imposta2").Value

                            End If
                        End If

                        CDA = False
                        If Not IsDBNull(adodettagli.Fields("CodIVA3").Value) Then
                            If CodiceIVADaconsiderare(adodettagli.Fields("CodIVA3").Value) Then CDA = True
                        End If
                        If CDA Then
                            Skip = True
                            If adodettagli.Fields("tipodoc").Value = "N" Then
                                'NOTE DI VARIAZIONE
                                ImponibileImporti = ImponibileImporti + adodettagli.Fields("Imponibile3").Value
                                ImpostaImporti = ImpostaImporti + adodettagli.Fields("Imposta3").Value

                            Else
                                ImportoTotSogg = ImportoTotSogg + adodettagli.Fields("Imponibile3").Value
                                ImportoOmagSogg = ImportoOmagSogg + adodettagli.Fields("Imposta3").Value

                            End If
                        End If

                        CDA = False
                        If Not IsDBNull(adodettagli.Fields("CodIVA4").Value) Then
                            If CodiceIVADaconsiderare(adodettagli.Fields("CodIVA4").Value) Then CDA = True
                        End If
                        If CDA Then
                            Skip = True
                            If adodettagli.Fields("tipodoc").Value = "N" Then
                                'NOTE DI VARIAZIONE
                                ImponibileImporti = ImponibileImporti + adodettagli.Fields("Imponibile4").Value
                                ImpostaImporti = ImpostaImporti + adodettagli.Fields("Imposta4").Value

                            Else
                                ImportoTotSogg = ImportoTotSogg + adodettagli.Fields("Imponibile4").Value
                                ImportoOmagSogg = ImportoOmagSogg + adodettagli.Fields("Imposta4").Value

                            End If
                        End If

                        CDA = False
                        If Not IsDBNull(adodettagli.Fields("CodIVA5").Value) Then
                            If CodiceIVADaconsiderare(adodettagli.Fields("CodIVA5").Value) Then CDA = True
                        End If
                        If CDA Then
                            Skip = True
                            If adodettagli.Fields("tipodoc").Value = "N" Then
                                'NOTE DI VARIAZIONE
                                ImponibileImporti = ImponibileImporti + adodettagli.Fields("Imponibile5").Value
                                ImpostaImporti = ImpostaImporti + adodettagli.Fields("Imposta5").Value

                            Else
                                ImportoTotSogg = ImportoTotSogg + adodettagli.Fields("Imponibile5").Value
                                ImportoOmagSogg = ImportoOmagSogg + adodettagli.Fields("Imposta5").Value

                            End If
                        End If

                        adodettagli.MoveNext()

                    Loop
                    adodettagli.Close()
                    adodettagli = Nothing

                End If

                ' Skip is tested outside the lookup. This works because Skip was reset for this
                ' supplier and only the detail loop above can set it.
                If Skip Then

                    ' Supplier rows carry "X" in Dato(14). ImportoTot, EmRicevDiff, ImportoOmagg
                    ' and NDDiff are never added to in this pass, so Dato(15), Dato(16), Dato(24)
                    ' and Dato(25) reach the grid as 0. NDSempl and EmRicevSempl are counted but
                    ' not written.
                    Dato(14) = "X"
                    Dato(15) = VBL(TogliSpazi(ImportoTot), 9)
                    Dato(16) = VBL(TogliSpazi(EmRicevDiff), 9)
                    Dato(17) = "0"
                    Dato(18) = "0"
                    Dato(19) = VBL(TogliSpazi(ImportoTotSogg), 9)
                    Dato(20) = VBL(TogliSpazi(ImportoOmagSogg), 9)
                    Dato(21) = VBL(TogliSpazi(ImponibileImporti), 9)
                    Dato(22) = VBL(TogliSpazi(ImpostaImporti), 9)
                    Dato(23) = "0"
                    Dato(24) = VBL(TogliSpazi(ImportoOmagg), 9)
                    Dato(25) = VBL(TogliSpazi(NDDiff), 9)

                    Dim xDato As Integer
                    ' Columns 15 to 25 are normalised to Long as in pass three, with non-numeric
                    ' text becoming 0.
                    For xDato = 15 To 25
                        If Not IsNumeric(Dato(xDato)) Then
                            Dato(xDato) = 0
                        Else
                            Dato(xDato) = CLng(Dato(xDato))
                        End If
                    Next

                    frmModello.AggiungiRiga(rg, False, Dato(1), Dato(2), Dato(3), Dato(4), Dato(5), Dato(6), Dato(7), Dato(8), Dato(9), Dato(10), Dato(11), Dato(12), Dato(13), Dato(14), Dato(15), Dato(16), Dato(17), Dato(18), Dato(19), Dato(20), Dato(21), Dato(22), Dato(23), Dato(24), Dato(25))

                End If

            End If


' Every supplier that passed the identifier check advances the bar here, including domestic ones
' and those skipped by AnaEsteraBL_o_Intra. Only the missing-identifier check jumps past it to
' ProssimoFornitore.
AggiungiProgressive2:
            frmModello.pgbTempo.Value = frmModello.pgbTempo.Value + 1
ProssimoFornitore:
            adotestate.MoveNext()
        Loop
        adotestate.Close()
        adotestate = Nothing

        Application.DoEvents()

        ' BL totals are computed once, after both foreign passes have added their rows.
        frmModello.CalcolaTotali(rg)

        InsRigoDaImportazione = False

        ' The progress panel and bar are hidden only here on the normal path. The error path
        ' relies on RiabilitaModello instead.
        frmModello.stbPanelLeftTempo.Visible = False
        frmModello.pgbTempo.Visible = False
        ' On normal completion, the form is re-enabled and the cursor restored after both grids
        ' are complete.
        frmModello.Enabled = True
        frmModello.UseWaitCursor = False
        frmModello.Cursor = Cursors.Default
        Application.DoEvents()

        ' The file was deleted at the start, so finding it here means this run produced it.
        ' Otherwise a plain completion message is shown.
        If File.Exists(DesktopPath & "\abacospesometro2016.txt") Then
            If MsgBox("Riscontrate anomalie nei quadri importati. Vuoi visualizzare il file con le anomalie?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.Critical, "Controllo Import Abaco") = MsgBoxResult.Yes Then
                ' ApriLink receives the full desktop path and is called only when the user answers
                ' Yes.
                ApriLink(DesktopPath & "\abacospesometro2016.txt")
            End If
        Else
            MsgBox("Importazione terminata.", MsgBoxStyle.Information, "Importazione dati dettaglio Abaco")
        End If

        ' The connection opened by ApriDBMondoJalvevio is closed before the normal exit, so the
        ' error handler below never runs on success.
        BaseMondoJalvevioFatturazione.Close()

        Exit Sub

' Any runtime error in the four passes lands here. If GestioneERRORE returns anything but "N",
' Resume Next continues with the statement after the failing one, keeping the current party and
' its partial totals. On "N" the form is restored through RiabilitaModello, the connection is
' closed if still open, and the import ends.
errImportaAggregati:

        If GestioneERRORE(Err.Number, Err.Description, "Importazione dati dettaglio Abaco", False) <> "N" Then
            Resume Next
        End If

        RiabilitaModello()
        ' Closing an ADO connection that is already closed raises an error, so the state is
        ' checked first.
        If BaseMondoJalvevioFatturazione.State <> ObjectStateEnum.adStateClosed Then
            BaseMondoJalvevioFatturazione.Close()
        End If

    End Sub
End Module
