''' <summary>
''' Edits one row of data through the shared Dato array, slots 1 to 16, for both new and existing
''' rows. Rigo fills the combos from the database and, in edit mode, loads the controls from Dato.
''' Confirming runs ControllaDati and then Salva, which writes the controls back into Dato and sets
''' slot 0 to "1". Choosing not to save on cancel empties slot 0 instead, so slot 0 tells saved from
''' discarded.
''' </summary>
Public Class frmFN
    Dim Modifica As Boolean = False


    ''' <summary>
    ''' Pass True to edit the row already held in Dato, or False to start with empty controls.
    ''' </summary>
    Public Sub Rigo(ByVal bModifica As Boolean)
        Modifica = bModifica
        ' The combos must be filled before SelectedValue is assigned below, or the stored codes
        ' would have no item to match and the selection would not show.
        Call RiempiCombo()

        If Modifica = True Then
            txtCOGNOME.Text = Dato(1)
            txtNOME.Text = Dato(2)
            txtDATA_NASCITA.Text = Dato(3)
            txtCOMUNE_NASCITA.Text = Dato(4)
            cmbPROVINCIA_NASCITA.SelectedValue = Dato(5)
            cmbSTATO_ESTERO_DOMICILIO.SelectedValue = Dato(6)
            txtDENOMINAZIONE.Text = Dato(7)
            txtCITTA_SEDE_LEGALE.Text = Dato(8)
            cmbSTATO_ESTERO_SEDE_LEGALE.SelectedValue = Dato(9)
            txtINDIRIZZO_SEDE_LEGALE.Text = Dato(10)
            txtDATA_DOC.Text = Dato(11)
            txtDATA_REG.Text = Dato(12)
            txtN_DOC.Text = Dato(13)
            cmbNOLEGGIO.SelectedValue = Dato(14)
            txtIMPORTO.Value = Dato(15)
            txtIMPOSTA.Value = Dato(16)
        End If

    End Sub
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        If ControllaDati() = True Then
            Call Salva()
            Me.Close()
            Me.Dispose()
        End If
    End Sub
    Private Sub Salva()

        ' Slot 0 is the saved flag. It is "1" here and emptied when the user leaves without
        ' saving.
        Dato(0) = "1"
        Dato(1) = txtCOGNOME.Text
        Dato(2) = txtNOME.Text
        Dato(3) = txtDATA_NASCITA.Text
        Dato(4) = txtCOMUNE_NASCITA.Text
        ' An unselected combo gives Nothing, stored as "" so that every Dato slot holds text.
        If cmbPROVINCIA_NASCITA.SelectedValue = Nothing Then
            Dato(5) = ""
        Else
            Dato(5) = cmbPROVINCIA_NASCITA.SelectedValue
        End If
        If cmbSTATO_ESTERO_DOMICILIO.SelectedValue = Nothing Then
            Dato(6) = ""
        Else
            Dato(6) = cmbSTATO_ESTERO_DOMICILIO.SelectedValue
        End If
        Dato(7) = txtDENOMINAZIONE.Text
        Dato(8) = txtCITTA_SEDE_LEGALE.Text
        If cmbSTATO_ESTERO_SEDE_LEGALE.SelectedValue = Nothing Then
            Dato(9) = ""
        Else
            Dato(9) = cmbSTATO_ESTERO_SEDE_LEGALE.SelectedValue
        End If
        Dato(10) = txtINDIRIZZO_SEDE_LEGALE.Text
        Dato(11) = txtDATA_DOC.Text
        Dato(12) = txtDATA_REG.Text
        Dato(13) = txtN_DOC.Text
        If Not cmbNOLEGGIO.SelectedValue = Nothing Then
            Dato(14) = cmbNOLEGGIO.SelectedValue
        Else
            Dato(14) = ""
        End If
        Dato(15) = txtIMPORTO.Value
        Dato(16) = txtIMPOSTA.Value


    End Sub
    ''' <summary>
    ''' Checks run in order, and the first one that fails shows a message, moves focus to the field
    ''' and returns False. An empty registration date skips the date checks.
    ''' </summary>
    Private Function ControllaDati() As Boolean
        On Error GoTo ControllaDati_Error

        ControllaDati = True

        If txtDATA_REG.Text <> "" Then
            If IsDate(txtDATA_REG.Text) = True Then

                ' The registration year must be 2015, so a date such as 10/03/2016 is refused.
                If Year(txtDATA_REG.Text) <> 2015L Then
                    MsgBox("Anno registrazione differente dall'anno di riferimento del modello (" & 2015L & ").", MsgBoxStyle.Exclamation, "Controllo")
                    txtDATA_REG.Focus()
                    Return False
                End If
            Else
                MsgBox("Formato data errato.", MsgBoxStyle.Exclamation, "Controllo")
                txtDATA_REG.Focus()
                Return False
            End If
        End If

        If txtIMPORTO.Value < 0 Then
            MsgBox("Campo 'Importo' deve essere maggiore o uguale a 0.", MsgBoxStyle.Exclamation, "Controllo")
            txtIMPORTO.Focus()
            Return False
        End If

        If txtIMPOSTA.Value < 0 Then
            MsgBox("Campo 'Imposta' deve essere maggiore o uguale a 0.", MsgBoxStyle.Exclamation, "Controllo")
            txtIMPOSTA.Focus()
            Return False
        End If

        ' Both values are already known to be zero or more, so this only rejects the case where
        ' both are zero.
        If txtIMPORTO.Value + txtIMPOSTA.Value <= 0 Then
            MsgBox("Campo 'Importo o Imposta' devono essere maggiori o diversi da 0.", MsgBoxStyle.Exclamation, "Controllo")
            txtIMPORTO.Focus()
            Return False
        End If

        If txtIMPORTO.Value <> 0 Then
            ' The 22% ceiling is stored as a Long, so it is rounded. For example, an amount of 105
            ' gives 23.1, stored as 23.
            Dim lMax_Imposta As Long = (txtIMPORTO.Value * 22) / 100
            ' A margin of 1 is tolerated. With an amount of 1000 the ceiling is 220: a tax of 221
            ' passes silently, while 222 asks for confirmation. Answering Yes keeps the value and
            ' accepts the row.
            If txtIMPOSTA.Value - lMax_Imposta > 1 Then
                Dim nPhase As Integer = MsgBox("L'imposta non può essere superiore all'aliquota massima dell'importo. Continuare?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "Controllo")
                If nPhase = MsgBoxResult.No Then
                    txtIMPOSTA.Focus()
                    Return False
                End If
            End If
        End If


        Exit Function

ControllaDati_Error:

        ' Unless the handler returns "N", execution resumes at the statement after the one that
        ' failed. Otherwise the check fails.
        If GestioneERRORE(Err.Number, Err.Description, Me.Text & " ControllaDati", False) <> "N" Then Resume Next
        ControllaDati = False

    End Function

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Dim result As MsgBoxResult = MsgBox("Salvare prima di uscire?", _
                                           MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel, _
                                           Me.Text)
        ' No discards the edit, Yes saves only when the checks pass, and Cancel keeps the form
        ' open.
        Select Case result
            Case MsgBoxResult.No
                Dato(0) = ""
                Me.Close()
                Me.Dispose()
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Case MsgBoxResult.Yes
                If ControllaDati() = True Then
                    Call Salva()
                    Me.Close()
                    Me.Dispose()
                End If
            Case Else
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End Select
    End Sub
    ''' <summary>
    ''' One ADODB recordset is reused: it is opened, read to EOF and closed before the next query.
    ''' </summary>
    Private Sub RiempiCombo()
        Dim rsData As New ADODB.Recordset

        cmbSTATO_ESTERO_DOMICILIO.Items.Clear()
        cmbSTATO_ESTERO_SEDE_LEGALE.Items.Clear()
        ' A leading blank item lets the user clear a selection, and Salva stores that as "".
        cmbSTATO_ESTERO_DOMICILIO.Items.Add("", "")
        cmbSTATO_ESTERO_SEDE_LEGALE.Items.Add("", "")
        rsData.Open("SELECT * FROM [_PAESI_INTERNAZIONALI] ORDER BY DESCRIZIONE", Base, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
        Do Until rsData.EOF
            cmbSTATO_ESTERO_DOMICILIO.Items.Add(rsData.Fields("DESCRIZIONE").Value, rsData.Fields("CODICE").Value)
            cmbSTATO_ESTERO_SEDE_LEGALE.Items.Add(rsData.Fields("DESCRIZIONE").Value, rsData.Fields("CODICE").Value)
            rsData.MoveNext()
        Loop
        rsData.Close()

        cmbPROVINCIA_NASCITA.Items.Clear()
        cmbPROVINCIA_NASCITA.Items.Add("", "")
        rsData.Open("SELECT * FROM [_PROVINCE] ORDER BY DESCRIZIONE", Base, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
        Do Until rsData.EOF
            ' Provinces display as "description - code" but keep only the code as their value, and
            ' that code is what Dato stores.
            cmbPROVINCIA_NASCITA.Items.Add(rsData.Fields("DESCRIZIONE").Value & " - " & rsData.Fields("CODICE").Value, rsData.Fields("CODICE").Value)
            rsData.MoveNext()
        Loop
        rsData.Close()
    End Sub
    ''' <summary>
    ''' One handler serves all three date boxes. The sender's name picks the box, and text that is
    ''' not a valid date is cleared when focus leaves.
    ''' </summary>
    Private Sub txtDATA_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDATA_REG.LostFocus, txtDATA_DOC.LostFocus, txtDATA_NASCITA.LostFocus
        Dim sName As String = CType(sender, Janus.Windows.GridEX.EditControls.MaskedEditBox).Name

        Select Case sName
            Case "txtDATA_DOC"
                If IsDate(txtDATA_DOC.Text) = False Then txtDATA_DOC.Text = ""
            Case "txtDATA_NASCITA"
                If IsDate(txtDATA_NASCITA.Text) = False Then txtDATA_NASCITA.Text = ""
            Case "txtDATA_REG"
                If IsDate(txtDATA_REG.Text) = False Then txtDATA_REG.Text = ""
        End Select
    End Sub
End Class
