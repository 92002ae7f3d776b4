''' <summary>
''' The company list, first form of the program. It stays alive while hidden: frmGestioneModello
''' shows it again on close, and the list is then read afresh.
''' </summary>
Public Class frmInputAzienda

    ''' <summary>
    ''' VisibleChanged fires on both hide and show, so the list is reloaded only when the form
    ''' becomes visible, such as each time it is shown again after a company is opened.
    ''' </summary>
    Private Sub frmInputAzienda_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If Me.Visible Then CaricaAziende()
    End Sub

    ''' <summary>
    ''' Lists AB_AZIENDE: code, name (company name, or surname and first name), tax code, VAT
    ''' number, and the three hidden source flags that opening a company copies to the globals.
    ''' </summary>
    Private Sub CaricaAziende()
        ' On an error, GestioneERRORE is consulted: any answer except "N" resumes at the statement
        ' after the failing one, while "N" leaves the sub.
        On Error GoTo Errori
        ' The columns are cleared before they are added because this runs on every reload. The
        ' order of the Add calls fixes cell indexes 0 to 6, which cmdApriAzienda_Click reads by
        ' position.
        rptcListaAziende.RootTable.Columns.Clear()
        rptcListaAziende.RootTable.Columns.Add("Codice")
        rptcListaAziende.RootTable.Columns.Add("Denominazione")
        rptcListaAziende.RootTable.Columns.Add("Codice fiscale")
        rptcListaAziende.RootTable.Columns.Add("Partita IVA")
        rptcListaAziende.RootTable.Columns.Add("ABACO")
        rptcListaAziende.RootTable.Columns.Add("GESTIONALE")
        rptcListaAziende.RootTable.Columns.Add("PARCELLAZIONE")
        rptcListaAziende.RootTable.Columns("Codice").Width = 60
        rptcListaAziende.RootTable.Columns("Denominazione").Width = 300
        rptcListaAziende.RootTable.Columns("ABACO").Visible = False
        rptcListaAziende.RootTable.Columns("GESTIONALE").Visible = False
        rptcListaAziende.RootTable.Columns("PARCELLAZIONE").Visible = False
        rptcListaAziende.ClearItems()
        Dim rs As New ADODB.Recordset
        rs.Open("SELECT * FROM AB_AZIENDE ORDER BY RS, COGNOME, NOME", Base, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
        Do While Not rs.EOF
            Dim row As Janus.Windows.GridEX.GridEXRow = rptcListaAziende.AddItem
            row.BeginEdit()
            row.Cells.Item(0).Value = rs.Fields("CodiceAna").Value
            ' For a person, surname and first name are joined and trimmed, so COGNOME "Rossi" with
            ' an empty NOME gives "Rossi" and not "Rossi ".
            If rs.Fields("Persona").Value = True Then
                row.Cells.Item(1).Value = Trim(rs.Fields("COGNOME").Value & " " & rs.Fields("NOME").Value)
            Else
                row.Cells.Item(1).Value = rs.Fields("RS").Value & ""
            End If
            ' Appending "" makes a null field display as an empty string.
            row.Cells.Item(2).Value = rs.Fields("CF").Value & ""
            row.Cells.Item(3).Value = rs.Fields("PARTITAIVA").Value & ""
            ' The comparison stores a Boolean, which cmdApriAzienda_Click later assigns straight
            ' to the Boolean flags.
            row.Cells.Item(4).Value = rs.Fields("ABACO").Value = True
            row.Cells.Item(5).Value = rs.Fields("GESTIONALE").Value = True
            row.Cells.Item(6).Value = rs.Fields("PARCELLAZIONE").Value = True
            row.EndEdit()
            rs.MoveNext()
        Loop
        rs.Close()
        Exit Sub
Errori:
        If GestioneERRORE(Err.Number, Err.Description, Me.Text & " CaricaAziende", False) <> "N" Then Resume Next
    End Sub

    Private Sub cmdApriAzienda_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdApriAzienda.Click
        ' GetRow gives the current row, or Nothing when no row is selected.
        Dim row As Janus.Windows.GridEX.GridEXRow = rptcListaAziende.GetRow()
        If row Is Nothing Then
            MsgBox("Selezionare un'azienda dall'elenco.", MsgBoxStyle.Information, "Controllo:")
            Exit Sub
        End If
        ' The code and flags are set before ApriGestioneModello, so they are in place when
        ' frmGestioneModello is shown.
        CodAnaAzienda = row.Cells.Item(0).Value
        AziendaAbaco = row.Cells.Item(4).Value
        AziendaGestionale = row.Cells.Item(5).Value
        AziendaParcellazione = row.Cells.Item(6).Value
        ApriGestioneModello()
    End Sub

    Private Sub rptcListaAziende_RowDoubleClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowActionEventArgs) Handles rptcListaAziende.RowDoubleClick
        ' The same path is reused; the click handler ignores sender and e.
        cmdApriAzienda_Click(sender, e)
    End Sub

    ''' <summary>
    ''' The licence check frmImportaFile applies before it adds a company: with one already stored, a
    ''' demo or single-company licence allows no other, and a message says so.
    ''' </summary>
    Private Function AltraAziendaConsentita() As Boolean
        Dim rs As New ADODB.Recordset
        rs.Open("SELECT CF FROM AB_AZIENDE", Base, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
        ' The check passes when the table is empty, or when the licence is not a demo and is
        ' multi-company. With one company stored and a demo licence, it returns False.
        AltraAziendaConsentita = rs.EOF OrElse (RegistrazioneSpesometro2016.Cls.VersioneDemo() = False AndAlso RegistrazioneSpesometro2016.Cls.VersioneMultiaziendale())
        rs.Close()
        If Not AltraAziendaConsentita Then MsgBox("La licenza consente una sola azienda.", MsgBoxStyle.Information, "Controllo:")
    End Function

    Private Sub cmdNuovaAzienda_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNuovaAzienda.Click
        If Not AltraAziendaConsentita() Then Exit Sub
        ' An empty code with all flags False is what cmdNuovaAzienda_Click sets before opening
        ' frmGestioneModello, in place of a chosen row's values.
        CodAnaAzienda = ""
        AziendaAbaco = False
        AziendaGestionale = False
        AziendaParcellazione = False
        ApriGestioneModello()
    End Sub

    Private Sub ApriGestioneModello()
        ' The form is hidden rather than closed, so it keeps its state and VisibleChanged reloads
        ' the list when it reappears.
        frmGestioneModello.Show()
        Me.Hide()
    End Sub

    Private Sub cmdImportaFile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdImportaFile.Click
        Using f As New frmImportaFile
            f.ShowDialog()
        End Using
        ' This form stays visible while the modal dialog is open, so VisibleChanged does not fire
        ' and the reload must be called directly.
        CaricaAziende()
    End Sub

    Private Sub cmdImportaAziende_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdImportaAziende.Click
        ' The licence check runs before the import dialog opens; when it fails, no dialog is
        ' shown.
        If Not AltraAziendaConsentita() Then Exit Sub
        Using f As New frmImportAziendaJalvevio
            f.ShowDialog()
        End Using
        CaricaAziende()
    End Sub
End Class
