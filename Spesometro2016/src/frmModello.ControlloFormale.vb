' Runs a formal check over the form's record tables (FA, SA, BL, FE, NE, DF, FR, NR, FN, TU and
' SE), one table at a time in that fixed order, and reports each anomaly through CreaLog as a
' message that names the record type and its 1-based row position. Fiscal codes and VAT numbers go
' through CheckCodFiscale and CheckPartitaIVA, while the date, amount and mandatory-field rules
' are coded inline. While the loops run, the form is disabled and shows a wait cursor and a
' progress bar that restarts for each table, and Application.DoEvents keeps the window painted. At
' the end, the flag ControlloFormaleScrittoLog decides between opening the desktop log file and
' showing a no-anomalies message. Runtime errors go to GestioneERRORE, which decides whether
' execution resumes.
Imports Spesometro2016.basGestioneErrore
Imports Spesometro2016.basCheckCFPIVA
Imports Spesometro2016.basModulo

Partial Public Class frmModello
    Inherits Form

    ''' <summary>
    ''' Checks never stop at the first problem: every rule is evaluated for every non-deleted row,
    ''' so one row can produce several log lines. The method returns nothing; what the user sees is
    ''' the log entries, the flag and the closing dialog.
    ''' </summary>
    Public Sub ControlloFormale()
        ' Any runtime error inside the loops, such as a missing column or a value that cannot be
        ' compared, jumps to Errorhandler at the bottom, which either resumes at the next
        ' statement or restores the form and leaves.
        On Error GoTo Errorhandler

        ' Disabling the whole form stops the user from editing the tables or starting another
        ' check while DoEvents lets messages through. Both the normal exit and the error exit
        ' restore the cursor and Enabled.
        Me.Cursor = Cursors.WaitCursor
        Me.Enabled = False

        ' Shown here and hidden again at both exits; each table section resets the bar's range.
        stbPanelLeftTempo.Visible = True
        pgbTempo.Visible = True

        ' The log path is built from the current user's desktop folder on each run. The same
        ' string is used for the delete here and for the existence check and ApriLink at the end.
        Dim appo_path_desktop As String = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)

        ' The end of the method opens this path only if the file exists, so deleting any older
        ' file here keeps a previous run's log from being shown.
        If IO.File.Exists(appo_path_desktop & "\Logspesometro2016.txt") = True Then
            IO.File.Delete(appo_path_desktop & "\Logspesometro2016.txt")
        End If

        ' Shared by the FE, NE, FR, NR, FN, TU and SE sections as the ceiling for the tax field.
        ' Each section overwrites it and reads it only inside its IMPORTO <> 0 branch. Being a
        ' Long, the 22 percent figure is rounded to a whole number when it is assigned.
        Dim lngImposta As Long = 0
        ' Reset before any check so the closing branch reflects this run only. Inside this method
        ' only this line writes the flag, and the end of the method reads it.
        ControlloFormaleScrittoLog = False

        '****************************** Controllo formale FA *****************************************
        '*********************************************************************************************

        If rptcFA.RowCount > 0 Then
            ' This section runs only when rptcFA reports rows, but the bar and the loop are sized
            ' from dsFA's table. Maximum is set before Value is moved back to Minimum, so the bar
            ' restarts from empty for this table.
            pgbTempo.Maximum = dsFA.Tables("FA").Rows.Count
            pgbTempo.Value = pgbTempo.Minimum

            Dim rowayFA As DataRow
            Dim xFA As Integer

            ' The record number in each message is the loop index plus one, that is, the position
            ' in the table's Rows collection, which also keeps rows marked Deleted. Row 3 in the
            ' log is the third stored row even if an earlier row was deleted.
            For xFA = 0 To dsFA.Tables("FA").Rows.Count - 1
                rowayFA = dsFA.Tables("FA").Rows(xFA)
                ' Deleted rows are skipped because reading Item on a DataRow in the Deleted state
                ' raises an exception. They still advance the progress bar below.
                If rowayFA.RowState <> DataRowState.Deleted Then
                    ' The identity checks apply only when DOC_RIEPILOGATIVO is empty. Any other
                    ' value skips the whole codice fiscale / partita IVA block for this row.
                    If rowayFA.Item("DOC_RIEPILOGATIVO") = "" Then

                        '' DOCUMENTO RIEPILOGATIVO NO

                        If Trim(rowayFA.Item("CF")) = "" And Trim(rowayFA.Item("PIVA")) = "" Then
                            ' Exactly one of CF and PIVA must be filled after trimming: both blank
                            ' logs this message, and both filled logs the next one.
                            CreaLog("FA record " & Trim(xFA + 1) & " - Campo 'Codice fiscale' o 'Partita iva' obbligatorio.")
                        End If

                        If Trim(rowayFA.Item("CF")) <> "" And Trim(rowayFA.Item("PIVA")) <> "" Then
                            CreaLog("FA record " & Trim(xFA + 1) & " - Indicare solo uno tra 'Codice fiscale' e 'Partita iva' (i campi sono alternativi).")
                        End If

                        If Trim(rowayFA.Item("CF")) <> "" Then
                            ' The format check runs only on a non-blank value, so a missing CF is
                            ' reported once, by the mandatory test above.
                            If CheckCodFiscale(rowayFA.Item("CF")) = False Then
                                CreaLog("FA record " & Trim(xFA + 1) & " - Campo 'Codice fiscale' formalmente errato.")
                            End If
                        End If

                        If Trim(rowayFA.Item("PIVA")) <> "" Then
                            ' The country argument "IT" is passed to CheckPartitaIVA. A number
                            ' that passes it is still examined for its first character.
                            If CheckPartitaIVA(rowayFA.Item("PIVA"), "IT") = False Then
                                CreaLog("FA record " & Trim(xFA + 1) & " - Campo 'Partita IVA' formalmente errato.")
                            Else
                                ' A number that passes CheckPartitaIVA but whose first character
                                ' is 8 or 9 is logged with the same 'formalmente errato' message,
                                ' so the log does not tell the two causes apart. For example, an
                                ' otherwise well-formed value starting with "9" is reported here.
                                If Mid(rowayFA.Item("PIVA"), 1, 1) = "8" Or Mid(rowayFA.Item("PIVA"), 1, 1) = "9" Then
                                    CreaLog("FA record " & Trim(xFA + 1) & " - Campo 'Partita IVA' formalmente errato.")
                                End If
                            End If

                        End If

                    End If
                End If

                ' The bar advances once per stored row, deleted or not, so after the loop Value
                ' equals Maximum exactly. DoEvents repaints the bar and processes pending
                ' messages.
                pgbTempo.Value = pgbTempo.Value + 1
                Application.DoEvents()

            Next

        End If
        '****************************** Controllo formale SA *****************************************
        '*********************************************************************************************

        If rptcSA.RowCount > 0 Then
            ' Same range reset as for FA, now sized from dsSA's table.
            pgbTempo.Maximum = dsSA.Tables("SA").Rows.Count
            pgbTempo.Value = pgbTempo.Minimum

            Dim rowaySA As DataRow
            Dim xSA As Integer

            For xSA = 0 To dsSA.Tables("SA").Rows.Count - 1
                rowaySA = dsSA.Tables("SA").Rows(xSA)
                If rowaySA.RowState <> DataRowState.Deleted Then
                    ' CF is mandatory for SA, with no partita IVA alternative in this table.
                    If Trim(rowaySA.Item("CF")) = "" Then
                        CreaLog("SA record " & Trim(xSA + 1) & " - Campo 'Codice Fiscale' obbligatorio.")
                    End If

                    ' AndAlso keeps CheckCodFiscale from running on a blank CF, which has already
                    ' been logged as missing.
                    If Trim(rowaySA.Item("CF")) <> "" AndAlso CheckCodFiscale(rowaySA.Item("CF")) = False Then
                        CreaLog("SA record " & xSA + 1 & " - Campo 'Codice Fiscale' formalmente errato.")
                    End If

                    ' IMPORTO is compared with 3600 directly: exactly 3600 passes and 3599.99 is
                    ' logged. This runs even when CF is missing, so one row can collect all three
                    ' messages.
                    If rowaySA.Item("IMPORTO") < 3600 Then
                        CreaLog("SA record " & Trim(xSA + 1) & " - Inserire un importo maggiore o uguale a 3.600 euro.")
                    End If

                End If

                pgbTempo.Value = pgbTempo.Value + 1
                Application.DoEvents()

            Next

        End If

        '****************************** Controllo formale BL *****************************************
        '*********************************************************************************************

        If rptcBL.RowCount > 0 Then
            ' BL section: same bar reset, sized from dsBL's table.
            pgbTempo.Maximum = dsBL.Tables("BL").Rows.Count
            pgbTempo.Value = pgbTempo.Minimum

            Dim rowayBL As DataRow
            Dim xBL As Integer

            For xBL = 0 To dsBL.Tables("BL").Rows.Count - 1
                rowayBL = dsBL.Tables("BL").Rows(xBL)
                ' The person fields (COGNOME through STATO_ESTERO_DOMICILIO, six in all) and the
                ' company fields (DENOMINAZIONE through STATO_ESTERO_SEDE_LEGALE, four) are tested
                ' as groups by concatenating and trimming them. A group counts as filled if any
                ' one of its fields has text.
                If rowayBL.RowState <> DataRowState.Deleted Then
                    '******** PARTE ANAGRAFICA 
                    If Trim(rowayBL.Item("COGNOME") + rowayBL.Item("NOME") + rowayBL.Item("DATA_NASCITA") + rowayBL.Item("COMUNE_NASCITA") + rowayBL.Item("PROVINCIA_NASCITA") + rowayBL.Item("STATO_ESTERO_DOMICILIO")) <> "" _
                        And Trim(rowayBL.Item("DENOMINAZIONE") + rowayBL.Item("CITTA_SEDE_LEGALE") + rowayBL.Item("INDIRIZZO_SEDE_LEGALE") + rowayBL.Item("STATO_ESTERO_SEDE_LEGALE")) <> "" Then
                        ' Both groups have text: the record must describe either a natural person
                        ' or a legal entity, not both.
                        CreaLog("BL record " & Trim(xBL + 1) & " - Indicare o solo i dati della persona fisica o solo i dati della persona giuridica (i campi sono alternativi).")
                    End If

                    ' Neither group has text, which is the other half of the either-or rule.
                    If Trim(rowayBL.Item("COGNOME") + rowayBL.Item("NOME") + rowayBL.Item("DATA_NASCITA") + rowayBL.Item("COMUNE_NASCITA") + rowayBL.Item("PROVINCIA_NASCITA") + rowayBL.Item("STATO_ESTERO_DOMICILIO")) = "" _
                        And Trim(rowayBL.Item("DENOMINAZIONE") + rowayBL.Item("CITTA_SEDE_LEGALE") + rowayBL.Item("INDIRIZZO_SEDE_LEGALE") + rowayBL.Item("STATO_ESTERO_SEDE_LEGALE")) = "" Then

                        '*** No indicazione dati
                        CreaLog("BL record " & Trim(xBL + 1) & " - Indicare i dati della persona fisica o i dati della persona giuridica (i campi sono alternativi).")

                    End If

                    ' Once a group has any field filled, every field of that group becomes
                    ' mandatory. For example, a row with only a surname logs five messages, one
                    ' for each other person field. These tests also run when both groups were
                    ' filled, so such a row can collect missing-field messages for both.
                    If Trim(rowayBL.Item("COGNOME") + rowayBL.Item("NOME") + rowayBL.Item("DATA_NASCITA") + rowayBL.Item("COMUNE_NASCITA") + rowayBL.Item("PROVINCIA_NASCITA") + rowayBL.Item("STATO_ESTERO_DOMICILIO")) <> "" Then
                        'BL persona fisica

                        If Trim(rowayBL.Item("COGNOME")) = "" Then
                            CreaLog("BL record " & Trim(xBL + 1) & " - Campo 'Cognome' obbligatorio.")
                        End If
                        If Trim(rowayBL.Item("NOME")) = "" Then
                            CreaLog("BL record " & Trim(xBL + 1) & " - Campo 'Nome' obbligatorio.")
                        End If
                        If Trim(rowayBL.Item("DATA_NASCITA")) = "" Then
                            CreaLog("BL record " & Trim(xBL + 1) & " - Campo 'Data nascita' obbligatorio.")
                        End If
                        If Trim(rowayBL.Item("COMUNE_NASCITA")) = "" Then
                            CreaLog("BL record " & Trim(xBL + 1) & " - Campo 'Comune nascita' obbligatorio.")
                        End If
                        If Trim(rowayBL.Item("PROVINCIA_NASCITA")) = "" Then
                            CreaLog("BL record " & Trim(xBL + 1) & " - Campo 'Provincia nascita' obbligatorio.")
                        End If
                        If Trim(rowayBL.Item("STATO_ESTERO_DOMICILIO")) = "" Then
                            CreaLog("BL record " & Trim(xBL + 1) & " - Campo 'Stato estero domicilio' obbligatorio.")
                        End If

                    End If

                    ' Company group: the same all-or-nothing rule over its four fields.
                    If Trim(rowayBL.Item("DENOMINAZIONE") + rowayBL.Item("CITTA_SEDE_LEGALE") + rowayBL.Item("INDIRIZZO_SEDE_LEGALE") + rowayBL.Item("STATO_ESTERO_SEDE_LEGALE")) <> "" Then
                        'BL persona giuridica

                        If Trim(rowayBL.Item("DENOMINAZIONE")) = "" Then
                            CreaLog("BL record " & Trim(xBL + 1) & " - Campo 'Denominazione' obbligatorio.")
                        End If
                        If Trim(rowayBL.Item("CITTA_SEDE_LEGALE")) = "" Then
                            CreaLog("BL record " & Trim(xBL + 1) & " - Campo 'Città sede legale' obbligatorio.")
                        End If
                        If Trim(rowayBL.Item("INDIRIZZO_SEDE_LEGALE")) = "" Then
                            CreaLog("BL record " & Trim(xBL + 1) & " - Campo 'Indirizzo sede legale' obbligatorio.")
                        End If
                        If Trim(rowayBL.Item("STATO_ESTERO_SEDE_LEGALE")) = "" Then
                            CreaLog("BL record " & Trim(xBL + 1) & " - Campo 'Stato estero sede legale' obbligatorio.")
                        End If

                    End If


                    ' The amount rules below run only when TipoDati_A_D_BL_SE is not "BL", and
                    ' then only for rows whose OP_BL is empty. The identity rules above run in
                    ' every case.
                    If TipoDati_A_D_BL_SE <> "BL" Then

                        '******** PARTE FATTURATO

                        If rowayBL.Item("OP_BL") = "" Then

                            '** Operazioni attive
                            If rowayBL.Item("OP_NO_RESIDENTI") = "" Then

                                '*** non indicata l'operazione no residenti 

                                If rowayBL.Item("A_IMPONIBILE") + rowayBL.Item("A_IMPORTO_BENI") + rowayBL.Item("A_IMPORTO_SERVIZI") + rowayBL.Item("A_IMPOSTA") + rowayBL.Item("A_NC_IMPONIBILE") + rowayBL.Item("A_NC_IMPOSTA") <> 0 Then

                                    '*** sotto controllo importi
                                    CreaLog("BL record " & Trim(xBL + 1) & " - Non è possibile indicare un importo nelle operazioni attive se non è un'operazione con soggetti non residenti.")

                                End If

                            End If

                            ' OP_NO_RESIDENTI works as a flag. Empty requires the six A_ fields
                            ' above to sum to zero. "X" still allows A_IMPONIBILE and A_IMPOSTA
                            ' but requires the other four to sum to zero. Any other value skips
                            ' both tests. Because the fields are summed, amounts that cancel out,
                            ' such as 100 and -100, pass.
                            If rowayBL.Item("OP_NO_RESIDENTI") = "X" Then

                                '*** indicata operazione no residenti

                                If rowayBL.Item("A_IMPORTO_BENI") + rowayBL.Item("A_IMPORTO_SERVIZI") + rowayBL.Item("A_NC_IMPONIBILE") + rowayBL.Item("A_NC_IMPOSTA") <> 0 Then
                                    '*** sotto controllo importi

                                    CreaLog("BL record " & Trim(xBL + 1) & " - Non è possibile indicare un importo nelle sezioni 4.1, 4.2, 5.1 o 5.2 per operazione con soggetti non residenti.")

                                End If

                            End If

                            ' The passive side follows the same pattern with
                            ' ACQ_SERVIZI_NO_RESIDENTI: empty requires the five P_ fields to sum
                            ' to zero.
                            If rowayBL.Item("ACQ_SERVIZI_NO_RESIDENTI") = "" Then

                                '*** non indicata l'operazione acquisto servizi da soggetti non residenti 

                                If rowayBL.Item("P_IMPONIBILE") + rowayBL.Item("P_IMPORTO_NO_IVA") + rowayBL.Item("P_IMPOSTA") + rowayBL.Item("P_NC_IMPONIBILE") + rowayBL.Item("P_NC_IMPOSTA") <> 0 Then

                                    '*** sotto controllo importi
                                    CreaLog("BL record " & Trim(xBL + 1) & " - Non è possibile indicare un importo nelle operazioni passive se non è un acquisto di servizi da non residenti.")

                                End If

                            End If

                            ' "X" allows P_IMPONIBILE and P_IMPOSTA but requires P_IMPORTO_NO_IVA,
                            ' P_NC_IMPONIBILE and P_NC_IMPOSTA to sum to zero. Values other than
                            ' "" and "X" skip both passive tests.
                            If rowayBL.Item("ACQ_SERVIZI_NO_RESIDENTI") = "X" Then

                                '*** indicata l'operazione acquisto servizi da soggetti non residenti

                                If rowayBL.Item("P_IMPORTO_NO_IVA") + rowayBL.Item("P_NC_IMPONIBILE") + rowayBL.Item("P_NC_IMPOSTA") <> 0 Then
                                    '*** sotto controllo importi
                                    CreaLog("BL record " & Trim(xBL + 1) & " - Non è possibile indicare un importo nelle sezioni 7.1, 8.1 e 8.2 per acquisti di servizi da non residenti.")

                                End If

                            End If

                        End If

                    End If


                End If

                pgbTempo.Value = pgbTempo.Value + 1
                Application.DoEvents()

            Next

        End If

        '****************************** Controllo formale FE *****************************************
        '*********************************************************************************************

        If rptcFE.RowCount > 0 Then

            ' FE section: same bar reset, sized from dsFE's table.
            pgbTempo.Maximum = dsFE.Tables("FE").Rows.Count
            pgbTempo.Value = pgbTempo.Minimum

            Dim rowayFE As DataRow
            Dim xFE As Integer

            For xFE = 0 To dsFE.Tables("FE").Rows.Count - 1
                rowayFE = dsFE.Tables("FE").Rows(xFE)
                If rowayFE.RowState <> DataRowState.Deleted Then
                    ' As in FA, the identity block is skipped for rows with a DOC_RIEPILOGATIVO
                    ' value, but the document number, date and amount checks further down apply to
                    ' every non-deleted row.
                    If rowayFE.Item("DOC_RIEPILOGATIVO") = "" Then

                        '' DOCUMENTO RIEPILOGATIVO NO

                        If Trim(rowayFE.Item("CODICE_FISCALE")) = "" And Trim(rowayFE.Item("PARTITA_IVA")) = "" Then
                            CreaLog("FE record " & Trim(xFE + 1) & " - Campo 'Codice fiscale' o 'Partita iva' obbligatorio.")
                        End If

                        ' Same either-or rule as FA, read from the CODICE_FISCALE and PARTITA_IVA
                        ' columns.
                        If Trim(rowayFE.Item("CODICE_FISCALE")) <> "" And Trim(rowayFE.Item("PARTITA_IVA")) <> "" Then
                            CreaLog("FE record " & Trim(xFE + 1) & " - Indicare solo uno tra 'Codice fiscale' e 'Partita iva' (i campi sono alternativi).")
                        End If


                        If Trim(rowayFE.Item("CODICE_FISCALE")) <> "" Then
                            If CheckCodFiscale(rowayFE.Item("CODICE_FISCALE")) = False Then
                                CreaLog("FE record " & Trim(xFE + 1) & " - Campo 'Codice fiscale' formalmente errato.")
                            End If
                        End If

                        If Trim(rowayFE.Item("PARTITA_IVA")) <> "" Then
                            If CheckPartitaIVA(rowayFE.Item("PARTITA_IVA"), "IT") = False Then
                                CreaLog("FE record " & Trim(xFE + 1) & " - Campo 'Partita IVA' formalmente errato.")
                            Else
                                ' Same first-character rejection as in FA, applied after
                                ' CheckPartitaIVA has accepted the number.
                                If Mid(rowayFE.Item("PARTITA_IVA"), 1, 1) = "8" Or Mid(rowayFE.Item("PARTITA_IVA"), 1, 1) = "9" Then
                                    CreaLog("FE record " & Trim(xFE + 1) & " - Campo 'Partita IVA' formalmente errato.")
                                End If
                            End If
                        End If

                    End If


                    ' N_DOC is mandatory whether or not the row is a summary document.
                    If Trim(rowayFE.Item("N_DOC")) = "" Then
                        CreaLog("FE record " & Trim(xFE + 1) & " - Campo 'Numero documento' obbligatorio.")
                    End If

                    ' DATA_REG is optional: an empty value skips both tests. A non-empty value
                    ' must be accepted by IsDate, which parses it by the current culture, and its
                    ' Year must then be 2015, the reference year the message names. A valid date
                    ' in 2016 logs the year message, and text that does not parse logs the format
                    ' message.
                    If rowayFE.Item("DATA_REG") <> "" Then
                        If IsDate(rowayFE.Item("DATA_REG")) Then
                            If Year(rowayFE.Item("DATA_REG")) <> 2015 Then
                                CreaLog("FE record " & Trim(xFE + 1) & " - Anno registrazione differente dall'anno di riferimento del modello (" & 2015 & ").")
                            End If
                        Else
                            CreaLog("FE record " & Trim(xFE + 1) & " - Formato data errato.")
                        End If
                    End If

                    ' IMPORTO and IMPOSTA must each be zero or more.
                    If rowayFE.Item("IMPORTO") < 0 Then
                        CreaLog("FE record " & Trim(xFE + 1) & " - Campo 'Importo' deve essere maggiore o uguale a " & "0.")

                    End If

                    If rowayFE.Item("IMPOSTA") < 0 Then
                        CreaLog("FE record " & Trim(xFE + 1) & " - Campo 'Imposta' deve essere maggiore o uguale a " & "0.")
                    End If

                    ' With both fields non-negative, this fails only when both are zero: 0 and 0
                    ' is logged, 0 and 10 passes. A row with a negative field can fail here as
                    ' well, which gives two messages.
                    If rowayFE.Item("IMPORTO") + rowayFE.Item("IMPOSTA") <= 0 Then
                        CreaLog("FE record " & Trim(xFE + 1) & " - Campo 'Importo o Imposta' devono essere maggiori o diversi da " & "0.")
                    End If

                    ' Ceiling check: the tax may exceed 22 percent of the amount by at most 1.
                    ' IMPORTO 1000 gives lngImposta 220, so IMPOSTA 221 passes and 222 is logged.
                    ' A fractional result is rounded when stored in the Long: IMPORTO 125 gives
                    ' 27.5, which is stored as 28.
                    If rowayFE.Item("IMPORTO") <> 0 Then
                        lngImposta = (rowayFE.Item("IMPORTO") * 22) / 100

                        ' IMPOSTA is used as stored, not rounded, so with IMPORTO 1000 a tax of
                        ' 221.5 is logged (difference 1.5). Only an excess is tested; a lower tax,
                        ' including zero, passes.
                        If (rowayFE.Item("IMPOSTA") - lngImposta) > 1 Then
                            CreaLog("FE record " & Trim(xFE + 1) & " - L'imposta non può essere superiore all'aliquota massima dell'importo.")
                        End If
                    End If

                End If

                pgbTempo.Value = pgbTempo.Value + 1
                Application.DoEvents()

            Next

        End If

        '****************************** Controllo formale NE *****************************************
        '*********************************************************************************************
        Dim lngImporto As Long
        ' lngImporto and lngImpostaNE are declared outside the NE block because the NR section
        ' reuses them. Both are overwritten before each use.
        Dim lngImpostaNE As Long

        ' NE section: same bar reset, sized from dsNE's table.
        If rptcNE.RowCount > 0 Then

            pgbTempo.Maximum = dsNE.Tables("NE").Rows.Count
            pgbTempo.Value = pgbTempo.Minimum

            Dim rowayNE As DataRow
            Dim xNE As Integer

            For xNE = 0 To dsNE.Tables("NE").Rows.Count - 1
                rowayNE = dsNE.Tables("NE").Rows(xNE)
                If rowayNE.RowState <> DataRowState.Deleted Then
                    ' NE checks identity on every row; unlike FA and FE, there is no
                    ' summary-document exemption.
                    If Trim(rowayNE.Item("CODICE_FISCALE")) = "" And Trim(rowayNE.Item("PARTITA_IVA")) = "" Then
                        CreaLog("NE record " & Trim(xNE + 1) & " - Campo 'Codice fiscale' o 'Partita iva' obbligatorio.")
                    End If

                    If Trim(rowayNE.Item("CODICE_FISCALE")) <> "" And Trim(rowayNE.Item("PARTITA_IVA")) <> "" Then
                        CreaLog("NE record " & Trim(xNE + 1) & " - Indicare solo uno tra 'Codice fiscale' e 'Partita iva' (i campi sono alternativi).")
                    End If


                    If Trim(rowayNE.Item("CODICE_FISCALE")) <> "" Then
                        If CheckCodFiscale(rowayNE.Item("CODICE_FISCALE")) = False Then
                            CreaLog("NE record " & Trim(xNE + 1) & " - Campo 'Codice fiscale' formalmente errato.")
                        End If
                    End If

                    If Trim(rowayNE.Item("PARTITA_IVA")) <> "" Then
                        If CheckPartitaIVA(rowayNE.Item("PARTITA_IVA"), "IT") = False Then
                            CreaLog("NE record " & Trim(xNE + 1) & " - Campo 'Partita IVA' formalmente errato.")
                        Else
                            If Mid(rowayNE.Item("PARTITA_IVA"), 1, 1) = "8" Or Mid(rowayNE.Item("PARTITA_IVA"), 1, 1) = "9" Then
                                CreaLog("NE record " & Trim(xNE + 1) & " - Campo 'Partita IVA' formalmente errato.")
                            End If
                        End If
                    End If

                    ' Document number and optional registration date follow the FE rules,
                    ' including the 2015 year test.
                    If Trim(rowayNE.Item("N_DOC")) = "" Then
                        CreaLog("NE record " & Trim(xNE + 1) & " - Campo 'Numero documento' obbligatorio.")
                    End If

                    If rowayNE.Item("DATA_REG") <> "" Then
                        If IsDate(rowayNE.Item("DATA_REG")) Then
                            If Year(rowayNE.Item("DATA_REG")) <> 2015 Then
                                CreaLog("NE record " & Trim(xNE + 1) & " - Anno registrazione differente dall'anno di riferimento del modello (" & 2015 & ").")
                            End If
                        Else
                            CreaLog("NE record " & Trim(xNE + 1) & " - Formato data errato.")
                        End If
                    End If

                    ' NE amounts may be negative, so only a zero sum is rejected here. IMPORTO
                    ' -100 with IMPOSTA 100 sums to zero and is logged.
                    If rowayNE.Item("IMPORTO") + rowayNE.Item("IMPOSTA") = 0 Then
                        CreaLog("NE record " & Trim(xNE + 1) & " - Campo 'Importo o Imposta' devono essere diversi da " & "0.")

                    End If

                    ' A zero IMPORTO is reported on its own. IMPORTO 0 with IMPOSTA 0 logs both
                    ' this and the previous message, while IMPORTO 0 with IMPOSTA 50 logs only
                    ' this one and skips the ceiling check.
                    If rowayNE.Item("IMPORTO") = 0 Then
                        CreaLog("NE record " & Trim(xNE + 1) & " - Campo 'Importo' uguale a " & "0.")
                    End If

                    If rowayNE.Item("IMPORTO") <> 0 Then
                        ' Both fields are converted with CLng, which rounds to the nearest whole
                        ' number with halves going to the even neighbour, and are then made
                        ' positive, so the ceiling check compares magnitudes.
                        lngImporto = CLng(rowayNE.Item("IMPORTO"))
                        lngImpostaNE = CLng(rowayNE.Item("IMPOSTA"))

                        If lngImporto < 0 Then
                            lngImporto = lngImporto * -1
                        End If

                        If lngImpostaNE < 0 Then
                            lngImpostaNE = lngImpostaNE * -1
                        End If

                        ' The ceiling here is computed from the rounded magnitude. IMPORTO -1000
                        ' and IMPOSTA -225 become 1000 and 225, the ceiling is 220, and the
                        ' difference of 5 is logged.
                        lngImposta = (lngImporto * 22) / 100

                        If (lngImpostaNE - lngImposta) > 1 Then
                            CreaLog("NE record " & Trim(xNE + 1) & " - L'imposta non può essere superiore all'aliquota massima dell'importo.")
                        End If
                    End If

                End If

                pgbTempo.Value = pgbTempo.Value + 1
                Application.DoEvents()

            Next

        End If

        '****************************** Controllo formale DF *****************************************
        '*********************************************************************************************

        If rptcDF.RowCount > 0 Then

            ' DF section: same bar reset, sized from dsDF's table.
            pgbTempo.Maximum = dsDF.Tables("DF").Rows.Count
            pgbTempo.Value = pgbTempo.Minimum

            Dim rowayDF As DataRow
            Dim xDF As Integer

            For xDF = 0 To dsDF.Tables("DF").Rows.Count - 1
                rowayDF = dsDF.Tables("DF").Rows(xDF)
                If rowayDF.RowState <> DataRowState.Deleted Then
                    ' DF requires CF, with no partita IVA alternative, and its format is checked
                    ' whenever it is present.
                    If Trim(rowayDF.Item("CF")) = "" Then
                        CreaLog("DF record " & Trim(xDF + 1) & " - Campo 'Codice Fiscale' obbligatorio.")
                    End If

                    If Trim(rowayDF.Item("CF")) <> "" Then
                        If CheckCodFiscale(rowayDF.Item("CF")) = False Then
                            CreaLog("DF record " & Trim(xDF + 1) & " - Campo 'Codice fiscale' formalmente errato.")
                        End If
                    End If

                    ' Unlike the DATA_REG fields elsewhere, DATA_OP is mandatory.
                    If rowayDF.Item("DATA_OP") = "" Then
                        CreaLog("DF record " & Trim(xDF + 1) & " - Data obbligatoria.")

                    End If

                    ' IsDate runs even when DATA_OP is empty, so an empty date logs both 'Data
                    ' obbligatoria' and 'Formato data errato'. A parsed date must fall in 2015.
                    If IsDate(rowayDF.Item("DATA_OP")) Then
                        If Year(rowayDF.Item("DATA_OP")) <> 2015 Then
                            CreaLog("DF record " & Trim(xDF + 1) & " - Anno emissione nota differente dall'anno di riferimento del modello (" & 2015 & ").")
                        End If
                    Else
                        CreaLog("DF record " & Trim(xDF + 1) & " - Formato data errato.")
                    End If

                    ' Same lower bound as SA: exactly 3600 passes.
                    If rowayDF.Item("IMPORTO") < 3600 Then
                        CreaLog("DF record " & Trim(xDF + 1) & " - Inserire un importo maggiore o uguale a 3.600 euro")
                    End If

                End If

                pgbTempo.Value = pgbTempo.Value + 1
                Application.DoEvents()

            Next

        End If

        '****************************** Controllo formale FR *****************************************
        '*********************************************************************************************

        If rptcFR.RowCount > 0 Then

            ' FR section: same bar reset, sized from dsFR's table.
            pgbTempo.Maximum = dsFR.Tables("FR").Rows.Count
            pgbTempo.Value = pgbTempo.Minimum

            Dim rowayFR As DataRow
            Dim xFR As Integer

            For xFR = 0 To dsFR.Tables("FR").Rows.Count - 1
                rowayFR = dsFR.Tables("FR").Rows(xFR)
                If rowayFR.RowState <> DataRowState.Deleted Then
                    ' FR needs only a partita IVA, and only for rows without a DOC_RIEPILOGATIVO
                    ' value. This table has no codice fiscale check and no document-number check.
                    If rowayFR.Item("DOC_RIEPILOGATIVO") = "" Then

                        'DOCUMENTO RIEPILOGATIVO NO

                        If Trim(rowayFR.Item("PARTITA_IVA")) = "" Then
                            CreaLog("FR record " & Trim(xFR + 1) & " - Campo 'Partita IVA' obbligatorio.")
                        End If

                        If Trim(rowayFR.Item("PARTITA_IVA")) <> "" Then
                            If CheckPartitaIVA(rowayFR.Item("PARTITA_IVA"), "IT") = False Then
                                CreaLog("FR record " & Trim(xFR + 1) & " - Campo 'Partita IVA' formalmente errato")
                            Else
                                ' Same first-character rejection as in the other tables.
                                If Mid(rowayFR.Item("PARTITA_IVA"), 1, 1) = "8" Or Mid(rowayFR.Item("PARTITA_IVA"), 1, 1) = "9" Then
                                    CreaLog("FR record " & Trim(xFR + 1) & " - Campo 'Partita IVA' formalmente errato.")
                                End If
                            End If
                        End If

                    End If

                    ' Optional registration date, same 2015 rule as FE.
                    If rowayFR.Item("DATA_REG") <> "" Then
                        If IsDate(rowayFR.Item("DATA_REG")) Then
                            If Year(rowayFR.Item("DATA_REG")) <> 2015 Then
                                CreaLog("FR record " & Trim(xFR + 1) & " - Anno registrazione differente dall'anno di riferimento del modello (" & 2015 & ").")
                            End If
                        Else
                            CreaLog("FR record " & Trim(xFR + 1) & " - Formato data errato.")
                        End If
                    End If

                    ' FR applies FE's amount rules: both fields non-negative, a strictly positive
                    ' sum, and the 22 percent ceiling on the stored values.
                    If rowayFR.Item("IMPORTO") < 0 Then
                        CreaLog("FR record " & Trim(xFR + 1) & " - Campo 'Importo' deve essere maggiore o uguale a " & "0.")

                    End If

                    If rowayFR.Item("IMPOSTA") < 0 Then
                        CreaLog("FR record " & Trim(xFR + 1) & " - Campo 'Imposta' deve essere maggiore o uguale a " & "0.")
                    End If

                    If rowayFR.Item("IMPORTO") + rowayFR.Item("IMPOSTA") <= 0 Then
                        CreaLog("FR record " & Trim(xFR + 1) & " - Campo 'Importo o Imposta' devono essere maggiori o diversi da " & "0.")
                    End If

                    If rowayFR.Item("IMPORTO") <> 0 Then
                        lngImposta = (rowayFR.Item("IMPORTO") * 22) / 100

                        If (rowayFR.Item("IMPOSTA") - lngImposta) > 1 Then
                            CreaLog("FR record " & Trim(xFR + 1) & " - L'imposta non può essere superiore all'aliquota massima dell'importo.")
                        End If
                    End If

                End If

                pgbTempo.Value = pgbTempo.Value + 1
                Application.DoEvents()

            Next

        End If

        '****************************** Controllo formale NR *****************************************
        '*********************************************************************************************

        If rptcNR.RowCount > 0 Then

            ' NR section: same bar reset, sized from dsNR's table.
            pgbTempo.Maximum = dsNR.Tables("NR").Rows.Count
            pgbTempo.Value = pgbTempo.Minimum

            Dim rowayNR As DataRow
            Dim xNR As Integer

            For xNR = 0 To dsNR.Tables("NR").Rows.Count - 1
                rowayNR = dsNR.Tables("NR").Rows(xNR)
                If rowayNR.RowState <> DataRowState.Deleted Then
                    ' NR requires the partita IVA on every row, with no summary-document
                    ' exemption, and then applies NE's amount rules, which allow negative values.
                    If Trim(rowayNR.Item("PARTITA_IVA")) = "" Then
                        CreaLog("NR record " & Trim(xNR + 1) & " - Campo 'Partita IVA' obbligatorio.")
                    End If

                    If Trim(rowayNR.Item("PARTITA_IVA")) <> "" Then
                        If CheckPartitaIVA(rowayNR.Item("PARTITA_IVA"), "IT") = False Then
                            CreaLog("NR record " & Trim(xNR + 1) & " - Campo 'Partita IVA' formalmente errato.")
                        Else
                            If Mid(rowayNR.Item("PARTITA_IVA"), 1, 1) = "8" Or Mid(rowayNR.Item("PARTITA_IVA"), 1, 1) = "9" Then
                                CreaLog("NR record " & Trim(xNR + 1) & " - Campo 'Partita IVA' formalmente errato.")
                            End If
                        End If
                    End If

                    If rowayNR.Item("DATA_REG") <> "" Then
                        If IsDate(rowayNR.Item("DATA_REG")) Then
                            If Year(rowayNR.Item("DATA_REG")) <> 2015 Then
                                CreaLog("NR record " & Trim(xNR + 1) & " - Anno registrazione differente dall'anno di riferimento del modello (" & 2015 & ").")
                            End If
                        Else
                            CreaLog("NR record " & Trim(xNR + 1) & " - Formato data errato.")
                        End If
                    End If

                    ' A zero sum and a zero IMPORTO are reported separately, exactly as in NE.
                    If rowayNR.Item("IMPORTO") + rowayNR.Item("IMPOSTA") = 0 Then
                        CreaLog("NR record " & Trim(xNR + 1) & " - Campo 'Importo o Imposta' devono essere diversi da " & "0.")

                    End If

                    If rowayNR.Item("IMPORTO") = 0 Then
                        CreaLog("NR record " & Trim(xNR + 1) & " - Campo 'Importo' uguale a " & "0.")
                    End If

                    If rowayNR.Item("IMPORTO") <> 0 Then
                        ' Reuses lngImporto and lngImpostaNE from the NE section. Both are
                        ' reassigned here before use, so no value carries over between rows or
                        ' sections.
                        lngImporto = CLng(rowayNR.Item("IMPORTO"))
                        lngImpostaNE = CLng(rowayNR.Item("IMPOSTA"))

                        If lngImporto < 0 Then
                            lngImporto = lngImporto * -1
                        End If

                        If lngImpostaNE < 0 Then
                            lngImpostaNE = lngImpostaNE * -1
                        End If

                        ' The ceiling is taken from the absolute, CLng-rounded amount, as in NE.
                        lngImposta = (lngImporto * 22) / 100

                        If (lngImpostaNE - lngImposta) > 1 Then
                            CreaLog("NR record " & Trim(xNR + 1) & " - L'imposta non può essere superiore all'aliquota massima dell'importo.")
                        End If
                    End If

                End If

                pgbTempo.Value = pgbTempo.Value + 1
                Application.DoEvents()

            Next

        End If

        '****************************** Controllo formale FN *****************************************
        '*********************************************************************************************

        If rptcFN.RowCount > 0 Then

            ' FN section: same bar reset, sized from dsFN's table.
            pgbTempo.Maximum = dsFN.Tables("FN").Rows.Count
            pgbTempo.Value = pgbTempo.Minimum

            Dim rowayFN As DataRow
            Dim xFN As Integer

            For xFN = 0 To dsFN.Tables("FN").Rows.Count - 1
                rowayFN = dsFN.Tables("FN").Rows(xFN)
                If rowayFN.RowState <> DataRowState.Deleted Then

                    ' FN has no identity checks. Its sum must be strictly positive, but unlike FE
                    ' neither field is required to be non-negative on its own, so IMPORTO -50 with
                    ' IMPOSTA 100 passes this test.
                    If rowayFN.Item("IMPORTO") + rowayFN.Item("IMPOSTA") <= 0 Then
                        CreaLog("FN record " & Trim(xFN + 1) & " - Campo 'Importo o Imposta' devono essere maggiori o diversi da " & "0.")

                    End If

                    If rowayFN.Item("DATA_REG") <> "" Then
                        If IsDate(rowayFN.Item("DATA_REG")) Then
                            If Year(rowayFN.Item("DATA_REG")) <> 2015 Then
                                CreaLog("FN record " & Trim(xFN + 1) & " - Anno registrazione differente dall'anno di riferimento del modello (" & 2015 & ").")
                            End If
                        Else
                            CreaLog("FN record " & Trim(xFN + 1) & " - Formato data errato.")
                        End If
                    End If

                    ' A zero IMPORTO is logged even when IMPOSTA makes the sum positive, and the
                    ' ceiling check below is then skipped.
                    If rowayFN.Item("IMPORTO") = 0 Then
                        CreaLog("FN record " & Trim(xFN + 1) & " - Campo 'Importo' uguale a " & "0")
                    End If

                    If rowayFN.Item("IMPORTO") <> 0 Then
                        ' The stored values are used with their sign here, unlike the NE and NR
                        ' sections, which compare magnitudes.
                        lngImposta = (rowayFN.Item("IMPORTO") * 22) / 100

                        If (rowayFN.Item("IMPOSTA") - lngImposta) > 1 Then
                            CreaLog("FN record " & Trim(xFN + 1) & " - L'imposta non può essere superiore all'aliquota massima dell'importo.")
                        End If
                    End If

                End If

                pgbTempo.Value = pgbTempo.Value + 1
                Application.DoEvents()

            Next

        End If

        '****************************** Controllo formale TU *****************************************
        '*********************************************************************************************

        If rptcTU.RowCount > 0 Then

            ' TU section: same bar reset, sized from dsTU's table.
            pgbTempo.Maximum = dsTU.Tables("TU").Rows.Count
            pgbTempo.Value = pgbTempo.Minimum

            Dim rowayTU As DataRow
            Dim xTU As Integer

            For xTU = 0 To dsTU.Tables("TU").Rows.Count - 1
                rowayTU = dsTU.Tables("TU").Rows(xTU)
                If rowayTU.RowState <> DataRowState.Deleted Then
                    ' TU has no identity checks; the invoice number in N_DOC is the only mandatory
                    ' text field.
                    If Trim(rowayTU.Item("N_DOC")) = "" Then
                        CreaLog("TU record " & Trim(xTU + 1) & " - Campo 'Numero Fattura' obbligatorio.")
                    End If

                    If rowayTU.Item("DATA_REG") <> "" Then
                        If IsDate(rowayTU.Item("DATA_REG")) Then
                            If Year(rowayTU.Item("DATA_REG")) <> 2015 Then
                                CreaLog("TU record " & Trim(xTU + 1) & " - Anno registrazione differente dall'anno di riferimento del modello (" & 2015 & ").")
                            End If
                        Else
                            CreaLog("TU record " & Trim(xTU + 1) & " - Formato data errato.")
                        End If
                    End If

                    ' TU rejects only a zero sum, as in NE, but the ceiling check below uses the
                    ' signed stored values, as in FE.
                    If rowayTU.Item("IMPORTO") + rowayTU.Item("IMPOSTA") = 0 Then
                        CreaLog("TU record " & Trim(xTU + 1) & " - Campo 'Importo o Imposta' devono essere diversi da " & "0.")

                    End If

                    ' A zero IMPORTO is reported even when IMPOSTA is non-zero.
                    If rowayTU.Item("IMPORTO") = 0 Then
                        CreaLog("TU record " & Trim(xTU + 1) & " - Campo 'Importo' uguale a " & "0.")
                    End If

                    If rowayTU.Item("IMPORTO") <> 0 Then
                        lngImposta = (rowayTU.Item("IMPORTO") * 22) / 100

                        If (rowayTU.Item("IMPOSTA") - lngImposta) > 1 Then
                            CreaLog("TU record " & Trim(xTU + 1) & " - L'imposta non può essere superiore all'aliquota massima dell'importo.")
                        End If
                    End If

                End If

                pgbTempo.Value = pgbTempo.Value + 1
                Application.DoEvents()

            Next

        End If

        '****************************** Controllo formale SE *****************************************
        '*********************************************************************************************

        If rptcSE.RowCount > 0 Then

            ' SE section: same bar reset, sized from dsSE's table.
            pgbTempo.Maximum = dsSE.Tables("SE").Rows.Count
            pgbTempo.Value = pgbTempo.Minimum

            Dim rowaySE As DataRow
            Dim xSE As Integer

            For xSE = 0 To dsSE.Tables("SE").Rows.Count - 1
                rowaySE = dsSE.Tables("SE").Rows(xSE)
                If rowaySE.RowState <> DataRowState.Deleted Then
                    ' SE has no codice fiscale or partita IVA check; the identity comes from the
                    ' person and company groups further down.
                    If Trim(rowaySE.Item("N_DOC")) = "" Then
                        CreaLog("SE record " & Trim(xSE + 1) & " - Campo 'Numero Fattura' obbligatorio.")
                    End If

                    If rowaySE.Item("DATA_REG") <> "" Then
                        If IsDate(rowaySE.Item("DATA_REG")) Then
                            ' SE is the only section whose reference year depends on
                            ' TipoDati_A_D_BL_SE: "SE" requires 2016, and any other value requires
                            ' 2015.
                            If TipoDati_A_D_BL_SE = "SE" Then
                                If Year(rowaySE.Item("DATA_REG")) <> 2016 Then
                                    CreaLog("SE record " & Trim(xSE + 1) & " - Anno registrazione differente dall'anno di riferimento del modello (2016).")
                                End If
                            Else
                                If Year(rowaySE.Item("DATA_REG")) <> 2015 Then
                                    CreaLog("SE record " & Trim(xSE + 1) & " - Anno registrazione differente dall'anno di riferimento del modello (" & 2015 & ").")
                                End If
                            End If
                        Else
                            CreaLog("SE record " & Trim(xSE + 1) & " - Formato data errato.")
                        End If
                    End If

                    ' SE amount rules: a strictly positive sum, a non-zero IMPORTO, and the 22
                    ' percent ceiling on the signed stored values.
                    If rowaySE.Item("IMPORTO") + rowaySE.Item("IMPOSTA") <= 0 Then
                        CreaLog("SE record " & Trim(xSE + 1) & " - Campo 'Importo o Imposta' devono essere maggiori o diversi da " & "0.")

                    End If

                    If rowaySE.Item("IMPORTO") = 0 Then
                        CreaLog("SE record " & Trim(xSE + 1) & " - Campo 'Importo' uguale a " & "0.")
                    End If

                    If rowaySE.Item("IMPORTO") <> 0 Then
                        lngImposta = (rowaySE.Item("IMPORTO") * 22) / 100

                        If (rowaySE.Item("IMPOSTA") - lngImposta) > 1 Then
                            CreaLog("SE record " & Trim(xSE + 1) & " - L'imposta non può essere superiore all'aliquota massima dell'importo.")
                        End If
                    End If

                    ' The person and company group rules repeat BL's: not both groups, not
                    ' neither, and every field of a filled group mandatory. Here they are followed
                    ' by no flag-driven amount checks.
                    If Trim(rowaySE.Item("COGNOME") + rowaySE.Item("NOME") + rowaySE.Item("DATA_NASCITA") + rowaySE.Item("COMUNE_NASCITA") + rowaySE.Item("PROVINCIA_NASCITA") + rowaySE.Item("STATO_ESTERO_DOMICILIO")) <> "" _
                        And Trim(rowaySE.Item("DENOMINAZIONE") + rowaySE.Item("CITTA_SEDE_LEGALE") + rowaySE.Item("INDIRIZZO_SEDE_LEGALE") + rowaySE.Item("STATO_ESTERO_SEDE_LEGALE")) <> "" Then
                        CreaLog("SE record " & Trim(xSE + 1) & " - Indicare o solo i dati della persona fisica o solo i dati della persona giuridica (i campi sono alternativi).")
                    End If

                    If Trim(rowaySE.Item("COGNOME") + rowaySE.Item("NOME") + rowaySE.Item("DATA_NASCITA") + rowaySE.Item("COMUNE_NASCITA") + rowaySE.Item("PROVINCIA_NASCITA") + rowaySE.Item("STATO_ESTERO_DOMICILIO")) = "" _
                        And Trim(rowaySE.Item("DENOMINAZIONE") + rowaySE.Item("CITTA_SEDE_LEGALE") + rowaySE.Item("INDIRIZZO_SEDE_LEGALE") + rowaySE.Item("STATO_ESTERO_SEDE_LEGALE")) = "" Then

                        '*** No indicazione dati
                        CreaLog("SE record " & Trim(xSE + 1) & " - Indicare i dati della persona fisica o i dati della persona giuridica (i campi sono alternativi).")

                    End If

                    ' Person group: one filled field makes all six mandatory.
                    If Trim(rowaySE.Item("COGNOME") + rowaySE.Item("NOME") + rowaySE.Item("DATA_NASCITA") + rowaySE.Item("COMUNE_NASCITA") + rowaySE.Item("PROVINCIA_NASCITA") + rowaySE.Item("STATO_ESTERO_DOMICILIO")) <> "" Then
                        'SE persona fisica

                        If Trim(rowaySE.Item("COGNOME")) = "" Then
                            CreaLog("SE record " & Trim(xSE + 1) & " - Campo 'Cognome' obbligatorio.")
                        End If
                        If Trim(rowaySE.Item("NOME")) = "" Then
                            CreaLog("SE record " & Trim(xSE + 1) & " - Campo 'Nome' obbligatorio.")
                        End If
                        If Trim(rowaySE.Item("DATA_NASCITA")) = "" Then
                            CreaLog("SE record " & Trim(xSE + 1) & " - Campo 'Data nascita' obbligatorio.")
                        End If
                        If Trim(rowaySE.Item("COMUNE_NASCITA")) = "" Then
                            CreaLog("SE record " & Trim(xSE + 1) & " - Campo 'Comune nascita' obbligatorio.")
                        End If
                        If Trim(rowaySE.Item("PROVINCIA_NASCITA")) = "" Then
                            CreaLog("SE record " & Trim(xSE + 1) & " - Campo 'Provincia nascita' obbligatorio.")
                        End If
                        If Trim(rowaySE.Item("STATO_ESTERO_DOMICILIO")) = "" Then
                            CreaLog("SE record " & Trim(xSE + 1) & " - Campo 'Stato estero domicilio' obbligatorio.")
                        End If

                    End If

                    ' Company group: one filled field makes all four mandatory.
                    If Trim(rowaySE.Item("DENOMINAZIONE") + rowaySE.Item("CITTA_SEDE_LEGALE") + rowaySE.Item("INDIRIZZO_SEDE_LEGALE") + rowaySE.Item("STATO_ESTERO_SEDE_LEGALE")) <> "" Then
                        'SE persona giuridica

                        If Trim(rowaySE.Item("DENOMINAZIONE")) = "" Then
                            CreaLog("SE record " & Trim(xSE + 1) & " - Campo 'Denominazione' obbligatorio.")
                        End If
                        If Trim(rowaySE.Item("CITTA_SEDE_LEGALE")) = "" Then
                            CreaLog("SE record " & Trim(xSE + 1) & " - Campo 'Città sede legale' obbligatorio.")
                        End If
                        If Trim(rowaySE.Item("INDIRIZZO_SEDE_LEGALE")) = "" Then
                            CreaLog("SE record " & Trim(xSE + 1) & " - Campo 'Indirizzo sede legale' obbligatorio.")
                        End If
                        If Trim(rowaySE.Item("STATO_ESTERO_SEDE_LEGALE")) = "" Then
                            CreaLog("SE record " & Trim(xSE + 1) & " - Campo 'Stato estero sede legale' obbligatorio.")
                        End If

                    End If

                End If

                pgbTempo.Value = pgbTempo.Value + 1
                Application.DoEvents()

            Next

        End If

        ' When the flag is set but the log file does not exist, no dialog appears and the method
        ' only restores the form.
        If ControlloFormaleScrittoLog = True Then
            If IO.File.Exists(appo_path_desktop & "\Logspesometro2016.txt") = True Then
                ' This MsgBox is modal, so the log is handed to ApriLink only after the user
                ' dismisses the warning.
                MsgBox("Riscontrate anomalie nei quadri. Verrà visualizzato un elenco delle anomalie", MsgBoxStyle.Exclamation, "Controllo formale")
                ApriLink(appo_path_desktop & "\Logspesometro2016.txt")
            End If
        Else

            ' Reached only when the flag stayed False for the whole run.
            MsgBox("Controllo formale terminato, nessuna anomalia riscontrata.", MsgBoxStyle.Information, "Controllo formale")

        End If

        ' The progress controls stay visible until the closing dialog has been dismissed.
        stbPanelLeftTempo.Visible = False
        pgbTempo.Visible = False

        Me.Cursor = Cursors.Default
        Me.Enabled = True

        ' Exit Sub keeps a normal completion from falling through into the handler.
        Exit Sub
Errorhandler:
        ' GestioneERRORE receives the error number, the description and a label built from the
        ' form caption. Any answer other than "N" resumes at the statement after the failing one,
        ' so the remaining checks and rows still run and the closing dialog still appears.
        If GestioneERRORE(Err.Number, Err.Description, Me.Text & " ControlloFormule", False) <> "N" Then
            Resume Next
        Else
            ' On "N" the method ends here: the form is re-enabled and the progress controls
            ' hidden, but neither closing dialog is shown.
            stbPanelLeftTempo.Visible = False
            pgbTempo.Visible = False
            Me.Cursor = Cursors.Default
            Me.Enabled = True
        End If
    End Sub

End Class
