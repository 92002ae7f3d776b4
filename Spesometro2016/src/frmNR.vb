' A dialog for editing one row of five values (VAT number, document date, registration date,
' amount and tax), exchanged with the rest of the program through the external Dato array. Rigo
' sets the mode and, in edit mode, copies Dato(1) to Dato(5) into the controls. On OK, or on Yes
' in the cancel prompt, ControllaDati validates the input and Salva writes it back to Dato and
' sets Dato(0) to "1". Answering No clears Dato(0) instead. Several checks only warn, and the user
' can override them.
Imports ZallaFenGestioneErrore

Imports System.data.OleDb
Public Class frmNR
    Dim Modifica As Boolean = False
    ''' <summary>
    ''' The Modifica flag is stored in the form, but only this method reads it.
    ''' </summary>
    Public Sub Rigo(ByVal bModifica As Boolean)

        Modifica = bModifica

        ' In new-row mode the controls keep their designer defaults and Dato is not read.
        If Modifica = True Then
            Me.txtPARTITA_IVA.Text = Dato(1)
            Me.txtDATA_DOC.Text = Dato(2)
            Me.txtDATA_REG.Text = Dato(3)
            Me.txtIMPORTO.Value = Dato(4)
            Me.txtIMPOSTA.Value = Dato(5)
        Else

        End If
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        If (ControllaDati() = True) Then
            Salva()
            Me.Close()
            Me.Dispose()
        Else

        End If
    End Sub
    Private Sub Salva()
        ' The "1" is set only on a successful save, and the No branch of the cancel prompt sets it
        ' to "".
        Dato(0) = "1"
        Dato(1) = Me.txtPARTITA_IVA.Text
        Dato(2) = Me.txtDATA_DOC.Text
        Dato(3) = Me.txtDATA_REG.Text
        Dato(4) = Me.txtIMPORTO.Value
        Dato(5) = Me.txtIMPOSTA.Value
    End Sub
    Private Function ControllaDati() As Boolean

        ' Any runtime error, such as a failed conversion of a control value, jumps to Errore.
        On Error GoTo Errore
        ControllaDati = True
        If Trim(txtPARTITA_IVA.Text) = "" Then MsgBox("Campo 'Partita IVA' obbligatorio.", vbExclamation, "Controllo") : txtPARTITA_IVA.Focus() : ControllaDati = False : Exit Function
        ' A VAT number that fails the format check can still be accepted by answering Yes. No is
        ' the default button.
        If Trim(txtPARTITA_IVA.Text) <> "" Then If CheckPartitaIVA(txtPARTITA_IVA.Text, "IT") = False Then If MsgBox("Campo 'Partita IVA' formalmente errato. Forzatura?", vbQuestion + vbYesNo + vbDefaultButton2, "Controllo") = vbNo Then txtPARTITA_IVA.Focus() : ControllaDati = False : Exit Function


        ' An empty registration date is accepted. A valid one must have the same year as
        ' ANNO_RIFERIMENTO.
        If txtDATA_REG.Text <> "" Then
            If IsDate(txtDATA_REG.Text) = True Then
                If Year(txtDATA_REG.Text) <> ANNO_RIFERIMENTO Then MsgBox("Anno registrazione differente dall'anno di riferimento del modello (" & ANNO_RIFERIMENTO & ").", vbExclamation, "Controllo") : txtDATA_REG.Focus() : ControllaDati = False : Exit Function

            Else : MsgBox("Formato data errato.", vbExclamation, "Controllo") : Me.txtDATA_REG.Focus() : ControllaDati = False : Exit Function
            End If
        End If

        ' Amount and tax may not both be zero.
        If Me.txtIMPORTO.Value = 0 And Me.txtIMPOSTA.Value = 0 Then MsgBox("Campo 'Importo o Imposta' devono essere diversi da 0.", vbExclamation, "Controllo") : txtIMPORTO.Focus() : ControllaDati = False : Exit Function

        ' This is reached only when the tax is nonzero, so an amount of 0 with tax present needs
        ' confirmation.
        If Me.txtIMPORTO.Value = 0 Then If MsgBox("Campo 'Importo' uguale a 0. Continuare?", vbQuestion + vbYesNo + vbDefaultButton2, "Controllo") = vbNo Then txtIMPORTO.Focus() : ControllaDati = False : Exit Function

        ' The comparisons are strict, so a zero tax never triggers the sign warning.
        If Me.txtIMPORTO.Value > 0 And Me.txtIMPOSTA.Value < 0 Then If MsgBox("Importo e imposta devono avere lo stesso segno. Continuare?", vbQuestion + vbYesNo + vbDefaultButton2, "Controllo") = vbNo Then txtIMPOSTA.Focus() : ControllaDati = False : Exit Function
        If Me.txtIMPORTO.Value < 0 And Me.txtIMPOSTA.Value > 0 Then If MsgBox("Importo e imposta devono avere lo stesso segno. Continuare?", vbQuestion + vbYesNo + vbDefaultButton2, "Controllo") = vbNo Then txtIMPOSTA.Focus() : ControllaDati = False : Exit Function

        If Me.txtIMPORTO.Value <> 0 Then
            Dim Importo As Long = Me.txtIMPORTO.Value
            Dim Imposta As Long = Me.txtIMPOSTA.Value
            If Importo < 0 Then Importo = Importo * -1

            If Imposta < 0 Then Imposta = Imposta * -1

            ' The values are compared as absolute values with a tolerance of 1. For amount -1000
            ' and tax -230, the expected tax is 220, and 230 - 220 = 10 is more than 1, so the
            ' user is asked. The division gives a Double that is rounded when stored in a Long, so
            ' 1003 gives 220.66, which becomes 221.
            Dim ImpostaCalcolata As Long = Importo * 22 / 100

            If Imposta - ImpostaCalcolata > 1 Then
                If MsgBox("L'imposta non può essere superiore all'aliquota massima dell'importo. Continuare?", vbQuestion + vbYesNo + vbDefaultButton2, "Controllo") = vbNo Then txtIMPOSTA.Focus() : ControllaDati = False : Exit Function
            End If
        End If
        Exit Function
Errore:
        ' Unless the handler returns "N", execution resumes after the failing statement. Otherwise
        ' the check fails.
        If GestioneERRORE(Err.Number, Err.Description, Me.Text & " ControllaDati", False) <> "N" Then Resume Next
        ControllaDati = False
        Exit Function
    End Function

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Select Case MsgBox("Salvare prima di uscire?", vbQuestion + vbYesNoCancel, Me.Text)
            Case vbNo
                Dato(0) = ""
                Me.Close()
                Me.Dispose()
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Case vbYes
                ' If validation fails, the form stays open for correction.
                If (ControllaDati() = True) Then
                    Salva()
                    Me.Close()
                    Me.Dispose()
                Else

                End If
            Case Else
                Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        End Select
    End Sub

    ''' <summary>
    ''' A date that does not parse is blanked when the field loses focus, so later checks see either
    ''' an empty field or a valid date.
    ''' </summary>
    Private Sub txtDATA_LostFocus(sender As Object, e As EventArgs) Handles txtDATA_DOC.LostFocus, txtDATA_REG.LostFocus
        Select Case CType(sender, Janus.Windows.GridEX.EditControls.MaskedEditBox).Name
            Case "txtDATA_DOC"
                If IsDate(Me.txtDATA_DOC.Text) = False Then Me.txtDATA_DOC.Text = "" : Exit Sub
            Case "txtDATA_REG"
                If IsDate(Me.txtDATA_REG.Text) = False Then Me.txtDATA_REG.Text = "" : Exit Sub
        End Select
    End Sub

End Class
