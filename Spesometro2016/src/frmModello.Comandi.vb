' Handles every menu, button-bar and row context-menu command of the model form by branching on
' the command key. Most row commands first turn the selected tab into one of eleven section grids
' (FA to SE) by subtracting one from the tab index. They then open that section's row dialog,
' print preview, delete routine or CSV export on that grid. Row dialogs return their result
' through the shared basModulo.Dato array, where Dato(0) = "1" means a row must be written to the
' grid. Model-level print commands validate with ControllaDati and save with Salva before calling
' StampaComunicazione or StampaImpegno, whose Finally blocks restore the cursor and re-enable the
' form.
Imports System.IO

Partial Public Class frmModello
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' One handler serves the menu bar, the button bar and the row context menu, so a key acts the
    ''' same wherever it is clicked. A key that matches no Case below does nothing.
    ''' </summary>
    Private Sub uiCommandManagerStandard_CommandClick(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) _
        Handles UiCommandBarMenu.CommandClick, UiCommandBarBottoni.CommandClick, UiContextMenuRighi.CommandClick
        Select Case e.Command.Key
            Case "cmdCambiaModello"
                ' ControllaUscita is set before Close so the form's closing code already sees it.
                ' With Resume Next, an exception raised while closing is dropped and the handler
                ' simply ends.
                ControllaUscita = True
                On Error Resume Next
                Me.Close()
                On Error GoTo 0
            Case "cmdInviaFile"
                ' This follows the cmdCambiaModello pattern but sets InviaFile instead, so the two
                ' close requests leave different flags behind.
                InviaFile = True
                On Error Resume Next
                Me.Close()
                On Error GoTo 0
            Case "cmdSalva"
                ' When ControllaDati returns False nothing is saved.
                If ControllaDati() Then Salva()
            Case "cmdEliminaModello"
                ' An empty lblID means the model has no stored ID, so the else branch only
                ' confirms and closes, with no database statements.
                If lblID.Text <> "" Then
                    ' DefaultButton2 makes No the default answer, so pressing Enter keeps the
                    ' model.
                    If MsgBox("Confermi eliminazione modello corrente?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, Me.Text) = MsgBoxResult.Yes Then
                        ' Rows with this model's ID are removed from the frontespizio table and
                        ' from each of the eleven section tables, in twelve separate statements.
                        ' CLng throws if lblID holds text that is not a number.
                        basModulo.Base.Execute("DELETE * FROM AB_FRONTESPIZIO WHERE ID=" & CLng(lblID.Text) & "")
                        basModulo.Base.Execute("DELETE * FROM FA WHERE ID=" & CLng(lblID.Text) & "")
                        basModulo.Base.Execute("DELETE * FROM SA WHERE ID=" & CLng(lblID.Text) & "")
                        basModulo.Base.Execute("DELETE * FROM BL WHERE ID=" & CLng(lblID.Text) & "")
                        basModulo.Base.Execute("DELETE * FROM FE WHERE ID=" & CLng(lblID.Text) & "")
                        basModulo.Base.Execute("DELETE * FROM NE WHERE ID=" & CLng(lblID.Text) & "")
                        basModulo.Base.Execute("DELETE * FROM DF WHERE ID=" & CLng(lblID.Text) & "")
                        basModulo.Base.Execute("DELETE * FROM FR WHERE ID=" & CLng(lblID.Text) & "")
                        basModulo.Base.Execute("DELETE * FROM NR WHERE ID=" & CLng(lblID.Text) & "")
                        basModulo.Base.Execute("DELETE * FROM FN WHERE ID=" & CLng(lblID.Text) & "")
                        basModulo.Base.Execute("DELETE * FROM TU WHERE ID=" & CLng(lblID.Text) & "")
                        basModulo.Base.Execute("DELETE * FROM SE WHERE ID=" & CLng(lblID.Text) & "")
                        ' ControllaUscita is cleared before Close, and frmGestioneModello is shown
                        ' before this form closes and is disposed.
                        ControllaUscita = False
                        frmGestioneModello.Show()
                        Me.Close()
                        Me.Dispose()
                    End If
                Else
                    If MsgBox("Confermi eliminazione modello corrente?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, Me.Text) = MsgBoxResult.Yes Then
                        frmGestioneModello.Show()
                        ControllaUscita = False
                        On Error Resume Next
                        Me.Close()
                        Me.Dispose()
                        ' Err.Number is reset so that an error swallowed by Close or Dispose is
                        ' not left pending when handling returns to On Error GoTo 0.
                        Err.Number = 0
                        On Error GoTo 0
                    End If
                End If
            Case "cmdStampaLista"
                Dim rptcTemp As Janus.Windows.GridEX.GridEX
                rptcTemp = rptcFA
                ' The title comes from the selected tab's caption, so the printout is named after
                ' the page the user is looking at.
                Dim vstrTitolo As String = tabModello.TabPages(tabModello.SelectedIndex).Text
                ' Tabs are offset by one: tab 1 gives case 0 (FA) and tab 11 gives case 10 (SE).
                ' Tab 0 gives -1, matches no case, and keeps rptcFA, assigned above, as the grid
                ' to print.
                Select Case tabModello.SelectedIndex - 1
                    Case Is = 0
                        rptcTemp = rptcFA
                    Case Is = 1
                        rptcTemp = rptcSA
                    Case Is = 2
                        rptcTemp = rptcBL
                    Case Is = 3
                        rptcTemp = rptcFE
                    Case Is = 4
                        rptcTemp = rptcNE
                    Case Is = 5
                        rptcTemp = rptcDF
                    Case Is = 6
                        rptcTemp = rptcFR
                    Case Is = 7
                        rptcTemp = rptcNR
                    Case Is = 8
                        rptcTemp = rptcFN
                    Case Is = 9
                        rptcTemp = rptcTU
                    Case Is = 10
                        rptcTemp = rptcSE
                End Select
                ' printDocument is reconfigured on each list print, so its grid, names and
                ' landscape setting are whatever the latest cmdStampaLista set.
                Me.printDocument.GridEX = rptcTemp
                Me.printDocument.DocumentName = vstrTitolo
                Me.printDocument.PageHeaderCenter = vstrTitolo
                ' The footer shows the current date in the short date format of the machine's
                ' regional settings.
                Me.printDocument.PageFooterCenter = FormatDateTime(Now, vbShortDate)
                Me.printDocument.DefaultPageSettings.Landscape = True
                Dim anteprima As New frmPrintPreview
                anteprima.Show(Me.printDocument, Me, Me.Text)


            Case "cmdInserisci"
                Dim rptcTemp As Janus.Windows.GridEX.GridEX
                rptcTemp = rptcFA
                ' SvuotaDati runs before any dialog opens, so whatever it resets is done before
                ' the dialog fills basModulo.Dato.
                SvuotaDati()
                ' Same tab-to-grid mapping as the print command. Rigo receives False here and True
                ' in cmdModifica. Only the BL and SE dialogs also receive TipoDati_A_D_BL_SE. Each
                ' dialog is modal, so Dato is read below only after it closes.
                Select Case tabModello.SelectedIndex - 1
                    Case Is = 0
                        rptcTemp = rptcFA
                        frmFA.Rigo(False)
                        frmFA.ShowDialog()
                    Case Is = 1
                        rptcTemp = rptcSA
                        frmSA.Rigo(False)
                        frmSA.ShowDialog()
                    Case Is = 2
                        rptcTemp = rptcBL
                        frmBL.Rigo(False, TipoDati_A_D_BL_SE)
                        frmBL.ShowDialog()
                    Case Is = 3
                        rptcTemp = rptcFE
                        frmFE.Rigo(False)
                        frmFE.ShowDialog()
                    Case Is = 4
                        rptcTemp = rptcNE
                        frmNE.Rigo(False)
                        frmNE.ShowDialog()
                    Case Is = 5
                        rptcTemp = rptcDF
                        frmDF.Rigo(False)
                        frmDF.ShowDialog()
                    Case Is = 6
                        rptcTemp = rptcFR
                        frmFR.Rigo(False)
                        frmFR.ShowDialog()
                    Case Is = 7
                        rptcTemp = rptcNR
                        frmNR.Rigo(False)
                        frmNR.ShowDialog()
                    Case Is = 8
                        rptcTemp = rptcFN
                        frmFN.Rigo(False)
                        frmFN.ShowDialog()
                    Case Is = 9
                        rptcTemp = rptcTU
                        frmTU.Rigo(False)
                        frmTU.ShowDialog()
                    Case Is = 10
                        rptcTemp = rptcSE
                        frmSE.Rigo(False, TipoDati_A_D_BL_SE)
                        frmSE.ShowDialog()
                End Select

                ' Dato(0) = "1" is the only signal that the dialog produced a row, so any other
                ' value adds nothing. Dato(1) to Dato(20) are passed by position, so their order
                ' must match AggiungiRiga's parameters.
                If basModulo.Dato(0) = "1" Then AggiungiRiga(rptcTemp, False, basModulo.Dato(1), basModulo.Dato(2), basModulo.Dato(3), basModulo.Dato(4), basModulo.Dato(5), _
                                                             basModulo.Dato(6), basModulo.Dato(7), basModulo.Dato(8), basModulo.Dato(9), basModulo.Dato(10), basModulo.Dato(11), _
                                                             basModulo.Dato(12), basModulo.Dato(13), basModulo.Dato(14), basModulo.Dato(15), basModulo.Dato(16), basModulo.Dato(17), _
                                                             basModulo.Dato(18), basModulo.Dato(19), basModulo.Dato(20))
            Case "cmdModifica"
                Dim rptcTemp As Janus.Windows.GridEX.GridEX
                rptcTemp = rptcFA
                ' SvuotaDati runs before RiempiDati, so each edit starts from the same reset state
                ' before the selected row is loaded.
                SvuotaDati()
                ' Each case repeats one sequence on its own grid and dialog: check rows, get the
                ' selected row, call RiempiDati, then Rigo(True) and ShowDialog. Only BL and SE
                ' also pass TipoDati_A_D_BL_SE.
                Select Case tabModello.SelectedIndex - 1
                    Case Is = 0
                        rptcTemp = rptcFA
                        ' RowCount is used as a Boolean. With 0 rows the dialog is skipped, and
                        ' any other count proceeds.
                        If rptcTemp.RowCount Then
                            ' With Resume Next active, reading SelectedItems(0) when nothing is
                            ' selected fails silently and leaves Row as Nothing, so the Exit Sub
                            ' below ends the command without a dialog. The handler set here stays
                            ' in force for the rest of this procedure.
                            On Error Resume Next
                            Dim Row As Janus.Windows.GridEX.GridEXRow
                            Row = rptcTemp.SelectedItems(0).GetRow
                            If Row Is Nothing Then Exit Sub
                            Error 0
                            ' The grid is passed to RiempiDati before Rigo(True) and ShowDialog,
                            ' so the dialog opens only after the selected row has been handled.
                            RiempiDati(rptcTemp)
                            frmFA.Rigo(True)
                            frmFA.ShowDialog()
                        End If
                    Case Is = 1
                        rptcTemp = rptcSA
                        If rptcTemp.RowCount Then
                            On Error Resume Next
                            Dim Row As Janus.Windows.GridEX.GridEXRow
                            Row = rptcTemp.SelectedItems(0).GetRow
                            If Row Is Nothing Then Exit Sub
                            Error 0
                            RiempiDati(rptcTemp)
                            frmSA.Rigo(True)
                            frmSA.ShowDialog()
                        End If
                    Case Is = 2
                        rptcTemp = rptcBL
                        If rptcTemp.RowCount Then
                            On Error Resume Next
                            Dim Row As Janus.Windows.GridEX.GridEXRow
                            Row = rptcTemp.SelectedItems(0).GetRow
                            If Row Is Nothing Then Exit Sub
                            Error 0
                            RiempiDati(rptcTemp)
                            ' BL is one of the two sections whose dialog also takes
                            ' TipoDati_A_D_BL_SE, in edit mode as on insert.
                            frmBL.Rigo(True, TipoDati_A_D_BL_SE)
                            frmBL.ShowDialog()
                        End If
                    Case Is = 3
                        rptcTemp = rptcFE
                        If rptcTemp.RowCount Then
                            On Error Resume Next
                            Dim Row As Janus.Windows.GridEX.GridEXRow
                            Row = rptcTemp.SelectedItems(0).GetRow
                            If Row Is Nothing Then Exit Sub
                            Error 0
                            RiempiDati(rptcTemp)
                            frmFE.Rigo(True)
                            frmFE.ShowDialog()
                        End If
                    Case Is = 4
                        rptcTemp = rptcNE
                        If rptcTemp.RowCount Then
                            On Error Resume Next
                            Dim Row As Janus.Windows.GridEX.GridEXRow
                            Row = rptcTemp.SelectedItems(0).GetRow
                            If Row Is Nothing Then Exit Sub
                            Error 0
                            RiempiDati(rptcTemp)
                            frmNE.Rigo(True)
                            frmNE.ShowDialog()
                        End If
                    Case Is = 5
                        rptcTemp = rptcDF
                        If rptcTemp.RowCount Then
                            On Error Resume Next
                            Dim Row As Janus.Windows.GridEX.GridEXRow
                            Row = rptcTemp.SelectedItems(0).GetRow
                            If Row Is Nothing Then Exit Sub
                            Error 0
                            RiempiDati(rptcTemp)
                            frmDF.Rigo(True)
                            frmDF.ShowDialog()
                        End If
                    Case Is = 6
                        rptcTemp = rptcFR
                        If rptcTemp.RowCount Then
                            On Error Resume Next
                            Dim Row As Janus.Windows.GridEX.GridEXRow
                            Row = rptcTemp.SelectedItems(0).GetRow
                            If Row Is Nothing Then Exit Sub
                            Error 0
                            RiempiDati(rptcTemp)
                            frmFR.Rigo(True)
                            frmFR.ShowDialog()
                        End If
                    Case Is = 7
                        rptcTemp = rptcNR
                        If rptcTemp.RowCount Then
                            On Error Resume Next
                            Dim Row As Janus.Windows.GridEX.GridEXRow
                            Row = rptcTemp.SelectedItems(0).GetRow
                            If Row Is Nothing Then Exit Sub
                            Error 0
                            RiempiDati(rptcTemp)
                            frmNR.Rigo(True)
                            frmNR.ShowDialog()
                        End If
                    Case Is = 8
                        rptcTemp = rptcFN
                        If rptcTemp.RowCount Then
                            On Error Resume Next
                            Dim Row As Janus.Windows.GridEX.GridEXRow
                            Row = rptcTemp.SelectedItems(0).GetRow
                            If Row Is Nothing Then Exit Sub
                            Error 0
                            RiempiDati(rptcTemp)
                            frmFN.Rigo(True)
                            frmFN.ShowDialog()
                        End If
                    Case Is = 9
                        rptcTemp = rptcTU
                        If rptcTemp.RowCount Then
                            On Error Resume Next
                            Dim Row As Janus.Windows.GridEX.GridEXRow
                            Row = rptcTemp.SelectedItems(0).GetRow
                            If Row Is Nothing Then Exit Sub
                            Error 0
                            RiempiDati(rptcTemp)
                            frmTU.Rigo(True)
                            frmTU.ShowDialog()
                        End If
                    Case Is = 10
                        rptcTemp = rptcSE
                        If rptcTemp.RowCount Then
                            On Error Resume Next
                            Dim Row As Janus.Windows.GridEX.GridEXRow
                            Row = rptcTemp.SelectedItems(0).GetRow
                            If Row Is Nothing Then Exit Sub
                            Error 0
                            RiempiDati(rptcTemp)
                            ' SE, like BL, passes TipoDati_A_D_BL_SE when opening an existing row.
                            frmSE.Rigo(True, TipoDati_A_D_BL_SE)
                            frmSE.ShowDialog()
                        End If
                End Select

                ' The edited row is written back as an update (True) only when the row dialog
                ' confirmed it, using Dato(1) to Dato(25). That is five more values than an
                ' insert passes.
                If basModulo.Dato(0) = "1" Then AggiungiRiga(rptcTemp, True, basModulo.Dato(1), basModulo.Dato(2), basModulo.Dato(3), basModulo.Dato(4), basModulo.Dato(5), _
                             basModulo.Dato(6), basModulo.Dato(7), basModulo.Dato(8), basModulo.Dato(9), basModulo.Dato(10), basModulo.Dato(11), _
                             basModulo.Dato(12), basModulo.Dato(13), basModulo.Dato(14), basModulo.Dato(15), basModulo.Dato(16), basModulo.Dato(17), _
                             basModulo.Dato(18), basModulo.Dato(19), basModulo.Dato(20), basModulo.Dato(21), basModulo.Dato(22), basModulo.Dato(23), _
                             basModulo.Dato(24), basModulo.Dato(25))
            Case "cmdElimina"
                Dim rptcTemp As Janus.Windows.GridEX.GridEX
                rptcTemp = rptcFA
                ' Same mapping again. Tab 0 falls through to the default rptcFA.
                Select Case tabModello.SelectedIndex - 1
                    Case Is = 0
                        rptcTemp = rptcFA
                    Case Is = 1
                        rptcTemp = rptcSA
                    Case Is = 2
                        rptcTemp = rptcBL
                    Case Is = 3
                        rptcTemp = rptcFE
                    Case Is = 4
                        rptcTemp = rptcNE
                    Case Is = 5
                        rptcTemp = rptcDF
                    Case Is = 6
                        rptcTemp = rptcFR
                    Case Is = 7
                        rptcTemp = rptcNR
                    Case Is = 8
                        rptcTemp = rptcFN
                    Case Is = 9
                        rptcTemp = rptcTU
                    Case Is = 10
                        rptcTemp = rptcSE
                End Select

                ' Unlike cmdEliminaQuadro, no confirmation is asked here before EliminaRiga
                ' receives the grid, and an empty grid is skipped.
                If rptcTemp.RowCount Then
                    EliminaRiga(rptcTemp)
                End If
            Case "cmdEliminaQuadro"
                ' Quadro starts as FA to match the default grid, so the grid and the name shown in
                ' the message stay paired even when no case matches.
                Dim Quadro As String = "FA"
                Dim rptcTemp As Janus.Windows.GridEX.GridEX
                rptcTemp = rptcFA
                Select Case tabModello.SelectedIndex - 1
                    Case Is = 0
                        rptcTemp = rptcFA
                        Quadro = "FA"
                    Case Is = 1
                        rptcTemp = rptcSA
                        Quadro = "SA"
                    Case Is = 2
                        rptcTemp = rptcBL
                        Quadro = "BL"
                    Case Is = 3
                        rptcTemp = rptcFE
                        Quadro = "FE"
                    Case Is = 4
                        rptcTemp = rptcNE
                        Quadro = "NE"
                    Case Is = 5
                        rptcTemp = rptcDF
                        Quadro = "DF"
                    Case Is = 6
                        rptcTemp = rptcFR
                        Quadro = "FR"
                    Case Is = 7
                        rptcTemp = rptcNR
                        Quadro = "NR"
                    Case Is = 8
                        rptcTemp = rptcFN
                        Quadro = "FN"
                    Case Is = 9
                        rptcTemp = rptcTU
                        Quadro = "TU"
                    Case Is = 10
                        rptcTemp = rptcSE
                        Quadro = "SE"
                End Select

                If rptcTemp.RowCount Then
                    ' The two-letter section name is used only in the confirmation text. For
                    ' example, tab 3 gives case 2, so the user is asked about quadro BL and
                    ' EliminaQuadro receives rptcBL. No is the default answer.
                    If MsgBox("Verranno cancellati tutti i righi del quadro " & Quadro & ". " & _
                        "Continuare?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "Eliminazione quadro") = MsgBoxResult.Yes Then

                        EliminaQuadro(rptcTemp)
                    End If
                End If
            Case "Importa Elenchi da File CSV"
                ' AbilitaOpt is called before ShowDialog, so the import form is prepared before it
                ' opens modally.
                frmImportaCSV.AbilitaOpt()
                frmImportaCSV.ShowDialog()
            Case "Paesi internazionali"
                ' The same frmTabelle form is reloaded with another table name and caption by each
                ' of the three table commands, and Show opens it without blocking this form.
                frmTabelle.RichiamaTabelle("_PAESI_INTERNAZIONALI", 2, 2)
                frmTabelle.Text = "Tabella Paesi internazionali"
                frmTabelle.Show()
            Case "PROVINCE"
                frmTabelle.RichiamaTabelle("_PROVINCE", 2, 2)
                frmTabelle.Text = "Tabella province italiane"
                frmTabelle.Show()
            Case "CODICEATTIVITA"
                frmTabelle.RichiamaTabelle("_CODICEATTIVITA", 2, 6)
                frmTabelle.Text = "Tabella codici attività"
                frmTabelle.Show()
            Case "Informazioni Su..."
                ' A new About form is created on each click and shown with this form as owner.
                Dim info As New frmAbout
                info.Show(Me)
            Case "Controlla Aggiornamenti"
                ' The key strings in this and the preceding menu cases are matched literally,
                ' spaces included, against the command keys.
                ControlloAggiornamentoSito(False)
            Case "cmdStampaModello"
                ' When validation passes, the model is always saved before printing. When it
                ' fails, nothing is saved or printed.
                If ControllaDati() Then
                    Salva()
                    ' The ID is tested after Salva, so it reflects the state after saving. Only a
                    ' non-empty lblID lets printing go on.
                    If Len(lblID.Text) > 0 Then
                        ' The form stays disabled while the print runs, so no other command can
                        ' change the grids or the saved data. It is enabled again once
                        ' CreaStampa returns or fails.
                        Me.Enabled = False
                        ' The page folder sits beside the database file: if CartellaDtb were
                        ' C:\Dati\base.mdb, GetDirectoryName gives C:\Dati and the path becomes
                        ' C:\Dati\Modelli\Pagine.
                        Dim PercorsoBaseJet As String = Path.GetDirectoryName(basModulo.CartellaDtb) & "\Modelli\Pagine"
                        Cursor.Current = Cursors.WaitCursor
                        Dim oStampa As New DllModello2016.clsModelloComunicazione2016
                        Cursor.Current = Cursors.WaitCursor
                        oStampa = New DllModello2016.clsModelloComunicazione2016
                        Cursor.Current = Cursors.WaitCursor
                        ' StampaComunicazione re-enables the form in its Finally block, so an
                        ' exception from printing still leaves the form usable. The exception then
                        ' leaves this handler, and the lines after the call do not run.
                        StampaComunicazione(oStampa, PercorsoBaseJet)
                        Cursor.Current = Cursors.WaitCursor
                        Me.Refresh()
                        oStampa = Nothing
                        Cursor.Current = Cursors.Default
                        Me.Enabled = True
                        Me.Refresh()
                    End If
                End If
            ' This follows the same validate, save and ID check as cmdStampaModello, but it reads
            ' the company's intermediary code first and prints only when one exists.
            Case "cmdStampaImpegno"
                If ControllaDati() Then
                    Salva()
                    If Len(lblID.Text) > 0 Then
                        Dim rs As New ADODB.Recordset
                        Dim vstrIntermediario As String = ""
                        ' The frontespizio row supplies CodiceAna. If no row has this ID,
                        ' CodAnaAzienda keeps the value it already held.
                        rs.Open("SELECT * FROM AB_FRONTESPIZIO WHERE ID=" & CLng(lblID.Text) & "", basModulo.Base, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
                        If Not rs.EOF Then
                            CodAnaAzienda = rs.Fields("CodiceAna").Value
                        End If
                        rs.Close()
                        ' Single quotes are doubled so that a code such as O'B becomes O''B inside
                        ' the SQL literal.
                        rs.Open("SELECT * FROM AB_AZIENDE WHERE CODICEANA='" & Replace(CodAnaAzienda, "'", "''") & "'", basModulo.Base, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
                        ' A NULL INTERMEDIARIOCF leaves vstrIntermediario empty, which stops the
                        ' print below.
                        If Not IsDBNull(rs.Fields("INTERMEDIARIOCF").Value) Then
                            vstrIntermediario = rs.Fields("INTERMEDIARIOCF").Value
                        End If
                        rs.Close()
                        Me.Enabled = False
                        ' The page folder is derived exactly as for cmdStampaModello, beside the
                        ' database file.
                        Dim PercorsoBaseJet As String = Path.GetDirectoryName(basModulo.CartellaDtb) & "\Modelli\Pagine"
                        Cursor.Current = Cursors.WaitCursor
                        Dim oStampa As New DllModello2016.clsModelloImpegnoATrasmettere2016
                        Cursor.Current = Cursors.WaitCursor
                        oStampa = New DllModello2016.clsModelloImpegnoATrasmettere2016
                        Cursor.Current = Cursors.WaitCursor
                        ' With no intermediary code the user only gets a message. The lines that
                        ' follow still restore the cursor and re-enable the form.
                        If Len(vstrIntermediario) > 0 Then
                            StampaImpegno(oStampa, PercorsoBaseJet)
                        Else
                            MsgBox("Intermediario non presente", MsgBoxStyle.Information, "Controllo:")
                        End If
                        oStampa = Nothing
                        Cursor.Current = Cursors.Default
                        Me.Enabled = True
                        Me.Refresh()
                    End If
                End If
            Case "cmdImportDaAbaco"
                ' The import receives the same TipoDati_A_D_BL_SE value that the BL and SE dialogs
                ' use.
                ImportaAbaco(TipoDati_A_D_BL_SE)
            Case "cmdExportCSV"
                ' The export name is the section code prefixed with Quadro. For example, tab 5
                ' gives case 4, so rptcNE is exported as QuadroNE. Tab 0 keeps QuadroFA with
                ' rptcFA.
                Dim Quadro As String = "QuadroFA"
                Dim rptcTemp As Janus.Windows.GridEX.GridEX
                rptcTemp = rptcFA
                Select Case tabModello.SelectedIndex - 1
                    Case Is = 0
                        rptcTemp = rptcFA
                        Quadro = "QuadroFA"
                    Case Is = 1
                        rptcTemp = rptcSA
                        Quadro = "QuadroSA"
                    Case Is = 2
                        rptcTemp = rptcBL
                        Quadro = "QuadroBL"
                    Case Is = 3
                        rptcTemp = rptcFE
                        Quadro = "QuadroFE"
                    Case Is = 4
                        rptcTemp = rptcNE
                        Quadro = "QuadroNE"
                    Case Is = 5
                        rptcTemp = rptcDF
                        Quadro = "QuadroDF"
                    Case Is = 6
                        rptcTemp = rptcFR
                        Quadro = "QuadroFR"
                    Case Is = 7
                        rptcTemp = rptcNR
                        Quadro = "QuadroNR"
                    Case Is = 8
                        rptcTemp = rptcFN
                        Quadro = "QuadroFN"
                    Case Is = 9
                        rptcTemp = rptcTU
                        Quadro = "QuadroTU"
                    Case Is = 10
                        rptcTemp = rptcSE
                        Quadro = "QuadroSE"
                End Select
                ' An empty grid is not exported.
                If rptcTemp.RowCount Then
                    Call EsportaCSVJanus(rptcTemp, Quadro)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' InizializzaStampa receives the page folder, basModulo.ConnessioneVista, False and this form,
    ''' and then CreaStampa builds the print for the model ID in lblID. The Finally block restores
    ''' the default cursor and re-enables the form even if either call throws, but the exception
    ''' itself is not caught and reaches the caller.
    ''' </summary>
    Private Sub StampaComunicazione(ByVal oStampa As DllModello2016.clsModelloComunicazione2016, ByVal PercorsoBaseJet As String)
        Try
            oStampa.InizializzaStampa(PercorsoBaseJet, basModulo.ConnessioneVista, False, Me)
            oStampa.CreaStampa(CStr(Me.lblID.Text))
        Finally
            Cursor.Current = Cursors.Default
            Me.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' Unlike StampaComunicazione, initialisation takes only the folder and ConnessioneVista. The
    ''' form is then repainted and the wait cursor set again before CreaStampa runs for lblID.
    ''' Finally re-enables the form and restores the cursor whether or not printing throws.
    ''' </summary>
    Private Sub StampaImpegno(ByVal oStampa As DllModello2016.clsModelloImpegnoATrasmettere2016, ByVal PercorsoBaseJet As String)
        Try
            oStampa.InizializzaStampa(PercorsoBaseJet, basModulo.ConnessioneVista)
            Me.Refresh()
            Cursor.Current = Cursors.WaitCursor
            oStampa.CreaStampa(CStr(Me.lblID.Text))
        Finally
            Cursor.Current = Cursors.Default
            Me.Enabled = True
        End Try
    End Sub

End Class
