''' <summary>
''' Lists companies from three databases in one Janus grid and copies the ones the user ticks into
''' this program through SalvaAB_AZIENDE. The Load handler opens each database in turn through its
''' ApriDB function and adds one unchecked row per company, with tax code, name and CodiceAna in
''' cells 1 to 3. It marks the source with an "X" in one of cells 4 to 6, then closes that
''' connection. Importa reopens the same three databases and makes one pass over the grid per
''' database, importing only ticked rows whose marker matches that database. The create button runs
''' Importa and then closes the form, so the grid is the only state carried from loading to
''' importing.
''' </summary>
Public Class frmImportAziendaJalvevio
    ''' <summary>
    ''' Each source is listed only when its ApriDB function returns True; a source that fails to
    ''' open adds no rows, and the other sources are still listed.
    ''' </summary>
    Private Sub frmImportAziendaJalvevio_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If ApriDBJalvevio() = True Then
            rptcListaAziende.ClearItems()
            Dim rsAB_AZIENDE As New ADODB.Recordset
            Dim rsAB_ANAGRAFICASPE As New ADODB.Recordset
            ' The company whose CodiceAz is 'BASE' is left out of this first source only; the
            ' other two sources list every row of their Aziende table.
            rsAB_AZIENDE.Open("SELECT * FROM Aziende WHERE CodiceAz<>'BASE'", BaseJalvevio, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
            Do While Not rsAB_AZIENDE.EOF
                ' The same recordset object is reopened once per company to find the Anagrafiche
                ' row whose CodiceAna equals the company's CodiceAz; single quotes are doubled, so
                ' a code such as O'K becomes 'O''K' inside the SQL literal.
                rsAB_ANAGRAFICASPE.Open("SELECT * FROM Anagrafiche WHERE CodiceAna='" & Replace(Convert.ToString(rsAB_AZIENDE.Fields("CodiceAz").Value), "'", "''") & "'", BaseJalvevio, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
                ' A company with no matching Anagrafiche row gets no grid row, so it cannot be
                ' imported from this screen.
                If Not rsAB_ANAGRAFICASPE.EOF Then

                    Dim row As Janus.Windows.GridEX.GridEXRow
                    row = rptcListaAziende.AddItem
                    row.BeginEdit()
                    ' Every row starts unchecked; Importa picks rows by cell 0 being True, so
                    ' nothing is imported until the user ticks it.
                    row.CheckState = 0
                    ' Null values are stored as empty strings, so cells 1 to 3 always hold a value
                    ' rather than DBNull.
                    If Not IsDBNull(rsAB_ANAGRAFICASPE.Fields("CodiceFiscale").Value) Then
                        row.Cells.Item(1).Value = rsAB_ANAGRAFICASPE.Fields("CodiceFiscale").Value
                    Else
                        row.Cells.Item(1).Value = ""
                    End If
                    If Not IsDBNull(rsAB_ANAGRAFICASPE.Fields("RagioneSociale").Value) Then
                        row.Cells.Item(2).Value = rsAB_ANAGRAFICASPE.Fields("RagioneSociale").Value
                    Else
                        row.Cells.Item(2).Value = ""
                    End If
                    If Not IsDBNull(rsAB_ANAGRAFICASPE.Fields("CodiceAna").Value) Then
                        row.Cells.Item(3).Value = rsAB_ANAGRAFICASPE.Fields("CodiceAna").Value
                    Else
                        row.Cells.Item(3).Value = ""
                    End If
                    ' Columns 4, 5 and 6 mark the source database with "X" (Jalvevio,
                    ' Fatturazione, Parcellazione); Importa reads them to choose the database to
                    ' query.
                    row.Cells.Item(4).Value = "X"
                    row.Cells.Item(5).Value = ""
                    row.Cells.Item(6).Value = ""
                    row.EndEdit()

                End If
                ' The recordset is closed on every iteration, matched or not, because the next
                ' Open on this same object needs it closed.
                rsAB_ANAGRAFICASPE.Close()
                rsAB_AZIENDE.MoveNext()
            Loop
            rsAB_AZIENDE.Close()
            ' The connection is closed once the list is built; Importa opens it again through
            ' ApriDBJalvevio.
            BaseJalvevio.Close()
        End If

        If ApriDBMondoJalvevio() = True Then
            Dim rsAB_AZIENDE As New ADODB.Recordset
            Dim rsAB_ANAGRAFICASPE As New ADODB.Recordset
            ' This source's Aziende table already holds tax code, name and CodiceAna, so no second
            ' lookup is needed. A company present in several databases therefore appears once per
            ' database, each row with its own marker.
            rsAB_AZIENDE.Open("SELECT * FROM Aziende", BaseMondoJalvevioFatturazione, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
            Do While Not rsAB_AZIENDE.EOF

                Dim row As Janus.Windows.GridEX.GridEXRow
                row = rptcListaAziende.AddItem
                row.BeginEdit()
                row.CheckState = 0
                If Not IsDBNull(rsAB_AZIENDE.Fields("CodiceFiscale").Value) Then
                    row.Cells.Item(1).Value = rsAB_AZIENDE.Fields("CodiceFiscale").Value
                Else
                    row.Cells.Item(1).Value = ""
                End If
                If Not IsDBNull(rsAB_AZIENDE.Fields("RagioneSociale").Value) Then
                    row.Cells.Item(2).Value = rsAB_AZIENDE.Fields("RagioneSociale").Value
                Else
                    row.Cells.Item(2).Value = ""
                End If
                If Not IsDBNull(rsAB_AZIENDE.Fields("CodiceAna").Value) Then
                    row.Cells.Item(3).Value = rsAB_AZIENDE.Fields("CodiceAna").Value
                Else
                    row.Cells.Item(3).Value = ""
                End If
                row.Cells.Item(4).Value = ""
                row.Cells.Item(5).Value = "X"
                row.Cells.Item(6).Value = ""
                row.EndEdit()

                rsAB_AZIENDE.MoveNext()
            Loop
            rsAB_AZIENDE.Close()
            BaseMondoJalvevioFatturazione.Close()
        End If

        If ApriDBMondoJalvevioParcellazione() = True Then
            Dim rsAB_AZIENDE As New ADODB.Recordset
            Dim rsAB_ANAGRAFICASPE As New ADODB.Recordset
            ' The layout is the same as for the previous source, with the marker in cell 6 instead
            ' of cell 5.
            rsAB_AZIENDE.Open("SELECT * FROM Aziende", BaseMondoJalvevioParcellazione, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
            Do While Not rsAB_AZIENDE.EOF

                Dim row As Janus.Windows.GridEX.GridEXRow
                row = rptcListaAziende.AddItem
                row.BeginEdit()
                row.CheckState = 0
                If Not IsDBNull(rsAB_AZIENDE.Fields("CodiceFiscale").Value) Then
                    row.Cells.Item(1).Value = rsAB_AZIENDE.Fields("CodiceFiscale").Value
                Else
                    row.Cells.Item(1).Value = ""
                End If
                If Not IsDBNull(rsAB_AZIENDE.Fields("RagioneSociale").Value) Then
                    row.Cells.Item(2).Value = rsAB_AZIENDE.Fields("RagioneSociale").Value
                Else
                    row.Cells.Item(2).Value = ""
                End If
                If Not IsDBNull(rsAB_AZIENDE.Fields("CodiceAna").Value) Then
                    row.Cells.Item(3).Value = rsAB_AZIENDE.Fields("CodiceAna").Value
                Else
                    row.Cells.Item(3).Value = ""
                End If
                row.Cells.Item(4).Value = ""
                row.Cells.Item(5).Value = ""
                row.Cells.Item(6).Value = "X"
                row.EndEdit()

                rsAB_AZIENDE.MoveNext()
            Loop
            rsAB_AZIENDE.Close()
            BaseMondoJalvevioParcellazione.Close()
        End If
    End Sub
    ''' <summary>
    ''' Each pass over the grid keeps its connection open only for that pass. A row is imported only
    ''' when cell 0 is True and the matching marker cell holds "X". The company is read again from
    ''' its database by CodiceAna rather than taken from the grid text. The Boolean just before
    ''' CodiceAna in the SalvaAB_AZIENDE call is True only for the first database. The two after it
    ''' are False/False, True/False and False/True for the first, second and third databases.
    ''' </summary>
    Private Sub Importa()
        ' Any runtime error jumps to Errori, which either resumes after the failing statement or
        ' closes every open object and leaves.
        On Error GoTo Errori

        Dim rsTmp As New ADODB.Recordset
        Dim i As Integer
        If ApriDBJalvevio() = True Then
            For i = 0 To rptcListaAziende.RowCount - 1
                ' Setting Row to i moves the grid's current row, and the row is then read back
                ' through SelectedItems(0), so the loop depends on that move selecting row i.
                rptcListaAziende.Row = i
                Dim row As Janus.Windows.GridEX.GridEXRow
                row = rptcListaAziende.SelectedItems(0).GetRow
                If row.Cells.Item(0).Value = True Then
                    ' Column 4 holds "X" only for rows listed from BaseJalvevio, so each block
                    ' below imports only the companies from its own database.
                    If row.Cells.Item(4).Value = "X" Then
                        ' Quotes are doubled here as in the Load handler, applied to the CodiceAna
                        ' kept in cell 3.
                        rsTmp.Open("SELECT * FROM Anagrafiche WHERE CodiceAna='" & Replace(Convert.ToString(row.Cells.Item(3).Value), "'", "''") & "'", BaseJalvevio, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
                        Dim Persona As Boolean = False
                        If Not IsDBNull(rsTmp.Fields("Persona").Value) Then
                            Persona = rsTmp.Fields("Persona").Value
                        End If
                        Dim cognome As String = ""
                        Dim Nome As String = ""
                        Dim RagioneSociale As String = ""
                        ' For a person, RagioneSociale is split by position: characters 1 to 60
                        ' become the surname and everything from character 61 on becomes the first
                        ' name, both upper-cased. A 70-character value gives a 60-character
                        ' surname and a 10-character name. A value of 60 characters or fewer gives
                        ' an empty name. A company keeps the whole text as RagioneSociale with
                        ' empty surname and name.
                        If Persona = True Then
                            cognome = UCase(Mid(rsTmp.Fields("RagioneSociale").Value, 1, 60))
                            Nome = UCase(Mid(rsTmp.Fields("RagioneSociale").Value, 61, Len(rsTmp.Fields("RagioneSociale").Value)))
                        Else
                            RagioneSociale = UCase(rsTmp.Fields("RagioneSociale").Value)
                        End If
                        ' It is cleared before every SalvaAB_AZIENDE call in all three passes, so
                        ' each save starts with it empty.
                        CodAnaAzienda = ""
                        Dim CodiceFiscale As String = ""
                        ' Each optional field defaults to an empty string when the database holds
                        ' Null.
                        If Not IsDBNull(rsTmp.Fields("CodiceFiscale").Value) Then
                            CodiceFiscale = rsTmp.Fields("CodiceFiscale").Value
                        End If
                        Dim PartitaIva As String = ""
                        If Not IsDBNull(rsTmp.Fields("PartitaIVA").Value) Then
                            PartitaIva = rsTmp.Fields("PartitaIVA").Value
                        End If
                        Dim EMail As String = ""
                        If Not IsDBNull(rsTmp.Fields("Email").Value) Then
                            EMail = rsTmp.Fields("Email").Value
                        End If
                        Dim Telefono1 As String = ""
                        If Not IsDBNull(rsTmp.Fields("Telefono1").Value) Then
                            Telefono1 = rsTmp.Fields("Telefono1").Value
                        End If
                        Dim Fax As String = ""
                        If Not IsDBNull(rsTmp.Fields("Fax").Value) Then
                            Fax = rsTmp.Fields("Fax").Value
                        End If
                        SalvaAB_AZIENDE(CodiceFiscale, PartitaIva, "", EMail, Telefono1, Fax, Persona, cognome, Nome, "", "", "", "", RagioneSociale, "", "", "", "", "", "", "", "", "", "", "", "", "", "", True, rsTmp.Fields("CodiceAna").Value, False, False)
                        ' rsTmp is reused across rows in this pass, so it must be closed before
                        ' the next Open.
                        rsTmp.Close()
                    End If
                End If
            Next
            BaseJalvevio.Close()
        End If
        If ApriDBMondoJalvevio() = True Then
            For i = 0 To rptcListaAziende.RowCount - 1
                rptcListaAziende.Row = i
                Dim row As Janus.Windows.GridEX.GridEXRow
                row = rptcListaAziende.SelectedItems(0).GetRow
                If row.Cells.Item(0).Value = True Then
                    If row.Cells.Item(5).Value = "X" Then
                        rsTmp = New ADODB.Recordset
                        ' Here CodiceAna is compared as a number: Val turns the cell text into a
                        ' number, so "00123" queries CodiceAna=123, and text with no leading
                        ' digits queries CodiceAna=0.
                        rsTmp.Open("SELECT * FROM AZIENDE WHERE CodiceAna=" & Val(row.Cells.Item(3).Value) & "", BaseMondoJalvevioFatturazione, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
                        ' When no record matches, the row is skipped with no message.
                        If Not rsTmp.EOF Then
                            Dim RagSocAzienda As String = ""
                            RagSocAzienda = UCase(rsTmp.Fields("RagioneSociale").Value)
                            CodAnaAzienda = ""
                            ' Persona is always False here, so every company from this source is
                            ' saved with its full name as RagioneSociale.
                            SalvaAB_AZIENDE(rsTmp.Fields("CodiceFiscale").Value, rsTmp.Fields("PartitaIVA").Value, "", rsTmp.Fields("Email").Value, rsTmp.Fields("Telefono1").Value, rsTmp.Fields("Fax").Value, False, "", "", "", "", "", "", RagSocAzienda, "", "", "", "", "", "", "", "", "", "", "", "", "", "", False, rsTmp.Fields("CodiceAna").Value, True, False)
                        End If
                        rsTmp.Close()
                        ' A fresh Recordset is created for each row in this pass and released
                        ' afterwards, instead of one object being reused as in the first pass.
                        rsTmp = Nothing
                    End If
                End If
            Next
            BaseMondoJalvevioFatturazione.Close()
        End If
        If ApriDBMondoJalvevioParcellazione() = True Then
            For i = 0 To rptcListaAziende.RowCount - 1
                rptcListaAziende.Row = i
                Dim row As Janus.Windows.GridEX.GridEXRow
                row = rptcListaAziende.SelectedItems(0).GetRow
                If row.Cells.Item(0).Value = True Then
                    If row.Cells.Item(6).Value = "X" Then
                        rsTmp = New ADODB.Recordset
                        ' The lookup is numeric, as in the second pass, but runs against this
                        ' database.
                        rsTmp.Open("SELECT * FROM AZIENDE WHERE CodiceAna=" & Val(row.Cells.Item(3).Value) & "", BaseMondoJalvevioParcellazione, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
                        If Not rsTmp.EOF Then
                            Dim RagSocAzienda As String = ""
                            RagSocAzienda = UCase(rsTmp.Fields("RagioneSociale").Value)
                            CodAnaAzienda = ""
                            SalvaAB_AZIENDE(rsTmp.Fields("CodiceFiscale").Value, rsTmp.Fields("PartitaIVA").Value, "", rsTmp.Fields("Email").Value, rsTmp.Fields("Telefono1").Value, rsTmp.Fields("Fax").Value, False, "", "", "", "", "", "", RagSocAzienda, "", "", "", "", "", "", "", "", "", "", "", "", "", "", False, rsTmp.Fields("CodiceAna").Value, False, True)
                        End If
                        rsTmp.Close()
                        rsTmp = Nothing
                    End If
                End If
            Next
            BaseMondoJalvevioParcellazione.Close()
        End If
        Exit Sub
Errori:
        ' When GestioneERRORE returns anything other than "N", execution resumes after the failing
        ' statement and the current pass continues. Only on "N" do the lines below run, closing
        ' the recordset and any connection still open before returning.
        If GestioneERRORE(Err.Number, Err.Description, Me.Text & " Importa", False) <> "N" Then Resume Next
        If rsTmp IsNot Nothing AndAlso rsTmp.State <> ADODB.ObjectStateEnum.adStateClosed Then rsTmp.Close()
        If BaseJalvevio IsNot Nothing AndAlso BaseJalvevio.State <> ADODB.ObjectStateEnum.adStateClosed Then BaseJalvevio.Close()
        If BaseMondoJalvevioFatturazione IsNot Nothing AndAlso BaseMondoJalvevioFatturazione.State <> ADODB.ObjectStateEnum.adStateClosed Then BaseMondoJalvevioFatturazione.Close()
        If BaseMondoJalvevioParcellazione IsNot Nothing AndAlso BaseMondoJalvevioParcellazione.State <> ADODB.ObjectStateEnum.adStateClosed Then BaseMondoJalvevioParcellazione.Close()
    End Sub
    Private Sub cmdCreaNuova_Click(sender As Object, e As EventArgs) Handles cmdCreaNuova.Click
        ' Importa handles its own errors, so the form closes after it returns whether or not every
        ' ticked row was saved.
        Importa()
        Me.Close()
    End Sub
End Class
