''' <summary>
''' Edits one invoice row in a modal dialog that exchanges values with the caller through the slots
''' of the Dato array. Rigo copies slots 1 to 9 into the controls when an existing row is edited,
''' and Salva writes them back in the same layout. OK, or Yes on the cancel prompt, saves and closes
''' only after ControllaDati passes. Choosing No instead sets Dato(0) to "" rather than "1", which
''' is how the caller can tell whether the row was saved. The CheckedChanged and TextChanged
''' handlers keep the summary-document, VAT-number, reverse-charge and self-invoice controls from
''' contradicting each other.
''' </summary>
Public Class frmFR
    Dim Modifica As Boolean = False

    ''' <summary>
    ''' The caller must fill Dato(1) to Dato(9) before passing True; with False the controls keep
    ''' their defaults. Setting the summary checkbox here fires its handler, so a summary row loaded
    ''' from Dato(2) ends with an empty VAT number.
    ''' </summary>
    Public Sub Rigo(ByVal bModifica As Boolean)
        Modifica = bModifica
        If Modifica = True Then
            Me.txtPARTITA_IVA.Text = Dato(1)
            Me.chkDOC_RIEPILOGATIVO.Checked = DaXABoolean(Dato(2))
            Me.txtDATA_DOC.Text = Dato(3)
            Me.txtDATA_REG.Text = Dato(4)
            Me.chkIVA_NON_ESPOSTA.Checked = DaXABoolean(Dato(5))
            Me.chkOP_REV_CHARGE.Checked = DaXABoolean(Dato(6))
            Me.chkAUTOFATTURA.Checked = DaXABoolean(Dato(7))
            Me.txtIMPORTO.Value = Dato(8)
            Me.txtIMPOSTA.Value = Dato(9)
        End If
    End Sub

    ''' <summary>
    ''' If validation fails the dialog stays open and focus is left on the field that failed.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        If ControllaDati() = True Then
            Salva()
            Me.Close()
            Me.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Dato(0) = "1" tells the caller the row was saved; the other slots use the same indexes that
    ''' Rigo reads.
    ''' </summary>
    Private Sub Salva()
        Dato(0) = "1"
        Dato(1) = Me.txtPARTITA_IVA.Text
        Dato(2) = DaBooleanAX(Me.chkDOC_RIEPILOGATIVO.Checked)
        Dato(3) = Me.txtDATA_DOC.Text
        Dato(4) = Me.txtDATA_REG.Text
        Dato(5) = DaBooleanAX(Me.chkIVA_NON_ESPOSTA.Checked)
        Dato(6) = DaBooleanAX(Me.chkOP_REV_CHARGE.Checked)
        Dato(7) = DaBooleanAX(Me.chkAUTOFATTURA.Checked)
        Dato(8) = Me.txtIMPORTO.Value
        Dato(9) = Me.txtIMPOSTA.Value
    End Sub

    ''' <summary>
    ''' Checks run in a fixed order and stop at the first rejection. Every Yes/No prompt defaults to
    ''' No, so pressing Enter rejects.
    ''' </summary>
    Private Function ControllaDati() As Boolean
        On Error GoTo ERR_Renamed

        ControllaDati = True
        ' A VAT number is only required for non-summary documents, and a failed format check can
        ' be overridden by answering Yes.
        If Me.chkDOC_RIEPILOGATIVO.Checked = False Then
            If Trim(Me.txtPARTITA_IVA.Text) = "" Then
                MsgBox("Campo 'Partita IVA' obbligatorio.", MsgBoxStyle.Exclamation, "Controllo")
                Me.txtPARTITA_IVA.Focus()
                ControllaDati = False
                Exit Function
            End If
            If Trim(Me.txtPARTITA_IVA.Text) <> "" Then
                If CheckPartitaIVA(Me.txtPARTITA_IVA.Text, "IT") = False Then
                    If MsgBox("Campo 'Partita IVA' formalmente errato. Forzatura?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "Controllo") = MsgBoxResult.No Then
                        Me.txtPARTITA_IVA.Focus()
                        ControllaDati = False
                        Exit Function
                    End If
                End If
            End If
        End If
        ' An empty registration date passes. A filled one must be a valid date in the year 2015.
        If Not Me.txtDATA_REG.Text = "" Then
            If IsDate(Me.txtDATA_REG.Text) = True Then
                If Year(CDate(Me.txtDATA_REG.Text)) <> 2015 Then
                    MsgBox("Anno registrazione differente dall'anno di riferimento del modello (" & 2015 & ").", MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, "Controllo")
                    Me.txtDATA_REG.Focus()
                    ControllaDati = False
                    Exit Function
                End If
            Else
                MsgBox("Formato data errato.", MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, "Controllo")
                Me.txtDATA_REG.Focus()
                ControllaDati = False
                Exit Function
            End If
        End If
        ' The row is rejected when the two amounts sum to zero or less. For example, 0 and 0
        ' fails, and so does an amount of 100 with a tax of -150.
        If Me.txtIMPORTO.Value + Me.txtIMPOSTA.Value <= 0 Then
            MsgBox("Campo 'Importo o Imposta' devono essere maggiori o diversi da 0.", MsgBoxStyle.Exclamation, "Controllo")
            Me.txtPARTITA_IVA.Focus()
            ControllaDati = False
            Exit Function
        End If
        ' A zero amount with a positive tax is allowed, but only after confirmation.
        If Me.txtIMPORTO.Value = 0 Then
            If MsgBox("Campo 'Importo' uguale a 0. Continuare?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "Controllo") = MsgBoxResult.No Then
                Me.txtIMPORTO.Focus()
                ControllaDati = False
                Exit Function
            End If
        End If
        If Me.txtIMPORTO.Value <> 0 Then
            ' The 22% ceiling is stored as a Long, so it is rounded. For example, an amount of
            ' 1000 gives 220: a tax of 221 passes (difference 1), while 222 prompts.
            Dim Maggiore As Long = Me.txtIMPORTO.Value * 22 / 100
            If Me.txtIMPOSTA.Value - Maggiore > 1 Then
                If MsgBox("L'imposta non può essere superiore all'aliquota massima dell'importo. Continuare?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "Controllo") = MsgBoxResult.No Then
                    Me.txtIMPOSTA.Focus()
                    ControllaDati = False
                    Exit Function
                End If
            End If
        End If
        Exit Function


ERR_Renamed:
        ' If the handler returns anything other than "N", execution continues after the failing
        ' statement. Otherwise validation returns False.
        If GestioneERRORE(Err.Number, Err.Description, Me.Text & " " & "ControllaDati", False) <> "N" Then
            Resume Next
        Else
            ControllaDati = False
        End If

    End Function

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' Yes follows the same path as OK. Cancel leaves the dialog open.
        Select Case MsgBox("Salvare prima di uscire?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel, Me.Text)
            Case MsgBoxResult.No
                ' Clearing the flag marks the row as not saved for the caller.
                Dato(0) = ""
                Me.Close()
                Me.Dispose()
                Me.DialogResult = DialogResult.Cancel
            Case MsgBoxResult.Yes
                If ControllaDati() = True Then
                    Salva()
                    Me.Close()
                    Me.Dispose()
                End If
            Case MsgBoxResult.Cancel
                Me.DialogResult = DialogResult.Cancel
        End Select
    End Sub

    ''' <summary>
    ''' A summary document carries no VAT number and cannot be a self-invoice. Unchecking it
    ''' re-enables self-invoice only while reverse charge is unchecked.
    ''' </summary>
    Private Sub chkDOC_RIEPILOGATIVO_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkDOC_RIEPILOGATIVO.CheckedChanged
        If Me.chkDOC_RIEPILOGATIVO.Checked = True Then
            Me.txtPARTITA_IVA.Text = ""
            Me.chkAUTOFATTURA.Checked = False
            Me.txtPARTITA_IVA.Enabled = False
            Me.chkAUTOFATTURA.Enabled = False
        Else
            Me.txtPARTITA_IVA.Enabled = True
            If Me.chkOP_REV_CHARGE.Checked = False Then
                Me.chkAUTOFATTURA.Enabled = True
            End If
        End If


    End Sub


    ''' <summary>
    ''' Reverse charge and self-invoice are mutually exclusive. Self-invoice is re-enabled only if
    ''' the summary box is also unchecked.
    ''' </summary>
    Private Sub chkOP_REV_CHARGE_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkOP_REV_CHARGE.CheckedChanged
        If Me.chkOP_REV_CHARGE.Checked = True Then
            Me.chkAUTOFATTURA.Checked = False
            Me.chkAUTOFATTURA.Enabled = False
        Else
            If Me.chkDOC_RIEPILOGATIVO.Checked = False Then
                Me.chkAUTOFATTURA.Enabled = True
            End If
        End If
    End Sub

    Private Sub txtPARTITA_IVA_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPARTITA_IVA.TextChanged
        ' Any non-zero trimmed length counts as True, so typing a VAT number locks the summary
        ' checkbox.
        If Len(Trim(Me.txtPARTITA_IVA.Text)) Then
            Me.chkDOC_RIEPILOGATIVO.Enabled = False
        Else
            Me.chkDOC_RIEPILOGATIVO.Enabled = True
        End If
    End Sub


    ''' <summary>
    ''' One handler serves both date boxes and picks the box by control name. Text that is not a
    ''' valid date is blanked on leaving the box.
    ''' </summary>
    Private Sub txtDATA_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDATA_DOC.LostFocus, txtDATA_REG.LostFocus
        Select Case CType(sender, Janus.Windows.GridEX.EditControls.MaskedEditBox).Name
            Case "txtDATA_DOC"
                If Not IsDate(Me.txtDATA_DOC.Text) Then Me.txtDATA_DOC.Text = ""
            Case "txtDATA_REG"
                If Not IsDate(Me.txtDATA_REG.Text) Then Me.txtDATA_REG.Text = ""
        End Select
    End Sub
End Class
