''' <summary>
''' Edits one FA row through the shared Dato array. Rigo(True) fills the controls from Dato before
''' the form is used. Salva writes them back and marks the row with Dato(0) = "1", and it runs only
''' after ControllaDati passes, from OK or from Yes on the exit prompt. No on that prompt clears
''' Dato(0) to "", and Cancel leaves Dato as it was. The summary-document checkbox and the
''' VAT-number and tax-code fields disable each other, so at most one of the three can hold a value.
''' </summary>
Public Class frmFA
    ''' <summary>
    ''' Set only by Rigo, which reads it right away to decide whether to load the controls from
    ''' Dato.
    ''' </summary>
    Dim Modifica As Boolean = False

    ''' <summary>
    ''' In edit mode the controls are loaded from Dato(1) to Dato(16), in the order of the FA grid's
    ''' columns.
    ''' </summary>
    Public Sub Rigo(ByVal bModifica As Boolean)
        Modifica = bModifica
        If Modifica Then
            txtPARTITA_IVA.Text = Dato(1)
            txtCODICE_FISCALE.Text = Dato(2)
            chkDOC_RIEPILOGATIVO.Checked = DaXABoolean(Dato(3))
            txtN_ATTIVE.Value = Dato(4)
            txtN_PASSIVE.Value = Dato(5)
            cmbNOLEGGIO.SelectedValue = Dato(6)
            txtA_IMPONIBILE.Value = Dato(7)
            txtA_IMPOSTA.Value = Dato(8)
            txtA_IVA_NO_ESPOSTA.Value = Dato(9)
            txtA_NC.Value = Dato(10)
            txtA_IMPOSTA_NC.Value = Dato(11)
            txtP_IMPONIBILE.Value = Dato(12)
            txtP_IMPOSTA.Value = Dato(13)
            txtP_IVA_NO_ESPOSTA.Value = Dato(14)
            txtP_NC.Value = Dato(15)
            txtP_IMPOSTA_NC.Value = Dato(16)
        End If
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        If ControllaDati() = True Then
            Salva()
            Me.Close()
            Me.Dispose()
        End If
    End Sub

    Private Sub Salva()
        ' Every save sets the marker, including a save over a row that already held data. Only the
        ' No branch of cmdCancel_Click resets it to "".
        Dato(0) = "1"
        Dato(1) = txtPARTITA_IVA.Text
        Dato(2) = txtCODICE_FISCALE.Text
        Dato(3) = DaBooleanAX(chkDOC_RIEPILOGATIVO.Checked)
        Dato(4) = txtN_ATTIVE.Value
        Dato(5) = txtN_PASSIVE.Value
        ' An empty selection becomes "", so Dato(6) always holds a string.
        If Not cmbNOLEGGIO.SelectedValue = Nothing Then
            Dato(6) = cmbNOLEGGIO.SelectedValue
        Else
            Dato(6) = ""
        End If
        Dato(7) = txtA_IMPONIBILE.Value
        Dato(8) = txtA_IMPOSTA.Value
        Dato(9) = txtA_IVA_NO_ESPOSTA.Value
        Dato(10) = txtA_NC.Value
        Dato(11) = txtA_IMPOSTA_NC.Value
        Dato(12) = txtP_IMPONIBILE.Value
        Dato(13) = txtP_IMPOSTA.Value
        Dato(14) = txtP_IVA_NO_ESPOSTA.Value
        Dato(15) = txtP_NC.Value
        Dato(16) = txtP_IMPOSTA_NC.Value
    End Sub

    ''' <summary>
    ''' The checks of the formal control of section FA: without a summary document, one of VAT
    ''' number and tax code, not both, each formally right (a VAT number may not start with 8 or 9).
    ''' A formally wrong value can be forced.
    ''' </summary>
    Private Function ControllaDati() As Boolean
        ' On a runtime error, any answer from GestioneERRORE other than "N" resumes at the next
        ' statement, so the failing check is skipped and the function can still return True.
        On Error GoTo Errore

        ControllaDati = True

        ' When the checkbox is checked, its handler has already emptied both identity fields, so
        ' there is nothing to check here.
        If chkDOC_RIEPILOGATIVO.Checked = False Then
            If Trim(txtPARTITA_IVA.Text) = "" And Trim(txtCODICE_FISCALE.Text) = "" Then
                MsgBox("Campo 'Partita IVA o Codice Fiscale' obbligatorio.", vbExclamation + vbOKOnly, "Controllo")
                txtPARTITA_IVA.Focus()
                ControllaDati = False
                Exit Function
            End If
            If Not Trim(txtCODICE_FISCALE.Text) = "" And Not Trim(txtPARTITA_IVA.Text) = "" Then
                MsgBox("Indicare solo uno tra 'Codice fiscale', 'Partita iva' e 'Docum. Riepilog.' (i campi sono alternativi).", vbExclamation + vbOKOnly, "Controllo")
                txtCODICE_FISCALE.Focus()
                ControllaDati = False
                Exit Function
            End If
            If Not Trim(txtPARTITA_IVA.Text) = "" Then
                If Not CheckPartitaIVA(txtPARTITA_IVA.Text, "IT") Or Mid(txtPARTITA_IVA.Text, 1, 1) = "8" Or Mid(txtPARTITA_IVA.Text, 1, 1) = "9" Then
                    ' No is the default button, so pressing Enter rejects the value. Only an
                    ' explicit Yes keeps it.
                    If MsgBox("Campo 'Partita IVA' formalmente errato. Forzatura?", vbQuestion + vbYesNo + vbDefaultButton2, "Controllo") = vbNo Then
                        txtPARTITA_IVA.Focus()
                        ControllaDati = False
                        Exit Function
                    End If
                End If
            End If
            If Not Trim(txtCODICE_FISCALE.Text) = "" Then
                If Not CheckCodFiscale(txtCODICE_FISCALE.Text) Then
                    If MsgBox("Campo 'Codice fiscale' formalmente errato. Forzatura?", vbQuestion + vbYesNo + vbDefaultButton2, "Controllo") = vbNo Then
                        txtCODICE_FISCALE.Focus()
                        ControllaDati = False
                        Exit Function
                    End If
                End If
            End If
        End If

        ' Reached only when every check passed or was forced, so the True assigned at the start is
        ' returned.
        Exit Function
