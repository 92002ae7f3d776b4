' Builds the detailed report for one year. It reads sales and purchase document headers from the
' invoicing database through ADODB recordsets and adds one row per qualifying document to six
' Janus GridEX grids on frmModello. Every section follows the same path: open a keyset recordset,
' size the progress bar from its record count, and filter each header by whether its customer or
' supplier is foreign. It then sums the VAT-slot amounts whose codes CodiceIVADaconsiderare
' accepts, fills the shared Dato array, passes it to AggiungiRiga, and finally calls CalcolaTotali
' for that grid. The header recordset, the Dato array, the identifier and total variables and the
' progress bar are shared by all sections, so each recordset is closed before the next Open. A
' text file on the desktop is deleted at the start, and whether it exists at the end decides if
' the user is offered a view of the anomalies.
Imports ADODB
Imports Janus.Windows
Imports Spesometro2016.basModulo
Imports Janus.Windows.GridEX
Imports MondoAbacoGestioneErrore.basGestioneErrore

Partial Module basImportaZallaFen

    ''' <summary>
    ''' Fills six report grids in turn: domestic issued invoices (FE), received invoices (FR),
    ''' issued notes (NE), received notes (NR), foreign issued invoices (FN) and foreign received
    ''' notes (SE). Nothing runs unless ApriDBMondoJalvevio returns True.
    ''' </summary>
    Private Sub ImportaDettagliato()
        ' Any runtime error from here on jumps to errImportaDettagliato, where GestioneERRORE
        ' decides between resuming at the statement after the failing one and stopping the whole
        ' import. A failure on one document therefore does not have to abort the remaining
        ' documents or sections.
        On Error GoTo errImportaDettagliato
        ' All the work sits inside this test, including locking the form, the two closing message
        ' boxes and closing the connection. When the call returns False, control goes straight to
        ' Exit Sub and nothing on the form changes.
        If ApriDBMondoJalvevio() Then
            ' rstVEN is the single header recordset used by all six sections. Each section opens
            ' it, walks it to EOF and closes it before the next section opens it again, because an
            ' ADODB Recordset raises an error if Open is called while it is already open.
            Dim rstVEN As New Recordset
            ' rstANA is reopened once for each qualifying foreign document in the FN and SE
            ' sections, to read the customer or supplier master record that supplies name,
            ' municipality, state and address.
            Dim rstANA As New Recordset
            Dim rstNZI As New Recordset
            ' The Long literal is converted implicitly to the String "2015" and concatenated into
            ' every query. FE, NE and FN compare it unquoted against YEAR(DATAFATTURA), while FR,
            ' NR and SE wrap it in quotes and compare it against YEAR(DATAOPERAZIONE). Changing
            ' this one value moves all six sections to another year.
            Dim Anno As String = 2015L
            Dim strPath As String

            ' The current user's desktop folder is where abacospesometro2016.txt is looked for,
            ' both here and in the final check after all grids are filled.
            strPath = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)
            ' Deleting any leftover copy first means the file can exist at the end only if it was
            ' created during this run, so the anomaly prompt never reports problems from an
            ' earlier import.
            If System.IO.File.Exists(strPath + "\abacospesometro2016.txt") Then
                System.IO.File.Delete(strPath + "\abacospesometro2016.txt")
            End If

            ' The shared flag stays True while all six sections add their rows. On the normal path
            ' it is set back to False just before the form is re-enabled.
            InsRigoDaImportazione = True
            ' The form is disabled and shows a wait cursor while rows are added, so the user
            ' cannot work on the grids mid-import. The progress panel and bar are made visible
            ' here, and all of these properties are put back after the SE section.
            frmModello.Enabled = False
            frmModello.UseWaitCursor = True
            frmModello.Cursor = Cursors.WaitCursor
            frmModello.stbPanelLeftTempo.Visible = True
            frmModello.pgbTempo.Visible = True
            ' DoEvents lets the form repaint with the wait cursor and the progress bar before the
            ' first query and the long loops start.
            Application.DoEvents()


            ' rpt holds the grid of the section being filled. It is reassigned at the start of
            ' each section and passed both to AggiungiRiga for every row and to CalcolaTotali once
            ' that section's loop has ended.
            Dim rpt As Janus.Windows.GridEX.GridEX

            '#####################
            '#                   #
            '# INIZIO QUADRO FE  #
            '#                   #
            '#####################

            rpt = frmModello.rptcFE


            ' Reads the sales headers of this company whose invoice date falls in Anno, limited to
            ' document types 1, 4, 7 and 8. CLng turns the company code into a plain number inside
            ' the SQL text. The keyset, read-only cursor supports the MoveLast and MoveFirst pair
            ' below.
            rstVEN.Open("SELECT * FROM TESTATEDOC WHERE CODICEAZ=" & CLng(CodAnaAzienda) & " AND YEAR(DATAFATTURA)=" & Anno & _
                      " AND (TIPODOC='1' OR TIPODOC='4'  OR TIPODOC='7'  OR TIPODOC='8')", BaseMondoJalvevioFatturazione, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)

            ' On an empty result the progress bar keeps the Maximum and Value it already had, and
            ' the While loop below is skipped entirely.
            If Not rstVEN.EOF Then

                ' Moving to the last row and back makes the whole keyset known before RecordCount
                ' sizes the progress bar. The cursor ends on the first row, where the loop must
                ' start.
                rstVEN.MoveLast()
                rstVEN.MoveFirst()

                ' Maximum is set one above the row count, so the one-per-header increments can
                ' never pass it; assigning a Value above Maximum would raise an error. With
                ' Minimum at 0 and 40 headers, Maximum becomes 41 and the bar ends at 40.
                frmModello.pgbTempo.Maximum = rstVEN.RecordCount + 1
                frmModello.pgbTempo.Value = frmModello.pgbTempo.Minimum

            Else

            End If


            ' These totals are Long, so each amount added from the recordset is rounded to a whole
            ' number as it is stored, after every slot rather than once at the end. For example,
            ' slots of 120.40 and 80.70 give 120 after the first slot and then 201 (200.70
            ' rounded) after the second.
            Dim ImponibileRiga As Long
            Dim ImpostaRiga As Long
            ' PartitaIva and CodiceFiscale are shared by several sections. Each section that reads
            ' them reassigns them for every document before using them.
            Dim PartitaIva As String
            Dim CodiceFiscale As String

            ' ImponibileRiga_FE and ImpostaRiga_FE hold the per-document totals in the FE, NE, FN
            ' and SE sections, while the unsuffixed pair serves FR and NR. PartitaIva_FE is
            ' assigned only in FN and SE.
            Dim ImponibileRiga_FE As Long
            Dim ImpostaRiga_FE As Long
            Dim PartitaIva_FE As String


            ' Every header is visited and advances the progress bar, but only documents whose
            ' customer AnaEstera reports as not foreign produce an FE row. Foreign customers are
            ' considered again in the FN section, which rereads the same headers.
            While rstVEN.EOF = False


                'estrazione per scartare i clienti esteri
                If AnaEstera(rstVEN.Fields.Item("CODICEANA").Value, "C") = False Then

                    ' Dato is one array reused for every row of every section. Columns guarded by
                    ' IsDBNull are not written when the database value is null, so in that case
                    ' the row carries whatever this call left in them.
                    SvuotaDato()

                    ' The customer's VAT number is looked up by CODICEANA with "C" as the second
                    ' argument. The purchase sections pass "F" to the same lookup for suppliers.
                    PartitaIva = PIVAAna(rstVEN.Fields.Item("CODICEANA").Value, "C")

                    CodiceFiscale = ""
                    ' The tax code is fetched only when the VAT number is blank after trimming. A
                    ' customer with a VAT number therefore reaches the grid with an empty tax-code
                    ' column.
                    If Trim(PartitaIva) = "" Then
                        CodiceFiscale = CFAAna(rstVEN.Fields.Item("CODICEANA").Value, "C")
                    End If

                    ' Both totals restart at zero for each document, so amounts from one header
                    ' never carry into the next.
                    ImponibileRiga_FE = 0 'inizzalizzo il totale imponibile relartivo alla riga
                    ImpostaRiga_FE = 0 'inizzalizzo il totale imposta relartivo alla riga

                    ' Imponibile e Imposta 1 --------------------------------------------
                    If Not IsDBNull(rstVEN.Fields.Item("CodIVA1").Value) Then
                        ' Aliquote IVA da considerare nel documento risepetto al modello
                        If CodiceIVADaconsiderare(rstVEN.Fields.Item("CodIVA1").Value) Then
                            ' Each of the five VAT slots contributes only when its code is not
                            ' null and CodiceIVADaconsiderare accepts it, and the slots are tested
                            ' independently. For example, 1000 taxable and 220 tax in slot 1 under
                            ' an accepted code, plus 500 in slot 2 under a rejected code, give
                            ' totals of 1000 and 220.
                            ImponibileRiga_FE = ImponibileRiga_FE + rstVEN.Fields.Item("Imponibile1").Value
                            ImpostaRiga_FE = ImpostaRiga_FE + rstVEN.Fields.Item("Imposta1").Value
                        End If
                    End If
                    ' Imponibile e Imposta 2 --------------------------------------------
                    If Not IsDBNull(rstVEN.Fields.Item("CodIVA2").Value) Then
                        ' Aliquote IVA da considerare nel documento risepetto al modello
                        If CodiceIVADaconsiderare(rstVEN.Fields.Item("CodIVA2").Value) Then
                            ImponibileRiga_FE = ImponibileRiga_FE + rstVEN.Fields.Item("Imponibile2").Value
                            ImpostaRiga_FE = ImpostaRiga_FE + rstVEN.Fields.Item("Imposta2").Value
                        End If
                    End If
                    ' Imponibile e Imposta 3 --------------------------------------------
                    If Not IsDBNull(rstVEN.Fields.Item("CodIVA3").Value) Then
                        ' Aliquote IVA da considerare nel documento risepetto al modello
                        If CodiceIVADaconsiderare(rstVEN.Fields.Item("CodIVA3").Value) Then
                            ImponibileRiga_FE = ImponibileRiga_FE + rstVEN.Fields.Item("Imponibile3").Value
                            ImpostaRiga_FE = ImpostaRiga_FE + rstVEN.Fields.Item("Imposta3").Value
                        End If
                    End If
                    ' Imponibile e Imposta 4 --------------------------------------------
                    If Not IsDBNull(rstVEN.Fields.Item("CodIVA4").Value) Then
                        ' Aliquote IVA da considerare nel documento risepetto al modello
                        If CodiceIVADaconsiderare(rstVEN.Fields.Item("CodIVA4").Value) Then
                            ImponibileRiga_FE = ImponibileRiga_FE + rstVEN.Fields.Item("Imponibile4").Value
                            ImpostaRiga_FE = ImpostaRiga_FE + rstVEN.Fields.Item("Imposta4").Value
                        End If
                    End If
                    ' Imponibile e Imposta 5 --------------------------------------------
                    If Not IsDBNull(rstVEN.Fields.Item("CodIVA5").Value) Then
                        ' Aliquote IVA da considerare nel documento risepetto al modello
                        If CodiceIVADaconsiderare(rstVEN.Fields.Item("CodIVA5").Value) Then
                            ImponibileRiga_FE = ImponibileRiga_FE + rstVEN.Fields.Item("Imponibile5").Value
                            ImpostaRiga_FE = ImpostaRiga_FE + rstVEN.Fields.Item("Imposta5").Value
                        End If
                    End If


                    ' Dato(1) to Dato(11) follow the FE grid columns, marked a to k by the
                    ' trailing letters. Both identifiers go through TogliSpazi and VBL with widths
                    ' 11 and 16, and only the tax code is upper-cased.
                    Dato(1) = VBL(TogliSpazi(PartitaIva), 11) 'a
                    Dato(2) = UCase(VBL(TogliSpazi(CodiceFiscale), 16)) 'b
                    ' Columns c to f carry no data in FE rows and are written as empty strings.
                    Dato(3) = "" 'c
                    Dato(4) = "" 'd
                    Dato(5) = "" 'e
                    Dato(6) = "" 'f

                    ' Data Emissione--------------------------------------------------
                    If Not IsDBNull(rstVEN.Fields.Item("DataFattura").Value) Then
                        ' GeneralDate shows the date part as a short date and adds the time only
                        ' when the stored value has a time part, so a midnight timestamp appears
                        ' as the date alone.
                        Dato(7) = FormatDateTime(rstVEN.Fields.Item("DataFattura").Value, DateFormat.GeneralDate) 'g
                    End If

                    ' Data Ricezione fattura (USO DATA FATTURA)---------------------
                    If Not IsDBNull(rstVEN.Fields.Item("DataFattura").Value) Then
                        ' Column h is filled from the same invoice date as column g, so the two
                        ' always match when the date is present and are both left unwritten when
                        ' it is null.
                        Dato(8) = FormatDateTime(rstVEN.Fields.Item("DataFattura").Value, DateFormat.GeneralDate) 'h
                    End If

                    ' Numero Fattura-------------------------------------------------
                    If Not IsDBNull(rstVEN.Fields.Item("NumeroFattura").Value) Then
                        ' The document number is capped through VBL at width 10 before it becomes
                        ' column i.
                        Dato(9) = VBL(rstVEN.Fields.Item("NumeroFattura").Value, 10) 'i
                    End If


                    ' The Long totals are converted implicitly to text before TogliSpazi and VBL
                    ' with width 9. Taxable goes to column j and tax to column k.
                    Dato(10) = VBL(TogliSpazi(ImponibileRiga_FE), 9) 'j
                    Dato(11) = VBL(TogliSpazi(ImpostaRiga_FE), 9) 'k


                    ' Trimming the concatenation makes this true only when both identifiers are
                    ' blank. The log text reads Dato(9) and Dato(7), so this check must stay after
                    ' those columns are filled. The row is still added after logging.
                    If Trim(CodiceFiscale & PartitaIva) = "" Then
                        CreaLog("FE-Fatture emesse: " & _
                        "La reg. N. " & rstVEN.Fields.Item("NTestata").Value & " doc. n." & Dato(9) & " del  " & Dato(7) & " con codice anagrafico " & rstVEN.Fields.Item("RAGIONESOCIALE").Value & " non ha né partita iva né codice fiscale")

                    End If


                    ' AggiungiRiga receives the grid, False, and the eleven FE values in column
                    ' order. Every section uses this call shape, with as many values as its grid
                    ' has columns.
                    frmModello.AggiungiRiga(rpt, False, Dato(1), Dato(2), Dato(3), Dato(4), Dato(5), Dato(6), Dato(7), Dato(8), Dato(9), Dato(10), Dato(11))
                    Application.DoEvents()


                End If

                ' The increment sits outside the domestic test, so foreign headers advance the bar
                ' as well and the bar reaches the full row count.
                frmModello.pgbTempo.Value = frmModello.pgbTempo.Value + 1
                rstVEN.MoveNext()
            End While

            ' Closing here frees rstVEN for the next Open, on the purchase header table.
            rstVEN.Close()

            Application.DoEvents()


            ' Grid totals are computed once, after every row of the section has been added.
            frmModello.CalcolaTotali(rpt)

            '#####################
            '#                   #
            '# INIZIO QUADRO FR  #
            '#                   #
            '#####################

            rpt = frmModello.rptcFR


            ' Reads the purchase headers of type A whose operation date falls in the year. Here
            ' the year is compared as a quoted string, and against the operation date rather than
            ' the invoice date used for sales.
            rstVEN.Open("SELECT * FROM TESTATEDOCACQ WHERE CODICEAZ=" & CLng(CodAnaAzienda) & " AND YEAR(DATAOPERAZIONE)='" & Anno & "' AND TIPODOC='A'", BaseMondoJalvevioFatturazione, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)

            If Not rstVEN.EOF Then

                rstVEN.MoveLast()
                rstVEN.MoveFirst()

                frmModello.pgbTempo.Maximum = rstVEN.RecordCount + 1
                frmModello.pgbTempo.Value = frmModello.pgbTempo.Minimum

            Else

            End If


            While rstVEN.EOF = False

                ' Domestic suppliers ("F") go through this branch. Foreign suppliers fall to the
                ' Else branch below, where only some of them still produce an FR row.
                If AnaEstera(rstVEN.Fields.Item("codiceana").Value, "F") = False Then

                    SvuotaDato()

                    ' Only the VAT number is read for suppliers; FR rows leave column 2 empty
                    ' instead of filling a tax code.
                    PartitaIva = PIVAAna(rstVEN.Fields.Item("codiceana").Value, "F")


                    ' Both totals restart at zero for each purchase document.
                    ImponibileRiga = 0
                    ImpostaRiga = 0
                    ' Imponibile e Imposta 1 --------------------------------------------
                    If Not IsDBNull(rstVEN.Fields.Item("CodIVA1").Value) Then
                        ' Aliquote IVA da considerare nel documento risepetto al modello
                        If CodiceIVADaconsiderare(rstVEN.Fields.Item("CodIVA1").Value) Then
                            ImponibileRiga = ImponibileRiga + rstVEN.Fields.Item("Imponibile1").Value
                            ImpostaRiga = ImpostaRiga + rstVEN.Fields.Item("Imposta1").Value
                        End If
                    End If
                    ' Imponibile e Imposta 2 --------------------------------------------
                    If Not IsDBNull(rstVEN.Fields.Item("CodIVA2").Value) Then
                        ' Aliquote IVA da considerare nel documento risepetto al modello
                        If CodiceIVADaconsiderare(rstVEN.Fields.Item("CodIVA2").Value) Then
                            ImponibileRiga = ImponibileRiga + rstVEN.Fields.Item("Imponibile2").Value
                            ImpostaRiga = ImpostaRiga + rstVEN.Fields.Item("Imposta2").Value
                        End If
                    End If
                    ' Imponibile e Imposta 3 --------------------------------------------
                    If Not IsDBNull(rstVEN.Fields.Item("CodIVA3").Value) Then
                        ' Aliquote IVA da considerare nel documento risepetto al modello
                        If CodiceIVADaconsiderare(rstVEN.Fields.Item("CodIVA3").Value) Then
                            ImponibileRiga = ImponibileRiga + rstVEN.Fields.Item("Imponibile3").Value
                            ImpostaRiga = ImpostaRiga + rstVEN.Fields.Item("Imposta3").Value
                        End If
                    End If
                    ' Imponibile e Imposta 4 --------------------------------------------
                    If Not IsDBNull(rstVEN.Fields.Item("CodIVA4").Value) Then
                        ' Aliquote IVA da considerare nel documento risepetto al modello
                        If CodiceIVADaconsiderare(rstVEN.Fields.Item("CodIVA4").Value) Then
                            ImponibileRiga = ImponibileRiga + rstVEN.Fields.Item("Imponibile4").Value
                            ImpostaRiga = ImpostaRiga + rstVEN.Fields.Item("Imposta4").Value
                        End If
                    End If
                    ' Imponibile e Imposta 5 --------------------------------------------
                    If Not IsDBNull(rstVEN.Fields.Item("CodIVA5").Value) Then
                        ' Aliquote IVA da considerare nel documento risepetto al modello
                        If CodiceIVADaconsiderare(rstVEN.Fields.Item("CodIVA5").Value) Then
                            ImponibileRiga = ImponibileRiga + rstVEN.Fields.Item("Imponibile5").Value
                            ImpostaRiga = ImpostaRiga + rstVEN.Fields.Item("Imposta5").Value
                        End If
                    End If


                    ' FR layout: VAT number in column 1, an empty column 2, the invoice date in 3,
                    ' the operation date in 4, empty columns 5 to 7, then the taxable and tax
                    ' totals in 8 and 9.
                    Dato(1) = VBL(TogliSpazi(PartitaIva), 11)
                    Dato(2) = ""
                    ' Data Ricezione fattura (USO DATA FATTURA)
                    If Not IsDBNull(rstVEN.Fields.Item("DataFattura").Value) Then
                        Dato(3) = FormatDateTime(rstVEN.Fields.Item("DataFattura").Value, DateFormat.GeneralDate)
                    End If
                    ' Data Operazione (USO DATA DOCUMENTO)
                    If Not IsDBNull(rstVEN.Fields.Item("DataOperazione").Value) Then
                        Dato(4) = FormatDateTime(rstVEN.Fields.Item("DataOperazione").Value, DateFormat.GeneralDate)
                    End If

                    Dato(5) = ""
                    Dato(6) = ""
                    Dato(7) = ""

                    Dato(8) = VBL(TogliSpazi(ImponibileRiga), 9)
                    Dato(9) = VBL(TogliSpazi(ImpostaRiga), 9)

                    ' A supplier without a VAT number still gets its row. The log only records the
                    ' gap, quoting the operation date from Dato(4).
                    If Trim(PartitaIva) = "" Then
                        CreaLog("FR-Fatture ricevute: " & _
                        "La reg. N. " & rstVEN.Fields.Item("NTestata").Value & "  del  " & Dato(4) & " con codice anagrafico " & rstVEN.Fields.Item("RAGIONESOCIALE").Value & " non ha partita iva.")
                    End If


                    ' Nine values are passed, matching the nine FR columns filled above.
                    frmModello.AggiungiRiga(rpt, False, Dato(1), Dato(2), Dato(3), Dato(4), Dato(5), Dato(6), Dato(7), Dato(8), Dato(9))

                    Application.DoEvents()

                Else

                    ' Reached only for foreign suppliers. Those for which AnaEsteraBL_o_Intra
                    ' returns False are still reported in FR, but under the company's own VAT
                    ' number looked up by CodAnaAzienda rather than the supplier's.
                    If AnaEsteraBL_o_Intra(rstVEN.Fields.Item("CODICEANA").Value, "F") = False Then

                        'è una condizione che non dovrebbe mai verificarsi ....
                        'serve solo in aree estere per avere le fatture italiane per spese trasporto  e scarico registrate in testate di acquisto.
                        'in questo caso è nostro cliente

                        PartitaIva = PIVAAna(CodAnaAzienda, "F")


                        ' The totals are reset and summed slot by slot exactly as in the domestic
                        ' branch.
                        ImponibileRiga = 0
                        ImpostaRiga = 0
                        ' Imponibile e Imposta 1 --------------------------------------------
                        If Not IsDBNull(rstVEN.Fields.Item("CodIVA1").Value) Then
                            ' Aliquote IVA da considerare nel documento risepetto al modello
                            If CodiceIVADaconsiderare(rstVEN.Fields.Item("CodIVA1").Value) Then
                                ImponibileRiga = ImponibileRiga + rstVEN.Fields.Item("Imponibile1").Value
                                ImpostaRiga = ImpostaRiga + rstVEN.Fields.Item("Imposta1").Value
                            End If
                        End If
                        ' Imponibile e Imposta 2 --------------------------------------------
                        If Not IsDBNull(rstVEN.Fields.Item("CodIVA2").Value) Then
                            ' Aliquote IVA da considerare nel documento risepetto al modello
                            If CodiceIVADaconsiderare(rstVEN.Fields.Item("CodIVA2").Value) Then
                                ImponibileRiga = ImponibileRiga + rstVEN.Fields.Item("Imponibile2").Value
                                ImpostaRiga = ImpostaRiga + rstVEN.Fields.Item("Imposta2").Value
                            End If
                        End If
                        ' Imponibile e Imposta 3 --------------------------------------------
                        If Not IsDBNull(rstVEN.Fields.Item("CodIVA3").Value) Then
                            ' Aliquote IVA da considerare nel documento risepetto al modello
                            If CodiceIVADaconsiderare(rstVEN.Fields.Item("CodIVA3").Value) Then
                                ImponibileRiga = ImponibileRiga + rstVEN.Fields.Item("Imponibile3").Value
                                ImpostaRiga = ImpostaRiga + rstVEN.Fields.Item("Imposta3").Value
                            End If
                        End If
                        ' Imponibile e Imposta 4 --------------------------------------------
                        If Not IsDBNull(rstVEN.Fields.Item("CodIVA4").Value) Then
                            ' Aliquote IVA da considerare nel documento risepetto al modello
                            If CodiceIVADaconsiderare(rstVEN.Fields.Item("CodIVA4").Value) Then
                                ImponibileRiga = ImponibileRiga + rstVEN.Fields.Item("Imponibile4").Value
                                ImpostaRiga = ImpostaRiga + rstVEN.Fields.Item("Imposta4").Value
                            End If
                        End If
                        ' Imponibile e Imposta 5 --------------------------------------------
                        If Not IsDBNull(rstVEN.Fields.Item("CodIVA5").Value) Then
                            ' Aliquote IVA da considerare nel documento risepetto al modello
                            If CodiceIVADaconsiderare(rstVEN.Fields.Item("CodIVA5").Value) Then
                                ImponibileRiga = ImponibileRiga + rstVEN.Fields.Item("Imponibile5").Value
                                ImpostaRiga = ImpostaRiga + rstVEN.Fields.Item("Imposta5").Value
                            End If
                        End If


                        ' Columns use the same layout as domestic FR rows, so both kinds of row
                        ' share the grid and its totals.
                        Dato(1) = VBL(TogliSpazi(PartitaIva), 11)
                        Dato(2) = ""
                        ' Data Ricezione fattura (USO DATA FATTURA)
                        If Not IsDBNull(rstVEN.Fields.Item("datafattura").Value) Then
                            Dato(3) = FormatDateTime(rstVEN.Fields.Item("datafattura").Value, DateFormat.GeneralDate)
                        End If
                        ' Data Operazione (USO DATA DOCUMENTO)
                        If Not IsDBNull(rstVEN.Fields.Item("DataOperazione").Value) Then
                            Dato(4) = FormatDateTime(rstVEN.Fields.Item("DataOperazione").Value, DateFormat.GeneralDate)
                        End If


                        Dato(5) = ""
                        Dato(6) = ""
                        Dato(7) = ""

                        Dato(8) = VBL(TogliSpazi(ImponibileRiga), 9)
                        Dato(9) = VBL(TogliSpazi(ImpostaRiga), 9)

                        If Trim(PartitaIva) = "" Then
                            CreaLog("FR-Fatture ricevute: " & _
                            "La reg. N. " & rstVEN.Fields.Item("NTestata").Value & "  del  " & Dato(4) & " con codice anagrafico " & rstVEN.Fields.Item("RAGIONESOCIALE").Value & " non ha partita iva.")
                        End If

                        ' The row is added to the same FR grid with the same nine-value call as
                        ' the domestic branch.
                        frmModello.AggiungiRiga(rpt, False, Dato(1), Dato(2), Dato(3), Dato(4), Dato(5), Dato(6), Dato(7), Dato(8), Dato(9))
                        Application.DoEvents()

                    End If


                End If

                ' The progress bar advances once per header, whichever branch ran and even when
                ' neither added a row.
                frmModello.pgbTempo.Value = frmModello.pgbTempo.Value + 1
                rstVEN.MoveNext()
            End While

            rstVEN.Close()

            Application.DoEvents()

            frmModello.CalcolaTotali(rpt)

            '#####################
            '#                   #
            '# INIZIO QUADRO NE  #
            '#                   #
            '#####################

            rpt = frmModello.rptcNE


            ' NE reads sales headers of type 2 only, with the same company and invoice-year filter
            ' as FE.
            rstVEN.Open("SELECT * FROM TESTATEDOC WHERE CODICEAZ=" & CLng(CodAnaAzienda) & " AND YEAR(DATAFATTURA)=" & Anno & _
                      " AND TIPODOC='2'", BaseMondoJalvevioFatturazione, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)

            If Not rstVEN.EOF Then

                rstVEN.MoveLast()
                rstVEN.MoveFirst()

                frmModello.pgbTempo.Maximum = rstVEN.RecordCount + 1
                frmModello.pgbTempo.Value = frmModello.pgbTempo.Minimum

            Else

            End If


            While rstVEN.EOF = False
                'estrazione per scartare i clienti esteri
                If AnaEstera(rstVEN.Fields.Item("codiceana").Value, "C") = False Then

                    ' Dato is reset before the NE columns are filled for this note.
                    SvuotaDato()

                    PartitaIva = PIVAAna(rstVEN.Fields.Item("codiceana").Value, "C")

                    CodiceFiscale = ""
                    ' Unlike FE, this test does not trim. A VAT number made only of spaces
                    ' therefore skips the tax-code lookup here.
                    If PartitaIva = "" Then
                        CodiceFiscale = CFAAna(rstVEN.Fields.Item("codiceana").Value, "C")
                    End If

                    ' Per-note totals restart at zero. The five slots below are summed under the
                    ' same rules as in FE.
                    ImponibileRiga_FE = 0 'inizzalizzo il totale imponibile relartivo alla riga
                    ImpostaRiga_FE = 0 'inizzalizzo il totale imposta relartivo alla riga
                    ' Imponibile e Imposta 1 --------------------------------------------
                    If Not IsDBNull(rstVEN.Fields.Item("CodIVA1").Value) Then
                        ' Aliquote IVA da considerare nel documento risepetto al modello
                        If CodiceIVADaconsiderare(rstVEN.Fields.Item("CodIVA1").Value) Then
                            ImponibileRiga_FE = ImponibileRiga_FE + rstVEN.Fields.Item("Imponibile1").Value
                            ImpostaRiga_FE = ImpostaRiga_FE + rstVEN.Fields.Item("Imposta1").Value
                        End If
                    End If
                    ' Imponibile e Imposta 2 --------------------------------------------
                    If Not IsDBNull(rstVEN.Fields.Item("CodIVA2").Value) Then
                        ' Aliquote IVA da considerare nel documento risepetto al modello
                        If CodiceIVADaconsiderare(rstVEN.Fields.Item("CodIVA2").Value) Then
                            ImponibileRiga_FE = ImponibileRiga_FE + rstVEN.Fields.Item("Imponibile2").Value
                            ImpostaRiga_FE = ImpostaRiga_FE + rstVEN.Fields.Item("Imposta2").Value
                        End If
                    End If
                    ' Imponibile e Imposta 3 --------------------------------------------
                    If Not IsDBNull(rstVEN.Fields.Item("CodIVA3").Value) Then
                        ' Aliquote IVA da considerare nel documento risepetto al modello
                        If CodiceIVADaconsiderare(rstVEN.Fields.Item("CodIVA3").Value) Then
                            ImponibileRiga_FE = ImponibileRiga_FE + rstVEN.Fields.Item("Imponibile3").Value
                            ImpostaRiga_FE = ImpostaRiga_FE + rstVEN.Fields.Item("Imposta3").Value
                        End If
                    End If
                    ' Imponibile e Imposta 4 --------------------------------------------
                    If Not IsDBNull(rstVEN.Fields.Item("CodIVA4").Value) Then
                        ' Aliquote IVA da considerare nel documento risepetto al modello
                        If CodiceIVADaconsiderare(rstVEN.Fields.Item("CodIVA4").Value) Then
                            ImponibileRiga_FE = ImponibileRiga_FE + rstVEN.Fields.Item("Imponibile4").Value
                            ImpostaRiga_FE = ImpostaRiga_FE + rstVEN.Fields.Item("Imposta4").Value
                        End If
                    End If
                    ' Imponibile e Imposta 5 --------------------------------------------
                    If Not IsDBNull(rstVEN.Fields.Item("CodIVA5").Value) Then
                        ' Aliquote IVA da considerare nel documento risepetto al modello
                        If CodiceIVADaconsiderare(rstVEN.Fields.Item("CodIVA5").Value) Then
                            ImponibileRiga_FE = ImponibileRiga_FE + rstVEN.Fields.Item("Imponibile5").Value
                            ImpostaRiga_FE = ImpostaRiga_FE + rstVEN.Fields.Item("Imposta5").Value
                        End If
                    End If


                    ' NE layout: VAT number and tax code in a and b, the note date in both c and
                    ' d, the note number in e, and the taxable and tax totals in f and g.
                    Dato(1) = VBL(TogliSpazi(PartitaIva), 11) 'a
                    Dato(2) = UCase(VBL(TogliSpazi(CodiceFiscale), 16)) 'b
                    ' Data Emissione --------------------------------------------
                    If Not IsDBNull(rstVEN.Fields.Item("datafattura").Value) Then
                        Dato(3) = FormatDateTime(rstVEN.Fields.Item("datafattura").Value, DateFormat.GeneralDate) 'c
                    End If

                    ' Data Ricezione (usa Data Nota) -------------------------------
                    If Not IsDBNull(rstVEN.Fields.Item("datafattura").Value) Then
                        Dato(4) = FormatDateTime(rstVEN.Fields.Item("datafattura").Value, DateFormat.GeneralDate) 'd
                    End If

                    ' Numero Fattura --------------------------------------------
                    If Not IsDBNull(rstVEN.Fields.Item("NUMEROFATTURA").Value) Then
                        Dato(5) = VBL(rstVEN.Fields.Item("NUMEROFATTURA").Value, 10) 'e
                    End If
                    Dato(6) = VBL(TogliSpazi(ImponibileRiga_FE), 9) 'f
                    Dato(7) = VBL(TogliSpazi(ImpostaRiga_FE), 9) 'g

                    ' The log is written only when both identifiers are blank. It quotes the
                    ' number from Dato(5) and the date from Dato(3).
                    If Trim(CodiceFiscale & PartitaIva) = "" Then
                        CreaLog("NE-Note variazione emesse: " & _
                        "La reg. N. " & rstVEN.Fields.Item("NTestata").Value & " doc. n." & Dato(5) & " del  " & Dato(3) & " con codice anagrafico " & rstVEN.Fields.Item("RAGIONESOCIALE").Value & " non ha ne partita iva ne codice fiscale")

                    End If

                    ' Seven values are passed, matching columns a to g.
                    frmModello.AggiungiRiga(rpt, False, Dato(1), Dato(2), Dato(3), Dato(4), Dato(5), Dato(6), Dato(7))
                    Application.DoEvents()

                End If

                ' As in FE, foreign headers advance the bar even though they add no NE row.
                frmModello.pgbTempo.Value = frmModello.pgbTempo.Value + 1
                rstVEN.MoveNext()
            End While

            rstVEN.Close()

            Application.DoEvents()

            frmModello.CalcolaTotali(rpt)


            '#####################
            '#                   #
            '# INIZIO QUADRO NR  #
            '#                   #
            '#####################

            rpt = frmModello.rptcNR


            ' NR reads purchase headers of type N, with the quoted year compared against the
            ' operation date, as in FR.
            rstVEN.Open("SELECT * FROM TESTATEDOCACQ WHERE CODICEAZ=" & CLng(CodAnaAzienda) & " AND YEAR(DATAOPERAZIONE)='" & Anno & "' AND TIPODOC='N'", BaseMondoJalvevioFatturazione, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)

            If Not rstVEN.EOF Then

                rstVEN.MoveLast()
                rstVEN.MoveFirst()

                frmModello.pgbTempo.Maximum = rstVEN.RecordCount + 1
                frmModello.pgbTempo.Value = frmModello.pgbTempo.Minimum

            Else

            End If


            While rstVEN.EOF = False

                ' Only domestic suppliers produce NR rows. This section has no Else branch for
                ' foreign ones, which SE handles instead.
                If AnaEstera(rstVEN.Fields.Item("codiceana").Value, "F") = False Then

                    ' Dato is reset before the five NR columns are filled.
                    SvuotaDato()

                    PartitaIva = PIVAAna(rstVEN.Fields.Item("codiceana").Value, "F")


                    ' Per-note totals restart at zero before the five slots are summed.
                    ImponibileRiga = 0
                    ImpostaRiga = 0
                    ' Imponibile e Imposta 1 --------------------------------------------
                    If Not IsDBNull(rstVEN.Fields.Item("CodIVA1").Value) Then
                        ' Aliquote IVA da considerare nel documento risepetto al modello
                        If CodiceIVADaconsiderare(rstVEN.Fields.Item("CodIVA1").Value) Then
                            ImponibileRiga = ImponibileRiga + rstVEN.Fields.Item("Imponibile1").Value
                            ImpostaRiga = ImpostaRiga + rstVEN.Fields.Item("Imposta1").Value
                        End If
                    End If
                    ' Imponibile e Imposta 2 --------------------------------------------
                    If Not IsDBNull(rstVEN.Fields.Item("CodIVA2").Value) Then
                        ' Aliquote IVA da considerare nel documento risepetto al modello
                        If CodiceIVADaconsiderare(rstVEN.Fields.Item("CodIVA2").Value) Then
                            ImponibileRiga = ImponibileRiga + rstVEN.Fields.Item("Imponibile2").Value
                            ImpostaRiga = ImpostaRiga + rstVEN.Fields.Item("Imposta2").Value
                        End If
                    End If
                    ' Imponibile e Imposta 3 --------------------------------------------
                    If Not IsDBNull(rstVEN.Fields.Item("CodIVA3").Value) Then
                        ' Aliquote IVA da considerare nel documento risepetto al modello
                        If CodiceIVADaconsiderare(rstVEN.Fields.Item("CodIVA3").Value) Then
                            ImponibileRiga = ImponibileRiga + rstVEN.Fields.Item("Imponibile3").Value
                            ImpostaRiga = ImpostaRiga + rstVEN.Fields.Item("Imposta3").Value
                        End If
                    End If
                    ' Imponibile e Imposta 4 --------------------------------------------
                    If Not IsDBNull(rstVEN.Fields.Item("CodIVA4").Value) Then
                        ' Aliquote IVA da considerare nel documento risepetto al modello
                        If CodiceIVADaconsiderare(rstVEN.Fields.Item("CodIVA4").Value) Then
                            ImponibileRiga = ImponibileRiga + rstVEN.Fields.Item("Imponibile4").Value
                            ImpostaRiga = ImpostaRiga + rstVEN.Fields.Item("Imposta4").Value
                        End If
                    End If
                    ' Imponibile e Imposta 5 --------------------------------------------
                    If Not IsDBNull(rstVEN.Fields.Item("CodIVA5").Value) Then
                        ' Aliquote IVA da considerare nel documento risepetto al modello
                        If CodiceIVADaconsiderare(rstVEN.Fields.Item("CodIVA5").Value) Then
                            ImponibileRiga = ImponibileRiga + rstVEN.Fields.Item("Imponibile5").Value
                            ImpostaRiga = ImpostaRiga + rstVEN.Fields.Item("Imposta5").Value
                        End If
                    End If

                    ' NR layout: VAT number, the invoice date, the operation date, then the
                    ' taxable and tax totals in columns 4 and 5.
                    Dato(1) = VBL(TogliSpazi(PartitaIva), 11)
                    ' Data Emissione (USO DATA FATTURA)
                    If Not IsDBNull(rstVEN.Fields.Item("datafattura").Value) Then
                        Dato(2) = FormatDateTime(rstVEN.Fields.Item("datafattura").Value, DateFormat.GeneralDate)
                    End If
                    ' Data Ricezione (USO DATA DOCUMENTO)
                    If Not IsDBNull(rstVEN.Fields.Item("DataOperazione").Value) Then
                        Dato(3) = FormatDateTime(rstVEN.Fields.Item("DataOperazione").Value, DateFormat.GeneralDate)
                    End If

                    Dato(4) = VBL(TogliSpazi(ImponibileRiga), 9)
                    Dato(5) = VBL(TogliSpazi(ImpostaRiga), 9)

                    ' A missing VAT number is logged with the invoice date from Dato(2), but the
                    ' row is still added.
                    If Trim(PartitaIva) = "" Then
                        CreaLog("NR-Note variazione ricevute: " & _
                        "La reg. N. " & rstVEN.Fields.Item("NTestata").Value & "  del  " & Dato(2) & " con codice anagrafico " & rstVEN.Fields.Item("RAGIONESOCIALE").Value & " non ha partita iva.")
                    End If

                    ' Five values are passed, matching the five NR columns filled above.
                    frmModello.AggiungiRiga(rpt, False, Dato(1), Dato(2), Dato(3), Dato(4), Dato(5))
                    Application.DoEvents()
                    ' Here the increment is inside the domestic branch. When foreign notes are
                    ' present, the bar stops short of the row count, though it still cannot pass
                    ' Maximum.
                    frmModello.pgbTempo.Value = frmModello.pgbTempo.Value + 1
                End If

                ' MoveNext stays outside the If, so every header is visited whichever branch
                ' applies.
                rstVEN.MoveNext()
            End While

            rstVEN.Close()

            Application.DoEvents()

            frmModello.CalcolaTotali(rpt)


            '#####################
            '#                   #
            '# INIZIO QUADRO FN  #
            '#                   #
            '#####################

            rpt = frmModello.rptcFN


            ' This is the same query as FE. Here the loop keeps the foreign customers for which
            ' AnaEsteraBL_o_Intra returns False, so each sales document goes to FE, to FN, or
            ' to neither.
            rstVEN.Open("SELECT * FROM TESTATEDOC WHERE CODICEAZ=" & CLng(CodAnaAzienda) & " AND YEAR(DATAFATTURA)=" & Anno & _
                      " AND (TIPODOC='1' OR TIPODOC='4'  OR TIPODOC='7'  OR TIPODOC='8')", BaseMondoJalvevioFatturazione, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)

            ' Same sizing of the progress bar as FE, because this section rereads the FE headers.
            If Not rstVEN.EOF Then

                rstVEN.MoveLast()
                rstVEN.MoveFirst()

                frmModello.pgbTempo.Maximum = rstVEN.RecordCount + 1
                frmModello.pgbTempo.Value = frmModello.pgbTempo.Minimum

            Else

            End If


            ' Each header is tested again, this time keeping only foreign customers.
            While rstVEN.EOF = False

                ' AnaEstera is tested first, so AnaEsteraBL_o_Intra is called only for customers
                ' already known to be foreign.
                If AnaEstera(rstVEN.Fields.Item("codiceana").Value, "C") = True Then

                    'estrazione per scartare i clienti esteri
                    If AnaEsteraBL_o_Intra(rstVEN.Fields.Item("codiceana").Value, "C") = False Then

                        ' Dato(1) to Dato(6) are not written in the FN section, so the values
                        ' passed for them to AggiungiRiga come from this call.
                        SvuotaDato()

                        ' rstANA gets a fresh Recordset for each qualifying header and is closed
                        ' at the end of this branch, whether or not a master record was found.
                        rstANA = New Recordset
                        rstNZI = New Recordset

                        ' Reads the customer's master record by its numeric code. It is the source
                        ' of the name, municipality, state code and address columns.
                        rstANA.Open("SELECT * FROM CLIENTI WHERE CodiceAna=" & CLng(rstVEN.Fields.Item("codiceana").Value) & "", BaseMondoJalvevioFatturazione, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)

                        ' When no master record exists, no FN row is added, yet the header still
                        ' advances the progress bar.
                        If Not rstANA.EOF Then



                            ' The VAT number and tax code are looked up as in FE, with the tax
                            ' code fetched only when the VAT number is empty.
                            PartitaIva_FE = PIVAAna(rstVEN.Fields.Item("codiceana").Value, "C")
                            CodiceFiscale = ""
                            If PartitaIva_FE = "" Then
                                CodiceFiscale = CFAAna(rstVEN.Fields.Item("codiceana").Value, "C")
                            End If


                            ' Per-document totals restart at zero before the five slots are summed
                            ' under the FE rules.
                            ImponibileRiga_FE = 0 'inizzalizzo il totale imponibile relartivo alla riga
                            ImpostaRiga_FE = 0 'inizzalizzo il totale imposta relartivo alla riga
                            ' Imponibile e Imposta 1 --------------------------------------------
                            If Not IsDBNull(rstVEN.Fields.Item("CodIVA1").Value) Then
                                ' Aliquote IVA da considerare nel documento risepetto al modello
                                If CodiceIVADaconsiderare(rstVEN.Fields.Item("CodIVA1").Value) Then
                                    ImponibileRiga_FE = ImponibileRiga_FE + rstVEN.Fields.Item("Imponibile1").Value
                                    ImpostaRiga_FE = ImpostaRiga_FE + rstVEN.Fields.Item("Imposta1").Value
                                End If
                            End If
                            ' Imponibile e Imposta 2 --------------------------------------------
                            If Not IsDBNull(rstVEN.Fields.Item("CodIVA2").Value) Then
                                ' Aliquote IVA da considerare nel documento risepetto al modello
                                If CodiceIVADaconsiderare(rstVEN.Fields.Item("CodIVA2").Value) Then
                                    ImponibileRiga_FE = ImponibileRiga_FE + rstVEN.Fields.Item("Imponibile2").Value
                                    ImpostaRiga_FE = ImpostaRiga_FE + rstVEN.Fields.Item("Imposta2").Value
                                End If
                            End If
                            ' Imponibile e Imposta 3 --------------------------------------------
                            If Not IsDBNull(rstVEN.Fields.Item("CodIVA3").Value) Then
                                ' Aliquote IVA da considerare nel documento risepetto al modello
                                If CodiceIVADaconsiderare(rstVEN.Fields.Item("CodIVA3").Value) Then
                                    ImponibileRiga_FE = ImponibileRiga_FE + rstVEN.Fields.Item("Imponibile3").Value
                                    ImpostaRiga_FE = ImpostaRiga_FE + rstVEN.Fields.Item("Imposta3").Value
                                End If
                            End If
                            ' Imponibile e Imposta 4 --------------------------------------------
                            If Not IsDBNull(rstVEN.Fields.Item("CodIVA4").Value) Then
                                ' Aliquote IVA da considerare nel documento risepetto al modello
                                If CodiceIVADaconsiderare(rstVEN.Fields.Item("CodIVA4").Value) Then
                                    ImponibileRiga_FE = ImponibileRiga_FE + rstVEN.Fields.Item("Imponibile4").Value
                                    ImpostaRiga_FE = ImpostaRiga_FE + rstVEN.Fields.Item("Imposta4").Value
                                End If
                            End If
                            ' Imponibile e Imposta 5 --------------------------------------------
                            If Not IsDBNull(rstVEN.Fields.Item("CodIVA5").Value) Then
                                ' Aliquote IVA da considerare nel documento risepetto al modello
                                If CodiceIVADaconsiderare(rstVEN.Fields.Item("CodIVA5").Value) Then
                                    ImponibileRiga_FE = ImponibileRiga_FE + rstVEN.Fields.Item("Imponibile5").Value
                                    ImpostaRiga_FE = ImpostaRiga_FE + rstVEN.Fields.Item("Imposta5").Value
                                End If
                            End If


                            ' The name is capped at 60. The municipality and address below are
                            ' capped at 40 each. All three are left unwritten when the master
                            ' field is null.
                            If Not IsDBNull(rstANA.Fields.Item("RagioneSociale").Value) Then
                                Dato(7) = VBL(rstANA.Fields.Item("RagioneSociale").Value, 60)
                            End If


                            ' c)	Comune sede legale (c)
                            If Not IsDBNull(rstANA.Fields.Item("Comune").Value) Then
                                ' Column 8 holds the municipality of the customer's registered
                                ' office.
                                Dato(8) = VBL(rstANA.Fields.Item("Comune").Value, 40)
                            End If

                            'd)	Sigla Stato Estero (d) 'paese di residenza
                            Dato(9) = VBL(TogliSpazi(CodiceStato_da_CODICESTERO(rstANA.Fields.Item("CODICESTERO").Value)), 3)

                            'e)	Indirizzo residenza (e)
                            If Not IsDBNull(rstANA.Fields.Item("Indirizzo").Value) Then
                                ' Column 10 starts with the street address. The civic number may
                                ' be appended to it next.
                                Dato(10) = VBL(rstANA.Fields.Item("Indirizzo").Value, 40)
                            End If

                            'f)	Numero civico (f)
                            If Not IsDBNull(rstANA.Fields.Item("NumeroCivico").Value) Then
                                ' The civic number is appended after a space and the result is cut
                                ' to 40 again. For example, "Via Roma" and "12" give "Via Roma
                                ' 12".
                                Dato(10) = VBL(Dato(10) & " " & rstANA.Fields.Item("NumeroCivico").Value, 40)
                            End If

                            'g)	Data di emissione (g)
                            If Not IsDBNull(rstVEN.Fields.Item("datafattura").Value) Then
                                ' Both Dato(11) and Dato(12) are filled from the same invoice
                                ' date.
                                Dato(11) = FormatDateTime(rstVEN.Fields.Item("datafattura").Value, DateFormat.GeneralDate)
                            End If


                            'h)	Data di ricezione fattura (h) Ovvero se comune è dell’UE vuoto altrimenti compilato (che importa direttamente)

                            If Not IsDBNull(rstVEN.Fields.Item("datafattura").Value) Then
                                ' Column 12 receives the invoice date, the same value just written
                                ' to column 11.
                                Dato(12) = FormatDateTime(rstVEN.Fields.Item("datafattura").Value, DateFormat.GeneralDate)
                            End If


                            ' Dato(12) has just been filled from the same column as Dato(11), so
                            ' this clears Dato(11) whenever an invoice date exists. With a null
                            ' date neither is written, so the date only ever appears in column 12.
                            If Trim(Dato(12)) <> "" Then
                                Dato(11) = ""
                            End If


                            'i)	Numero fattura ricevuta (i)(Nel ciclo campo testata di cui al rigo B 2)
                            If Not IsDBNull(rstVEN.Fields.Item("numerofattura").Value) Then
                                ' The document number is capped at 10 and goes to column 13.
                                Dato(13) = VBL(rstVEN.Fields.Item("numerofattura").Value, 10)
                            End If

                            'j)	Importo non imponibile di spese e altri ricavi addebitati (j)
                            Dato(14) = ""

                            ' k)	Importo imponibile operazione (k)
                            Dato(15) = VBL(TogliSpazi(ImponibileRiga_FE), 9)

                            'l)	Importo IVA (l)
                            Dato(16) = VBL(TogliSpazi(ImpostaRiga_FE), 9)

                            ' Passes Dato(1) to Dato(13), then Dato(15) and Dato(16): fifteen
                            ' values in the FN column order.
                            frmModello.AggiungiRiga(rpt, False, Dato(1), Dato(2), Dato(3), Dato(4), Dato(5), Dato(6), Dato(7), Dato(8), Dato(9), Dato(10), Dato(11), Dato(12), Dato(13), Dato(15), Dato(16))
                            Application.DoEvents()

                        End If
                        ' The master recordset is closed inside the outer test, because it was
                        ' opened only there.
                        rstANA.Close()

                    End If

                End If
                ' Every sales header advances the bar, including domestic ones and those with
                ' AnaEsteraBL_o_Intra True.
                frmModello.pgbTempo.Value = frmModello.pgbTempo.Value + 1

                rstVEN.MoveNext()
            End While


            ' After this, rstVEN is free to be reopened on the received notes for SE.
            rstVEN.Close() 'chiudo il recordset della testata di vendita
            ' The FN grid is totalled after its last row is added.
            frmModello.CalcolaTotali(rpt)


            '######################
            '#                    #
            '# INIZIO QUADRO SE   #
            '#                    #
            '######################

            rpt = frmModello.rptcSE

            ' The same received notes as NR. SE keeps the foreign suppliers for which
            ' AnaEsteraBL_o_Intra returns False.
            rstVEN.Open("SELECT * FROM TESTATEDOCACQ WHERE CODICEAZ=" & CLng(CodAnaAzienda) & " AND YEAR(DATAOPERAZIONE)='" & Anno & "' AND TIPODOC='N'", BaseMondoJalvevioFatturazione, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)

            If Not rstVEN.EOF Then

                rstVEN.MoveLast()
                rstVEN.MoveFirst()

                ' Sized from the NR note count, since SE rereads the same headers.
                frmModello.pgbTempo.Maximum = rstVEN.RecordCount + 1
                frmModello.pgbTempo.Value = frmModello.pgbTempo.Minimum

            Else

            End If

            ' Each note is tested again, this time keeping only foreign suppliers.
            While rstVEN.EOF = False

                ' Only foreign suppliers are considered. The nested test then keeps those for
                ' which AnaEsteraBL_o_Intra returns False.
                If AnaEstera(rstVEN.Fields.Item("codiceana").Value, "F") = True Then

                    'estrazione per scartare i fornitori esteri
                    If AnaEsteraBL_o_Intra(rstVEN.Fields.Item("codiceana").Value, "F") = False Then

                        ' Dato(1) to Dato(6) are not filled in this section either, so the values
                        ' passed for them come from this call.
                        SvuotaDato()

                        rstANA = New Recordset
                        rstNZI = New Recordset

                        ' Reads the supplier master record from FORNITORI by the note's numeric
                        ' code.
                        rstANA.Open("SELECT * FROM FORNITORI WHERE CodiceAna=" & CLng(rstVEN.Fields.Item("codiceana").Value) & "", BaseMondoJalvevioFatturazione, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)

                        ' With no master record the note adds no row but still advances the
                        ' progress bar.
                        If Not rstANA.EOF Then



                            ' The supplier's VAT number and tax code are looked up as in FN, with
                            ' "F" passed for suppliers.
                            PartitaIva_FE = PIVAAna(rstVEN.Fields.Item("codiceana").Value, "F")
                            CodiceFiscale = ""
                            If PartitaIva_FE = "" Then
                                CodiceFiscale = CFAAna(rstVEN.Fields.Item("codiceana").Value, "F")
                            End If


                            ' Per-note totals restart at zero before the five slots are summed.
                            ImponibileRiga_FE = 0 'inizzalizzo il totale imponibile relartivo alla riga
                            ImpostaRiga_FE = 0 'inizzalizzo il totale imposta relartivo alla riga
                            ' Imponibile e Imposta 1 --------------------------------------------
                            If Not IsDBNull(rstVEN.Fields.Item("CodIVA1").Value) Then
                                ' Aliquote IVA da considerare nel documento risepetto al modello
                                If CodiceIVADaconsiderare(rstVEN.Fields.Item("CodIVA1").Value) Then
                                    ImponibileRiga_FE = ImponibileRiga_FE + rstVEN.Fields.Item("Imponibile1").Value
                                    ImpostaRiga_FE = ImpostaRiga_FE + rstVEN.Fields.Item("Imposta1").Value
                                End If
                            End If
                            ' Imponibile e Imposta 2 --------------------------------------------
                            If Not IsDBNull(rstVEN.Fields.Item("CodIVA2").Value) Then
                                ' Aliquote IVA da considerare nel documento risepetto al modello
                                If CodiceIVADaconsiderare(rstVEN.Fields.Item("CodIVA2").Value) Then
                                    ImponibileRiga_FE = ImponibileRiga_FE + rstVEN.Fields.Item("Imponibile2").Value
                                    ImpostaRiga_FE = ImpostaRiga_FE + rstVEN.Fields.Item("Imposta2").Value
                                End If
                            End If
                            ' Imponibile e Imposta 3 --------------------------------------------
                            If Not IsDBNull(rstVEN.Fields.Item("CodIVA3").Value) Then
                                ' Aliquote IVA da considerare nel documento risepetto al modello
                                If CodiceIVADaconsiderare(rstVEN.Fields.Item("CodIVA3").Value) Then
                                    ImponibileRiga_FE = ImponibileRiga_FE + rstVEN.Fields.Item("Imponibile3").Value
                                    ImpostaRiga_FE = ImpostaRiga_FE + rstVEN.Fields.Item("Imposta3").Value
                                End If
                            End If
                            ' Imponibile e Imposta 4 --------------------------------------------
                            If Not IsDBNull(rstVEN.Fields.Item("CodIVA4").Value) Then
                                ' Aliquote IVA da considerare nel documento risepetto al modello
                                If CodiceIVADaconsiderare(rstVEN.Fields.Item("CodIVA4").Value) Then
                                    ImponibileRiga_FE = ImponibileRiga_FE + rstVEN.Fields.Item("Imponibile4").Value
                                    ImpostaRiga_FE = ImpostaRiga_FE + rstVEN.Fields.Item("Imposta4").Value
                                End If
                            End If
                            ' Imponibile e Imposta 5 --------------------------------------------
                            If Not IsDBNull(rstVEN.Fields.Item("CodIVA5").Value) Then
                                ' Aliquote IVA da considerare nel documento risepetto al modello
                                If CodiceIVADaconsiderare(rstVEN.Fields.Item("CodIVA5").Value) Then
                                    ImponibileRiga_FE = ImponibileRiga_FE + rstVEN.Fields.Item("Imponibile5").Value
                                    ImpostaRiga_FE = ImpostaRiga_FE + rstVEN.Fields.Item("Imposta5").Value
                                End If
                            End If


                            ' The name, municipality and address are filled from the supplier
                            ' master exactly as in FN, with the same widths of 60, 40 and 40.
                            If Not IsDBNull(rstANA.Fields.Item("RagioneSociale").Value) Then
                                Dato(7) = VBL(rstANA.Fields.Item("RagioneSociale").Value, 60)
                            End If


                            ' c)	Comune sede legale (c)
                            If Not IsDBNull(rstANA.Fields.Item("Comune").Value) Then
                                ' Column 8 holds the supplier's municipality when the master field
                                ' is not null.
                                Dato(8) = VBL(rstANA.Fields.Item("Comune").Value, 40)
                            End If

                            'd)	Sigla Stato Estero (d) 'paese di residenza
                            Dato(9) = VBL(TogliSpazi(CodiceStato_da_CODICESTERO(rstANA.Fields.Item("CODICESTERO").Value)), 3)

                            'e)	Indirizzo residenza (e)
                            If Not IsDBNull(rstANA.Fields.Item("Indirizzo").Value) Then
                                ' Column 10 starts with the supplier's street address.
                                Dato(10) = VBL(rstANA.Fields.Item("Indirizzo").Value, 40)
                            End If

                            'f)	Numero civico (f)
                            If Not IsDBNull(rstANA.Fields.Item("NumeroCivico").Value) Then
                                ' The civic number is appended after a space, and the whole is
                                ' recut to 40.
                                Dato(10) = VBL(Dato(10) & " " & rstANA.Fields.Item("NumeroCivico").Value, 40)
                            End If


                            ' Column 11 holds the supplier's VAT number from the master record
                            ' only when Dato(6) or Dato(9) equals "037". With any other value it
                            ' stays empty. Dato(6) is not written in this section.
                            Dato(11) = ""
                            If Dato(6) = "037" Then
                                Dato(11) = VBL(rstANA.Fields.Item("PartitaIVA").Value, 11)
                            End If

                            If Dato(9) = "037" Then
                                Dato(11) = VBL(rstANA.Fields.Item("PartitaIVA").Value, 11)
                            End If
                            '001 SVIZZERA
                            '005 BAHREIN
                            '037 SAN MARINO


                            'h)	Data di emissione (h)
                            If Not IsDBNull(rstVEN.Fields.Item("datafattura").Value) Then
                                ' Column 12 holds the invoice date, formatted with GeneralDate
                                ' like the other dates.
                                Dato(12) = FormatDateTime(rstVEN.Fields.Item("datafattura").Value, DateFormat.GeneralDate)
                            End If

                            'i)	Data di ricezione fattura (i) Ovvero se comune è dell’UE vuoto altrimenti compilato (importa x acq. quella di ricezione in caso di fornitore UE)
                            '' contabilita -data doc
                            If Not IsDBNull(rstVEN.Fields.Item("DataOperazione").Value) Then
                                ' Column 13 holds the operation date. A null operation date leaves
                                ' it as SvuotaDato left it.
                                Dato(13) = FormatDateTime(rstVEN.Fields.Item("DataOperazione").Value, DateFormat.GeneralDate)
                            End If

                            If Not IsDBNull(rstVEN.Fields.Item("DataOperazione").Value) Then
                                Dato(14) = FormatDateTime(rstVEN.Fields.Item("DataOperazione").Value, DateFormat.GeneralDate)
                            End If

                            'j)	Numero fattura (j) --> Nel ciclo di estrazione del proprio progressivo 
                            If Not IsDBNull(rstVEN.Fields.Item("numerofattura").Value) Then
                                Dato(14) = VBL(rstVEN.Fields.Item("numerofattura").Value, 10)
                            End If


                            'k)	Importo non imponibile di acquisizione di beni e servizi (k)
                            Dato(15) = VBL(TogliSpazi(ImponibileRiga_FE), 9)

                            ' Column 16 holds the summed tax of the accepted VAT slots.
                            Dato(16) = VBL(TogliSpazi(ImpostaRiga_FE), 9)

                            ' Same fifteen-value shape as FN: Dato(1) to Dato(13), then Dato(15)
                            ' and Dato(16).
                            frmModello.AggiungiRiga(rpt, False, Dato(1), Dato(2), Dato(3), Dato(4), Dato(5), Dato(6), Dato(7), Dato(8), Dato(9), _
                                                  Dato(10), Dato(11), Dato(12), Dato(13), Dato(15), Dato(16))

                            Application.DoEvents()

                        End If
                        ' Closed once per opened master record, inside the same test that opened
                        ' it.
                        rstANA.Close()
                    End If

                End If
                ' Every note advances the bar, whether or not it produced an SE row.
                frmModello.pgbTempo.Value = frmModello.pgbTempo.Value + 1

                rstVEN.MoveNext()
            End While


            ' The last header recordset is closed before the UI is restored.
            rstVEN.Close()
            Application.DoEvents()
            frmModello.CalcolaTotali(rpt)


            ' The form is put back into its normal state in the reverse of the order used at the
            ' start.
            InsRigoDaImportazione = False
            frmModello.stbPanelLeftTempo.Visible = False
            frmModello.pgbTempo.Visible = False
            frmModello.Enabled = True
            frmModello.UseWaitCursor = False
            frmModello.Cursor = Cursors.Default
            ' DoEvents repaints the enabled form before the closing message box appears.
            Application.DoEvents()


            ' The anomaly prompt depends only on whether the desktop file exists. Its content is
            ' not read here.
            If System.IO.File.Exists(strPath + "\abacospesometro2016.txt") Then
                If MsgBox("Riscontrate anomalie nei quadri importati. Vuoi visualizzare il file con le anomalie?", MsgBoxStyle.YesNo + MsgBoxStyle.Critical + MsgBoxStyle.Question, "Controllo Import Abaco") = _
                              MsgBoxResult.Yes Then

                    ' ApriLink is given the full path of the anomaly file.
                    ApriLink(strPath + "\abacospesometro2016.txt")

                End If
            Else
                ' Shown only when no anomaly file was found.
                MsgBox("Importazione terminata.", MsgBoxStyle.Information, "Importazione dati dettaglio Abaco")
            End If

            ' The connection is closed here only on the path where ApriDBMondoJalvevio returned True.
            BaseMondoJalvevioFatturazione.Close()

        End If
        ' Exit Sub keeps the normal path from falling into the error handler below.
        Exit Sub
errImportaDettagliato:
        ' GestioneERRORE receives the error number, the description, a title and False. Any answer
        ' other than "N" resumes at the statement after the failing one, so the current loop
        ' carries on and the failing document may produce a partial row or none.
        If GestioneERRORE(Err.Number, Err.Description, "Importazione dati dettaglio Abaco", False) <> "N" Then
            Resume Next
        Else
            ' On "N" the import stops. RiabilitaModello is called, and the connection is closed
            ' only if it is still open, since closing an ADODB connection that is already closed
            ' would itself raise an error.
            RiabilitaModello()
            If BaseMondoJalvevioFatturazione.State = ObjectStateEnum.adStateOpen Then BaseMondoJalvevioFatturazione.Close()
        End If
    End Sub

End Module
