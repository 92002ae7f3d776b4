' Reads one year of issued and received document headers for the company in
' basModulo.CodAnaAzienda and fills six grids on frmModello, one pass per grid, in this order: FE,
' FR, NE, NR, FN and SE. Each pass opens rsTestata on the connection opened by
' basModulo.ApriDBMondoJalvevioParcellazione. It sizes the progress bar from the record count and
' filters each header with AnaEstera and AnaEsteraBL_o_Intra. It then adds up the taxable amount
' and the tax over the five IVA slots that CodiceIVADaconsiderare accepts, fills the shared Dato
' array, adds the row through frmModello.AggiungiRiga, and calls CalcolaTotali on the grid once
' the pass ends. Rows with no VAT number or fiscal code are passed to CreaLog. At the end, a log
' file on the desktop makes the user be asked whether to open it. The form stays disabled and
' InsRigoDaImportazione stays True for the whole run, and the connection is closed only after the
' last pass.
Partial Module basImportaZallaFenParc


#Region "importa dettagliato"
    ''' <summary>
    ''' Needs frmModello and its grids rptcFE, rptcFR, rptcNE, rptcNR, rptcFN and rptcSE, the
    ''' progress bar and the status panel, and the module-level Dato array. Each pass leaves Dato in
    ''' whatever state its last row set. Each later pass therefore calls SvuotaDato before filling a
    ''' row and does not rely on values from an earlier pass.
    ''' </summary>
    Private Sub ImportaDettagliato()

        ' From here on, a runtime error in any pass jumps to errori. There GestioneERRORE decides
        ' whether to resume at the statement after the failing one or to abandon the import.
        On Error GoTo errori

        ' The rest runs only when opening the connection returns True. On False the sub reaches
        ' Exit Sub without touching the form or showing any message.
        If basModulo.ApriDBMondoJalvevioParcellazione = True Then
            ' The same desktop path builds the log file name both here and in the final check, so
            ' the two must stay identical.
            Dim CDir As String = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)

            'ELIMINO IL FILE DI LOG SUL DESKTOP DEL PC
            If System.IO.File.Exists(CDir & "\abacospesometro2016.txt") Then
                ' The final check reads the mere presence of this file as "anomalies found".
                ' Deleting it first keeps a file left by an earlier run from being reported as a
                ' problem of this import.
                System.IO.File.Delete(CDir & "\abacospesometro2016.txt")
            End If

            ' Points at a different frmModello grid in each pass. AggiungiRiga and CalcolaTotali
            ' always act on whichever grid it holds at that moment.
            Dim gridexFE As Janus.Windows.GridEX.GridEX
            ' One Recordset serves all six passes. Each pass closes it before the next Open,
            ' because ADO refuses to open a Recordset that is already open.
            Dim rsTestata As New ADODB.Recordset
            Dim rs As New ADODB.Recordset
            Dim rsAppo As New ADODB.Recordset

            ' The Long literal 2015 is converted to the String "2015". The TESTATEDOC queries use
            ' it unquoted against YEAR(DATAFATTURA), while the TESTATEDOCACQ queries wrap it in
            ' quotes against YEAR(DATAOPERAZIONE). Changing the reference year means changing only
            ' this value.
            Dim AnnoRifer As String = 2015L
            ' Stays True while all the rows below go through AggiungiRiga, and is set back to
            ' False only after the last CalcolaTotali.
            basModulo.InsRigoDaImportazione = True

            'disabilito il form e visualizzo il cursore di attesa
            frmModello.Enabled = False
            ' Disabling the form and showing the wait cursor keep the user from editing the grids
            ' while the passes are appending to them.
            frmModello.UseWaitCursor = True
            frmModello.Cursor = Cursors.WaitCursor

            'visualizzo la progress bar
            frmModello.stbPanelLeftTempo.Visible = True
            frmModello.pgbTempo.Visible = True
            ' Lets the form repaint so that the progress bar and the cursor are visible before the
            ' first query blocks.
            Application.DoEvents()

            'SELEZIONA TUTTI I DOCUMENTI EMESSI
            gridexFE = frmModello.rptcFE
            ' Issued documents of types 1, 4, 7 and 8 for the company and year, with values
            ' concatenated into the SQL. In ADO, 1, 1, -1 are adOpenKeyset, adLockReadOnly and
            ' adCmdUnspecified. The keyset cursor is what allows MoveLast and a reliable
            ' RecordCount.
            rsTestata.Open("SELECT * FROM TESTATEDOC WHERE CODICEAZ=" & basModulo.CodAnaAzienda & " AND YEAR(DATAFATTURA)=" & AnnoRifer & " AND (TIPODOC='1' OR TIPODOC='4'  OR TIPODOC='7'  OR TIPODOC='8')", basModulo.BaseMondoJalvevioParcellazione, 1, 1, -1)
            If rsTestata.EOF = False Then
                ' Moving to the last row and back makes the keyset fetch every row, so RecordCount
                ' below is the full count rather than a partial one.
                rsTestata.MoveLast()
                rsTestata.MoveFirst()
                'imposto il massimo della progress bar
                frmModello.pgbTempo.Maximum = rsTestata.RecordCount + 1
                frmModello.pgbTempo.Value = frmModello.pgbTempo.Minimum
            End If
            ' Shared by the FE, FR and NR passes. Each one overwrites cDatofiscale for every row
            ' it processes.
            Dim cDatofiscale, cCodfiscale As String
            Dim nImponiMerce, nImposta As Long
            While rsTestata.EOF = False

                ' Only headers for which AnaEstera returns False are turned into FE rows. The
                ' other ones are still counted on the progress bar and are looked at again in the
                ' FN pass.
                If AnaEstera(rsTestata.Fields("CODICEANA").Value, "C") = False Then
                    SvuotaDato()
                    ' The VAT number is looked up first. The fiscal code is fetched only when the
                    ' VAT number is blank after Trim. A customer with both therefore shows only
                    ' the VAT number, and the fiscal code slot stays empty.
                    cDatofiscale = PIVAAna(rsTestata.Fields("CODICEANA").Value, "C")
                    cCodfiscale = ""
                    If Trim(cDatofiscale) = "" Then
                        cCodfiscale = CFAAna(rsTestata.Fields("CODICEANA").Value, "C")
                    End If

                    ' Both totals are declared outside the loop, so they must be zeroed for each
                    ' header, or one document's amounts would carry into the next.
                    nImponiMerce = 0
                    nImposta = 0

                    'controllo le prime 5 aliquote
                    If IsDBNull(rsTestata.Fields("CodIVA1").Value) = False Then
                        If CodiceIVADaconsiderare(rsTestata.Fields("CodIVA1").Value) = True Then
                            nImponiMerce = nImponiMerce + CLng(rsTestata.Fields("Imponibile1").Value)
                            nImposta = nImposta + CLng(rsTestata.Fields("Imposta1").Value)
                        End If
                    End If
                    If IsDBNull(rsTestata.Fields("CodIVA2").Value) = False Then
                        If CodiceIVADaconsiderare(rsTestata.Fields("CodIVA2").Value) = True Then
                            nImponiMerce = nImponiMerce + CLng(rsTestata.Fields("Imponibile2").Value)
                            nImposta = nImposta + CLng(rsTestata.Fields("Imposta2").Value)
                        End If
                    End If
                    If IsDBNull(rsTestata.Fields("CodIVA3").Value) = False Then
                        If CodiceIVADaconsiderare(rsTestata.Fields("CodIVA3").Value) = True Then
                            nImponiMerce = nImponiMerce + CLng(rsTestata.Fields("Imponibile3").Value)
                            nImposta = nImposta + CLng(rsTestata.Fields("Imposta3").Value)
                        End If
                    End If
                    If IsDBNull(rsTestata.Fields("CodIVA4").Value) = False Then
                        If CodiceIVADaconsiderare(rsTestata.Fields("CodIVA4").Value) = True Then
                            nImponiMerce = nImponiMerce + CLng(rsTestata.Fields("Imponibile4").Value)
                            nImposta = nImposta + CLng(rsTestata.Fields("Imposta4").Value)
                        End If
                    End If
                    If IsDBNull(rsTestata.Fields("CodIVA5").Value) = False Then
                        If CodiceIVADaconsiderare(rsTestata.Fields("CodIVA5").Value) = True Then
                            nImponiMerce = nImponiMerce + CLng(rsTestata.Fields("Imponibile5").Value)
                            nImposta = nImposta + CLng(rsTestata.Fields("Imposta5").Value)
                        End If
                    End If

                    ' In FE, slots 1 and 2 hold the VAT number and the upper-cased fiscal code.
                    ' Slots 3 to 6 are set blank explicitly, because the grid expects those
                    ' columns even though this pass has nothing for them.
                    Dato(1) = VBL(TogliSpazi(cDatofiscale), 11)                                  'partita iva
                    Dato(2) = UCase(VBL(TogliSpazi(cCodfiscale), 16))                            'codice fiscale
                    Dato(3) = ""
                    Dato(4) = ""
                    Dato(5) = ""
                    Dato(6) = ""                                                                 'stato Fattura

                    ' Both the registration date and the document date come from DataFattura. With
                    ' a DBNull date, slots 7 and 8 keep what SvuotaDato left. GeneralDate shows
                    ' only the date when the value has no time part.
                    If IsDBNull(rsTestata.Fields("DataFattura").Value) = False Then
                        Dato(7) = FormatDateTime(rsTestata.Fields("DataFattura").Value, DateFormat.GeneralDate)         'data di Registrazione
                    End If
                    If IsDBNull(rsTestata.Fields("DataFattura").Value) = False Then
                        Dato(8) = FormatDateTime(rsTestata.Fields("DataFattura").Value, DateFormat.GeneralDate)         'data documento
                    End If
                    If IsDBNull(rsTestata.Fields("NumeroFattura").Value) = False Then
                        Dato(9) = VBL(rsTestata.Fields("NumeroFattura").Value, 10)                  'numero documento
                    End If

                    ' The totals go into the grid as text, like every other slot, in slots 10 and
                    ' 11 right after the document number.
                    Dato(10) = VBL(TogliSpazi(nImponiMerce), 9)                                  'imponibile merce
                    Dato(11) = VBL(TogliSpazi(nImposta), 9)                                      'imposta

                    ' Concatenating both values before Trim means the entry is logged only when
                    ' both are blank. The row is still added to the grid afterwards, so a logged
                    ' document also appears with empty identifiers.
                    If Trim(cCodfiscale & cDatofiscale) = "" Then
                        CreaLog("FE-Fatture emesse: " & "La reg. N. " & CStr(rsTestata.Fields("NTestata").Value) & " doc. n." & Dato(9) & " del  " & Dato(7) & " con codice anagrafico " & rsTestata.Fields("RAGIONESOCIALE").Value & " non ha né partita iva né codice fiscale")
                    End If
                    ' Passes exactly slots 1 to 11 in order, so the FE grid's columns must match
                    ' this order. Adding a slot here needs a matching column.
                    frmModello.AggiungiRiga(gridexFE, False, Dato(1), Dato(2), Dato(3), Dato(4), Dato(5), Dato(6), Dato(7), Dato(8), Dato(9), Dato(10), Dato(11))
                    Application.DoEvents()
                End If

                ' Advances once for every header, including foreign ones skipped above. With 40
                ' headers, Value ends 40 above Minimum, one short of the maximum.
                frmModello.pgbTempo.Value += 1
                rsTestata.MoveNext()
            End While
            rsTestata.Close()
            Application.DoEvents()

            ' Runs once after the loop, so the FE totals cover every row added in this pass.
            frmModello.CalcolaTotali(gridexFE)

            'SELEZIONA TUTTI I DOCUMENTI RICEVUTI
            gridexFE = frmModello.rptcFR
            ' Received invoices use TESTATEDOCACQ with type 'A', and the year is taken from
            ' DATAOPERAZIONE instead of DATAFATTURA.
            rsTestata.Open("SELECT * FROM TESTATEDOCACQ WHERE CODICEAZ=" & basModulo.CodAnaAzienda & " AND YEAR(DATAOPERAZIONE)='" & AnnoRifer & "' AND TIPODOC='A'", basModulo.BaseMondoJalvevioParcellazione, 1, 1, -1)
            If rsTestata.EOF = False Then
                rsTestata.MoveLast()
                rsTestata.MoveFirst()
                'imposto il massimo della progress bar
                frmModello.pgbTempo.Maximum = rsTestata.RecordCount + 1
                frmModello.pgbTempo.Value = frmModello.pgbTempo.Minimum
            End If
            While rsTestata.EOF = False
                ' Domestic suppliers are handled here. The Else branch handles foreign ones, and
                ' only those for which AnaEsteraBL_o_Intra is False get a row.
                If AnaEstera(rsTestata.Fields("codiceana").Value, "F") = False Then
                    SvuotaDato()
                    ' Unlike FE, no fiscal code is fetched for suppliers, so Dato(2) is always
                    ' blank in FR and the log test looks only at the VAT number.
                    cDatofiscale = PIVAAna(rsTestata.Fields("codiceana").Value, "F")

                    ' Zeroed per header for the same reason as in FE, since the totals are shared
                    ' with that pass.
                    nImponiMerce = 0
                    nImposta = 0

                    'controllo le prime 5 aliquote
                    If IsDBNull(rsTestata.Fields("CodIVA1").Value) = False Then
                        If CodiceIVADaconsiderare(rsTestata.Fields("CodIVA1").Value) = True Then
                            nImponiMerce = nImponiMerce + CLng(rsTestata.Fields("Imponibile1").Value)
                            nImposta = nImposta + CLng(rsTestata.Fields("Imposta1").Value)
                        End If
                    End If
                    If IsDBNull(rsTestata.Fields("CodIVA2").Value) = False Then
                        If CodiceIVADaconsiderare(rsTestata.Fields("CodIVA2").Value) = True Then
                            nImponiMerce = nImponiMerce + CLng(rsTestata.Fields("Imponibile2").Value)
                            nImposta = nImposta + CLng(rsTestata.Fields("Imposta2").Value)
                        End If
                    End If
                    If IsDBNull(rsTestata.Fields("CodIVA3").Value) = False Then
                        If CodiceIVADaconsiderare(rsTestata.Fields("CodIVA3").Value) = True Then
                            nImponiMerce = nImponiMerce + CLng(rsTestata.Fields("Imponibile3").Value)
                            nImposta = nImposta + CLng(rsTestata.Fields("Imposta3").Value)
                        End If
                    End If
                    If IsDBNull(rsTestata.Fields("CodIVA4").Value) = False Then
                        If CodiceIVADaconsiderare(rsTestata.Fields("CodIVA4").Value) = True Then
                            nImponiMerce = nImponiMerce + CLng(rsTestata.Fields("Imponibile4").Value)
                            nImposta = nImposta + CLng(rsTestata.Fields("Imposta4").Value)
                        End If
                    End If
                    If IsDBNull(rsTestata.Fields("CodIVA5").Value) = False Then
                        If CodiceIVADaconsiderare(rsTestata.Fields("CodIVA5").Value) = True Then
                            nImponiMerce = nImponiMerce + CLng(rsTestata.Fields("Imponibile5").Value)
                            nImposta = nImposta + CLng(rsTestata.Fields("Imposta5").Value)
                        End If
                    End If

                    ' The FR layout differs from FE. Slot 3 holds DataFattura, slot 4
                    ' DataOperazione, slots 5 to 7 are blank and slots 8 and 9 hold the totals.
                    Dato(1) = VBL(TogliSpazi(cDatofiscale), 11)                               'partita iva
                    Dato(2) = ""
                    If IsDBNull(rsTestata.Fields("DataFattura").Value) = False Then
                        Dato(3) = FormatDateTime(rsTestata.Fields("DataFattura").Value, DateFormat.GeneralDate)         'data di Registrazione
                    End If
                    If IsDBNull(rsTestata.Fields("DataOperazione").Value) = False Then
                        Dato(4) = FormatDateTime(rsTestata.Fields("DataOperazione").Value, DateFormat.GeneralDate)
                    End If

                    Dato(5) = ""
                    Dato(6) = ""                                                          'stato Fattura
                    Dato(7) = ""                                                          'numero documento
                    Dato(8) = VBL(TogliSpazi(nImponiMerce), 9)                            'imponibile merce
                    Dato(9) = VBL(TogliSpazi(nImposta), 9)                                'imposta

                    ' The log message uses Dato(4), the operation date, so a header whose
                    ' DataOperazione is DBNull is logged with whatever SvuotaDato left in that
                    ' slot.
                    If Trim(cDatofiscale) = "" Then
                        CreaLog("FR-Fatture ricevute: " & "La reg. N. " & CStr(rsTestata.Fields("NTestata").Value) & "  del  " & Dato(4) & " con codice anagrafico " & rsTestata.Fields("RAGIONESOCIALE").Value & " non ha partita iva.")
                    End If
                    ' Nine values here, against eleven in FE. The FR grid has its own column
                    ' layout.
                    frmModello.AggiungiRiga(gridexFE, False, Dato(1), Dato(2), Dato(3), Dato(4), Dato(5), Dato(6), Dato(7), Dato(8), Dato(9))
                    Application.DoEvents()
                Else

                    'fornitore estero
                    If AnaEsteraBL_o_Intra(rsTestata.Fields("CODICEANA").Value, "F") = False Then
                        ' The VAT number is read with the company's own code, CodAnaAzienda, not
                        ' the supplier's. These foreign-supplier rows therefore carry the
                        ' company's number in the same FR grid. This branch runs only when
                        ' AnaEsteraBL_o_Intra returns False.
                        cDatofiscale = PIVAAna(basModulo.CodAnaAzienda, "F")

                        nImponiMerce = 0
                        nImposta = 0

                        'controllo le prime 5 aliquote
                        If IsDBNull(rsTestata.Fields("CodIVA1").Value) = False Then
                            If CodiceIVADaconsiderare(rsTestata.Fields("CodIVA1").Value) = True Then
                                nImponiMerce = nImponiMerce + CLng(rsTestata.Fields("Imponibile1").Value)
                                nImposta = nImposta + CLng(rsTestata.Fields("Imposta1").Value)
                            End If
                        End If
                        If IsDBNull(rsTestata.Fields("CodIVA2").Value) = False Then
                            If CodiceIVADaconsiderare(rsTestata.Fields("CodIVA2").Value) = True Then
                                nImponiMerce = nImponiMerce + CLng(rsTestata.Fields("Imponibile2").Value)
                                nImposta = nImposta + CLng(rsTestata.Fields("Imposta2").Value)
                            End If
                        End If
                        If IsDBNull(rsTestata.Fields("CodIVA3").Value) = False Then
                            If CodiceIVADaconsiderare(rsTestata.Fields("CodIVA3").Value) = True Then
                                nImponiMerce = nImponiMerce + CLng(rsTestata.Fields("Imponibile3").Value)
                                nImposta = nImposta + CLng(rsTestata.Fields("Imposta3").Value)
                            End If
                        End If
                        If IsDBNull(rsTestata.Fields("CodIVA4").Value) = False Then
                            If CodiceIVADaconsiderare(rsTestata.Fields("CodIVA4").Value) = True Then
                                nImponiMerce = nImponiMerce + CLng(rsTestata.Fields("Imponibile4").Value)
                                nImposta = nImposta + CLng(rsTestata.Fields("Imposta4").Value)
                            End If
                        End If
                        If IsDBNull(rsTestata.Fields("CodIVA5").Value) = False Then
                            If CodiceIVADaconsiderare(rsTestata.Fields("CodIVA5").Value) = True Then
                                nImponiMerce = nImponiMerce + CLng(rsTestata.Fields("Imponibile5").Value)
                                nImposta = nImposta + CLng(rsTestata.Fields("Imposta5").Value)
                            End If
                        End If

                        Dato(1) = VBL(TogliSpazi(cDatofiscale), 11)            'partita iva
                        Dato(2) = ""
                        If IsDBNull(rsTestata.Fields("datafattura").Value) = False Then
                            Dato(3) = FormatDateTime(rsTestata.Fields("datafattura").Value, DateFormat.GeneralDate)  'data di Registrazione
                        End If
                        If IsDBNull(rsTestata.Fields("DataOperazione").Value) = False Then
                            Dato(4) = FormatDateTime(rsTestata.Fields("DataOperazione").Value, DateFormat.GeneralDate)
                        End If
                        Dato(5) = ""
                        Dato(6) = ""                                            'stato Fattura
                        Dato(7) = ""                                            'numero documento
                        Dato(8) = VBL(TogliSpazi(nImponiMerce), 9)              'imponibile merce
                        Dato(9) = VBL(TogliSpazi(nImposta), 9)                  'imposta

                        If Trim(cDatofiscale) = "" Then
                            CreaLog("FR-Fatture ricevute: " & "La reg. N. " & CStr(rsTestata.Fields("NTestata").Value) & "  del  " & Dato(4) & " con codice anagrafico " & rsTestata.Fields("RAGIONESOCIALE").Value & " non ha partita iva.")
                        End If
                        frmModello.AggiungiRiga(gridexFE, False, Dato(1), Dato(2), Dato(3), Dato(4), Dato(5), Dato(6), Dato(7), Dato(8), Dato(9))
                        Application.DoEvents()
                    End If
                End If
                ' Runs for every header, domestic or foreign, so FR progress follows the full
                ' record count.
                frmModello.pgbTempo.Value += 1
                rsTestata.MoveNext()
            End While
            rsTestata.Close()
            Application.DoEvents()

            frmModello.CalcolaTotali(gridexFE)

            'SELEZIONA LE NOTE DI VARIAZIONE EMESSE
            gridexFE = frmModello.rptcNE
            ' Issued variation notes are the TESTATEDOC rows of type '2', filtered by company and
            ' DATAFATTURA year like FE.
            rsTestata.Open("SELECT * FROM TESTATEDOC WHERE CODICEAZ=" & basModulo.CodAnaAzienda & " AND YEAR(DATAFATTURA)=" & AnnoRifer & " AND TIPODOC='2'", basModulo.BaseMondoJalvevioParcellazione, 1, 1, -1)
            If rsTestata.EOF = False Then
                rsTestata.MoveLast()
                rsTestata.MoveFirst()
                'imposto il massimo della progress bar
                frmModello.pgbTempo.Maximum = rsTestata.RecordCount + 1
                frmModello.pgbTempo.Value = frmModello.pgbTempo.Minimum
            End If
            ' Separate variables keep the NE values apart from the FE and FR ones declared above.
            Dim cDatofiscaleNE, cCodfiscaleNE As String
            While rsTestata.EOF = False

                If AnaEstera(rsTestata.Fields("codiceana").Value, "C") = False Then
                    SvuotaDato()
                    cDatofiscaleNE = PIVAAna(rsTestata.Fields("codiceana").Value, "C")
                    cCodfiscaleNE = ""
                    ' This test has no Trim, unlike FE. A VAT number made only of spaces does not
                    ' trigger the fiscal-code lookup here, while it does in FE.
                    If cDatofiscaleNE = "" Then
                        cCodfiscaleNE = CFAAna(rsTestata.Fields("codiceana").Value, "C")
                    End If

                    ' In VB.NET, a Dim without an initialiser inside a loop body keeps its value
                    ' from the previous iteration. The two assignments below are what make every
                    ' note start from 0.
                    Dim nImponiMerceNE, nImpostaNE As Long
                    nImponiMerceNE = 0
                    nImpostaNE = 0

                    'controllo le prime 5 aliquote
                    If IsDBNull(rsTestata.Fields("CodIVA1").Value) = False Then
                        If CodiceIVADaconsiderare(rsTestata.Fields("CodIVA1").Value) = True Then
                            nImponiMerceNE = nImponiMerceNE + CLng(rsTestata.Fields("Imponibile1").Value)
                            nImpostaNE = nImpostaNE + CLng(rsTestata.Fields("Imposta1").Value)
                        End If
                    End If
                    If IsDBNull(rsTestata.Fields("CodIVA2").Value) = False Then
                        If CodiceIVADaconsiderare(rsTestata.Fields("CodIVA2").Value) = True Then
                            nImponiMerceNE = nImponiMerceNE + CLng(rsTestata.Fields("Imponibile2").Value)
                            nImpostaNE = nImpostaNE + CLng(rsTestata.Fields("Imposta2").Value)
                        End If
                    End If
                    If IsDBNull(rsTestata.Fields("CodIVA3").Value) = False Then
                        If CodiceIVADaconsiderare(rsTestata.Fields("CodIVA3").Value) = True Then
                            nImponiMerceNE = nImponiMerceNE + CLng(rsTestata.Fields("Imponibile3").Value)
                            nImpostaNE = nImpostaNE + CLng(rsTestata.Fields("Imposta3").Value)
                        End If
                    End If
                    If IsDBNull(rsTestata.Fields("CodIVA4").Value) = False Then
                        If CodiceIVADaconsiderare(rsTestata.Fields("CodIVA4").Value) = True Then
                            nImponiMerceNE = nImponiMerceNE + CLng(rsTestata.Fields("Imponibile4").Value)
                            nImpostaNE = nImpostaNE + CLng(rsTestata.Fields("Imposta4").Value)
                        End If
                    End If
                    If IsDBNull(rsTestata.Fields("CodIVA5").Value) = False Then
                        If CodiceIVADaconsiderare(rsTestata.Fields("CodIVA5").Value) = True Then
                            nImponiMerceNE = nImponiMerceNE + CLng(rsTestata.Fields("Imponibile5").Value)
                            nImpostaNE = nImpostaNE + CLng(rsTestata.Fields("Imposta5").Value)
                        End If
                    End If

                    ' NE layout: slot 1 VAT number, slot 2 fiscal code, slots 3 and 4 both
                    ' DataFattura, slot 5 the note number, slots 6 and 7 the totals.
                    Dato(1) = VBL(TogliSpazi(cDatofiscaleNE), 11)          'PARTITA IVA
                    Dato(2) = UCase(VBL(TogliSpazi(cCodfiscaleNE), 16))    'codice fiscale
                    If IsDBNull(rsTestata.Fields("datafattura").Value) = False Then
                        Dato(3) = FormatDateTime(rsTestata.Fields("datafattura").Value, DateFormat.GeneralDate)         'DATA NOTA DI VARIAZIONE
                    End If
                    If IsDBNull(rsTestata.Fields("datafattura").Value) = False Then
                        Dato(4) = FormatDateTime(rsTestata.Fields("datafattura").Value, DateFormat.GeneralDate)         'DATA DOCUMENTO
                    End If
                    If IsDBNull(rsTestata.Fields("NUMEROFATTURA").Value) = False Then
                        Dato(5) = VBL(rsTestata.Fields("NUMEROFATTURA").Value, 10)                  'NUMERO DOCUMENTO
                    End If
                    Dato(6) = VBL(TogliSpazi(nImponiMerceNE), 9)            'IMPONIBILE MERCE
                    Dato(7) = VBL(TogliSpazi(nImpostaNE), 9)                'IMPOSTA

                    ' Same rule as FE: the entry is logged only when both identifiers are blank,
                    ' and the row is still added.
                    If Trim(cCodfiscaleNE & cDatofiscaleNE) = "" Then
                        CreaLog("NE-Note variazione emesse: " & "La reg. N. " & CStr(rsTestata.Fields("NTestata").Value) & " doc. n." & Dato(5) & " del  " & Dato(3) & " con codice anagrafico " & rsTestata.Fields("RAGIONESOCIALE").Value & " non ha ne partita iva ne codice fiscale")
                    End If
                    ' Seven values, matching the NE grid's columns.
                    frmModello.AggiungiRiga(gridexFE, False, Dato(1), Dato(2), Dato(3), Dato(4), Dato(5), Dato(6), Dato(7))
                    Application.DoEvents()
                End If

                frmModello.pgbTempo.Value += 1
                rsTestata.MoveNext()
            End While
            rsTestata.Close()
            Application.DoEvents()
            frmModello.CalcolaTotali(gridexFE)

            'SELEZIONA LE NOTE DI VARIAZIONE RICEVUTE
            gridexFE = frmModello.rptcNR
            ' Received variation notes are the TESTATEDOCACQ rows of type 'N'. The same selection
            ' is read again in the SE pass.
            rsTestata.Open("SELECT * FROM TESTATEDOCACQ WHERE CODICEAZ=" & basModulo.CodAnaAzienda & " AND YEAR(DATAOPERAZIONE)='" & AnnoRifer & "' AND TIPODOC='N'", basModulo.BaseMondoJalvevioParcellazione, 1, 1, -1)
            If rsTestata.EOF = False Then
                rsTestata.MoveLast()
                rsTestata.MoveFirst()
                'imposto il massimo della progress bar
                frmModello.pgbTempo.Maximum = rsTestata.RecordCount + 1
                frmModello.pgbTempo.Value = frmModello.pgbTempo.Minimum
            End If
            While rsTestata.EOF = False
                ' Only domestic suppliers get an NR row. Foreign ones are picked up in the SE pass
                ' when AnaEsteraBL_o_Intra is False.
                If AnaEstera(rsTestata.Fields("codiceana").Value, "F") = False Then
                    SvuotaDato()
                    cDatofiscale = PIVAAna(rsTestata.Fields("codiceana").Value, "F")

                    ' Zeroed explicitly because a block-level Dim keeps its value across
                    ' iterations.
                    Dim nImponiMerceNR, nImpostaNR As Long
                    nImponiMerceNR = 0
                    nImpostaNR = 0

                    'controllo le prime 5 aliquote
                    If IsDBNull(rsTestata.Fields("CodIVA1").Value) = False Then
                        If CodiceIVADaconsiderare(rsTestata.Fields("CodIVA1").Value) = True Then
                            nImponiMerceNR = nImponiMerceNR + CLng(rsTestata.Fields("Imponibile1").Value)
                            nImpostaNR = nImpostaNR + CLng(rsTestata.Fields("Imposta1").Value)
                        End If
                    End If
                    If IsDBNull(rsTestata.Fields("CodIVA2").Value) = False Then
                        If CodiceIVADaconsiderare(rsTestata.Fields("CodIVA2").Value) = True Then
                            nImponiMerceNR = nImponiMerceNR + CLng(rsTestata.Fields("Imponibile2").Value)
                            nImpostaNR = nImpostaNR + CLng(rsTestata.Fields("Imposta2").Value)
                        End If
                    End If
                    If IsDBNull(rsTestata.Fields("CodIVA3").Value) = False Then
                        If CodiceIVADaconsiderare(rsTestata.Fields("CodIVA3").Value) = True Then
                            nImponiMerceNR = nImponiMerceNR + CLng(rsTestata.Fields("Imponibile3").Value)
                            nImpostaNR = nImpostaNR + CLng(rsTestata.Fields("Imposta3").Value)
                        End If
                    End If
                    If IsDBNull(rsTestata.Fields("CodIVA4").Value) = False Then
                        If CodiceIVADaconsiderare(rsTestata.Fields("CodIVA4").Value) = True Then
                            nImponiMerceNR = nImponiMerceNR + CLng(rsTestata.Fields("Imponibile4").Value)
                            nImpostaNR = nImpostaNR + CLng(rsTestata.Fields("Imposta4").Value)
                        End If
                    End If
                    If IsDBNull(rsTestata.Fields("CodIVA5").Value) = False Then
                        If CodiceIVADaconsiderare(rsTestata.Fields("CodIVA5").Value) = True Then
                            nImponiMerceNR = nImponiMerceNR + CLng(rsTestata.Fields("Imponibile5").Value)
                            nImpostaNR = nImpostaNR + CLng(rsTestata.Fields("Imposta5").Value)
                        End If
                    End If

                    ' NR layout: slot 1 VAT number, slot 2 DataFattura, slot 3 DataOperazione,
                    ' slots 4 and 5 the totals.
                    Dato(1) = VBL(TogliSpazi(cDatofiscale), 11)            'PARTITA IVA
                    If IsDBNull(rsTestata.Fields("datafattura").Value) = False Then
                        Dato(2) = FormatDateTime(rsTestata.Fields("datafattura").Value, DateFormat.GeneralDate)         'DATA NOTA VARIAZIONE 
                    End If
                    If IsDBNull(rsTestata.Fields("DataOperazione").Value) = False Then
                        Dato(3) = FormatDateTime(rsTestata.Fields("DataOperazione").Value, DateFormat.GeneralDate)
                    End If
                    Dato(4) = VBL(TogliSpazi(nImponiMerceNR), 9)           'IMPONIBILE MERCE
                    Dato(5) = VBL(TogliSpazi(nImpostaNR), 9)               'IMPOSTA

                    ' The log message uses Dato(2), the DataFattura slot, where FR uses the
                    ' operation date.
                    If Trim(cDatofiscale) = "" Then
                        CreaLog("NR-Note variazione ricevute: " & "La reg. N. " & CStr(rsTestata.Fields("NTestata").Value) & "  del  " & Dato(2) & " con codice anagrafico " & rsTestata.Fields("RAGIONESOCIALE").Value & " non ha partita iva.")
                    End If
                    ' Five values, matching the NR grid.
                    frmModello.AggiungiRiga(gridexFE, False, Dato(1), Dato(2), Dato(3), Dato(4), Dato(5))
                    Application.DoEvents()
                    ' Here the increment sits inside the AnaEstera test, so skipped headers do not
                    ' advance the bar. With 10 headers of which 3 are foreign, Value ends 7 above
                    ' Minimum.
                    frmModello.pgbTempo.Value += 1
                End If
                rsTestata.MoveNext()
            End While
            rsTestata.Close()
            Application.DoEvents()

            ' Totals for the NR grid after its last row.
            frmModello.CalcolaTotali(gridexFE)

            'SELEZIONA LE DOGANE EMESSE
            gridexFE = frmModello.rptcFN
            ' This is the same selection as the issued invoices. FE took the customers for which
            ' AnaEstera is False. This pass takes the foreign ones for which
            ' AnaEsteraBL_o_Intra is False. A document passes at most one of the two tests.
            rsTestata.Open("SELECT * FROM TESTATEDOC WHERE CODICEAZ=" & basModulo.CodAnaAzienda & " AND YEAR(DATAFATTURA)=" & AnnoRifer & " AND (TIPODOC='1' OR TIPODOC='4'  OR TIPODOC='7'  OR TIPODOC='8')", basModulo.BaseMondoJalvevioParcellazione, 1, 1, -1)
            ' Same sizing as the FE pass, since the query returns the same headers.
            If rsTestata.EOF = False Then
                rsTestata.MoveLast()
                rsTestata.MoveFirst()
                'imposto il massimo della progress bar
                frmModello.pgbTempo.Maximum = rsTestata.RecordCount + 1
                frmModello.pgbTempo.Value = frmModello.pgbTempo.Minimum
            End If
            While rsTestata.EOF = False
                ' Both tests must hold: the customer is foreign, and AnaEsteraBL_o_Intra returns
                ' False. Any other header only advances the progress bar.
                If AnaEstera(rsTestata.Fields("codiceana").Value, "C") = True Then
                    If AnaEsteraBL_o_Intra(rsTestata.Fields("codiceana").Value, "C") = False Then

                        SvuotaDato()

                        ' Both Recordsets are declared inside the block, so each qualifying header
                        ' gets new objects.
                        Dim rsClienti As New ADODB.Recordset
                        Dim rsAnaPartite As New ADODB.Recordset
                        ' The CLIENTI row is found by the header's CodiceAna concatenated into the
                        ' SQL. When no such row exists, nothing is added to the FN grid for that
                        ' document.
                        rsClienti.Open("SELECT * FROM CLIENTI WHERE CodiceAna=" & rsTestata.Fields("codiceana").Value & "", basModulo.BaseMondoJalvevioParcellazione, 1, 1, -1)

                        If rsClienti.EOF = False Then

                            Dim cPIVAAna, NumerifiscaliCliente As String
                            cPIVAAna = PIVAAna(rsTestata.Fields("codiceana").Value, "C")
                            NumerifiscaliCliente = ""
                            If cPIVAAna = "" Then
                                NumerifiscaliCliente = CFAAna(rsTestata.Fields("codiceana").Value, "C")
                            End If

                            ' A block-level Dim keeps its value between iterations, so both totals
                            ' are reset for every qualifying document.
                            Dim nImponiMerceNF, nImpostaNF As Long
                            nImponiMerceNF = 0
                            nImpostaNF = 0

                            'controllo le prime 5 aliquote
                            If IsDBNull(rsTestata.Fields("CodIVA1").Value) = False Then
                                If CodiceIVADaconsiderare(rsTestata.Fields("CodIVA1").Value) = True Then
                                    nImponiMerceNF = nImponiMerceNF + CLng(rsTestata.Fields("Imponibile1").Value)
                                    nImpostaNF = nImpostaNF + CLng(rsTestata.Fields("Imposta1").Value)
                                End If
                            End If
                            If IsDBNull(rsTestata.Fields("CodIVA2").Value) = False Then
                                If CodiceIVADaconsiderare(rsTestata.Fields("CodIVA2").Value) = True Then
                                    nImponiMerceNF = nImponiMerceNF + CLng(rsTestata.Fields("Imponibile2").Value)
                                    nImpostaNF = nImpostaNF + CLng(rsTestata.Fields("Imposta2").Value)
                                End If
                            End If
                            If IsDBNull(rsTestata.Fields("CodIVA3").Value) = False Then
                                If CodiceIVADaconsiderare(rsTestata.Fields("CodIVA3").Value) = True Then
                                    nImponiMerceNF = nImponiMerceNF + CLng(rsTestata.Fields("Imponibile3").Value)
                                    nImpostaNF = nImpostaNF + CLng(rsTestata.Fields("Imposta3").Value)
                                End If
                            End If
                            If IsDBNull(rsTestata.Fields("CodIVA4").Value) = False Then
                                If CodiceIVADaconsiderare(rsTestata.Fields("CodIVA4").Value) = True Then
                                    nImponiMerceNF = nImponiMerceNF + CLng(rsTestata.Fields("Imponibile4").Value)
                                    nImpostaNF = nImpostaNF + CLng(rsTestata.Fields("Imposta4").Value)
                                End If
                            End If
                            If IsDBNull(rsTestata.Fields("CodIVA5").Value) = False Then
                                If CodiceIVADaconsiderare(rsTestata.Fields("CodIVA5").Value) = True Then
                                    nImponiMerceNF = nImponiMerceNF + CLng(rsTestata.Fields("Imponibile5").Value)
                                    nImpostaNF = nImpostaNF + CLng(rsTestata.Fields("Imposta5").Value)
                                End If
                            End If

                            ' The customer's name and town go into slots 7 and 8 with widths 60
                            ' and 40. A DBNull field leaves the slot as SvuotaDato set it.
                            If IsDBNull(rsClienti.Fields("RagioneSociale").Value) = False Then
                                Dato(7) = VBL(rsClienti.Fields("RagioneSociale").Value, 60)
                            End If
                            If IsDBNull(rsClienti.Fields("Comune").Value) = False Then
                                Dato(8) = VBL(rsClienti.Fields("Comune").Value, 40)
                            End If

                            ' Slot 9 gets the CODICESTERO value converted by
                            ' CodiceStato_da_CODICESTERO, with width 3. No DBNull check is made on
                            ' this field before the call.
                            Dato(9) = VBL(TogliSpazi(CodiceStato_da_CODICESTERO(rsClienti.Fields("CODICESTERO").Value)), 3)
                            ' The street goes into slot 10 first, and the number is then appended
                            ' after a space, still capped at 40. For example "Via Roma" and "12"
                            ' give "Via Roma 12". With a DBNull street, the number is appended to
                            ' whatever slot 10 already held.
                            If IsDBNull(rsClienti.Fields("Indirizzo").Value) = False Then
                                Dato(10) = VBL(rsClienti.Fields("Indirizzo").Value, 40)
                            End If

                            If IsDBNull(rsClienti.Fields("NumeroCivico").Value) = False Then
                                Dato(10) = VBL(Dato(10) & " " & rsClienti.Fields("NumeroCivico").Value, 40)
                            End If

                            ' Slots 11 and 12 both start from DataFattura, so they are either both
                            ' filled or both left untouched.
                            If IsDBNull(rsTestata.Fields("datafattura").Value) = False Then
                                Dato(11) = FormatDateTime(rsTestata.Fields("datafattura").Value, DateFormat.GeneralDate)
                            End If
                            If IsDBNull(rsTestata.Fields("datafattura").Value) = False Then
                                Dato(12) = FormatDateTime(rsTestata.Fields("datafattura").Value, DateFormat.GeneralDate)
                            End If

                            'se la data operazione è nei campi dogana non metto piu la data di registrazione ma lascio in bianco
                            If Trim(Dato(12)) <> "" Then
                                Dato(11) = ""
                            End If

                            ' The document number goes into slot 13 with width 10, as in FE.
                            If IsDBNull(rsTestata.Fields("numerofattura").Value) = False Then
                                Dato(13) = VBL(rsTestata.Fields("numerofattura").Value, 10)
                            End If

                            Dato(14) = ""
                            ' The totals go into slots 15 and 16, which are the last two values
                            ' handed to AggiungiRiga.
                            Dato(15) = VBL(TogliSpazi(nImponiMerceNF), 9)
                            Dato(16) = VBL(TogliSpazi(nImpostaNF), 9)

                            ' Passes slots 1 to 13, then 15 and 16, which is fifteen values. This
                            ' pass never assigns slots 1 to 6, so they carry what SvuotaDato left.
                            frmModello.AggiungiRiga(gridexFE, False, Dato(1), Dato(2), Dato(3), Dato(4), Dato(5), Dato(6), Dato(7), Dato(8), Dato(9), Dato(10), Dato(11), Dato(12), Dato(13), Dato(15), Dato(16))
                            Application.DoEvents()
                        End If

                    End If
                End If

                ' Advances for every header, including those not matching the foreign tests.
                frmModello.pgbTempo.Value += 1
                rsTestata.MoveNext()
            End While
            rsTestata.Close()
            ' Totals for the FN grid. No DoEvents precedes it here, unlike the other passes.
            frmModello.CalcolaTotali(gridexFE)


            'SELEZIONA LE DOGANE RICEVUTE E SCARICO PER RESIDENTI
            gridexFE = frmModello.rptcSE
            ' This is the same selection as the received notes. Here only foreign suppliers for
            ' which AnaEsteraBL_o_Intra is False are kept.
            rsTestata.Open("SELECT * FROM TESTATEDOCACQ WHERE CODICEAZ=" & basModulo.CodAnaAzienda & " AND YEAR(DATAOPERAZIONE)='" & AnnoRifer & "' AND TIPODOC='N'", basModulo.BaseMondoJalvevioParcellazione, 1, 1, -1)
            If rsTestata.EOF = False Then
                rsTestata.MoveLast()
                rsTestata.MoveFirst()
                'imposto il massimo della progress bar
                frmModello.pgbTempo.Maximum = rsTestata.RecordCount + 1
                frmModello.pgbTempo.Value = frmModello.pgbTempo.Minimum
            End If
            While rsTestata.EOF = False
                ' Only foreign suppliers for which AnaEsteraBL_o_Intra returns False are kept.
                ' These are exactly the headers the NR pass skipped.
                If AnaEstera(rsTestata.Fields("codiceana").Value, "F") = True Then
                    If AnaEsteraBL_o_Intra(rsTestata.Fields("codiceana").Value, "F") = False Then
                        SvuotaDato()
                        Dim rsFornitori As New ADODB.Recordset
                        Dim rsAnaPartite As New ADODB.Recordset
                        ' The supplier's FORNITORI row is found by CodiceAna. When it is missing,
                        ' the document adds no SE row.
                        rsFornitori.Open("SELECT * FROM FORNITORI WHERE CodiceAna=" & rsTestata.Fields("codiceana").Value & "", basModulo.BaseMondoJalvevioParcellazione, 1, 1, -1)

                        If rsFornitori.EOF = False Then

                            Dim cPIVAAna, NumerifiscaliFornitore As String
                            cPIVAAna = PIVAAna(rsTestata.Fields("codiceana").Value, "F")
                            NumerifiscaliFornitore = ""
                            If cPIVAAna = "" Then
                                NumerifiscaliFornitore = CFAAna(rsTestata.Fields("codiceana").Value, "F")
                            End If

                            ' Reset for each qualifying document, because a block-level Dim keeps
                            ' its previous value.
                            Dim nImponiMerceNF, nImpostaNF As Long
                            nImponiMerceNF = 0
                            nImpostaNF = 0

                            'controllo le prime 5 aliquote
                            If IsDBNull(rsTestata.Fields("CodIVA1").Value) = False Then
                                If CodiceIVADaconsiderare(rsTestata.Fields("CodIVA1").Value) = True Then
                                    nImponiMerceNF = nImponiMerceNF + CLng(rsTestata.Fields("Imponibile1").Value)
                                    nImpostaNF = nImpostaNF + CLng(rsTestata.Fields("Imposta1").Value)
                                End If
                            End If
                            If IsDBNull(rsTestata.Fields("CodIVA2").Value) = False Then
                                If CodiceIVADaconsiderare(rsTestata.Fields("CodIVA2").Value) = True Then
                                    nImponiMerceNF = nImponiMerceNF + CLng(rsTestata.Fields("Imponibile2").Value)
                                    nImpostaNF = nImpostaNF + CLng(rsTestata.Fields("Imposta2").Value)
                                End If
                            End If
                            If IsDBNull(rsTestata.Fields("CodIVA3").Value) = False Then
                                If CodiceIVADaconsiderare(rsTestata.Fields("CodIVA3").Value) = True Then
                                    nImponiMerceNF = nImponiMerceNF + CLng(rsTestata.Fields("Imponibile3").Value)
                                    nImpostaNF = nImpostaNF + CLng(rsTestata.Fields("Imposta3").Value)
                                End If
                            End If
                            If IsDBNull(rsTestata.Fields("CodIVA4").Value) = False Then
                                If CodiceIVADaconsiderare(rsTestata.Fields("CodIVA4").Value) = True Then
                                    nImponiMerceNF = nImponiMerceNF + CLng(rsTestata.Fields("Imponibile4").Value)
                                    nImpostaNF = nImpostaNF + CLng(rsTestata.Fields("Imposta4").Value)
                                End If
                            End If
                            If IsDBNull(rsTestata.Fields("CodIVA5").Value) = False Then
                                If CodiceIVADaconsiderare(rsTestata.Fields("CodIVA5").Value) = True Then
                                    nImponiMerceNF = nImponiMerceNF + CLng(rsTestata.Fields("Imponibile5").Value)
                                    nImpostaNF = nImpostaNF + CLng(rsTestata.Fields("Imposta5").Value)
                                End If
                            End If
                            ' Name, town, country code and address are filled into slots 7 to 10
                            ' by the same rules as in FN, here from the supplier record.
                            If IsDBNull(rsFornitori.Fields("RagioneSociale").Value) = False Then
                                Dato(7) = VBL(rsFornitori.Fields("RagioneSociale").Value, 60)
                            End If
                            If IsDBNull(rsFornitori.Fields("Comune").Value) = False Then
                                Dato(8) = VBL(rsFornitori.Fields("Comune").Value, 40)
                            End If

                            Dato(9) = VBL(TogliSpazi(CodiceStato_da_CODICESTERO(rsFornitori.Fields("CODICESTERO").Value)), 3)
                            If IsDBNull(rsFornitori.Fields("Indirizzo").Value) = False Then
                                Dato(10) = VBL(rsFornitori.Fields("Indirizzo").Value, 40)
                            End If

                            If IsDBNull(rsFornitori.Fields("NumeroCivico").Value) = False Then
                                Dato(10) = VBL(Dato(10) & " " & rsFornitori.Fields("NumeroCivico").Value, 40)
                            End If

                            ' Slot 11 starts blank and is filled from the raw PartitaIVA column
                            ' only when slot 6 or slot 9 equals "037". Slot 6 is not assigned in
                            ' this pass, so that test sees only the value SvuotaDato left.
                            Dato(11) = ""

                            If Dato(6) = "037" Then Dato(11) = VBL(rsFornitori.Fields("PartitaIVA").Value, 11)
                            If Dato(9) = "037" Then Dato(11) = VBL(rsFornitori.Fields("PartitaIVA").Value, 11)

                            ' Slot 12 takes DataFattura and slot 13 takes DataOperazione. Unlike
                            ' FN, both dates are kept.
                            If IsDBNull(rsTestata.Fields("datafattura").Value) = False Then
                                Dato(12) = FormatDateTime(rsTestata.Fields("datafattura").Value, DateFormat.GeneralDate)
                            End If
                            If IsDBNull(rsTestata.Fields("DataOperazione").Value) = False Then
                                Dato(13) = FormatDateTime(rsTestata.Fields("DataOperazione").Value, DateFormat.GeneralDate)
                            End If

                            If IsDBNull(rsTestata.Fields("DataOperazione").Value) = False Then
                                Dato(14) = FormatDateTime(rsTestata.Fields("DataOperazione").Value, DateFormat.GeneralDate)
                            End If

                            If IsDBNull(rsTestata.Fields("numerofattura").Value) = False Then
                                Dato(14) = VBL(rsTestata.Fields("numerofattura").Value, 10)
                            End If

                            ' The totals go into slots 15 and 16, as in FN.
                            Dato(15) = VBL(TogliSpazi(nImponiMerceNF), 9)
                            Dato(16) = VBL(TogliSpazi(nImpostaNF), 9)

                            ' Same fifteen-value shape as the FN row, so the SE grid shares that
                            ' column layout.
                            frmModello.AggiungiRiga(gridexFE, False, Dato(1), Dato(2), Dato(3), Dato(4), Dato(5), Dato(6), Dato(7), Dato(8), Dato(9), Dato(10), Dato(11), Dato(12), Dato(13), Dato(15), Dato(16))
                            Application.DoEvents()
                        End If

                    End If
                End If
                ' Advances for every header read in this pass.
                frmModello.pgbTempo.Value += 1
                rsTestata.MoveNext()
            End While
            rsTestata.Close()
            Application.DoEvents()

            ' Totals for the last grid. Only then is the import flag cleared on the next line.
            frmModello.CalcolaTotali(gridexFE)
            ' Clearing the flag before the form is re-enabled means that edits made afterwards
            ' through the grids are not seen as import rows.
            basModulo.InsRigoDaImportazione = False

            ' Hides the progress controls shown at the start, because this is the last pass.
            frmModello.stbPanelLeftTempo.Visible = False
            frmModello.pgbTempo.Visible = False

            'riabilito il form e visualizzo il cursore normale
            frmModello.Enabled = True
            ' Restores the normal cursor and re-enables the form disabled at the start of the
            ' import.
            frmModello.UseWaitCursor = False
            frmModello.Cursor = Cursors.Default

            ' Repaints the re-enabled form before the modal message appears.
            Application.DoEvents()


            ' Presence of the desktop file is the only sign of anomalies. A Yes answer opens it
            ' through ApriLink, and a No answer closes the prompt without further action.
            If System.IO.File.Exists(CDir & "\abacospesometro2016.txt") Then
                If MsgBox("Riscontrate anomalie nei quadri importati. Vuoi visualizzare il file con le anomalie?", MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Controllo Import Abaco") = vbYes Then
                    ApriLink(CDir & "\abacospesometro2016.txt")
                End If
            Else
                ' Shown only when the run ends with no log file on the desktop.
                MsgBox("Importazione terminata.", MsgBoxStyle.Information, "Importazione dati dettaglio Abaco")
            End If

            ' Every query above reads through BaseMondoJalvevioParcellazione, so it is closed only
            ' after the last section.
            BaseMondoJalvevioParcellazione.Close()
        End If
        ' Keeps the normal path from falling through into the error handler below.
        Exit Sub
errori:
        ' Any result other than "N" resumes at the statement after the failing one. For example, a
        ' cast error on one amount line skips that addition and the loop goes on to the next slot.
        If GestioneERRORE(Err.Number, Err.Description, "Importazione dati dettaglio ZallaFen Parc", False) <> "N" Then
            Resume Next
        Else
            ' On "N" the import is abandoned. The form is restored through RiabilitaModello, and
            ' the connection is closed only if it is still open, because closing a closed ADO
            ' connection raises a new error.
            RiabilitaModello()
            If BaseMondoJalvevioParcellazione.State = ADODB.ObjectStateEnum.adStateOpen Then BaseMondoJalvevioParcellazione.Close()
        End If
    End Sub
#End Region


End Module
