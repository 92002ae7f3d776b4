' Stand-in for System.Data.OleDb.OleDbDataAdapter's Fill from an ADO Recordset, which Mono doesn't
' implement: the rows from the current one to the last go into a DataSet table, and the recordset
' is closed, as ADO's bridge does.
Namespace ADODB

    Public Class OleDbDataAdapter

        ''' <summary>
        ''' Fills (or creates) the table Tabella: its columns are the recordset's fields, typed as their
        ''' values; the rows come in unchanged (AcceptChanges). Returns the number of rows added.
        ''' </summary>
        Public Function Fill(ByVal ds As DataSet, ByVal rs As Object, ByVal Tabella As String) As Integer
            Dim Sorgente As Recordset = DirectCast(rs, Recordset)
            Dim t As DataTable = If(ds.Tables.Contains(Tabella), ds.Tables(Tabella), ds.Tables.Add(Tabella))
            Dim Colonne As New List(Of DataColumn)
            For Each f As Field In Sorgente.Fields
                Dim c As DataColumn = If(t.Columns.Contains(f.Name), t.Columns(f.Name), t.Columns.Add(f.Name, AccessSql.TipoDi(f.Genere)))
                Colonne.Add(c)
            Next
            Dim Righe As List(Of Object()) = Sorgente.RigheDaQui()
            For Each Valori As Object() In Righe
                Dim r As DataRow = t.NewRow()
                For i As Integer = 0 To Colonne.Count - 1
                    r(Colonne(i)) = Valori(i)
                Next
                t.Rows.Add(r)
                r.AcceptChanges()
            Next
            Sorgente.Close()
            Return Righe.Count
        End Function

    End Class

End Namespace
