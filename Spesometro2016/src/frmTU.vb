''' <summary>
''' Edits one record held in the shared Dato array through a form. Rigo fills the province and
''' foreign-country combos from the database and, in edit mode, copies Dato(1) to Dato(13) into the
''' controls. OK, or Yes on the exit prompt, runs ControllaDati, and only if that passes does it
''' call Salva, which writes the controls back into the same slots and sets Dato(0) to "1". No on
''' the exit prompt sets Dato(0) to "" instead, so slot 0 tells whether the form ended with a save.
''' The date boxes clear themselves on losing focus when their text is not a date.
''' </summary>
Public Class frmTU

    ''' <summary>
    ''' Set by Rigo and used only to decide whether the controls are loaded from Dato.
    ''' </summary>
    Private Modifica As Boolean = False

    Public Sub Rigo(ByVal bModifica As Boolean)
        Modifica = bModifica

        ' The combos are filled first so that the SelectedValue assignments below can find
        ' matching items.
        RiempiCombo()

        If Modifica Then
            txtCOGNOME.Text = Dato(1)
            txtNOME.Text = Dato(2)
            txtDATA_NASCITA.Text = Dato(3)
            txtCOMUNE_NASCITA.Text = Dato(4)
            cmbPROVINCIA_NASCITA.SelectedValue = Dato(5)
            txtCITTA_ESTERO_RESIDENZA.Text = Dato(6)
            cmbSTATO_ESTERO_RESIDENZA.SelectedValue = Dato(7)
            txtINDIRIZZO_RESIDENZA.Text = Dato(8)
            txtDATA_DOC.Text = Dato(9)
            txtDATA_REG.Text = Dato(10)
            txtN_DOC.Text = Dato(11)
            txtIMPORTO.Value = Dato(12)
            txtIMPOSTA.Value = Dato(13)
        End If
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        If ControllaDati() Then
            Salva()
            Me.Close()
            Me.Dispose()
        End If
    End Sub

    Private Sub Salva()
        ' Slot 0 set to "1" marks the record as saved, while the No branch of the exit prompt
        ' writes "" there.
        Dato(0) = "1"
        Dato(1) = txtCOGNOME.Text
        Dato(2) = txtNOME.Text
        Dato(3) = txtDATA_NASCITA.Text
        Dato(4) = txtCOMUNE_NASCITA.Text
        ' An empty selection is stored as "", so these slots hold text even when nothing is
        ' chosen.
        If cmbPROVINCIA_NASCITA.SelectedValue = Nothing Then
            Dato(5) = ""
        Else
            Dato(5) = cmbPROVINCIA_NASCITA.SelectedValue
        End If
        Dato(6) = txtCITTA_ESTERO_RESIDENZA.Text
        If cmbSTATO_ESTERO_RESIDENZA.SelectedValue = Nothing Then
            Dato(7) = ""
        Else
            Dato(7) = cmbSTATO_ESTERO_RESIDENZA.SelectedValue
        End If
        Dato(8) = txtINDIRIZZO_RESIDENZA.Text
        Dato(9) = txtDATA_DOC.Text
        Dato(10) = txtDATA_REG.Text
        Dato(11) = txtN_DOC.Text
        Dato(12) = txtIMPORTO.Value
        Dato(13) = txtIMPOSTA.Value
    End Sub

    Private Function ControllaDati() As Boolean

        ' Any runtime error jumps to Errore, where GestioneERRORE's answer decides whether
        ' checking goes on.
        On Error GoTo Errore

        ' Starts as passed. Each failed check sets False, focuses the offending control and exits,
        ' so only the first problem is reported.
        ControllaDati = True

        If Trim(txtN_DOC.Text) = "" Then
            MsgBox("Campo 'Numero Fattura' obbligatorio.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Controllo")
            txtN_DOC.Focus()
            ControllaDati = False
            Exit Function
        End If

        ' An empty registration date is accepted, but a filled one must parse as a date falling in
        ' 2015.
        If txtDATA_REG.Text <> "" Then
            If IsDate(txtDATA_REG.Text) Then
                If Year(txtDATA_REG.Text) <> 2015 Then
                    MsgBox("Anno registrazione differente dall'anno di riferimento del modello (" & 2015 & ").", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Controllo")
                    txtDATA_REG.Focus()
                    ControllaDati = False
                    Exit Function
                End If
            Else
                MsgBox("Formato data errato.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Controllo")
                txtDATA_REG.Focus()
                ControllaDati = False
                Exit Function
            End If
        End If

        ' Rejects only when the two values sum to zero, so 100 with -100 is rejected too, while 0
        ' with 5 passes.
        If txtIMPORTO.Value + txtIMPOSTA.Value = 0 Then
            MsgBox("Campo 'Importo o Imposta' devono essere diversi da 0.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Controllo")
            txtIMPORTO.Focus()
            ControllaDati = False
            Exit Function
        End If

        ' A zero amount with non-zero tax is accepted only after confirmation, and No is the
        ' default button.
        If txtIMPORTO.Value = 0 Then
            If MsgBox("Campo 'Importo' uguale a 0. Continuare?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "Controllo") = MsgBoxResult.No Then
                txtIMPORTO.Focus()
                ControllaDati = False
                Exit Function
            End If
        End If

        If txtIMPORTO.Value <> 0 Then
            Dim dImpMax As Long
            ' Assigning to Long rounds 22% of the amount to a whole number. An amount of 1000
            ' gives 220, so a tax of 221.5 exceeds it by 1.5 and triggers the prompt, while 221
            ' does not.
            dImpMax = txtIMPORTO.Value * 22 / 100
            If txtIMPOSTA.Value - dImpMax > 1 Then
                If MsgBox("L'imposta non può essere superiore all'aliquota massima dell'importo. Continuare?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "Controllo") = MsgBoxResult.No Then
                    txtIMPOSTA.Focus()
                    ControllaDati = False
                    Exit Function
                End If
            End If
        End If
        Exit Function
Errore:
        ' Any result other than "N" resumes at the statement after the failing one, so later
        ' checks still run. An "N" result fails the validation.
        If GestioneERRORE(Err.Number, Err.Description, Me.Text & " ControllaDati", False) <> "N" Then
            Resume Next
        Else
            ControllaDati = False
        End If
    End Function

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click

        ' Yes saves only if validation passes, otherwise the form stays open. Cancel leaves Dato
        ' untouched and only sets DialogResult.
        Select Case MsgBox("Salvare prima di uscire?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel, Me.Text)
            Case MsgBoxResult.No
                Dato(0) = ""
                Me.Close()
                Me.Dispose()
                Me.DialogResult = Windows.Forms.DialogResult.Cancel

            Case MsgBoxResult.Yes
                If ControllaDati() Then
                    Salva()
                    Me.Close()
                    Me.Dispose()
                End If
            Case Else
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End Select
    End Sub

    Private Sub RiempiCombo()
        Dim Rec As New ADODB.Recordset

        cmbSTATO_ESTERO_RESIDENZA.Items.Clear()
        ' A blank first entry with value "" lets the user clear the choice, matching the "" that
        ' Salva writes for no selection.
        cmbSTATO_ESTERO_RESIDENZA.Items.Add("", "")

        Rec.Open("SELECT * FROM [_PAESI_INTERNAZIONALI] ORDER BY DESCRIZIONE", Base, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
        Do While Not Rec.EOF
            cmbSTATO_ESTERO_RESIDENZA.Items.Add(Rec.Fields("DESCRIZIONE").Value, Rec.Fields("CODICE").Value)
            Rec.MoveNext()
        Loop
        Rec.Close()

        cmbPROVINCIA_NASCITA.Items.Clear()
        cmbPROVINCIA_NASCITA.Items.Add("", "")

        Rec.Open("SELECT * FROM [_PROVINCE] ORDER BY DESCRIZIONE", Base, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
        Do While Not Rec.EOF
            ' Provinces are shown as description plus code, while the value kept is the code
            ' alone.
            cmbPROVINCIA_NASCITA.Items.Add(Rec.Fields("DESCRIZIONE").Value & " - " & Rec.Fields("CODICE").Value, Rec.Fields("CODICE").Value)
            Rec.MoveNext()
        Loop
        Rec.Close()
    End Sub

    Private Sub txtDATA_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDATA_NASCITA.LostFocus, txtDATA_REG.LostFocus, txtDATA_DOC.LostFocus

        Dim Controllo As String

        ' One handler serves all three date boxes, and the sender's name picks which box to check.
        Controllo = CType(sender, Janus.Windows.GridEX.EditControls.MaskedEditBox).Name

        Select Case Controllo
            Case "txtDATA_DOC"
                If Not IsDate(txtDATA_DOC.Text) Then
                    txtDATA_DOC.Text = ""
                End If

            Case "txtDATA_NASCITA"
                If Not IsDate(txtDATA_NASCITA.Text) Then
                    txtDATA_NASCITA.Text = ""
                End If

            Case "txtDATA_REG"
                If Not IsDate(txtDATA_REG.Text) Then
                    txtDATA_REG.Text = ""
                End If
        End Select

    End Sub
End Class
