' Loads a saved model into the form and supports editing it. The header row chosen by ID sets the
' commitment date, the period (month or quarter) and the commitment type. Unless TipoModello is
' "2", each detail table is then read with the same ID filter: its label is marked "X" when rows
' exist, its dataset is filled and bound to its grid, and some tables get per-group counts. For a
' new model (ID 0), the user may be offered imports depending on the company flags and data type,
' and then the period to create is set. Errors go to GestioneERRORE, and a result of "N" resumes
' at the next statement.
Imports ADODB
Imports System.IO

Partial Public Class frmModello
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' rmID selects the rows in every table through one shared WHERE clause. When
    ''' NuovoSoststitutivo is True, lblID keeps its current value and the import prompts are
    ''' skipped, so the loaded data fills a model other than the one it was read from.
    ''' </summary>
    Public Sub RichiamaModelloEsistente(ByVal rmID As Long, ByVal NuovoSoststitutivo As Boolean)
        On Error GoTo Errore

        ' rmID is a Long, so only its digits are concatenated into the SQL text.
        Dim Filtro As String = " WHERE ID=" & rmID & ""
        Dim rsSource As New Recordset
        Dim rsDest As New Recordset
        Dim Ok As String
        Ok = "01"

        Cursor.Current = Cursors.WaitCursor
        'Mese
        rsSource.Open("SELECT * FROM AB_FRONTESPIZIO " & Filtro & "", Base, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)
        If Not rsSource.EOF Then
            ' lblID is only overwritten when reloading the same model, not when building a
            ' substitute from it.
            If Not NuovoSoststitutivo Then lblID.Text = rsSource.Fields("ID").Value
            If Not IsDBNull(rsSource.Fields("DATAIMPEGNO").Value) Then txtDATAIMPEGNO.Text = rsSource.Fields("DATAIMPEGNO").Value
            If Not IsDBNull(rsSource.Fields("MESE").Value) Then
                Ok = rsSource.Fields("MESE").Value
                ' The period as Salva writes it: "T" plus the quarter, or the month; "" leaves it as it is.
                If Mid(Ok, 1, 1) = "T" Then
                    optPeriodo1.Checked = False
                    optPeriodo2.Checked = True
                    ' A stored value such as "T3" selects the quarter option and puts "3" in the
                    ' spinner, since Mid from position 2 drops the leading "T".
                    udTrimestre.Text = Mid(Ok, 2)
                ElseIf IsNumeric(Ok) Then
                    optPeriodo2.Checked = False
                    optPeriodo1.Checked = True
                    udMese.Text = Ok
                End If
            Else
                ' Resetting Ok only affects this local variable; the period controls keep whatever
                ' they already showed.
                Ok = "01"
            End If
            ' The first commitment type is the default. A stored value other than "1" selects the
            ' second type, while a null value keeps the default.
            optTIPO_IMPEGNO_1.Checked = True
            optTIPO_IMPEGNO_2.Checked = False
            If Not IsDBNull(rsSource.Fields("TIPO_IMPEGNO").Value) Then
                If rsSource.Fields("TIPO_IMPEGNO").Value = "1" Then
                    optTIPO_IMPEGNO_1.Checked = True
                    optTIPO_IMPEGNO_2.Checked = False
                Else
                    optTIPO_IMPEGNO_1.Checked = False
                    optTIPO_IMPEGNO_2.Checked = True
                End If
            End If
        End If

        rsSource.Close()


        ' With TipoModello "2", no detail table is loaded, but the period setup at the end still
        ' runs for ID 0.
        If TipoModello <> "2" Then
            'riempimento dati tabella FA 
            rsDest.Open("SELECT * FROM FA " & Filtro & "", Base, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)
            If Not rsDest.EOF Then
                ' The cursor is moved to the end and back before RecordCount is read, then left on
                ' the first row for the Fill that follows.
                rsDest.MoveLast()
                rsDest.MoveFirst()
                lblFA.Text = "X"
                ' The label shows the row count, for example "4" when four FA rows carry this ID.
                lblFA001.Text = rsDest.RecordCount
            End If
            ' Fill and SetDataBinding run even when no rows match, so the grid is bound for both
            ' new and existing models.
            daFA.Fill(dsFA, rsDest, "FA")
            rptcFA.SetDataBinding(dsFA, "FA")
            'riempimento dati tabella SA 
            rsDest.Open("SELECT * FROM SA " & Filtro & "", Base, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)
            If Not rsDest.EOF Then
                rsDest.MoveLast()
                rsDest.MoveFirst()
                lblSA.Text = "X"
                lblSA002.Text = rsDest.RecordCount
            End If
            daSA.Fill(dsSA, rsDest, "SA")
            rptcSA.SetDataBinding(dsSA, "SA")
            'riempimento dati tabella ""BL""
            rsDest.Open("SELECT * FROM BL " & Filtro & "", Base, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)
            ' BL, FE and FR show no single count here. Their grouped totals come from ContaBL,
            ' ContaFE and ContaFR, which read the filled dataset and must therefore run after
            ' Fill.
            If Not rsDest.EOF Then
                lblBL.Text = "X"
            End If
            daBL.Fill(dsBL, rsDest, "BL")
            rptcBL.SetDataBinding(dsBL, "BL")
            ContaBL()
            ''riempimento dati tabella ""FE""
            rsDest.Open("SELECT * FROM FE " & Filtro & "", Base, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)
            If Not rsDest.EOF Then
                lblFE.Text = "X"
            End If
            daFE.Fill(dsFE, rsDest, "FE")
            rptcFE.SetDataBinding(dsFE, "FE")
            ContaFE()

            'riempimento dati tabella NE
            rsDest.Open("SELECT * FROM NE " & Filtro & "", Base, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)
            If Not rsDest.EOF Then
                rsDest.MoveLast()
                rsDest.MoveFirst()
                lblNE.Text = "X"
                lblNE006.Text = rsDest.RecordCount
            End If
            daNE.Fill(dsNE, rsDest, "NE")
            rptcNE.SetDataBinding(dsNE, "NE")


            'riempimento dati tabella DF 
            rsDest.Open("SELECT * FROM DF " & Filtro & "", Base, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)
            If Not rsDest.EOF Then
                rsDest.MoveLast()
                rsDest.MoveFirst()
                lblDF.Text = "X"
                lblDF008.Text = rsDest.RecordCount
            End If
            daDF.Fill(dsDF, rsDest, "DF")
            rptcDF.SetDataBinding(dsDF, "DF")

            'FR
            rsDest.Open("SELECT * FROM FR " & Filtro & "", Base, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)
            If Not rsDest.EOF Then
                lblFR.Text = "X"
            End If
            daFR.Fill(dsFR, rsDest, "FR")
            rptcFR.SetDataBinding(dsFR, "FR")
            ContaFR()

            'riempimento dati tabella NR
            rsDest.Open("SELECT * FROM NR " & Filtro & "", Base, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)
            If Not rsDest.EOF Then
                rsDest.MoveLast()
                rsDest.MoveFirst()
                lblNR.Text = "X"
                lblNR007.Text = rsDest.RecordCount
            End If
            daNR.Fill(dsNR, rsDest, "NR")
            rptcNR.SetDataBinding(dsNR, "NR")

            'riempimento dati tabella FN
            rsDest.Open("SELECT * FROM FN " & Filtro & "", Base, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)
            If Not rsDest.EOF Then
                rsDest.MoveLast()
                rsDest.MoveFirst()
                lblFN.Text = "X"
                lblFN009.Text = rsDest.RecordCount
            End If
            daFN.Fill(dsFN, rsDest, "FN")
            rptcFN.SetDataBinding(dsFN, "FN")

            'riempimento dati tabella TU
            rsDest.Open("SELECT * FROM TU " & Filtro & "", Base, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)
            If Not rsDest.EOF Then
                rsDest.MoveLast()
                rsDest.MoveFirst()
                lblTU.Text = "X"
                lblTU011.Text = rsDest.RecordCount
            End If
            daTU.Fill(dsTU, rsDest, "TU")
            rptcTU.SetDataBinding(dsTU, "TU")

            'riempimento dati tabella SE
            rsDest.Open("SELECT * FROM SE " & Filtro & "", Base, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)
            If Not rsDest.EOF Then
                rsDest.MoveLast()
                rsDest.MoveFirst()
                lblSE.Text = "X"
                lblSE010.Text = rsDest.RecordCount
            End If
            daSE.Fill(dsSE, rsDest, "SE")
            rptcSE.SetDataBinding(dsSE, "SE")


            ' The cursor is restored before any message box appears.
            Cursor.Current = Cursors.Default

            ' The import prompts appear only for a brand-new model (ID 0) that is not a substitute
            ' and whose data type is neither BL nor SE.
            If TipoDati_A_D_BL_SE <> "BL" And TipoDati_A_D_BL_SE <> "SE" Then
                If NuovoSoststitutivo = False Then
                    If rmID = 0 Then

                        If AziendaAbaco = True Then
                            ' The prompt appears only when the registry entry read by GetSetting
                            ' is not empty.
                            If GetSetting("AbaAziendale", "Costanti", "CartellaProgramma", "") <> "" Then
                                If MsgBox("Vuoi importare i quadri da Abaco Enterprise?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Abaco Enterprise") = MsgBoxResult.Yes Then
                                    ' The form is made visible before importing, so the import
                                    ' works on a form the user can already see.
                                    Me.Visible = True
                                    ImportaAbaco(TipoDati_A_D_BL_SE)
                                End If
                            End If
                        End If
                        If AziendaGestionale = True Then
                            ' The import is offered only for data type "D"; any other type gets an
                            ' informational message instead.
                            If TipoDati_A_D_BL_SE = "D" Then
                                If MsgBox("Vuoi importare i quadri da ZallaFen Gestionale?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Abaco Enterprise") = MsgBoxResult.Yes Then
                                    Me.Visible = True
                                    ImportaAbacoGestionale(TipoDati_A_D_BL_SE)
                                End If
                            Else
                                MsgBox("Il programma importa solo i dati dei quadri analitici (FE - FR -NE - DF - FN - TU - SE)", MsgBoxStyle.Information, "Controllo:")
                            End If
                        End If
                        If AziendaParcellazione = True Then
                            If TipoDati_A_D_BL_SE = "D" Then
                                If MsgBox("Vuoi importare i quadri da ZallaFen Parcellazione?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Abaco Enterprise") = MsgBoxResult.Yes Then
                                    Me.Visible = True
                                    ImportaAbacoParcellazione(TipoDati_A_D_BL_SE)
                                End If
                            Else
                                MsgBox("Il programma importa solo i dati dei quadri analitici (FE - FR -NE - DF - FN - TU - SE)", MsgBoxStyle.Information, "Controllo:")
                            End If
                        End If

                    End If
                End If
            End If

        End If

        ' This runs for every new model, whether or not any import took place.
        If rmID = 0 Then SettaPeriodoDaCreare()

        Cursor.Current = Cursors.Default

        Exit Sub
Errore:
        ' For any result other than "N", the code falls through to End Sub, and the wait cursor
        ' set earlier may remain.
        If GestioneERRORE(Err.Number, Err.Description, Me.Text & " RichiamaModelloEsistente", False) = "N" Then Resume Next

    End Sub
    ''' <summary>
    ''' Counts the FR rows that are not deleted in two groups: rows where DOC_RIEPILOGATIVO is not
    ''' "X" and rows where it is "X". Index 0 of Totali is unused. For example, five rows with two
    ''' "X" show 3 and 2.
    ''' </summary>
    Private Sub ContaFR()
        Dim Totali(2) As Long
        Totali(1) = 0
        Totali(2) = 0
        For Contatore As Integer = 0 To dsFR.Tables("FR").Rows.Count - 1
            Dim Row As DataRow = dsFR.Tables("FR").Rows(Contatore)
            ' Deleted rows stay in the collection until changes are accepted, and reading their
            ' fields would raise an exception, so they are skipped.
            If Row.RowState <> DataRowState.Deleted Then
                If Row("DOC_RIEPILOGATIVO") <> "X" Then
                    Totali(1) = Totali(1) + 1
                Else
                    Totali(2) = Totali(2) + 1
                End If
            End If
        Next Contatore
        lblFR005_1.Text = Totali(1)
        lblFR005_2.Text = Totali(2)

    End Sub
    ''' <summary>
    ''' The three flags are tested independently, so a row marked "X" in several columns is counted
    ''' in each matching total. Index 0 is unused.
    ''' </summary>
    Private Sub ContaBL()
        Dim Totali(3) As Long
        Totali(1) = 0
        Totali(2) = 0
        Totali(3) = 0
        For Contatore As Integer = 0 To dsBL.Tables("BL").Rows.Count - 1
            Dim Row As DataRow = dsBL.Tables("BL").Rows(Contatore)
            If Row.RowState <> DataRowState.Deleted Then
                If Row("OP_BL") = "X" Then Totali(1) = Totali(1) + 1
                If Row("OP_NO_RESIDENTI") = "X" Then Totali(2) = Totali(2) + 1
                If Row("ACQ_SERVIZI_NO_RESIDENTI") = "X" Then Totali(3) = Totali(3) + 1
            End If
        Next Contatore
        lblBL003_1.Text = Totali(1)
        lblBL003_2.Text = Totali(2)
        lblBL003_3.Text = Totali(3)

    End Sub
    ''' <summary>
    ''' Uses the same two-group rule as ContaFR, applied to the FE rows and their labels.
    ''' </summary>
    Private Sub ContaFE()
        Dim Totali(2) As Long
        Totali(1) = 0
        Totali(2) = 0
        For Contatore As Integer = 0 To dsFE.Tables("FE").Rows.Count - 1
            Dim Row As DataRow = dsFE.Tables("FE").Rows(Contatore)
            If Row.RowState <> DataRowState.Deleted Then
                If Row("DOC_RIEPILOGATIVO") <> "X" Then
                    Totali(1) = Totali(1) + 1
                Else
                    Totali(2) = Totali(2) + 1
                End If
            End If
        Next Contatore
        lblFE004_1.Text = Totali(1)
        lblFE004_2.Text = Totali(2)

    End Sub
    ''' <summary>
    ''' Shared handler for both period options. A spinner is enabled only while its option is
    ''' checked, and only when that option is itself enabled; otherwise the spinner's state is left
    ''' unchanged.
    ''' </summary>
    Private Sub optPeriodo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optPeriodo2.CheckedChanged, optPeriodo1.CheckedChanged
        If optPeriodo1.Enabled Then
            udMese.Enabled = optPeriodo1.Checked
        End If
        If optPeriodo2.Enabled Then
            udTrimestre.Enabled = optPeriodo2.Checked
        End If
    End Sub
    ''' <summary>
    ''' Points the shared GridEXExporterQuadro at the given grid and names the sheet after the
    ''' section, then writes the export to a file the user chooses. Nothing is written if the dialog
    ''' is cancelled.
    ''' </summary>
    Public Sub EsportaCSVJanus(ByVal Lista As Janus.Windows.GridEX.GridEX, ByVal NomeQuadro As String)

        On Error GoTo Errore

        Dim fs As FileStream = Nothing
        Dim Percorso As SaveFileDialog
        Percorso = New SaveFileDialog
        Percorso.FileName = NomeQuadro & ""
        Percorso.DefaultExt = "xml"
        Percorso.Filter = "file dati xml|*xml"
        If Percorso.ShowDialog() = DialogResult.OK Then
            GridEXExporterQuadro.GridEX = Lista
            GridEXExporterQuadro.SheetName = NomeQuadro
            ' FileMode.Create replaces any existing file at the chosen path.
            fs = New FileStream(Percorso.FileName, FileMode.Create)
            GridEXExporterQuadro.Export(fs)
            fs.Close()
            fs.Dispose()
            MsgBox("Esportazione terminata", MsgBoxStyle.Information, "Controllo:")
        End If

        Exit Sub
Errore:
        If GestioneERRORE(Err.Number, Err.Description, Me.Text & " EsportaCSVJanus", False) = "N" Then Resume Next
        ' Reached only when GestioneERRORE does not return "N"; it closes a stream that was opened
        ' before the failure.
        If fs IsNot Nothing Then fs.Close()
    End Sub

    ''' <summary>
    ''' Returns False only when an intermediary code is present and the commitment date is empty; in
    ''' every other case it returns True.
    ''' </summary>
    Private Function ControllaDati() As Boolean
        Dim Controllato As Boolean
        Controllato = True

        ' The intermediary code is trimmed, so a code of only spaces counts as absent. The date
        ' text is compared untrimmed.
        If Trim(lblINTERMEDIARIOCF.Text) <> "" Then
            If txtDATAIMPEGNO.Text = "" Then
                MsgBox("Data dell'impegno a trasmettere obbligatoria in presenza di intermediario.", MsgBoxStyle.Exclamation, "Controllo")
                ' Before returning, the check switches to the data tab and focuses the date field
                ' so the user can fill it in.
                tabModello.TabPages("UiTabPageDati").Selected = True
                txtDATAIMPEGNO.Focus()

                Return False
            End If
        End If

        Return Controllato

    End Function

End Class
