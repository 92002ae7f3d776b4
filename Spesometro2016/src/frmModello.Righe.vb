' Moves row data between the form's grids and the tables they display, each grid name paired with
' one table in its own dataset. A form-level array, Dato, carries one row's values by column
' position. RiempiDati clears it through SvuotaDati and then fills it from the selected grid row.
' AggiungiRiga reads Dato back, either into a new DataRow of the table picked by the grid's name,
' numbered by ProssimoProgressivo, or into the selected row's cells. EliminaRiga and EliminaQuadro
' remove one row or every row, and each path that changes a grid then refetches it and calls
' CalcolaTotali.
Imports Janus.Windows.GridEX

Partial Public Class frmModello
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' With aModifica False a new DataRow is appended to the table matched by the grid's name; with
    ''' True the grid's selected row is overwritten. Both paths read from Dato, where index 1 holds
    ''' the first field after the key and index 0 is not read, so Dato must already be laid out for
    ''' that grid, as RiempiDati lays it out.
    ''' </summary>
    Public Sub AggiungiRiga(ByVal Griglia As GridEX, ByVal aModifica As Boolean, ByVal ParamArray gDato() As Object)
        Dim nuovariga As DataRow
        Dim i As Integer
        Dim NomeTable As String
        ' Set only in the edit branch, where it carries the selected row's key from cell 0.
        Dim lId As Integer = 0
        NomeTable = ""
        If aModifica = False Then
            ' The control name alone picks the table. A name matching no case adds no row, but the
            ' refetch and totals step below still runs.
            Select Case Griglia.Name
                Case "rptcBL"
                    NomeTable = "BL"
                    nuovariga = dsBL.Tables(NomeTable).NewRow()
                    ' The row joins the table before its fields are set, so ProssimoProgressivo
                    ' also scans this new row. Unless the column supplies a default, its
                    ' PROGRESSIVO is still DBNull there and is skipped.
                    dsBL.Tables(NomeTable).Rows.Add(nuovariga)
                    nuovariga.BeginEdit()
                    ' The progressive number is one more than the highest number held by the
                    ' table's rows. Deletions do not renumber, so gaps may remain.
                    nuovariga("PROGRESSIVO") = ProssimoProgressivo(nuovariga.Table)
                    nuovariga("COGNOME") = Dato(1)
                    nuovariga("NOME") = Dato(2)
                    nuovariga("DATA_NASCITA") = Dato(3)
                    nuovariga("COMUNE_NASCITA") = Dato(4)
                    nuovariga("PROVINCIA_NASCITA") = Dato(5)
                    nuovariga("STATO_ESTERO_DOMICILIO") = Dato(6)
                    nuovariga("DENOMINAZIONE") = Dato(7)
                    nuovariga("CITTA_SEDE_LEGALE") = Dato(8)
                    nuovariga("STATO_ESTERO_SEDE_LEGALE") = Dato(9)
                    nuovariga("INDIRIZZO_SEDE_LEGALE") = Dato(10)
                    nuovariga("CODICE_IVA") = Dato(11)
                    nuovariga("OP_BL") = Dato(12)
                    nuovariga("OP_NO_RESIDENTI") = Dato(13)
                    nuovariga("ACQ_SERVIZI_NO_RESIDENTI") = Dato(14)
                    ' Amounts pass through ClngDaStr while text and date fields are stored as
                    ' given. In this table Dato(15) to Dato(26) are numeric, including ID_ANA at
                    ' 26.
                    nuovariga("A_IMPONIBILE") = ClngDaStr(Dato(15))
                    nuovariga("A_IMPOSTA") = ClngDaStr(Dato(16))
                    nuovariga("A_IMPORTO_BENI") = ClngDaStr(Dato(17))
                    nuovariga("A_IMPORTO_SERVIZI") = ClngDaStr(Dato(18))
                    nuovariga("A_NC_IMPONIBILE") = ClngDaStr(Dato(19))
                    nuovariga("A_NC_IMPOSTA") = ClngDaStr(Dato(20))
                    nuovariga("P_IMPONIBILE") = ClngDaStr(Dato(21))
                    nuovariga("P_IMPOSTA") = ClngDaStr(Dato(22))
                    nuovariga("P_IMPORTO_NO_IVA") = ClngDaStr(Dato(23))
                    nuovariga("P_NC_IMPONIBILE") = ClngDaStr(Dato(24))
                    nuovariga("P_NC_IMPOSTA") = ClngDaStr(Dato(25))
                    nuovariga("ID_ANA") = ClngDaStr(Dato(26))
                    nuovariga.EndEdit()
                Case "rptcDF"
                    NomeTable = "DF"
                    nuovariga = dsDF.Tables(NomeTable).NewRow()
                    dsDF.Tables(NomeTable).Rows.Add(nuovariga)
                    nuovariga.BeginEdit()
                    nuovariga("PROGRESSIVO") = ProssimoProgressivo(nuovariga.Table)
                    nuovariga("CF") = Dato(1)
                    nuovariga("DATA_OP") = Dato(2)
                    nuovariga("IMPORTO") = ClngDaStr(Dato(3))
                    nuovariga("NOLEGGIO_LEASING") = Dato(4)
                    nuovariga.EndEdit()
                Case "rptcFA"
                    NomeTable = "FA"
                    nuovariga = dsFA.Tables(NomeTable).NewRow()
                    dsFA.Tables(NomeTable).Rows.Add(nuovariga)
                    nuovariga.BeginEdit()
                    nuovariga("PROGRESSIVO") = ProssimoProgressivo(nuovariga.Table)
                    nuovariga("PIVA") = Dato(1)
                    nuovariga("CF") = Dato(2)
                    nuovariga("DOC_RIEPILOGATIVO") = Dato(3)
                    ' The operation counts go through CintDaStr, unlike the amounts, which use
                    ' ClngDaStr.
                    nuovariga("N_ATTIVE") = CintDaStr(Dato(4))
                    nuovariga("N_PASSIVE") = CintDaStr(Dato(5))
                    nuovariga("NOLEGGIO_LEASING") = Dato(6)
                    nuovariga("ATTIVE_IMPONIBILE") = ClngDaStr(Dato(7))
                    nuovariga("ATTIVE_IMPOSTA") = ClngDaStr(Dato(8))
                    nuovariga("ATTIVE_IVA_NO_ESPOSTA") = ClngDaStr(Dato(9))
                    nuovariga("ATTIVE_NC") = ClngDaStr(Dato(10))
                    nuovariga("ATTIVE_IMPOSTA_NC") = ClngDaStr(Dato(11))
                    nuovariga("PASSIVE_IMPONIBILE") = ClngDaStr(Dato(12))
                    nuovariga("PASSIVE_IMPOSTA") = ClngDaStr(Dato(13))
                    nuovariga("PASSIVE_IVA_NO_ESPOSTA") = ClngDaStr(Dato(14))
                    nuovariga("PASSIVE_NC") = ClngDaStr(Dato(15))
                    nuovariga("PASSIVE_IMPOSTA_NC") = ClngDaStr(Dato(16))
                    nuovariga.EndEdit()
                Case "rptcFE"
                    NomeTable = "FE"
                    nuovariga = dsFE.Tables(NomeTable).NewRow()
                    dsFE.Tables(NomeTable).Rows.Add(nuovariga)
                    nuovariga.BeginEdit()
                    nuovariga("PROGRESSIVO") = ProssimoProgressivo(nuovariga.Table)
                    nuovariga("PARTITA_IVA") = Dato(1)
                    nuovariga("CODICE_FISCALE") = Dato(2)
                    nuovariga("DOC_RIEPILOGATIVO") = Dato(3)
                    nuovariga("IVA_NON_ESPOSTA") = Dato(4)
                    nuovariga("NOLEGGIO_LEASING") = Dato(5)
                    nuovariga("AUTOFATTURA") = Dato(6)
                    nuovariga("DATA_DOC") = Dato(7)
                    nuovariga("DATA_REG") = Dato(8)
                    nuovariga("N_DOC") = Dato(9)
                    nuovariga("IMPORTO") = ClngDaStr(Dato(10))
                    nuovariga("IMPOSTA") = ClngDaStr(Dato(11))
                    nuovariga.EndEdit()
                Case "rptcFN"
                    NomeTable = "FN"
                    nuovariga = dsFN.Tables(NomeTable).NewRow()
                    dsFN.Tables(NomeTable).Rows.Add(nuovariga)
                    nuovariga.BeginEdit()
                    nuovariga("PROGRESSIVO") = ProssimoProgressivo(nuovariga.Table)
                    nuovariga("COGNOME") = Dato(1)
                    nuovariga("NOME") = Dato(2)
                    nuovariga("DATA_NASCITA") = Dato(3)
                    nuovariga("COMUNE_NASCITA") = Dato(4)
                    nuovariga("PROVINCIA_NASCITA") = Dato(5)
                    nuovariga("STATO_ESTERO_DOMICILIO") = Dato(6)
                    nuovariga("DENOMINAZIONE") = Dato(7)
                    nuovariga("CITTA_SEDE_LEGALE") = Dato(8)
                    nuovariga("STATO_ESTERO_SEDE_LEGALE") = Dato(9)
                    nuovariga("INDIRIZZO_SEDE_LEGALE") = Dato(10)
                    nuovariga("DATA_DOC") = Dato(11)
                    nuovariga("DATA_REG") = Dato(12)
                    nuovariga("N_DOC") = Dato(13)
                    nuovariga("NOLEGGIO_LEASING") = Dato(14)
                    nuovariga("IMPORTO") = ClngDaStr(Dato(15))
                    nuovariga("IMPOSTA") = ClngDaStr(Dato(16))
                    nuovariga.EndEdit()
                Case "rptcFR"
                    NomeTable = "FR"
                    nuovariga = dsFR.Tables(NomeTable).NewRow()
                    dsFR.Tables(NomeTable).Rows.Add(nuovariga)
                    nuovariga.BeginEdit()
                    nuovariga("PROGRESSIVO") = ProssimoProgressivo(nuovariga.Table)
                    nuovariga("PARTITA_IVA") = Dato(1)
                    nuovariga("DOC_RIEPILOGATIVO") = Dato(2)
                    nuovariga("DATA_DOC") = Dato(3)
                    nuovariga("DATA_REG") = Dato(4)
                    nuovariga("IVA_NON_ESPOSTA") = Dato(5)
                    nuovariga("OP_REV_CHARGE") = Dato(6)
                    nuovariga("AUTOFATTURA") = Dato(7)
                    nuovariga("IMPORTO") = ClngDaStr(Dato(8))
                    nuovariga("IMPOSTA") = ClngDaStr(Dato(9))
                    nuovariga.EndEdit()
                Case "rptcNE"
                    NomeTable = "NE"
                    nuovariga = dsNE.Tables(NomeTable).NewRow()
                    dsNE.Tables(NomeTable).Rows.Add(nuovariga)
                    nuovariga.BeginEdit()
                    nuovariga("PROGRESSIVO") = ProssimoProgressivo(nuovariga.Table)
                    nuovariga("PARTITA_IVA") = Dato(1)
                    nuovariga("CODICE_FISCALE") = Dato(2)
                    nuovariga("DATA_DOC") = Dato(3)
                    nuovariga("DATA_REG") = Dato(4)
                    nuovariga("N_DOC") = Dato(5)
                    nuovariga("IMPORTO") = ClngDaStr(Dato(6))
                    nuovariga("IMPOSTA") = ClngDaStr(Dato(7))
                    nuovariga.EndEdit()
                Case "rptcNR"
                    NomeTable = "NR"
                    nuovariga = dsNR.Tables(NomeTable).NewRow()
                    dsNR.Tables(NomeTable).Rows.Add(nuovariga)
                    nuovariga.BeginEdit()
                    nuovariga("PROGRESSIVO") = ProssimoProgressivo(nuovariga.Table)
                    nuovariga("PARTITA_IVA") = Dato(1)
                    nuovariga("DATA_DOC") = Dato(2)
                    nuovariga("DATA_REG") = Dato(3)
                    nuovariga("IMPORTO") = ClngDaStr(Dato(4))
                    nuovariga("IMPOSTA") = ClngDaStr(Dato(5))
                    nuovariga.EndEdit()
                Case "rptcSA"
                    NomeTable = "SA"
                    nuovariga = dsSA.Tables(NomeTable).NewRow()
                    dsSA.Tables(NomeTable).Rows.Add(nuovariga)
                    nuovariga.BeginEdit()
                    nuovariga("PROGRESSIVO") = ProssimoProgressivo(nuovariga.Table)
                    nuovariga("CF") = Dato(1)
                    ' Dato(2) is a count and goes through CintDaStr; Dato(3) is an amount and goes
                    ' through ClngDaStr.
                    nuovariga("N_OPERAZIONI") = CintDaStr(Dato(2))
                    nuovariga("IMPORTO") = ClngDaStr(Dato(3))
                    nuovariga("NOLEGGIO_LEASING") = Dato(4)
                    nuovariga.EndEdit()
                Case "rptcSE"
                    NomeTable = "SE"
                    nuovariga = dsSE.Tables(NomeTable).NewRow()
                    dsSE.Tables(NomeTable).Rows.Add(nuovariga)
                    nuovariga.BeginEdit()
                    nuovariga("PROGRESSIVO") = ProssimoProgressivo(nuovariga.Table)
                    nuovariga("COGNOME") = Dato(1)
                    nuovariga("NOME") = Dato(2)
                    nuovariga("DATA_NASCITA") = Dato(3)
                    nuovariga("COMUNE_NASCITA") = Dato(4)
                    nuovariga("PROVINCIA_NASCITA") = Dato(5)
                    nuovariga("STATO_ESTERO_DOMICILIO") = Dato(6)
                    nuovariga("DENOMINAZIONE") = Dato(7)
                    nuovariga("CITTA_SEDE_LEGALE") = Dato(8)
                    nuovariga("STATO_ESTERO_SEDE_LEGALE") = Dato(9)
                    nuovariga("INDIRIZZO_SEDE_LEGALE") = Dato(10)
                    nuovariga("CODICE_IVA") = Dato(11)
                    nuovariga("DATA_DOC") = Dato(12)
                    nuovariga("DATA_REG") = Dato(13)
                    nuovariga("N_DOC") = Dato(14)
                    nuovariga("IMPORTO") = ClngDaStr(Dato(15))
                    nuovariga("IMPOSTA") = ClngDaStr(Dato(16))
                    nuovariga("ID_ANA") = ClngDaStr(Dato(17))
                    nuovariga.EndEdit()
                Case "rptcTU"
                    NomeTable = "TU"
                    nuovariga = dsTU.Tables(NomeTable).NewRow()
                    dsTU.Tables(NomeTable).Rows.Add(nuovariga)
                    nuovariga.BeginEdit()
                    nuovariga("PROGRESSIVO") = ProssimoProgressivo(nuovariga.Table)
                    nuovariga("COGNOME") = Dato(1)
                    nuovariga("NOME") = Dato(2)
                    nuovariga("DATA_NASCITA") = Dato(3)
                    nuovariga("COMUNE_NASCITA") = Dato(4)
                    nuovariga("PROVINCIA_NASCITA") = Dato(5)
                    nuovariga("CITTA_ESTERO_RESIDENZA") = Dato(6)
                    nuovariga("STATO_ESTERO_RESIDENZA") = Dato(7)
                    nuovariga("INDIRIZZO_RESIDENZA") = Dato(8)
                    nuovariga("DATA_DOC") = Dato(9)
                    nuovariga("DATA_REG") = Dato(10)
                    nuovariga("N_DOC") = Dato(11)
                    nuovariga("IMPORTO") = ClngDaStr(Dato(12))
                    nuovariga("IMPOSTA") = ClngDaStr(Dato(13))
                    nuovariga.EndEdit()
            End Select
            ' While InsRigoDaImportazione is True, a run of inserts does not refetch and retotal
            ' the grid after every row.
            If InsRigoDaImportazione = False Then
                Griglia.Refetch()
                CalcolaTotali(Griglia)
            End If
        Else
            ' The edit path does nothing on an empty grid. Otherwise it needs a selected item,
            ' since SelectedItems(0) is read directly.
            If Griglia.RecordCount > 0 Then
                Dim grRowMod As GridEXRow = Griglia.SelectedItems(0).GetRow
                ' CInt needs cell 0 to hold numeric text. The key is written back as it was read,
                ' so only cells 1 onward take new values.
                lId = CInt(grRowMod.Cells(0).Text)
                grRowMod.BeginEdit()
                grRowMod.Cells(0).Value = CStr(lId)
                ' Cells map one to one onto Dato by position. For a grid with 5 columns, cells 1
                ' to 4 receive Dato(1) to Dato(4).
                For i = 1 To Griglia.RootTable.Columns.Count - 1
                    grRowMod.Cells(i).Value = Dato(i)
                Next
                grRowMod.EndEdit()
                ' Unlike the add path, this refetch happens even during an import; only the totals
                ' are held back.
                Griglia.Refetch()
                If InsRigoDaImportazione = False Then CalcolaTotali(Griglia)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Returns one more than the highest PROGRESSIVO among live rows. For rows numbered 1, 2 and 5
    ''' it returns 6, and for an empty table, or one whose rows all lack a number, it returns 1.
    ''' </summary>
    Private Function ProssimoProgressivo(ByVal Tabella As DataTable) As Integer
        Dim nMax As Integer = 0
        For Each r As DataRow In Tabella.Rows
            ' In ADO.NET, reading a field of a row in the Deleted state throws. Checking RowState
            ' first both avoids that and keeps removed numbers out of the maximum.
            If r.RowState <> DataRowState.Deleted AndAlso Not IsDBNull(r("PROGRESSIVO")) Then
                nMax = Math.Max(nMax, CInt(r("PROGRESSIVO")))
            End If
        Next
        Return nMax + 1
    End Function

    ''' <summary>
    ''' Deletes the first selected row, then refetches and recalculates totals so the display and
    ''' sums match. A selected item must exist.
    ''' </summary>
    Private Sub EliminaRiga(ByVal Griglia As GridEX)
        Dim grRow As GridEXRow = Griglia.SelectedItems(0).GetRow()

        grRow.Delete()
        Griglia.Refetch()
        CalcolaTotali(Griglia)
        Exit Sub
    End Sub

    ''' <summary>
    ''' Empties a whole grid. The form is disabled and shows the wait cursor for the length of the
    ''' loop, and both are restored at the end.
    ''' </summary>
    Private Sub EliminaQuadro(ByVal Griglia As GridEX)
        Dim grRow As GridEXRow
        Me.Cursor = Cursors.WaitCursor
        Me.Enabled = False
        If Griglia.RowCount > 0 Then
            ' Each pass selects row 0 and deletes it, so the loop ends once the refetched count
            ' reaches zero.
            While Griglia.RowCount > 0
                Griglia.Row = 0
                grRow = Griglia.SelectedItems(0).GetRow()
                grRow.Delete()
                ' Refetching after every delete is what lowers RowCount and moves the next row to
                ' position 0. Without it the condition would not change.
                Griglia.Refetch()
            End While
            ' Totals are computed once after the last delete rather than on every pass, and not at
            ' all if the grid was already empty.
            CalcolaTotali(Griglia)
        End If
        Me.Cursor = Cursors.Default
        Me.Enabled = True
    End Sub

    ''' <summary>
    ''' Resets every slot of Dato, from its lower to its upper bound, to Nothing.
    ''' </summary>
    Private Sub SvuotaDati()
        Dim i As Integer

        For i = LBound(Dato) To UBound(Dato)
            Dato(i) = Nothing
        Next
    End Sub

    ''' <summary>
    ''' Loads the selected row of Griglia into Dato in the position order AggiungiRiga reads back.
    ''' Dato(0) stays Nothing and cell 0, the key, is not copied.
    ''' </summary>
    Private Sub RiempiDati(ByVal Griglia As GridEX)
        Dim i As Integer

        ' Clearing first keeps values from a grid with more columns from lingering in the higher
        ' slots. For example, after a 4-column grid only Dato(1) to Dato(3) are set.
        SvuotaDati()
        Dim grRow As GridEXRow = Griglia.SelectedItems(0).GetRow()
        For i = 1 To Griglia.RootTable.Columns.Count - 1
            If IsDBNull(grRow.Cells(i).Value) = False Then
                Dato(i) = grRow.Cells(i).Value
            Else
                ' A DBNull cell becomes an empty string, so later readers of Dato get a string
                ' rather than DBNull for that position.
                Dato(i) = ""
            End If
        Next
    End Sub


End Class
