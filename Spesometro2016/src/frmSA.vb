''' <summary>
''' Edits one entry of the CF, N_OPERAZIONI, IMPORTO and NOLEGGIO controls through the shared array
''' Dato, which both the caller and this form read and write. The caller calls Rigo first: in edit
''' mode it fills the controls from Dato(1) to Dato(4), and otherwise it leaves them as designed.
''' OK, and the Yes answer of the cancel prompt, both run ControllaDati. Only when that check passes
''' do they run Salva, which writes Dato(0) = "1" and the four values before the form closes.
''' Answering No sets Dato(0) to an empty string and closes without saving, and the third answer
''' changes no element of Dato.
''' </summary>
Public Class frmSA

    Private Modifica As Boolean = False

    ''' <summary>
    ''' In edit mode the controls are loaded from Dato(1) to Dato(4), in the order of the SA grid's
    ''' columns.
    ''' </summary>
    Public Sub Rigo(ByVal bModifica As Boolean)

        Modifica = bModifica

        If Modifica = True Then

            txtCF.Text = Dato(1)
            txtN_OPERAZIONI.Value = Dato(2)
            txtIMPORTO.Value = Dato(3)
            cmbNOLEGGIO.SelectedValue = Dato(4)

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

        Dato(0) = "1"
        Dato(1) = txtCF.Text
        Dato(2) = txtN_OPERAZIONI.Value
        Dato(3) = txtIMPORTO.Value

        ' With no item chosen, the combo's SelectedValue is Nothing, and Dato(4) gets an empty
        ' string instead.
        If Not cmbNOLEGGIO.SelectedValue = Nothing Then
            Dato(4) = cmbNOLEGGIO.SelectedValue
        Else
            Dato(4) = ""
        End If

    End Sub

    Private Function ControllaDati() As Boolean

        On Error GoTo Errore

        ControllaDati = True

        'Controllo codice fiscale
        If Trim(txtCF.Text) = "" Then
            MsgBox("Campo 'Codice Fiscale' obbligatorio.", MsgBoxStyle.Exclamation, "Controllo")
            txtCF.Focus()
            ControllaDati = False
            Exit Function
        End If

        If Not CheckCodFiscale(txtCF.Text) Then
            ' DefaultButton2 makes No the default answer, so pressing Enter refuses to keep a
            ' Codice fiscale that fails CheckCodFiscale.
            If MsgBox("Campo 'Codice fiscale' formalmente errato. Forzatura?", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Controllo") = MsgBoxResult.No Then
                txtCF.Focus()
                ControllaDati = False
                Exit Function
            End If
        End If

        'Controllo campo 'Importo'
        If txtIMPORTO.Value < 3600 Then
            MsgBox("Inserire un importo maggiore o uguale a 3.600 euro", MsgBoxStyle.Exclamation, "Controllo")
            txtIMPORTO.Focus()
            ControllaDati = False
            Exit Function
        End If

        Exit Function

Errore:
        ' When GestioneERRORE answers "N", the check fails. Any other answer resumes after the
        ' statement that raised the error, and the result is still True.
        If GestioneERRORE(Err.Number, Err.Description, Me.Text & " ControllaDati", False) <> "N" Then
            Resume Next
        Else
            ControllaDati = False
        End If

    End Function

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click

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

            ' The Cancel answer, which closing the message box also gives, leaves Dato unchanged
            ' and only sets DialogResult.
            Case Else
                Me.DialogResult = Windows.Forms.DialogResult.Cancel

        End Select

    End Sub

End Class
