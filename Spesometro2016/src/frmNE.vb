''' <summary>
''' Edits one row of data in a dialog, with the values passed in the shared Dato array. Rigo fills
''' the controls from Dato(1) to Dato(7) when editing, and Salva writes them back and sets Dato(0)
''' to "1". Both OK and the Yes answer on Cancel run ControllaDati before Salva, so a row is stored
''' only after it passes every check or the user forces past the warnings. Answering No on Cancel
''' empties Dato(0) instead, so Dato(0) tells a saved row from a discarded one. A date field that
''' does not hold a valid date is cleared when it loses focus.
''' </summary>
Public Class frmNE

    ''' <summary>
    ''' Set by Rigo. Nothing else in this form reads it after loading.
    ''' </summary>
    Dim Modifica As Boolean = False

    ''' <summary>
    ''' Must be called before the form is shown. With False the controls keep their designer
    ''' defaults, so a new row starts blank.
    ''' </summary>
    Public Sub Rigo(ByVal bModifica As Boolean)
        Modifica = bModifica
        If Modifica = True Then
            'variabile,riga,rigo
            txtPARTITA_IVA.Text = Dato(1) 'TIPO_DATO
            txtCODICE_FISCALE.Text = Dato(2) 'CODICE_FISCALE
            txtDATA_DOC.Text = Dato(3) 'DATA_DOC
            txtDATA_REG.Text = Dato(4) 'DATA_REG
            txtN_DOC.Text = Dato(5) 'N_DOC
            txtIMPORTO.Value = Dato(6) 'IMPORTO
            txtIMPOSTA.Value = Dato(7) 'IMPOSTA

        End If
    End Sub

  
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        If ControllaDati() = True Then
            Salva()
            Me.Close()
            Me.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Uses the same index layout as Rigo, so a row saved here and loaded again returns to the same
    ''' controls. Dato(0) is the only slot Rigo does not read.
    ''' </summary>
    Private Sub Salva()
        'variabile,riga,rigo
        Dato(0) = "1"

        Dato(1) = txtPARTITA_IVA.Text 'TIPO_DATO
        Dato(2) = txtCODICE_FISCALE.Text 'CODICE_FISCALE
        Dato(3) = txtDATA_DOC.Text 'DATA_DOC
        Dato(4) = txtDATA_REG.Text 'DATA_REG
        Dato(5) = txtN_DOC.Text 'N_DOC
        Dato(6) = txtIMPORTO.Value 'IMPORTO
        Dato(7) = txtIMPOSTA.Value 'IMPOSTA

    End Sub

    ''' <summary>
    ''' Hard errors end the check at once with False. Warnings that can be forced ask Yes/No with No
    ''' as the default button, and only No fails the check.
    ''' </summary>
    Private Function ControllaDati() As Boolean
        ' If GestioneERRORE returns "N", the function ends returning False.
        On Error GoTo ChiudiStampa

        ControllaDati = True

        ' At least one identifier is required. Trim means a field holding only spaces counts as
        ' empty.
        If Trim(txtPARTITA_IVA.Text) = "" And Trim(txtCODICE_FISCALE.Text) = "" Then
            MsgBox("Campo 'Partita IVA o Codice Fiscale' obbligatorio.", MsgBoxStyle.Exclamation, "Controllo")
            txtPARTITA_IVA.Focus()
            ControllaDati = False
            Exit Function
        End If

        'PARTITA IVA
        If Trim(txtPARTITA_IVA.Text) <> "" Then
            ' A failed format check only warns, so the user can still store a value the checker
            ' rejects.
            If basCheckCFPIVA.CheckPartitaIVA(txtPARTITA_IVA.Text, "IT") = False Then
                If MsgBox("Campo 'Partita IVA' formalmente errato. Forzatura?", MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, "Controllo") = MsgBoxResult.No Then
                    txtPARTITA_IVA.Focus()
                    ControllaDati = False
                    Exit Function
                End If
            End If
        End If

        If Trim(txtCODICE_FISCALE.Text) <> "" Then
            If basCheckCFPIVA.CheckCodFiscale(txtCODICE_FISCALE.Text) = False Then
                If MsgBox("Campo 'Codice fiscale' formalmente errato. Forzatura?", MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, "Controllo") = MsgBoxResult.No Then
                    txtCODICE_FISCALE.Focus()
                    ControllaDati = False
                    Exit Function
                End If
            End If
        End If

        ' The flag is set to False without exiting, so the later checks still run and may show
        ' their own messages. The result stays False either way.
        If Trim(txtCODICE_FISCALE.Text) <> "" And Trim(txtPARTITA_IVA.Text) <> "" Then
            MsgBox("Indicare solo uno tra 'Codice fiscale', 'Partita iva' e 'Docum. Riepilog.' (i campi sono alternativi).", MsgBoxStyle.Exclamation, "Controllo")
            txtCODICE_FISCALE.Focus()
            ControllaDati = False
        End If

        If Trim(txtN_DOC.Text) = "" Then
            MsgBox("Campo 'Numero documento' obbligatorio.", MsgBoxStyle.Exclamation, "Controllo")
            txtN_DOC.Focus()
            ControllaDati = False
            Exit Function
        End If

        ' An empty registration date passes. A filled one must be a valid date with the year 2015,
        ' for example a date in 2016 fails.
        If txtDATA_REG.Text <> "" Then
            If IsDate(txtDATA_REG.Text) Then
                If Year(txtDATA_REG.Text) <> 2015 Then
                    MsgBox("Anno registrazione differente dall'anno di riferimento del modello (" & 2015 & ").", MsgBoxStyle.Exclamation, "Controllo")
                    txtDATA_REG.Focus()
                    ControllaDati = False
                    Exit Function
                End If
            Else
                MsgBox("Formato data errato.", MsgBoxStyle.Exclamation, "Controllo")
                txtDATA_REG.Focus()
                ControllaDati = False
                Exit Function
            End If
        End If

        ' Only a row where both are zero stops here.
        If txtIMPORTO.Value = 0 And txtIMPOSTA.Value = 0 Then
            MsgBox("Campo 'Importo o Imposta' devono essere diversi da 0.", MsgBoxStyle.Exclamation, "Controllo")
            txtIMPORTO.Focus()
            ControllaDati = False
            Exit Function
        End If

        ' Reached only when Imposta is non-zero, since both zero already failed above.
        If txtIMPORTO.Value = 0 Then
            If MsgBox("Campo 'Importo' uguale a 0. Continuare?", MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, "Controllo") = MsgBoxResult.No Then
                txtIMPORTO.Focus()
                ControllaDati = False
                Exit Function
            End If
        End If

        ' A zero on either side never counts as a sign mismatch. For example, 100 and -22 asks,
        ' but 100 and 0 does not.
        If (txtIMPORTO.Value > 0 And txtIMPOSTA.Value < 0) Then
            If MsgBox("Importo e imposta devono avere lo stesso segno. Continuare?", MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, "Controllo") = MsgBoxResult.No Then
                txtIMPOSTA.Focus()
                ControllaDati = False
                Exit Function
            End If
        ElseIf (txtIMPORTO.Value < 0 And txtIMPOSTA.Value > 0) Then
            If MsgBox("Importo e imposta devono avere lo stesso segno. Continuare?", MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, "Controllo") = MsgBoxResult.No Then
                txtIMPOSTA.Focus()
                ControllaDati = False
                Exit Function
            End If
        End If

        ' Compares absolute values, so a negative pair such as -1000 and -230 is checked like 1000
        ' and 230. Both values are converted to Long first, so decimals are rounded away.
        If txtIMPORTO.Value <> 0 Then
            Dim nTotImponibile As Long = txtIMPORTO.Value
            Dim nTotImposta As Long = txtIMPOSTA.Value

            If nTotImponibile < 0 Then nTotImponibile = nTotImponibile * -1
            If nTotImposta < 0 Then nTotImposta = nTotImposta * -1

            ' For example, an importo of 1000 gives 220. An imposta of 221 passes because the
            ' difference of 1 is allowed, and 222 asks for confirmation.
            Dim AliquotaMaxImporto As Long = Math.Round(nTotImponibile * 22 / 100)

            If (nTotImposta - AliquotaMaxImporto) > 1 Then
                If MsgBox("L'imposta non può essere superiore all'aliquota massima dell'importo. Continuare?", MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, "Controllo") = MsgBoxResult.No Then
                    txtIMPOSTA.Focus()
                    ControllaDati = False
                    Exit Function
                End If
            End If
        End If

        ' Skips the handler, so a normal run keeps the last value set for ControllaDati.
        Exit Function
ChiudiStampa:
        ' Resume Next continues at the statement after the one that failed, so the checks after it
        ' still run.
        If GestioneERRORE(Err.Number, Err.Description, Me.Text & " ControllaDati", False) <> "N" Then
            Resume Next
        Else
            ControllaDati = False
        End If
    End Function

    ''' <summary>
    ''' Yes behaves like OK, No discards the row, and Cancel leaves the dialog open with the data
    ''' unchanged.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Select Case MsgBox("Salvare prima di uscire?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel, Me.Text)
            Case MsgBoxResult.No
                ' Clearing Dato(0) marks the row as not saved, the opposite of the "1" that Salva
                ' writes.
                Dato(0) = ""
                Me.Close()
                Me.Dispose()
                Me.DialogResult = Windows.Forms.DialogResult.Cancel

            Case MsgBoxResult.Yes
                If ControllaDati() = True Then
                    Salva()
                    Me.Close()
                    Me.Dispose()
                End If

            Case MsgBoxResult.Cancel
                Me.DialogResult = Windows.Forms.DialogResult.Cancel

        End Select
    End Sub

    ''' <summary>
    ''' Both date boxes share this handler. The sender's control name decides which box is checked,
    ''' so renaming a control stops its check.
    ''' </summary>
    Private Sub txtDATA_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDATA_DOC.LostFocus, txtDATA_REG.LostFocus
        Dim Nome As String = CType(sender, Janus.Windows.GridEX.EditControls.MaskedEditBox).Name
        Select Case Nome
            Case "txtDATA_DOC"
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
