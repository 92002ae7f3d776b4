''' <summary>
''' Lookup dialog. CortruisciRicerca fills the list, ShowDialog shows it; the key of the chosen row
''' (column 0 of the list) goes into RisultatoRicerca, "" when nothing is chosen.
''' </summary>
Public Class frmRicerca

    ''' <summary>
    ''' Tabella is "_ANA_CLI_FOR" (key: ID), "_CODICEATTIVITA" (key: CODICE) or "Modelli", the
    ''' current company's returns in AB_FRONTESPIZIO whose TIPO_DATI is Filtro (key: ID).
    ''' </summary>
    Public Sub CortruisciRicerca(ByVal Tabella As String, ByVal Filtro As String)
        ' Any failure while querying or filling the grid jumps to Errore, which reports it through
        ' GestioneERRORE with the form title; the grid keeps whatever rows were added before the
        ' failure, and RisultatoRicerca stays "".
        On Error GoTo Errore

        ' Reset first so that a caller reading RisultatoRicerca after a cancelled dialog gets ""
        ' rather than a key left over from an earlier search.
        RisultatoRicerca = ""
        InserisciNuovo = False

        ' Both columns and rows are cleared so the same form instance can be rebuilt for a
        ' different table.
        rptcRicerca.RootTable.Columns.Clear()
        rptcRicerca.ClearItems()

        Dim Campi() As String
        Dim Titoli() As String
        Dim rs As ADODB.Recordset

        ' Campi and Titoli must have the same length and order: grid column i is titled Titoli(i)
        ' and filled from field Campi(i). An unknown Tabella exits here, leaving an empty grid
        ' with no columns.
        Select Case Tabella
            Case "_ANA_CLI_FOR"
                Me.Text = "Ricerca anagrafica clienti / fornitori"
                Campi = New String() {"ID", "COGNOME", "NOME", "DENOMINAZIONE", "CITTA_SEDE_LEGALE"}
                Titoli = New String() {"ID", "Cognome", "Nome", "Denominazione", "Città sede legale"}
                rs = New ADODB.Recordset
                rs.Open("SELECT * FROM [_ANA_CLI_FOR] ORDER BY DENOMINAZIONE, COGNOME, NOME", Base, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
            Case "_CODICEATTIVITA"
                Me.Text = "Ricerca codice attività"
                Campi = New String() {"CODICE", "DESCRIZIONE"}
                Titoli = New String() {"Codice", "Descrizione"}
                rs = New ADODB.Recordset
                rs.Open("SELECT * FROM [_CODICEATTIVITA] ORDER BY CODICE", Base, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
            Case "Modelli"
                Me.Text = "Ricerca modello"
                Campi = New String() {"ID", "ANNO", "MESE", "TIPOINVIO", "PROTOCOLLO"}
                Titoli = New String() {"ID", "Anno", "Mese", "Tipo invio", "Protocollo"}
                ' Modelli binds the current company code and Filtro to the two ? placeholders, in
                ' that order.
                Dim cmd As New ADODB.Command
                cmd.ActiveConnection = Base
                cmd.CommandText = "SELECT * FROM [AB_FRONTESPIZIO] WHERE CodiceAna=? AND TIPO_DATI=? ORDER BY ANNO, MESE"
                cmd.Parameters.Append(cmd.CreateParameter("CodiceAna", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 255, CodAnaAzienda))
                cmd.Parameters.Append(cmd.CreateParameter("TIPO_DATI", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 255, Filtro))
                rs = cmd.Execute()
            Case Else
                Exit Sub
        End Select

        Dim i As Integer
        For i = 0 To UBound(Titoli)
            rptcRicerca.RootTable.Columns.Add(Titoli(i))
        Next
        ' The ID key stays in column 0 but hidden, so cmdOK can still read it; for _CODICEATTIVITA
        ' the visible CODICE is the key.
        If Campi(0) = "ID" Then rptcRicerca.RootTable.Columns("ID").Visible = False

        Do While Not rs.EOF
            Dim row As Janus.Windows.GridEX.GridEXRow = rptcRicerca.AddItem
            row.BeginEdit()
            For i = 0 To UBound(Campi)
                ' Null fields become "" so every cell holds a value.
                If IsDBNull(rs.Fields(Campi(i)).Value) Then
                    row.Cells.Item(i).Value = ""
                Else
                    row.Cells.Item(i).Value = rs.Fields(Campi(i)).Value
                End If
            Next
            row.EndEdit()
            rs.MoveNext()
        Loop
        rs.Close()

        Exit Sub
Errore:
        GestioneERRORE(Err.Number, Err.Description, Me.Text & " CortruisciRicerca", False)
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Dim row As Janus.Windows.GridEX.GridEXRow = rptcRicerca.GetRow()
        ' With no current row the user is prompted and DialogResult is left unset, so the dialog
        ' stays open.
        If row Is Nothing Then
            MsgBox("Selezionare un rigo dall'elenco.", MsgBoxStyle.Information, "Controllo")
            Exit Sub
        End If
        RisultatoRicerca = CStr(row.Cells.Item(0).Value)
        ' Setting DialogResult on a modal form closes it and makes ShowDialog return OK.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub rptcRicerca_RowDoubleClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowActionEventArgs) Handles rptcRicerca.RowDoubleClick
        ' A double-click on a row acts exactly like pressing OK.
        cmdOK_Click(sender, e)
    End Sub

End Class
