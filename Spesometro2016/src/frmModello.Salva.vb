' Saves the return being edited on this form into the database through the shared ADODB connection
' basModulo.Base, inside one transaction. Salva first inserts or updates the cover row in
' AB_FRONTESPIZIO from the form's labels, option buttons and form-level values, then reads back
' its ID into lblID. It then handles each section table in turn: FA, SA, BL, FE, NE, DF, FR, NR,
' FN, TU and SE. For each one it deletes the rows stored under that ID and appends the undeleted
' rows of the matching in-memory DataSet table, so lblID must hold the key before any section is
' written. After the commit the user may start ControlloFormale. Errors go to GestioneERRORE,
' whose answer decides between resuming and rolling back.
Imports ADODB

Partial Public Class frmModello
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes no arguments and reads everything from the form. lblID decides insert versus update,
    ''' and CodAnaAzienda, TipoModello and TipoDati_A_D_BL_SE fill cover fields. Each section uses
    ''' an rptc control to decide whether to write and a ds DataSet to supply the rows. One
    ''' Recordset object is reused for the cover and for every section, so it has to be closed
    ''' before it is opened on the next table.
    ''' </summary>
    Private Sub Salva()
        ' Set before any work, so that an error raised anywhere, including inside the open
        ' transaction, jumps to ERR_Salva, where the transaction can be rolled back.
        On Error GoTo ERR_Salva
        ' Zero-based index into each section's DataTable; it is reused by every section loop and
        ' also becomes PROGRESSIVO as nRec + 1.
        Dim nRec As Integer
        Dim rec As New ADODB.Recordset
        Dim rw As DataRow
        Dim sTipoImpegno As String

        ' The form stays disabled for the whole save, so the grids and labels can't change while
        ' Application.DoEvents runs in the section loops. The cursor and Enabled are restored both
        ' on the success path and on the rollback path.
        Me.Cursor = Cursors.WaitCursor
        Me.Enabled = False
        ' The cover and the sections are written as one: stored rows are deleted before the new
        ' ones go in, so a save that stops midway must leave the stored return as it was.
        basModulo.Base.BeginTrans()

        ' An empty lblID means the return has never been stored. A new cover row is appended, and
        ' its ID is read back after Update.
        If lblID.Text = "" Then
            ' The whole table is opened only to get an updatable cursor to append to. The
            ' optimistic lock lets AddNew and Update write through it, and the last argument, -1,
            ' leaves the command type unspecified.
            rec.Open("SELECT * FROM AB_FRONTESPIZIO", basModulo.Base, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic, -1)
            rec.AddNew()
        Else
            rec.Open("SELECT * FROM AB_FRONTESPIZIO WHERE ID=" & CLng(lblID.Text) & "", basModulo.Base, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic, -1)
            ' The ID on screen has no matching row, so a new cover is appended. lblID is cleared
            ' in this case, so that it is filled from the new record after Update.
            If rec.EOF Then
                lblID.Text = ""
                rec.AddNew()
            End If
        End If
        ' The same assignments run for a new row and for an existing one, so an update overwrites
        ' every column listed here with what is on screen now.
        rec.Fields("CodiceAna").Value = CodAnaAzienda
        rec.Fields("ANNO").Value = lblANNO.Text
        ' TIPO_IMPEGNO is stored as "1" unless the second option button is checked, in which case
        ' it is "2"; no other value is ever written.
        sTipoImpegno = "1"
        If optTIPO_IMPEGNO_2.Checked Then
            sTipoImpegno = "2"
        End If

        ' MESE depends on the data type. For "A", "D" and "BL" it is stored empty. For any other
        ' type it is the month text from udMese, or, when the quarterly option is chosen, "T"
        ' followed by the quarter: quarter 3 gives "T3".
        Select Case TipoDati_A_D_BL_SE

            Case "A", "D", "BL"

                rec.Fields("MESE").Value = ""

            Case Else

                If optPeriodo1.Checked = True Then
                    rec.Fields("MESE").Value = udMese.Text
                Else
                    rec.Fields("MESE").Value = "T" & udTrimestre.Text
                End If

        End Select

        ' TIPOINVIO and TIPO_DATI come from form-level values set outside this method; the
        ' protocol labels are stored as their text, empty or not.
        rec.Fields("TIPOINVIO").Value = TipoModello
        rec.Fields("PROTOCOLLO_SOST_ANN").Value = lblPROTOCOLLO_SOST_ANN.Text
        rec.Fields("PROTOCOLLO").Value = lblPROTOCOLLO.Text
        rec.Fields("TIPO_DATI").Value = TipoDati_A_D_BL_SE

        ' The date goes in as the textbox text, with no conversion or validation in this method.
        rec.Fields("DATAIMPEGNO").Value = txtDATAIMPEGNO.Text.ToString
        rec.Fields("TIPO_IMPEGNO").Value = sTipoImpegno
        ' Both are fixed at 1, so every save records the return as a single transmission made of
        ' one part.
        rec.Fields("PROGRESSIVO_INVIO").Value = 1
        rec.Fields("TOT_INVII").Value = 1

        ' Each section flag from FA to TU is True when its label shows any text and False when the
        ' label is empty. Only the presence of text is stored, never the text itself.
        If lblFA.Text = "" Then
            rec.Fields("FA").Value = False
        Else
            rec.Fields("FA").Value = True
        End If

        If lblSA.Text = "" Then
            rec.Fields("SA").Value = False
        Else
            rec.Fields("SA").Value = True
        End If

        If lblBL.Text = "" Then
            rec.Fields("BL").Value = False
        Else
            rec.Fields("BL").Value = True
        End If

        If lblFE.Text = "" Then
            rec.Fields("FE").Value = False
        Else
            rec.Fields("FE").Value = True
        End If

        If lblFR.Text = "" Then
            rec.Fields("FR").Value = False
        Else
            rec.Fields("FR").Value = True
        End If

        If lblNE.Text = "" Then
            rec.Fields("NE").Value = False
        Else
            rec.Fields("NE").Value = True
        End If

        If lblNR.Text = "" Then
            rec.Fields("NR").Value = False
        Else
            rec.Fields("NR").Value = True
        End If

        If lblDF.Text = "" Then
            rec.Fields("DF").Value = False
        Else
            rec.Fields("DF").Value = True
        End If

        If lblFN.Text = "" Then
            rec.Fields("FN").Value = False
        Else
            rec.Fields("FN").Value = True
        End If

        If lblSE.Text = "" Then
            rec.Fields("SE").Value = False
        Else
            rec.Fields("SE").Value = True
        End If

        If lblTU.Text = "" Then
            rec.Fields("TU").Value = False
        Else
            rec.Fields("TU").Value = True
        End If

        '***************************************************************
        ' MODULI
        '***************************************************************

        '-- FA
        If lblFA001.Text <> "" Then
            ' Each module count is the label text converted with CLng, or 0 when the label is
            ' empty; for example "12" stores 12. Text that CLng can't convert raises an error,
            ' which goes to ERR_Salva.
            rec.Fields("FA001").Value = CLng(lblFA001.Text)
        Else
            rec.Fields("FA001").Value = 0
        End If

        '-- SA
        If lblSA002.Text <> "" Then
            rec.Fields("SA002").Value = CLng(lblSA002.Text)
        Else
            rec.Fields("SA002").Value = 0
        End If

        '-- BL
        If lblBL003_1.Text <> "" Then
            rec.Fields("BL003_1").Value = CLng(lblBL003_1.Text)
        Else
            rec.Fields("BL003_1").Value = 0
        End If

        If lblBL003_2.Text <> "" Then
            rec.Fields("BL003_2").Value = CLng(lblBL003_2.Text)
        Else
            rec.Fields("BL003_2").Value = 0
        End If

        If lblBL003_3.Text <> "" Then
            rec.Fields("BL003_3").Value = CLng(lblBL003_3.Text)
        Else
            rec.Fields("BL003_3").Value = 0
        End If

        '-- FE
        If lblFE004_1.Text <> "" Then
            rec.Fields("FE004_1").Value = CLng(lblFE004_1.Text)
        Else
            rec.Fields("FE004_1").Value = 0
        End If

        If lblFE004_2.Text <> "" Then
            rec.Fields("FE004_2").Value = CLng(lblFE004_2.Text)
        Else
            rec.Fields("FE004_2").Value = 0
        End If

        '-- FR
        If lblFR005_1.Text <> "" Then
            rec.Fields("FR005_1").Value = CLng(lblFR005_1.Text)
        Else
            rec.Fields("FR005_1").Value = 0
        End If

        If lblFR005_2.Text <> "" Then
            rec.Fields("FR005_2").Value = CLng(lblFR005_2.Text)
        Else
            rec.Fields("FR005_2").Value = 0
        End If

        '-- NE
        If lblNE006.Text <> "" Then
            rec.Fields("NE006").Value = CLng(lblNE006.Text)
        Else
            rec.Fields("NE006").Value = 0
        End If

        '-- NR
        If lblNR007.Text <> "" Then
            rec.Fields("NR007").Value = CLng(lblNR007.Text)
        Else
            rec.Fields("NR007").Value = 0
        End If

        '-- DF
        If lblDF008.Text <> "" Then
            rec.Fields("DF008").Value = CLng(lblDF008.Text)
        Else
            rec.Fields("DF008").Value = 0
        End If

        '-- FN
        If lblFN009.Text <> "" Then
            rec.Fields("FN009").Value = CLng(lblFN009.Text)
        Else
            rec.Fields("FN009").Value = 0
        End If

        '-- SE
        If lblSE010.Text <> "" Then
            rec.Fields("SE010").Value = CLng(lblSE010.Text)
        Else
            rec.Fields("SE010").Value = 0
        End If

        '-- TU
        If lblTU011.Text <> "" Then
            rec.Fields("TU011").Value = CLng(lblTU011.Text)
        Else
            rec.Fields("TU011").Value = 0
        End If

        'IMPOSTO A FALSE IL FLAG INVIATO TELEMATICAMENTE
        rec.Fields("INVIATO").Value = False

        'AGGIORNO
        rec.Update()

        ' After Update the recordset holds the new row's ID, so a new return gets its key here.
        ' Every section below stamps this value into its rows and uses it for its DELETE.
        If lblID.Text = "" Then
            lblID.Text = rec.Fields("ID").Value
        End If

        ' Closed here because the same object is reopened on each section table below; opening an
        ' ADO recordset that is already open raises an error.
        rec.Close()

        ' The progress bar stays shown for all the section loops. It is hidden again at the end,
        ' on the success path and on the rollback path alike.
        stbPanelLeftTempo.Visible = True
        pgbTempo.Visible = True

        ' The stored rows for this ID are deleted before the grid is checked. If the grid is
        ' empty, the section ends up with no stored rows; otherwise the new rows replace the old
        ' ones wholesale instead of being matched one by one.
        If lblID.Text <> "" Then Base.Execute("DELETE * FROM FA WHERE ID=" & CLng(lblID.Text) & "")

        ' The grid's RowCount decides whether the section is written, while the loop itself walks
        ' the DataSet table behind the grid.
        If rptcFA.RowCount > 0 Then

            ' Maximum counts every row in the table, deleted ones included. Because the bar
            ' advances once per row further down, it ends exactly at Maximum.
            pgbTempo.Maximum = dsFA.Tables("FA").Rows.Count
            pgbTempo.Value = pgbTempo.Minimum

            ' The SELECT only provides a cursor to append to. Each new row is tied to the cover
            ' through ID and CodiceAna.
            rec.Open("SELECT * FROM FA", basModulo.Base, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic, -1)
            For nRec = 0 To (dsFA.Tables("FA").Rows.Count - 1)
                rw = dsFA.Tables("FA").Rows(nRec)
                ' Rows marked Deleted are skipped, since their current values can't be read
                ' through Item. Their index still counts, so PROGRESSIVO can have gaps: with rows
                ' 0, 1 and 2 and row 1 deleted, the stored values are 1 and 3.
                If rw.RowState = DataRowState.Deleted Then

                Else
                    rec.AddNew()
                    rec.Fields("ID").Value = CLng(lblID.Text)
                    rec.Fields("CodiceAna").Value = CodAnaAzienda
                    ' PROGRESSIVO is the row's position in the DataTable plus one, not a running
                    ' count of the rows written so far.
                    rec.Fields("PROGRESSIVO").Value = nRec + 1
                    ' The values are copied column by column as the DataTable holds them; this
                    ' code does no conversion or checking of them.
                    rec.Fields("PIVA").Value = rw.Item("PIVA")
                    rec.Fields("CF").Value = rw.Item("CF")
                    rec.Fields("DOC_RIEPILOGATIVO").Value = rw.Item("DOC_RIEPILOGATIVO")
                    rec.Fields("N_ATTIVE").Value = rw.Item("N_ATTIVE")
                    rec.Fields("N_PASSIVE").Value = rw.Item("N_PASSIVE")
                    rec.Fields("NOLEGGIO_LEASING").Value = rw.Item("NOLEGGIO_LEASING")
                    rec.Fields("ATTIVE_IMPONIBILE").Value = rw.Item("ATTIVE_IMPONIBILE")
                    rec.Fields("ATTIVE_IMPOSTA").Value = rw.Item("ATTIVE_IMPOSTA")
                    rec.Fields("ATTIVE_IVA_NO_ESPOSTA").Value = rw.Item("ATTIVE_IVA_NO_ESPOSTA")
                    rec.Fields("ATTIVE_NC").Value = rw.Item("ATTIVE_NC")
                    rec.Fields("ATTIVE_IMPOSTA_NC").Value = rw.Item("ATTIVE_IMPOSTA_NC")
                    rec.Fields("PASSIVE_IMPONIBILE").Value = rw.Item("PASSIVE_IMPONIBILE")
                    rec.Fields("PASSIVE_IMPOSTA").Value = rw.Item("PASSIVE_IMPOSTA")
                    rec.Fields("PASSIVE_IVA_NO_ESPOSTA").Value = rw.Item("PASSIVE_IVA_NO_ESPOSTA")
                    rec.Fields("PASSIVE_NC").Value = rw.Item("PASSIVE_NC")
                    rec.Fields("PASSIVE_IMPOSTA_NC").Value = rw.Item("PASSIVE_IMPOSTA_NC")

                    ' Each row is written as soon as it is filled, but it stays inside the
                    ' transaction until CommitTrans.
                    rec.Update()

                End If

                pgbTempo.Value = pgbTempo.Value + 1
                ' Lets the progress bar repaint between rows. Since the form is disabled, no user
                ' input reaches its controls meanwhile.
                Application.DoEvents()

            Next nRec

            ' Closed inside the If, so the recordset is only closed when this section actually
            ' opened it.
            rec.Close()

        End If

        '***************************************************************
        ' RECORD SA
        '***************************************************************

        If lblID.Text <> "" Then Base.Execute("DELETE * FROM SA WHERE ID=" & CLng(lblID.Text) & "")

        ' Same pattern as FA: delete by ID, then append the undeleted rows only when the grid has
        ' rows.
        If rptcSA.RowCount > 0 Then

            pgbTempo.Maximum = dsSA.Tables("SA").Rows.Count
            pgbTempo.Value = pgbTempo.Minimum

            ' Reopens the shared recordset, which FA left closed, this time on SA.
            rec.Open("SELECT * FROM SA", basModulo.Base, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic, -1)

            For nRec = 0 To (dsSA.Tables("SA").Rows.Count - 1)

                rw = dsSA.Tables("SA").Rows(nRec)

                If rw.RowState = DataRowState.Deleted Then

                Else

                    rec.AddNew()
                    rec.Fields("ID").Value = CLng(lblID.Text)
                    rec.Fields("CodiceAna").Value = CodAnaAzienda
                    ' Numbered by DataTable position, as in FA, so deleted rows leave gaps here
                    ' too.
                    rec.Fields("PROGRESSIVO").Value = nRec + 1
                    rec.Fields("CF").Value = rw.Item("CF")
                    rec.Fields("N_OPERAZIONI").Value = rw.Item("N_OPERAZIONI")
                    rec.Fields("IMPORTO").Value = rw.Item("IMPORTO")
                    rec.Fields("NOLEGGIO_LEASING").Value = rw.Item("NOLEGGIO_LEASING")

                    rec.Update()

                End If

                pgbTempo.Value = pgbTempo.Value + 1
                Application.DoEvents()

            Next nRec

            rec.Close()

        End If


        '***************************************************************
        ' RECORD BL
        '***************************************************************
        If lblID.Text <> "" Then Base.Execute("DELETE * FROM BL WHERE ID=" & CLng(lblID.Text) & "")

        ' BL uses the same delete-then-append pattern and also carries the person and company
        ' fields plus ID_ANA from each row.
        If rptcBL.RowCount > 0 Then

            pgbTempo.Maximum = dsBL.Tables("BL").Rows.Count
            pgbTempo.Value = pgbTempo.Minimum

            ' The recordset is closed at this point whether or not the earlier sections ran, so
            ' this Open can't collide with them.
            rec.Open("SELECT * FROM BL", basModulo.Base, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic, -1)
            For nRec = 0 To (dsBL.Tables("BL").Rows.Count - 1)
                rw = dsBL.Tables("BL").Rows(nRec)
                If rw.RowState = DataRowState.Deleted Then

                Else

                    rec.AddNew()
                    rec.Fields("ID").Value = CLng(lblID.Text)
                    rec.Fields("CodiceAna").Value = CodAnaAzienda
                    rec.Fields("PROGRESSIVO").Value = nRec + 1
                    rec.Fields("COGNOME").Value = rw.Item("COGNOME")
                    rec.Fields("NOME").Value = rw.Item("NOME")
                    rec.Fields("DATA_NASCITA").Value = rw.Item("DATA_NASCITA")
                    rec.Fields("COMUNE_NASCITA").Value = rw.Item("COMUNE_NASCITA")
                    rec.Fields("PROVINCIA_NASCITA").Value = rw.Item("PROVINCIA_NASCITA")
                    rec.Fields("STATO_ESTERO_DOMICILIO").Value = rw.Item("STATO_ESTERO_DOMICILIO")
                    rec.Fields("DENOMINAZIONE").Value = rw.Item("DENOMINAZIONE")
                    rec.Fields("CITTA_SEDE_LEGALE").Value = rw.Item("CITTA_SEDE_LEGALE")
                    rec.Fields("STATO_ESTERO_SEDE_LEGALE").Value = rw.Item("STATO_ESTERO_SEDE_LEGALE")
                    rec.Fields("INDIRIZZO_SEDE_LEGALE").Value = rw.Item("INDIRIZZO_SEDE_LEGALE")
                    rec.Fields("CODICE_IVA").Value = rw.Item("CODICE_IVA")
                    rec.Fields("OP_BL").Value = rw.Item("OP_BL")
                    rec.Fields("OP_NO_RESIDENTI").Value = rw.Item("OP_NO_RESIDENTI")
                    rec.Fields("ACQ_SERVIZI_NO_RESIDENTI").Value = rw.Item("ACQ_SERVIZI_NO_RESIDENTI")
                    rec.Fields("A_IMPONIBILE").Value = rw.Item("A_IMPONIBILE")
                    rec.Fields("A_IMPOSTA").Value = rw.Item("A_IMPOSTA")
                    rec.Fields("A_IMPORTO_BENI").Value = rw.Item("A_IMPORTO_BENI")
                    rec.Fields("A_IMPORTO_SERVIZI").Value = rw.Item("A_IMPORTO_SERVIZI")
                    rec.Fields("A_NC_IMPONIBILE").Value = rw.Item("A_NC_IMPONIBILE")
                    rec.Fields("A_NC_IMPOSTA").Value = rw.Item("A_NC_IMPOSTA")
                    rec.Fields("P_IMPONIBILE").Value = rw.Item("P_IMPONIBILE")
                    rec.Fields("P_IMPOSTA").Value = rw.Item("P_IMPOSTA")
                    rec.Fields("P_IMPORTO_NO_IVA").Value = rw.Item("P_IMPORTO_NO_IVA")
                    rec.Fields("P_NC_IMPONIBILE").Value = rw.Item("P_NC_IMPONIBILE")
                    rec.Fields("P_NC_IMPOSTA").Value = rw.Item("P_NC_IMPOSTA")
                    ' ID_ANA is copied as held in the DataTable, like the other fields; nothing in
                    ' this method checks it.
                    rec.Fields("ID_ANA").Value = rw.Item("ID_ANA")

                    rec.Update()

                End If
                pgbTempo.Value = pgbTempo.Value + 1
                Application.DoEvents()
            Next nRec
            rec.Close()
        End If

        '***************************************************************
        ' RECORD FE
        '***************************************************************
        If lblID.Text <> "" Then Base.Execute("DELETE * FROM FE WHERE ID=" & CLng(lblID.Text) & "")

        ' FE follows the same pattern and is the first section to set CONFERMA_IMPORTO.
        If rptcFE.RowCount > 0 Then

            pgbTempo.Maximum = dsFE.Tables("FE").Rows.Count
            pgbTempo.Value = pgbTempo.Minimum

            rec.Open("SELECT * FROM FE", basModulo.Base, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic, -1)
            For nRec = 0 To (dsFE.Tables("FE").Rows.Count - 1)
                rw = dsFE.Tables("FE").Rows(nRec)
                If rw.RowState = DataRowState.Deleted Then
                Else
                    rec.AddNew()
                    rec.Fields("ID").Value = CLng(lblID.Text)
                    rec.Fields("CodiceAna").Value = CodAnaAzienda
                    rec.Fields("PROGRESSIVO").Value = nRec + 1
                    rec.Fields("PARTITA_IVA").Value = rw.Item("PARTITA_IVA")
                    rec.Fields("CODICE_FISCALE").Value = rw.Item("CODICE_FISCALE")
                    rec.Fields("DOC_RIEPILOGATIVO").Value = rw.Item("DOC_RIEPILOGATIVO")
                    rec.Fields("IVA_NON_ESPOSTA").Value = rw.Item("IVA_NON_ESPOSTA")
                    rec.Fields("NOLEGGIO_LEASING").Value = rw.Item("NOLEGGIO_LEASING")
                    rec.Fields("AUTOFATTURA").Value = rw.Item("AUTOFATTURA")
                    rec.Fields("DATA_DOC").Value = rw.Item("DATA_DOC")
                    rec.Fields("DATA_REG").Value = rw.Item("DATA_REG")
                    rec.Fields("N_DOC").Value = rw.Item("N_DOC")
                    rec.Fields("IMPORTO").Value = rw.Item("IMPORTO")
                    rec.Fields("IMPOSTA").Value = rw.Item("IMPOSTA")
                    ' CONFERMA_IMPORTO is "X" when IMPORTO is above 999999: 1000000 gives "X", and
                    ' 999999 gives an empty string. The same rule is applied in NE, DF, FR, NR,
                    ' FN, TU and SE, but not in FA, SA or BL.
                    If rw.Item("IMPORTO") > 999999 Then
                        rec.Fields("CONFERMA_IMPORTO").Value = "X"
                    Else
                        rec.Fields("CONFERMA_IMPORTO").Value = ""
                    End If

                    rec.Update()

                End If

                pgbTempo.Value = pgbTempo.Value + 1
                Application.DoEvents()

            Next nRec

            rec.Close()

        End If

        '***************************************************************
        ' RECORD NE
        '***************************************************************
        If lblID.Text <> "" Then Base.Execute("DELETE * FROM NE WHERE ID=" & CLng(lblID.Text) & "")

        ' NE uses the same delete-then-append pattern as FE.
        If rptcNE.RowCount > 0 Then

            pgbTempo.Maximum = dsNE.Tables("NE").Rows.Count
            pgbTempo.Value = pgbTempo.Minimum

            rec.Open("SELECT * FROM NE", basModulo.Base, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic, -1)
            For nRec = 0 To (dsNE.Tables("NE").Rows.Count - 1)
                rw = dsNE.Tables("NE").Rows(nRec)
                If rw.RowState = DataRowState.Deleted Then
                Else
                    rec.AddNew()
                    rec.Fields("ID").Value = CLng(lblID.Text)
                    rec.Fields("CodiceAna").Value = CodAnaAzienda
                    rec.Fields("PROGRESSIVO").Value = nRec + 1
                    rec.Fields("PARTITA_IVA").Value = rw.Item("PARTITA_IVA")
                    rec.Fields("CODICE_FISCALE").Value = rw.Item("CODICE_FISCALE")
                    rec.Fields("DATA_DOC").Value = rw.Item("DATA_DOC")
                    rec.Fields("DATA_REG").Value = rw.Item("DATA_REG")
                    rec.Fields("N_DOC").Value = rw.Item("N_DOC")
                    rec.Fields("IMPORTO").Value = rw.Item("IMPORTO")
                    rec.Fields("IMPOSTA").Value = rw.Item("IMPOSTA")
                    If rw.Item("IMPORTO") > 999999 Then
                        rec.Fields("CONFERMA_IMPORTO").Value = "X"
                    Else
                        rec.Fields("CONFERMA_IMPORTO").Value = ""
                    End If

                    rec.Update()

                    ' In this section the bar advances only for rows actually written, so with
                    ' deleted rows in the table it stops short of Maximum. SE behaves the same
                    ' way; the other sections advance once per row.
                    pgbTempo.Value = pgbTempo.Value + 1
                    Application.DoEvents()

                End If

            Next nRec
            rec.Close()
        End If

        '***************************************************************
        ' RECORD DF
        '***************************************************************
        If lblID.Text <> "" Then Base.Execute("DELETE * FROM DF WHERE ID=" & CLng(lblID.Text) & "")
        ' DF stores a single operation date, DATA_OP, where the other sections store document and
        ' registration dates.
        If rptcDF.RowCount > 0 Then


            pgbTempo.Maximum = dsDF.Tables("DF").Rows.Count
            pgbTempo.Value = pgbTempo.Minimum

            rec.Open("SELECT * FROM DF", basModulo.Base, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic, -1)
            For nRec = 0 To (dsDF.Tables("DF").Rows.Count - 1)
                rw = dsDF.Tables("DF").Rows(nRec)
                If rw.RowState = DataRowState.Deleted Then
                Else
                    rec.AddNew()
                    rec.Fields("ID").Value = CLng(lblID.Text)
                    rec.Fields("CodiceAna").Value = CodAnaAzienda
                    rec.Fields("PROGRESSIVO").Value = nRec + 1
                    rec.Fields("CF").Value = rw.Item("CF")
                    rec.Fields("DATA_OP").Value = rw.Item("DATA_OP")
                    rec.Fields("IMPORTO").Value = rw.Item("IMPORTO")
                    rec.Fields("NOLEGGIO_LEASING").Value = rw.Item("NOLEGGIO_LEASING")
                    ' Same threshold as FE: only an IMPORTO above 999999 sets "X".
                    If rw.Item("IMPORTO") > 999999 Then
                        rec.Fields("CONFERMA_IMPORTO").Value = "X"
                    Else
                        rec.Fields("CONFERMA_IMPORTO").Value = ""
                    End If

                    rec.Update()

                End If

                pgbTempo.Value = pgbTempo.Value + 1
                Application.DoEvents()
            Next nRec
            rec.Close()
        End If

        '***************************************************************
        ' RECORD FR
        '***************************************************************
        If lblID.Text <> "" Then Base.Execute("DELETE * FROM FR WHERE ID=" & CLng(lblID.Text) & "")
        ' FR adds OP_REV_CHARGE and AUTOFATTURA to the common fields and applies the same
        ' threshold rule.
        If rptcFR.RowCount > 0 Then


            pgbTempo.Maximum = dsFR.Tables("FR").Rows.Count
            pgbTempo.Value = pgbTempo.Minimum

            rec.Open("SELECT * FROM FR", basModulo.Base, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic, -1)
            For nRec = 0 To (dsFR.Tables("FR").Rows.Count - 1)
                rw = dsFR.Tables("FR").Rows(nRec)
                If rw.RowState = DataRowState.Deleted Then
                Else
                    rec.AddNew()
                    rec.Fields("ID").Value = CLng(lblID.Text)
                    rec.Fields("CodiceAna").Value = CodAnaAzienda
                    rec.Fields("PROGRESSIVO").Value = nRec + 1
                    rec.Fields("PARTITA_IVA").Value = rw.Item("PARTITA_IVA")
                    rec.Fields("DOC_RIEPILOGATIVO").Value = rw.Item("DOC_RIEPILOGATIVO")
                    rec.Fields("DATA_DOC").Value = rw.Item("DATA_DOC")
                    rec.Fields("DATA_REG").Value = rw.Item("DATA_REG")
                    rec.Fields("IVA_NON_ESPOSTA").Value = rw.Item("IVA_NON_ESPOSTA")
                    rec.Fields("OP_REV_CHARGE").Value = rw.Item("OP_REV_CHARGE")
                    rec.Fields("AUTOFATTURA").Value = rw.Item("AUTOFATTURA")
                    rec.Fields("IMPORTO").Value = rw.Item("IMPORTO")
                    rec.Fields("IMPOSTA").Value = rw.Item("IMPOSTA")
                    If rw.Item("IMPORTO") > 999999 Then
                        rec.Fields("CONFERMA_IMPORTO").Value = "X"
                    Else
                        rec.Fields("CONFERMA_IMPORTO").Value = ""
                    End If

                    rec.Update()

                End If

                pgbTempo.Value = pgbTempo.Value + 1
                Application.DoEvents()
            Next nRec
            rec.Close()
        End If

        '***************************************************************
        ' RECORD NR
        '***************************************************************
        If lblID.Text <> "" Then Base.Execute("DELETE * FROM NR WHERE ID=" & CLng(lblID.Text) & "")
        ' NR copies the fewest fields of the invoice sections: PARTITA_IVA, the dates, IMPORTO and
        ' IMPOSTA.
        If rptcNR.RowCount > 0 Then


            pgbTempo.Maximum = dsNR.Tables("NR").Rows.Count
            pgbTempo.Value = pgbTempo.Minimum

            rec.Open("SELECT * FROM NR", basModulo.Base, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic, -1)

            For nRec = 0 To (dsNR.Tables("NR").Rows.Count - 1)

                rw = dsNR.Tables("NR").Rows(nRec)

                If rw.RowState = DataRowState.Deleted Then

                Else
                    rec.AddNew()
                    rec.Fields("ID").Value = CLng(lblID.Text)
                    rec.Fields("CodiceAna").Value = CodAnaAzienda
                    rec.Fields("PROGRESSIVO").Value = nRec + 1
                    rec.Fields("PARTITA_IVA").Value = rw.Item("PARTITA_IVA")
                    rec.Fields("DATA_DOC").Value = rw.Item("DATA_DOC")
                    rec.Fields("DATA_REG").Value = rw.Item("DATA_REG")
                    rec.Fields("IMPORTO").Value = rw.Item("IMPORTO")
                    rec.Fields("IMPOSTA").Value = rw.Item("IMPOSTA")
                    If rw.Item("IMPORTO") > 999999 Then
                        rec.Fields("CONFERMA_IMPORTO").Value = "X"
                    Else
                        rec.Fields("CONFERMA_IMPORTO").Value = ""
                    End If

                    rec.Update()

                End If

                pgbTempo.Value = pgbTempo.Value + 1
                Application.DoEvents()

            Next nRec

            rec.Close()

        End If

        '***************************************************************
        ' RECORD FN
        '***************************************************************
        If lblID.Text <> "" Then Base.Execute("DELETE * FROM FN WHERE ID=" & CLng(lblID.Text) & "")
        ' FN combines the person and company fields with document fields; NOLEGGIO_LEASING is
        ' copied here as well.
        If rptcFN.RowCount > 0 Then


            pgbTempo.Maximum = dsFN.Tables("FN").Rows.Count
            pgbTempo.Value = pgbTempo.Minimum

            rec.Open("SELECT * FROM FN", basModulo.Base, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic, -1)

            For nRec = 0 To (dsFN.Tables("FN").Rows.Count - 1)

                rw = dsFN.Tables("FN").Rows(nRec)

                If rw.RowState = DataRowState.Deleted Then

                Else

                    rec.AddNew()
                    rec.Fields("ID").Value = CLng(lblID.Text)
                    rec.Fields("CodiceAna").Value = CodAnaAzienda
                    rec.Fields("PROGRESSIVO").Value = nRec + 1
                    rec.Fields("COGNOME").Value = rw.Item("COGNOME")
                    rec.Fields("NOME").Value = rw.Item("NOME")
                    rec.Fields("DATA_NASCITA").Value = rw.Item("DATA_NASCITA")
                    rec.Fields("COMUNE_NASCITA").Value = rw.Item("COMUNE_NASCITA")
                    rec.Fields("PROVINCIA_NASCITA").Value = rw.Item("PROVINCIA_NASCITA")
                    rec.Fields("STATO_ESTERO_DOMICILIO").Value = rw.Item("STATO_ESTERO_DOMICILIO")
                    rec.Fields("DENOMINAZIONE").Value = rw.Item("DENOMINAZIONE")
                    rec.Fields("CITTA_SEDE_LEGALE").Value = rw.Item("CITTA_SEDE_LEGALE")
                    rec.Fields("STATO_ESTERO_SEDE_LEGALE").Value = rw.Item("STATO_ESTERO_SEDE_LEGALE")
                    rec.Fields("INDIRIZZO_SEDE_LEGALE").Value = rw.Item("INDIRIZZO_SEDE_LEGALE")
                    rec.Fields("DATA_DOC").Value = rw.Item("DATA_DOC")
                    rec.Fields("DATA_REG").Value = rw.Item("DATA_REG")
                    rec.Fields("N_DOC").Value = rw.Item("N_DOC")
                    rec.Fields("NOLEGGIO_LEASING").Value = rw.Item("NOLEGGIO_LEASING")
                    rec.Fields("IMPORTO").Value = rw.Item("IMPORTO")
                    rec.Fields("IMPOSTA").Value = rw.Item("IMPOSTA")
                    If rw.Item("IMPORTO") > 999999 Then
                        rec.Fields("CONFERMA_IMPORTO").Value = "X"
                    Else
                        rec.Fields("CONFERMA_IMPORTO").Value = ""
                    End If

                    rec.Update()

                End If

                pgbTempo.Value = pgbTempo.Value + 1
                Application.DoEvents()

            Next nRec

            rec.Close()

        End If


        '***************************************************************
        ' RECORD TU
        '***************************************************************
        If lblID.Text <> "" Then Base.Execute("DELETE * FROM TU WHERE ID=" & CLng(lblID.Text) & "")
        ' TU stores residence fields, CITTA_ESTERO_RESIDENZA, STATO_ESTERO_RESIDENZA and
        ' INDIRIZZO_RESIDENZA, in place of the legal-seat fields used by BL, FN and SE.
        If rptcTU.RowCount > 0 Then

            pgbTempo.Maximum = dsTU.Tables("TU").Rows.Count
            pgbTempo.Value = pgbTempo.Minimum

            rec.Open("SELECT * FROM TU", basModulo.Base, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic, -1)

            For nRec = 0 To (dsTU.Tables("TU").Rows.Count - 1)

                rw = dsTU.Tables("TU").Rows(nRec)

                If rw.RowState = DataRowState.Deleted Then

                Else

                    rec.AddNew()
                    rec.Fields("ID").Value = CLng(lblID.Text)
                    rec.Fields("CodiceAna").Value = CodAnaAzienda
                    rec.Fields("PROGRESSIVO").Value = nRec + 1
                    rec.Fields("COGNOME").Value = rw.Item("COGNOME")
                    rec.Fields("NOME").Value = rw.Item("NOME")
                    rec.Fields("DATA_NASCITA").Value = rw.Item("DATA_NASCITA")
                    rec.Fields("COMUNE_NASCITA").Value = rw.Item("COMUNE_NASCITA")
                    rec.Fields("PROVINCIA_NASCITA").Value = rw.Item("PROVINCIA_NASCITA")
                    rec.Fields("CITTA_ESTERO_RESIDENZA").Value = rw.Item("CITTA_ESTERO_RESIDENZA")
                    rec.Fields("STATO_ESTERO_RESIDENZA").Value = rw.Item("STATO_ESTERO_RESIDENZA")
                    rec.Fields("INDIRIZZO_RESIDENZA").Value = rw.Item("INDIRIZZO_RESIDENZA")
                    rec.Fields("DATA_DOC").Value = rw.Item("DATA_DOC")
                    rec.Fields("DATA_REG").Value = rw.Item("DATA_REG")
                    rec.Fields("N_DOC").Value = rw.Item("N_DOC")
                    rec.Fields("IMPORTO").Value = rw.Item("IMPORTO")
                    rec.Fields("IMPOSTA").Value = rw.Item("IMPOSTA")
                    If rw.Item("IMPORTO") > 999999 Then
                        rec.Fields("CONFERMA_IMPORTO").Value = "X"
                    Else
                        rec.Fields("CONFERMA_IMPORTO").Value = ""
                    End If

                    rec.Update()

                End If

                pgbTempo.Value = pgbTempo.Value + 1
                Application.DoEvents()

            Next nRec

            rec.Close()

        End If

        '***************************************************************
        ' RECORD SE
        '***************************************************************
        If lblID.Text <> "" Then Base.Execute("DELETE * FROM SE WHERE ID=" & CLng(lblID.Text) & "")

        ' SE is the last section. Like NE, it advances the progress bar only for the rows it
        ' writes.
        If rptcSE.RowCount > 0 Then

            pgbTempo.Maximum = dsSE.Tables("SE").Rows.Count
            pgbTempo.Value = pgbTempo.Minimum

            rec.Open("SELECT * FROM SE", basModulo.Base, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic, -1)

            For nRec = 0 To (dsSE.Tables("SE").Rows.Count - 1)

                rw = dsSE.Tables("SE").Rows(nRec)

                If rw.RowState = DataRowState.Deleted Then

                Else

                    rec.AddNew()
                    rec.Fields("ID").Value = CLng(lblID.Text)
                    rec.Fields("CodiceAna").Value = CodAnaAzienda
                    rec.Fields("PROGRESSIVO").Value = nRec + 1
                    rec.Fields("COGNOME").Value = rw.Item("COGNOME")
                    rec.Fields("NOME").Value = rw.Item("NOME")
                    rec.Fields("DATA_NASCITA").Value = rw.Item("DATA_NASCITA")
                    rec.Fields("COMUNE_NASCITA").Value = rw.Item("COMUNE_NASCITA")
                    rec.Fields("PROVINCIA_NASCITA").Value = rw.Item("PROVINCIA_NASCITA")
                    rec.Fields("STATO_ESTERO_DOMICILIO").Value = rw.Item("STATO_ESTERO_DOMICILIO")
                    rec.Fields("DENOMINAZIONE").Value = rw.Item("DENOMINAZIONE")
                    rec.Fields("CITTA_SEDE_LEGALE").Value = rw.Item("CITTA_SEDE_LEGALE")
                    rec.Fields("STATO_ESTERO_SEDE_LEGALE").Value = rw.Item("STATO_ESTERO_SEDE_LEGALE")
                    rec.Fields("INDIRIZZO_SEDE_LEGALE").Value = rw.Item("INDIRIZZO_SEDE_LEGALE")
                    rec.Fields("CODICE_IVA").Value = rw.Item("CODICE_IVA")
                    rec.Fields("DATA_DOC").Value = rw.Item("DATA_DOC")
                    rec.Fields("DATA_REG").Value = rw.Item("DATA_REG")
                    rec.Fields("N_DOC").Value = rw.Item("N_DOC")
                    rec.Fields("IMPORTO").Value = rw.Item("IMPORTO")
                    rec.Fields("IMPOSTA").Value = rw.Item("IMPOSTA")
                    If rw.Item("IMPORTO") > 999999 Then
                        rec.Fields("CONFERMA_IMPORTO").Value = "X"
                    Else
                        rec.Fields("CONFERMA_IMPORTO").Value = ""
                    End If

                    ' ID_ANA is set after CONFERMA_IMPORTO and before Update; as in BL, it is
                    ' copied straight from the row.
                    rec.Fields("ID_ANA").Value = rw.Item("ID_ANA")

                    rec.Update()

                    pgbTempo.Value = pgbTempo.Value + 1
                    Application.DoEvents()

                End If

            Next nRec

            rec.Close()

        End If

        ' The commit comes only after every section, so the cover and all section rows are stored
        ' together. The formal check below runs on committed data, and answering No leaves the
        ' save in place.
        basModulo.Base.CommitTrans()
        ' ControlloFormale runs only on a Yes answer; the form is still disabled while it runs.
        If MsgBox("Vuoi eseguire il controllo formale dei quadri?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Controllo Formale") = MsgBoxResult.Yes Then
            ControlloFormale()
        End If


        ' Restores what the start of the method changed, in the same order as on the rollback
        ' path.
        Me.Cursor = Cursors.Default
        Me.Enabled = True

        stbPanelLeftTempo.Visible = False
        pgbTempo.Visible = False

        ' Ends the success path so that it doesn't fall through into the error handler.
        Exit Sub

ERR_Salva:
        ' A result of "N" from GestioneERRORE skips Resume Next, undoes what this save wrote, and
        ' the Sub ends at End Sub. Any other result continues with the next statement.
        If GestioneERRORE(Err.Number, Err.Description, Me.Text & " Salva", False) <> "N" Then
            Resume Next
        Else
            ' At the moment of the error the recordset may be open on the cover or on any section,
            ' or already closed. A pending AddNew is cancelled first, because closing a recordset
            ' in the middle of an edit raises an error.
            If rec.State <> ADODB.ObjectStateEnum.adStateClosed Then
                If rec.EditMode <> ADODB.EditModeEnum.adEditNone Then rec.CancelUpdate()
                rec.Close()
            End If
            ' The rollback covers the DELETE statements run through Base.Execute as well as the
            ' appended rows, since all of them go through the same connection inside the
            ' transaction.
            basModulo.Base.RollbackTrans()
            ' The form is given back to the user on failure exactly as on success.
            Me.Cursor = Cursors.Default
            Me.Enabled = True
            stbPanelLeftTempo.Visible = False
            pgbTempo.Visible = False
        End If

    End Sub


End Class
