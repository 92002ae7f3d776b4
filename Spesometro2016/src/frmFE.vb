' A dialog for one document record whose values travel through the shared Dato array: Rigo copies
' slots 1 to 11 into the controls when editing, ControllaDati checks the entries, and Salva writes
' them back, setting slot 0 to "1". Cancelling with No clears slot 0 instead. Event handlers make
' the summary-document checkbox and the two tax identifiers exclude each other. Date fields are
' blanked when left holding an unparseable value.
Imports ADODB
Imports Janus.Windows.GridEX.EditControls
Imports DllModello2016.basModulo
Imports ZallaFenGestioneErrore.basGestioneErrore

Public Class frmFE
    Dim Modifica As Boolean = False
    ''' <summary>
    ''' Call before showing the form; with bModifica False the controls keep their designer
    ''' defaults. The slot-to-control mapping here must match Salva index for index.
    ''' </summary>
    Public Sub Rigo(ByVal bModifica As Boolean)
        Modifica = bModifica
        If Modifica Then
            txtPARTITA_IVA.Text = Dato(1)
            txtCODICE_FISCALE.Text = Dato(2)
            ' Slots 3, 4 and 6 hold the flag form produced by DaBooleanAX in Salva, so DaXABoolean
            ' reads them back.
            chkDOC_RIEPILOGATIVO.Checked = DaXABoolean(Dato(3))
            chkIVA_NON_ESPOSTA.Checked = DaXABoolean(Dato(4))
            cmbNOLEGGIO.SelectedValue = Dato(5)
            chkAUTOFATTURA.Checked = DaXABoolean(Dato(6))
            txtDATA_DOC.Text = Dato(7)
            txtDATA_REG.Text = Dato(8)
            txtN_DOC.Text = Dato(9)
            txtIMPORTO.Value = Dato(10)
            txtIMPOSTA.Value = Dato(11)
        End If
    End Sub

    ''' <summary>
    ''' When validation fails, the form stays open and ControllaDati has already moved focus to the
    ''' offending field.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        If ControllaDati() = True Then
            Salva()
            Me.Close()
            Me.Dispose()
        End If
    End Sub

    Private Sub Salva()
        ' The "1" in slot 0 marks a saved record, while the No branch of cancel sets it to empty.
        Dato(0) = "1"
        Dato(1) = txtPARTITA_IVA.Text
        Dato(2) = txtCODICE_FISCALE.Text
        Dato(3) = DaBooleanAX(chkDOC_RIEPILOGATIVO.Checked)
        Dato(4) = DaBooleanAX(chkIVA_NON_ESPOSTA.Checked)
        ' When no rental option is selected, slot 5 gets an empty string so it never holds
        ' Nothing.
        If Not cmbNOLEGGIO.SelectedValue = Nothing Then
            Dato(5) = cmbNOLEGGIO.SelectedValue
        Else
            Dato(5) = ""
        End If
        Dato(6) = DaBooleanAX(chkAUTOFATTURA.Checked)
        Dato(7) = txtDATA_DOC.Text
        Dato(8) = txtDATA_REG.Text
        Dato(9) = txtN_DOC.Text
        Dato(10) = txtIMPORTO.Value
        Dato(11) = txtIMPOSTA.Value
    End Sub

    Private Function ControllaDati() As Boolean
        ' Runtime errors jump to Errore. Unless GestioneERRORE answers "N", execution resumes
        ' after the failing statement and the checks go on.
        On Error GoTo Errore

        ControllaDati = True

        ' The identifier checks run only for non-summary documents, where exactly one of Partita
        ' IVA or Codice Fiscale is required.
        If chkDOC_RIEPILOGATIVO.Checked = False Then
            If Trim(txtPARTITA_IVA.Text) = "" And Trim(txtCODICE_FISCALE.Text) = "" Then
                If chkDOC_RIEPILOGATIVO.Checked = False Then
                    MsgBox("Campo 'Partita IVA o Codice Fiscale' obbligatorio.", vbExclamation + vbOKOnly, "Controllo")
                    txtPARTITA_IVA.Focus()
                    ControllaDati = False
                    Exit Function
                End If
            End If
            If Not Trim(txtCODICE_FISCALE.Text) = "" And Not Trim(txtPARTITA_IVA.Text) = "" Then
                If chkDOC_RIEPILOGATIVO.Checked = False Then
                    MsgBox("Indicare solo uno tra 'Codice fiscale', 'Partita iva' e 'Docum. Riepilog.' (i campi sono alternativi).", vbExclamation + vbOKOnly, "Controllo")
                    txtCODICE_FISCALE.Focus()
                    ControllaDati = False
                    Exit Function
                End If
            End If
            ' A failed format check can be overridden by answering Yes. The default button is No,
            ' so pressing Enter rejects.
            If Not Trim(txtPARTITA_IVA.Text) = "" Then
                If Not CheckPartitaIVA(txtPARTITA_IVA.Text, "IT") Then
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

        If Trim(txtN_DOC.Text) = "" Then
            MsgBox("Campo 'Numero documento' obbligatorio.", vbExclamation + vbOKOnly, "Controllo")
            txtN_DOC.Focus()
            ControllaDati = False
            Exit Function
        End If
        ' The registration date is optional, but if present it must parse and fall in 2015; for
        ' example, 31/12/2014 is refused.
        If Not txtDATA_REG.Text = "" Then
            If IsDate(txtDATA_REG.Text) Then
                If Not (DateAndTime.Year(txtDATA_REG.Text) = 2015L) Then
                    MsgBox("Anno registrazione differente dall'anno di riferimento del modello (" & 2015L & ").", _
                           vbExclamation + vbOKOnly, "Controllo")
                    txtDATA_REG.Focus()
                    ControllaDati = False
                    Exit Function
                End If
            Else
                MsgBox("Formato data errato.", vbExclamation + vbOKOnly, "Controllo")
                txtDATA_REG.Focus()
                ControllaDati = False
                Exit Function
            End If
        End If
        ' Both amounts must be non-negative and not both zero. Importo 0 with imposta 0 passes the
        ' first two checks but is refused at the sum check.
        If txtIMPORTO.Value < 0 Then
            MsgBox("Campo 'Importo' deve essere maggiore o uguale a 0.", vbExclamation + vbOKOnly, "Controllo")
            txtIMPORTO.Focus()
            ControllaDati = False
            Exit Function
        End If
        If txtIMPOSTA.Value < 0 Then
            MsgBox("Campo 'Imposta' deve essere maggiore o uguale a 0.", vbExclamation + vbOKOnly, "Controllo")
            txtIMPOSTA.Focus()
            ControllaDati = False
            Exit Function
        End If
        If txtIMPORTO.Value + txtIMPOSTA.Value <= 0 Then
            MsgBox("Campo 'Importo o Imposta' devono essere maggiori o diversi da 0.", vbExclamation + vbOKOnly, "Controllo")
            txtIMPORTO.Focus()
            ControllaDati = False
            Exit Function
        End If
        If txtIMPORTO.Value <> 0 Then
            ' The tax is compared with 22% of the amount, stored as a whole number. For importo
            ' 1000, lIV is 220: imposta 221 passes silently (difference 1 is not above 1), while
            ' 222 asks for confirmation.
            Dim lIV As Long = (txtIMPORTO.Value * 22) / 100
            If txtIMPOSTA.Value - lIV > 1 Then
                If MsgBox("L'imposta non può essere superiore all'aliquota massima dell'importo. Continuare?", vbQuestion + vbYesNo + vbDefaultButton2, "Controllo") = vbNo Then
                    txtIMPOSTA.Focus()
                    ControllaDati = False
                    Exit Function
                End If
            End If
        End If

        Exit Function
Errore:
        ' On "N" the function returns False, so callers treat the error as a failed validation.
        If GestioneERRORE(Err.Number, Err.Description, Me.Text & " ControllaDati", False) <> "N" Then
            Resume Next
        Else
            ControllaDati = False
        End If

    End Function

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' Yes validates and saves like OK, No discards and closes, and Cancel leaves the form
        ' open.
        Select Case MsgBox("Salvare prima di uscire?", vbYesNoCancel + vbQuestion, Me.Text)
            Case vbNo
                ' Slot 0 is cleared so the record is not marked as saved, even if Rigo loaded
                ' data.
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
        ' Checking clears both identifiers, and the TextChanged handler then re-enables this
        ' checkbox because both fields are empty.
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
        ' Any text in either identifier disables the summary checkbox, so the user cannot switch
        ' to a summary document while an identifier is filled.
        If Len(Trim(txtPARTITA_IVA.Text & txtCODICE_FISCALE.Text)) <> 0 Then
            chkDOC_RIEPILOGATIVO.Enabled = False
        Else
            chkDOC_RIEPILOGATIVO.Enabled = True
        End If
    End Sub

    Private Sub txtDATA_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDATA_REG.LostFocus, txtDATA_DOC.LostFocus
        ' The sender's control name selects which date field to test, so renaming either control
        ' breaks this dispatch.
        Dim sTextBox As String = CType(sender, MaskedEditBox).Name

        Select Case sTextBox
            Case "txtDATA_DOC"
                ' Blanking an invalid date here means ControllaDati sees an empty registration
                ' date, which it accepts.
                If Not IsDate(txtDATA_DOC.Text) Then
                    txtDATA_DOC.Text = ""
                End If
            Case "txtDATA_REG"
                If Not IsDate(txtDATA_REG.Text) Then
                    txtDATA_REG.Text = ""
                End If
        End Select

    End Sub

End Class
