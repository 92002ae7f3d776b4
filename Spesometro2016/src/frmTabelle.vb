''' <summary>
''' Read-only view of a lookup table (_PROVINCE, _PAESI_INTERNAZIONALI, _CODICEATTIVITA).
''' </summary>
Public Class frmTabelle

    ''' <summary>
    ''' NumeroColonne is how many of the columns CODICE and DESCRIZIONE are shown, in that order;
    ''' LunghezzaCodice is the width of the code column, in characters of the grid's font.
    ''' </summary>
    Public Sub RichiamaTabelle(ByVal Tabella As String, ByVal NumeroColonne As Integer, ByVal LunghezzaCodice As Integer)
        On Error GoTo Errore

        Dim sql As String
        ' Only these three names have a query. Any other name returns and leaves the grid as it
        ' was. The provinces and countries are ordered by DESCRIZIONE, and the activity codes by
        ' CODICE.
        Select Case Tabella
            Case "_PROVINCE"
                sql = "SELECT CODICE, DESCRIZIONE FROM [_PROVINCE] ORDER BY DESCRIZIONE"
            Case "_PAESI_INTERNAZIONALI"
                sql = "SELECT CODICE, DESCRIZIONE FROM [_PAESI_INTERNAZIONALI] ORDER BY DESCRIZIONE"
            Case "_CODICEATTIVITA"
                sql = "SELECT CODICE, DESCRIZIONE FROM [_CODICEATTIVITA] ORDER BY CODICE"
            Case Else
                Exit Sub
        End Select

        Dim Campi() As String = {"CODICE", "DESCRIZIONE"}
        Dim Titoli() As String = {"Codice", "Descrizione"}
        ' At most the two known columns are shown. NumeroColonne 1 shows only Codice, and 0 or
        ' less adds no columns but still adds a row per record.
        Dim n As Integer = Math.Min(NumeroColonne, 2)
        Dim i As Integer

        rptcTabella.RootTable.Columns.Clear()
        rptcTabella.ClearItems()
        For i = 0 To n - 1
            rptcTabella.RootTable.Columns.Add(Titoli(i))
        Next
        If n > 0 Then
            ' The width is that of LunghezzaCodice copies of the wide letter "W", plus 16 pixels.
            ' For example, LunghezzaCodice 5 measures "WWWWW", and 0 or less counts as 1.
            rptcTabella.RootTable.Columns("Codice").Width = TextRenderer.MeasureText(New String("W"c, Math.Max(LunghezzaCodice, 1)), rptcTabella.Font).Width + 16
        End If
        If n > 1 Then
            ' Descrizione takes the rest of the grid's client width, but never less than 100
            ' pixels.
            rptcTabella.RootTable.Columns("Descrizione").Width = Math.Max(rptcTabella.ClientSize.Width - rptcTabella.RootTable.Columns("Codice").Width, 100)
        End If

        Dim rs As New ADODB.Recordset
        rs.Open(sql, Base, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
        Do While Not rs.EOF
            Dim row As Janus.Windows.GridEX.GridEXRow = rptcTabella.AddItem
            row.BeginEdit()
            For i = 0 To n - 1
                ' Cell i takes field Campi(i), which has the same order as Titoli. Appending ""
                ' turns a NULL field into an empty string.
                row.Cells.Item(i).Value = rs.Fields(Campi(i)).Value & ""
            Next
            row.EndEdit()
            rs.MoveNext()
        Loop
        rs.Close()

        Exit Sub
Errore:
        GestioneERRORE(Err.Number, Err.Description, Me.Text & " RichiamaTabelle", False)
    End Sub

End Class