Errore:
        If GestioneERRORE(Err.Number, Err.Description, Me.Text & " ControllaDati", False) <> "N" Then
            Resume Next
        Else
            ControllaDati = False
        End If

    End Function

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' Yes repeats the OK path and keeps the form open if a check fails. No discards the row.
        ' Cancel, or closing the box, leaves Dato unchanged.
        Select Case MsgBox("Salvare prima di uscire?", vbYesNoCancel + vbQuestion, Me.Text)
            Case vbNo
                Dato(0) = ""
                Me.Close()
                Me.Dispose()
                Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
            Case vbYes
                If ControllaDati() = True Then
                    Salva()
                    Me.Close()
                    Me.Dispose()
                End If
            Case Else
                Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        End Select
    End Sub

    Private Sub chkDOC_RIEPILOGATIVO_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDOC_RIEPILOGATIVO.CheckedChanged
        ' Clearing both fields here fires their TextChanged handler, which finds them empty and
        ' leaves the checkbox enabled, so the user can uncheck it again.
        If chkDOC_RIEPILOGATIVO.Checked = True Then
            txtCODICE_FISCALE.Text = ""
            txtPARTITA_IVA.Text = ""
            txtCODICE_FISCALE.Enabled = False
            txtPARTITA_IVA.Enabled = False
        Else
            txtCODICE_FISCALE.Enabled = True
            txtPARTITA_IVA.Enabled = True
        End If
    End Sub

    Private Sub txtPIVACF_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCODICE_FISCALE.TextChanged, txtPARTITA_IVA.TextChanged
        ' The two texts are joined before trimming, so only spaces in both leaves the checkbox
        ' enabled. For example, "" and "  " give length 0.
        If Len(Trim(txtPARTITA_IVA.Text & txtCODICE_FISCALE.Text)) <> 0 Then
            chkDOC_RIEPILOGATIVO.Enabled = False
        Else
            chkDOC_RIEPILOGATIVO.Enabled = True
        End If
    End Sub

End Class
