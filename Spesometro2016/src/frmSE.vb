''' <summary>
''' Dialog for entering or editing one purchase record: a counterparty that is either a natural
''' person or a legal entity, an optional VAT identifier, document and registration dates, document
''' number, amount, tax and a registry ID. Data moves in and out through the shared Dato array. Rigo
''' must be called first: it fills the lookup combos and, in edit mode, copies Dato(1)–Dato(17) into
''' the controls. On OK, or Yes at the cancel prompt, ControllaDati runs its checks in order and
''' stops at the first failure, focusing the offending control. Only after it passes does Salva
''' write the controls back into Dato, set Dato(0) to "1" and store the SalvaAnagraficha result in
''' Dato(17). The SE flag set in Rigo switches the reference year and the rules on foreign state and
''' VAT code.
''' </summary>
Public Class frmSE

    ''' <summary>
    ''' True when Rigo was called for an existing row, so the controls are preloaded from Dato;
    ''' otherwise they start blank.
    ''' </summary>
    Private Modifica As Boolean = False
    ''' <summary>
    ''' Set by Rigo only when the row kind equals "SE"; drives the reference year and the state/VAT
    ''' checks in ControllaDati.
    ''' </summary>
    Private SE As Boolean = False

    ''' <summary>
    ''' Entry point to call before the form is shown; any rSE other than "SE", Nothing included,
    ''' leaves SE False.
    ''' </summary>
    Public Sub Rigo(ByVal bModifica As Boolean, ByVal rSE As String)
        If rSE = "SE" Then
            SE = True
        Else
            SE = False
        End If
        Modifica = bModifica

        ' Combos must be filled before SelectedValue is assigned below, otherwise the stored codes
        ' have no item to match.
        Call RiempiCombo()

        If Modifica Then
            ' Index order mirrors Salva: 1–6 person, 7–10 entity, 11 VAT code, 12–14 document
            ' data, 15–16 amounts, 17 registry ID.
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
            txtCODICE_IVA.Text = Dato(11)
            txtDATA_DOC.Text = Dato(12)
            txtDATA_REG.Text = Dato(13)
            txtN_DOC.Text = Dato(14)
            txtIMPORTO.Value = Dato(15)
            txtIMPOSTA.Value = Dato(16)
            txtID.Value = Dato(17)
        End If
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' On failed validation the form stays open, with focus on the field ControllaDati flagged.
        If ControllaDati() Then
            Salva()
            Me.Close()
            Me.Dispose()
        End If
    End Sub

    Private Sub Salva()
        ' Dato(0) = "1" marks the row as confirmed; the No branch of the cancel prompt sets it to
        ' "" instead.
        Dato(0) = "1"
        Dato(1) = txtCOGNOME.Text
        Dato(2) = txtNOME.Text
        Dato(3) = txtDATA_NASCITA.Text
        Dato(4) = txtCOMUNE_NASCITA.Text
        ' Both no selection and the blank first item added by RiempiCombo compare equal to Nothing
        ' here, so either is stored as an empty string.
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
        Dato(11) = txtCODICE_IVA.Text
        Dato(12) = txtDATA_DOC.Text
        Dato(13) = txtDATA_REG.Text
        Dato(14) = txtN_DOC.Text
        Dato(15) = txtIMPORTO.Value
        Dato(16) = txtIMPOSTA.Value
        ' The registry ID and the counterparty fields just stored are passed to SalvaAnagraficha;
        ' its return value, not txtID, becomes Dato(17).
        Dato(17) = SalvaAnagraficha(txtID.Value, Dato(1), Dato(2), Dato(3), Dato(4), Dato(5), Dato(6), Dato(7), Dato(8), Dato(9), Dato(10), Dato(11))
    End Sub

    Private Function ControllaDati() As Boolean

        ' Any runtime error jumps to EXITPROCEDURE. The result starts True, and each failing check
        ' sets False and exits, so the first failing rule wins.
        On Error GoTo EXITPROCEDURE
        ControllaDati = True

        If Trim(txtN_DOC.Text) = "" Then
            MsgBox("Campo 'Numero Fattura' obbligatorio.", MsgBoxStyle.Exclamation, "Controllo")
            txtN_DOC.Focus()
            ControllaDati = False
            Exit Function
        Else
        End If

        ' An empty registration date is accepted. A filled one must parse as a date and fall in
        ' the reference year, which is 2016 when SE and 2015 otherwise. For example, 15/03/2015
        ' passes only when SE is False.
        If txtDATA_REG.Text = "" Then
        Else
            If IsDate(txtDATA_REG.Text) Then
                If SE = True Then
                    If Not Year(CDate(txtDATA_REG.Text)) = 2016 Then
                        MsgBox("Anno registrazione differente dall'anno di riferimento del modello (2016)", MsgBoxStyle.Exclamation, "Controllo")
                        txtDATA_REG.Focus()
                        ControllaDati = False
                        Exit Function
                    Else
                    End If
                Else
                    If Not Year(CDate(txtDATA_REG.Text)) = 2015L Then
                        MsgBox("Anno registrazione differente dall'anno di riferimento del modello (" & 2015L & ").", MsgBoxStyle.Exclamation, "Controllo")
                        txtDATA_REG.Focus()
                        ControllaDati = False
                        Exit Function
                    Else
                    End If
                End If
            Else
                MsgBox("Formato data errato.", MsgBoxStyle.Exclamation, "Controllo")
                txtDATA_REG.Focus()
                ControllaDati = False
                Exit Function
            End If
        End If

        ' The sum must be positive. Importo 100 with imposta -100 sums to 0 and is rejected, while
        ' importo 0 with imposta 50 moves on to the next check.
        If txtIMPORTO.Value + txtIMPOSTA.Value <= 0 Then
            MsgBox("Campo 'Importo o Imposta' devono essere maggiori o diversi da 0.", MsgBoxStyle.Exclamation, "Controllo")
            txtIMPORTO.Focus()
            ControllaDati = False
            Exit Function
        Else
        End If

        If txtIMPORTO.Value = 0 Then
            ' DefaultButton2 makes No the default answer, so pressing Enter cancels the save.
            If MsgBox("Campo 'Importo' uguale a 0. Continuare?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "Controllo") = MsgBoxResult.No Then
                txtIMPORTO.Focus()
                ControllaDati = False
                Exit Function
            Else
            End If
        Else
        End If
        If txtIMPORTO.Value <> 0 Then
            ' The ceiling is 22% of the amount, rounded to a whole number because it is held in a
            ' Long, with a tolerance of 1. Importo 1000 gives 220: imposta 221 passes silently,
            ' while 222 asks for confirmation.
            Dim nImpImposta As Long = ((txtIMPORTO.Value * 22 / 100))
            If txtIMPOSTA.Value - nImpImposta > 1 Then
                If MsgBox("L'imposta non può essere superiore all'aliquota massima dell'importo. Continuare?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, "Controllo") = MsgBoxResult.No Then
                    txtIMPOSTA.Focus()
                    ControllaDati = False
                    Exit Function
                End If
            End If
        End If

        ' Person fields and entity fields are alternatives. Text in both groups is rejected here,
        ' and text in neither is rejected next. Combo Text is tested, so the blank item counts as
        ' empty.
        If Trim(txtCOGNOME.Text & txtNOME.Text & txtDATA_NASCITA.Text & txtCOMUNE_NASCITA.Text & cmbPROVINCIA_NASCITA.Text & cmbSTATO_ESTERO_DOMICILIO.Text) <> "" And Trim(txtDENOMINAZIONE.Text & txtCITTA_SEDE_LEGALE.Text & txtINDIRIZZO_SEDE_LEGALE.Text & cmbSTATO_ESTERO_SEDE_LEGALE.Text) <> "" Then
            MsgBox("Indicare o solo i dati della persona fisica o solo i dati della persona giuridica (i campi sono alternativi).", MsgBoxStyle.Exclamation, "Controllo")
            txtCOGNOME.Focus()
            ControllaDati = False
            Exit Function
        Else
        End If

        If Trim(txtCOGNOME.Text & txtNOME.Text & txtDATA_NASCITA.Text & txtCOMUNE_NASCITA.Text & cmbPROVINCIA_NASCITA.Text & cmbSTATO_ESTERO_DOMICILIO.Text) = "" And Trim(txtDENOMINAZIONE.Text & txtCITTA_SEDE_LEGALE.Text & txtINDIRIZZO_SEDE_LEGALE.Text & cmbSTATO_ESTERO_SEDE_LEGALE.Text) = "" Then
            MsgBox("Indicare i dati della persona fisica o i dati della persona giuridica (i campi sono alternativi).", MsgBoxStyle.Exclamation, "Controllo")
            txtCOGNOME.Focus()
            ControllaDati = False
            Exit Function
        Else
        End If

        ' Once the person group is in use, all six of its fields become mandatory, checked in
        ' on-screen order.
        If Trim(txtCOGNOME.Text & txtNOME.Text & txtDATA_NASCITA.Text & txtCOMUNE_NASCITA.Text & cmbPROVINCIA_NASCITA.Text & cmbSTATO_ESTERO_DOMICILIO.Text) <> "" Then
            If Trim(txtCOGNOME.Text) = "" Then
                MsgBox("Campo 'Cognome' obbligatorio.", MsgBoxStyle.Exclamation, "Controllo")
                txtCOGNOME.Focus()
                ControllaDati = False
                Exit Function
            Else
            End If

            If Trim(txtNOME.Text) = "" Then
                MsgBox("Campo 'Nome' obbligatorio.", MsgBoxStyle.Exclamation, "Controllo")
                txtNOME.Focus()
                ControllaDati = False
                Exit Function
            Else
            End If

            If Trim(txtDATA_NASCITA.Text) = "" Then
                MsgBox("Campo 'Data nascita' obbligatorio.", MsgBoxStyle.Exclamation, "Controllo")
                txtDATA_NASCITA.Focus()
                ControllaDati = False
                Exit Function
            Else
            End If

            If Trim(txtCOMUNE_NASCITA.Text) = "" Then
                MsgBox("Campo 'Comune nascita' obbligatorio.", MsgBoxStyle.Exclamation, "Controllo")
                txtCOMUNE_NASCITA.Focus()
                ControllaDati = False
                Exit Function
            Else
            End If

            If Trim(cmbPROVINCIA_NASCITA.Text) = "" Then
                MsgBox("Campo 'Provincia nascita' obbligatorio.", MsgBoxStyle.Exclamation, "Controllo")
                cmbPROVINCIA_NASCITA.Focus()
                ControllaDati = False
                Exit Function
            Else
            End If

            If Trim(cmbSTATO_ESTERO_DOMICILIO.Text) = "" Then
                MsgBox("Campo 'Stato estero domicilio' obbligatorio.", MsgBoxStyle.Exclamation, "Controllo")
                cmbSTATO_ESTERO_DOMICILIO.Focus()
                ControllaDati = False
                Exit Function
            Else
            End If

            ' SelectedValue holds the CODICE column loaded in RiempiCombo. With SE, the domicile
            ' state must be "037" and the VAT code is required. Without SE, a VAT code is allowed
            ' only when the state is "037".
            If SE = True Then
                If Not cmbSTATO_ESTERO_DOMICILIO.SelectedValue = "037" Then
                    MsgBox("Lo stato estero del domicilio può essere solo di San Marino", MsgBoxStyle.Exclamation, "Controllo")
                    cmbSTATO_ESTERO_DOMICILIO.Focus()
                    ControllaDati = False
                    Exit Function
                Else
                End If
                If Trim(txtCODICE_IVA.Text) = "" Then
                    MsgBox("Il codice identificativo IVA obbligatorio per Acquisti da operatori di San Marino", MsgBoxStyle.Exclamation, "Controllo")
                    txtCODICE_IVA.Focus()
                    ControllaDati = False
                    Exit Function
                Else
                End If
            Else
                If cmbSTATO_ESTERO_DOMICILIO.SelectedValue <> "037" And Not txtCODICE_IVA.Text = "" Then
                    MsgBox("Il codice identificativo IVA può essere indicato esclusivamente nel caso di Acquisti da operatori di San Marino", MsgBoxStyle.Exclamation, "Controllo")
                    txtCODICE_IVA.Focus()
                    ControllaDati = False
                    Exit Function
                Else
                End If
            End If

        Else
        End If

        ' Same rules as the person block, applied to the entity fields and the legal-seat state.
        If Trim(txtDENOMINAZIONE.Text & txtCITTA_SEDE_LEGALE.Text & txtINDIRIZZO_SEDE_LEGALE.Text & cmbSTATO_ESTERO_SEDE_LEGALE.Text) <> "" Then

            If Trim(txtDENOMINAZIONE.Text) = "" Then
                MsgBox("Campo 'Denominazione' obbligatorio.", MsgBoxStyle.Exclamation, "Controllo")
                txtDENOMINAZIONE.Focus()
                ControllaDati = False
                Exit Function
            Else
            End If

            If Trim(txtCITTA_SEDE_LEGALE.Text) = "" Then
                MsgBox("Campo 'Città sede legale' obbligatorio.", MsgBoxStyle.Exclamation, "Controllo")
                txtCITTA_SEDE_LEGALE.Focus()
                ControllaDati = False
                Exit Function
            Else
            End If

            If Trim(txtINDIRIZZO_SEDE_LEGALE.Text) = "" Then
                MsgBox("Campo 'Indirizzo sede legale' obbligatorio.", MsgBoxStyle.Exclamation, "Controllo")
                txtINDIRIZZO_SEDE_LEGALE.Focus()
                ControllaDati = False
                Exit Function
            Else
            End If

            If Trim(cmbSTATO_ESTERO_SEDE_LEGALE.Text) = "" Then
                MsgBox("Campo 'Stato estero sede legale' obbligatorio.", MsgBoxStyle.Exclamation, "Controllo")
                cmbSTATO_ESTERO_SEDE_LEGALE.Focus()
                ControllaDati = False
                Exit Function
            Else
            End If

            If SE = True Then
                If Not cmbSTATO_ESTERO_SEDE_LEGALE.SelectedValue = "037" Then
                    MsgBox("Lo stato estero della sede legale può essere solo di San Marino", MsgBoxStyle.Exclamation, "Controllo")
                    cmbSTATO_ESTERO_SEDE_LEGALE.Focus()
                    ControllaDati = False
                    Exit Function
                Else
                End If
                If Trim(txtCODICE_IVA.Text) = "" Then
                    MsgBox("Il codice identificativo IVA obbligatorio per Acquisti da operatori di San Marino", MsgBoxStyle.Exclamation, "Controllo")
                    txtCODICE_IVA.Focus()
                    ControllaDati = False
                    Exit Function
                Else
                End If
            Else
                If cmbSTATO_ESTERO_SEDE_LEGALE.SelectedValue <> "037" And Not txtCODICE_IVA.Text = "" Then
                    MsgBox("Il codice identificativo IVA può essere indicato esclusivamente nel caso di Acquisti da operatori di San Marino", MsgBoxStyle.Exclamation, "Controllo")
                    txtCODICE_IVA.Focus()
                    ControllaDati = False
                    Exit Function
                Else
                End If
            End If
        Else
        End If

        ' A normal exit skips the error handler below.
        Exit Function
EXITPROCEDURE:
        ' Unless GestioneERRORE answers "N", execution resumes after the failing statement, so the
        ' remaining checks still run and the result can stay True. On "N", validation fails.
        If GestioneERRORE(Err.Number, Err.Description, Me.Text & " ControllaDati", False) <> "N" Then Resume Next
        ControllaDati = False

    End Function

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click

        ' Question + AbortRetryIgnore (2) + OkCancel (1) adds up to 3, the YesNoCancel button set,
        ' so the answers handled are Yes, No and Cancel.
        Select Case MsgBox("Salvare prima di uscire?", MsgBoxStyle.Question + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.OkCancel, Me.Text)

            ' No discards the edit: Dato(0) = "" tells the caller nothing was saved.
            Case MsgBoxResult.No
                Dato(0) = ""
                Me.Close()
                Me.Dispose()
                Me.DialogResult = Windows.Forms.DialogResult.Cancel

            ' Yes behaves like OK: the form closes only if validation passes.
            Case MsgBoxResult.Yes
                If ControllaDati() Then
                    Salva()
                    Me.Close()
                    Me.Dispose()
                End If
            ' Cancel leaves Dato untouched and sets the form's DialogResult to Cancel.
            Case Else
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
                Exit Sub
        End Select
    End Sub

    Private Sub RiempiCombo()
        ' One Recordset serves both lookups and is closed between them.
        Dim RsDB As New ADODB.Recordset

        cmbSTATO_ESTERO_DOMICILIO.Items.Clear()
        cmbSTATO_ESTERO_SEDE_LEGALE.Items.Clear()
        ' A blank first item with an empty value lets the user clear the selection; Salva and
        ' ControllaDati both treat it as no value.
        cmbSTATO_ESTERO_DOMICILIO.Items.Add("", "")
        cmbSTATO_ESTERO_SEDE_LEGALE.Items.Add("", "")

        ' Both state combos get the same country list, sorted by description. CODICE is the item
        ' value that ControllaDati compares and Salva stores.
        RsDB.Open("SELECT * FROM [_PAESI_INTERNAZIONALI] ORDER BY DESCRIZIONE", Base, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
        Do While Not RsDB.EOF
            cmbSTATO_ESTERO_DOMICILIO.Items.Add(RsDB.Fields("DESCRIZIONE").Value, RsDB.Fields("CODICE").Value)
            cmbSTATO_ESTERO_SEDE_LEGALE.Items.Add(RsDB.Fields("DESCRIZIONE").Value, RsDB.Fields("CODICE").Value)
            RsDB.MoveNext()
        Loop
        RsDB.Close()

        cmbPROVINCIA_NASCITA.Items.Clear()
        cmbPROVINCIA_NASCITA.Items.Add("", "")
        RsDB.Open("SELECT * FROM [_PROVINCE] ORDER BY DESCRIZIONE", Base, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
        Do While Not RsDB.EOF
            ' Provinces are displayed as "DESCRIZIONE - CODICE", but the item value is only the
            ' code, so Dato(5) holds just the code.
            cmbPROVINCIA_NASCITA.Items.Add(RsDB.Fields("DESCRIZIONE").Value & " - " & RsDB.Fields("CODICE").Value, RsDB.Fields("CODICE").Value)
            RsDB.MoveNext()
        Loop
        RsDB.Close()

    End Sub

    ''' <summary>
    ''' Shared handler for the three date boxes: text that does not parse as a date is cleared when
    ''' the field loses focus, so a half-typed mask is not kept.
    ''' </summary>
    Private Sub txtDATA_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDATA_REG.LostFocus, txtDATA_NASCITA.LostFocus, txtDATA_DOC.LostFocus
        ' The sender's Name picks which box to check; each control wired to this handler must be a
        ' Janus MaskedEditBox, or the cast fails.
        Dim NomeControllo As String = CType(sender, Janus.Windows.GridEX.EditControls.MaskedEditBox).Name

        Select Case NomeControllo

            Case "txtDATA_DOC"
                If Not IsDate(txtDATA_DOC.Text) Then txtDATA_DOC.Text = ""

            Case "txtDATA_NASCITA"
                If Not IsDate(txtDATA_NASCITA.Text) Then txtDATA_NASCITA.Text = ""

            Case "txtDATA_REG"
                If Not IsDate(txtDATA_REG.Text) Then txtDATA_REG.Text = ""

        End Select

    End Sub

    Private Sub cmdHelpAna_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHelpAna.Click
        ' The search form is opened modally on the counterparty registry. The chosen ID comes back
        ' in RisultatoRicerca, and an empty value skips the update.
        frmRicerca.CortruisciRicerca("_ANA_CLI_FOR", "")
        frmRicerca.ShowDialog()

        If RisultatoRicerca <> "" Then
            ' CLng needs the result to be numeric; the same ID then drives Denominazione_CLIFOR.
            txtID.Value = CLng(RisultatoRicerca)
            Call Denominazione_CLIFOR(RisultatoRicerca)
        End If

    End Sub

    Private Sub Denominazione_CLIFOR(ByVal ID As String)
        On Error GoTo EXITSUB
        Dim RsDB As New ADODB.Recordset
        ' The ID goes through CLng before it is concatenated into the SQL, so only a number
        ' reaches the query text.
        RsDB.Open("SELECT * FROM [_ANA_CLI_FOR] WHERE ID=" & CLng(ID) & "", Base, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)

        ' Only non-null columns overwrite the controls. A null column leaves what the user had
        ' typed, and an ID with no row changes nothing.
        If Not RsDB.EOF Then
            If Not IsDBNull(RsDB.Fields("COGNOME").Value) Then txtCOGNOME.Text = RsDB.Fields("COGNOME").Value
            If Not IsDBNull(RsDB.Fields("NOME").Value) Then txtNOME.Text = RsDB.Fields("NOME").Value
            If Not IsDBNull(RsDB.Fields("DATA_NASCITA").Value) Then txtDATA_NASCITA.Text = RsDB.Fields("DATA_NASCITA").Value
            If Not IsDBNull(RsDB.Fields("COMUNE_NASCITA").Value) Then txtCOMUNE_NASCITA.Text = RsDB.Fields("COMUNE_NASCITA").Value
            If Not IsDBNull(RsDB.Fields("PROVINCIA_NASCITA").Value) Then cmbPROVINCIA_NASCITA.SelectedValue = RsDB.Fields("PROVINCIA_NASCITA").Value
            If Not IsDBNull(RsDB.Fields("STATO_ESTERO_DOMICILIO").Value) Then cmbSTATO_ESTERO_DOMICILIO.SelectedValue = RsDB.Fields("STATO_ESTERO_DOMICILIO").Value
            If Not IsDBNull(RsDB.Fields("DENOMINAZIONE").Value) Then txtDENOMINAZIONE.Text = RsDB.Fields("DENOMINAZIONE").Value
            If Not IsDBNull(RsDB.Fields("CITTA_SEDE_LEGALE").Value) Then txtCITTA_SEDE_LEGALE.Text = RsDB.Fields("CITTA_SEDE_LEGALE").Value
            If Not IsDBNull(RsDB.Fields("STATO_ESTERO_SEDE_LEGALE").Value) Then cmbSTATO_ESTERO_SEDE_LEGALE.SelectedValue = RsDB.Fields("STATO_ESTERO_SEDE_LEGALE").Value
            If Not IsDBNull(RsDB.Fields("INDIRIZZO_SEDE_LEGALE").Value) Then txtINDIRIZZO_SEDE_LEGALE.Text = RsDB.Fields("INDIRIZZO_SEDE_LEGALE").Value
            If Not IsDBNull(RsDB.Fields("CODICE_IVA").Value) Then txtCODICE_IVA.Text = RsDB.Fields("CODICE_IVA").Value
        End If
        RsDB.Close()

        Exit Sub
EXITSUB:
        ' Unless GestioneERRORE answers "N", execution continues after the failing statement, so
        ' one bad column does not stop the remaining ones from loading.
        If GestioneERRORE(Err.Number, Err.Description, Me.Text & " Denominazione_CLIFOR", False) <> "N" Then Resume Next

    End Sub

End Class
