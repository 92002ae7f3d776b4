''' <summary>
''' Edits one record kept in the shared Dato array, where slots 1 to 4 hold tax code, document date,
''' amount and rental choice, and slot 0 marks whether the entry was saved. Rigo is called first to
''' load the slots when editing an existing record. OK, or Yes in the cancel prompt, runs
''' ControllaDati and then Salva, which writes the fields back and closes the form. No clears the
''' saved mark instead.
''' </summary>
Public Class frmDF

    Private Modifica As Boolean = False

    Public Sub Rigo(ByVal bModifica As Boolean)

        Modifica = bModifica

        If Modifica = True Then

            ' Only an edit pre-fills the controls; a new entry keeps their defaults.
            txtCF.Text = Dato(1)
            txtDATA_DOC.Text = Dato(2)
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

        ' "1" marks the record as confirmed; the No branch of the cancel prompt writes "" here.
        Dato(0) = "1"
        Dato(1) = txtCF.Text
        Dato(2) = txtDATA_DOC.Text
        Dato(3) = txtIMPORTO.Value

        ' An empty rental selection is stored as an empty string, so slot 4 is always set.
        If Not cmbNOLEGGIO.SelectedValue = Nothing Then
            Dato(4) = cmbNOLEGGIO.SelectedValue
        Else
            Dato(4) = ""
        End If

    End Sub

    Private Function ControllaDati() As Boolean

        On Error GoTo Errore

        ' Starts as True; each failed check sets False, focuses its control and exits, so the user
        ' sees only the first problem.
        ControllaDati = True

        With Me

            'Controllo codice fiscale
            If Trim(txtCF.Text) = "" Then
                MsgBox("Campo 'Codice Fiscale' obbligatorio.", MsgBoxStyle.Exclamation, "Controllo")
                txtCF.Focus()
                ControllaDati = False
                Exit Function
            End If

            'Controllo codice fiscale
            If Trim(txtCF.Text) <> "" Then
                If Not CheckCodFiscale(txtCF.Text) Then
                    ' DefaultButton2 makes No the default answer, so pressing Enter rejects a
                    ' malformed code unless the user explicitly forces it.
                    If MsgBox("Campo 'Codice fiscale' formalmente errato. Forzatura?", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Controllo") = MsgBoxResult.No Then
                        txtCF.Focus()
                        ControllaDati = False
                        Exit Function
                    End If
                End If
            End If

            'Controllo data emiss.
            If txtDATA_DOC.Text = "" Then
                MsgBox("Data obbligatoria.", MsgBoxStyle.Exclamation, "Controllo")
                txtDATA_DOC.Focus()
                ControllaDati = False
                Exit Function
            End If

            If IsDate(txtDATA_DOC.Text) Then
                If Not Year(CDate(txtDATA_DOC.Text)) = ANNO_RIFERIMENTO Then
                    MsgBox("Anno emissione nota differente dall'anno di riferimento del modello (" & ANNO_RIFERIMENTO & ").", MsgBoxStyle.Exclamation, "Controllo")
                    txtDATA_DOC.Focus()
                    ControllaDati = False
                    Exit Function
                End If
            Else
                MsgBox("Formato data errato.", MsgBoxStyle.Exclamation, "Controllo")
                txtDATA_DOC.Focus()
                ControllaDati = False
                Exit Function
            End If

            'Controllo campo 'Importo'
            If txtIMPORTO.Value < 3600 Then
                MsgBox("Inserire un importo maggiore o uguale a 3.600 euro", MsgBoxStyle.Exclamation, "Controllo")
                txtIMPORTO.Focus()
                ControllaDati = False
                Exit Function
            End If

        End With

        Exit Function

Errore:
        ' Unless GestioneERRORE answers "N", execution resumes at the statement after the one that
        ' failed; with "N" the data is treated as invalid.
        If GestioneERRORE(Err.Number, Err.Description, Me.Text & " ControllaDati", False) <> "N" Then
            Resume Next
        Else
            ControllaDati = False
        End If

    End Function

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click

        ' The style flags 2 and 1 add up to 3, the Yes/No/Cancel button set, which is why Yes and
        ' No are the cases handled.
        Select Case MsgBox("Salvare prima di uscire?", MsgBoxStyle.Question + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.OkCancel, Me.Text)

            Case MsgBoxResult.No
                'nonsalvare
                Dato(0) = ""
                Me.Close()
                Me.Dispose()
                Me.DialogResult = Windows.Forms.DialogResult.Cancel

            Case MsgBoxResult.Yes
                'salvare
                If ControllaDati() Then
                    Salva()
                    Me.Close()
                    Me.Dispose()
                End If

            Case Else
                ' Cancel leaves Dato untouched.
                Me.DialogResult = Windows.Forms.DialogResult.Cancel

        End Select

    End Sub

    Private Sub txtDATA_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDATA_DOC.LostFocus

        Select Case DirectCast(sender, Janus.Windows.GridEX.EditControls.MaskedEditBox).Name

            Case "txtDATA_DOC"
                ' A non-date is blanked, so ControllaDati later reports the date as missing rather
                ' than as badly formatted.
                If Not IsDate(txtDATA_DOC.Text) Then txtDATA_DOC.Text = ""

        End Select

    End Sub

End Class
