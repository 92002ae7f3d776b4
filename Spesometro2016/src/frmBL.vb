''' <summary>
''' Edits one row of the Dato array through a form: the caller fills Dato and calls Rigo, the user
''' edits, and Salva writes the controls back into Dato. Dato(0) tells the caller the outcome: "1"
''' after a save, "" when the user discards. Person fields and legal-entity fields are mutually
''' exclusive. Amount sections are allowed or blocked by the three operation-type options, unless
''' the form was opened in BL mode. Registry data can be pulled in through a search dialog, and
''' saving passes the registry fields to SalvaAnagraficha, whose result becomes the row's ID.
''' </summary>
Public Class frmBL
    ''' <summary>
    ''' Set from the caller in Rigo; when True the controls are loaded from Dato instead of being
    ''' left blank.
    ''' </summary>
    Dim Modifica As Boolean = False
    ''' <summary>
    ''' True only when Rigo received exactly "BL"; it locks the operation type and skips every
    ''' amount check in ControllaDati.
    ''' </summary>
    Dim BL As Boolean = False

    ''' <summary>
    ''' Prepares the form before it is shown; bModifica chooses between a blank form and loading
    ''' Dato(1) to Dato(26) into the controls.
    ''' </summary>
    Sub Rigo(ByVal bModifica As Boolean, ByVal rBL As String)
        If rBL = "BL" Then
            BL = True
        Else
            BL = False
        End If
        ' In BL mode optOP_BL is forced on and the other two options are disabled, so the user
        ' cannot switch the operation type.
        If BL Then
            optOP_BL.Enabled = True
            optOP_BL.Checked = True
            optACQ_SERVIZI_NO_RESIDENTI.Checked = False
            optOP_NO_RESIDENTI.Checked = False
            optACQ_SERVIZI_NO_RESIDENTI.Enabled = False
            optOP_NO_RESIDENTI.Enabled = False
        End If

        ' RiempiCombo must run before the loading below, because setting SelectedValue on a combo
        ' only selects something once the matching code is already among its items.
        Modifica = bModifica
        RiempiCombo()
        If Modifica Then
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
            ' When editing, these three lines replace the checked states set by the BL block
            ' above; the disabled state of the two options stays.
            optOP_BL.Checked = DaXABoolean(Dato(12))
            optOP_NO_RESIDENTI.Checked = DaXABoolean(Dato(13))
            optACQ_SERVIZI_NO_RESIDENTI.Checked = DaXABoolean(Dato(14))
            txtA_IMPONIBILE.Value = Dato(15)
            txtA_IMPOSTA.Value = Dato(16)
            txtA_IMPORTO_BENI.Value = Dato(17)
            txtA_IMPORTO_SERVIZI.Value = Dato(18)
            txtA_NC_IMPONIBILE.Value = Dato(19)
            txtA_NC_IMPOSTA.Value = Dato(20)
            txtP_IMPONIBILE.Value = Dato(21)
            txtP_IMPOSTA.Value = Dato(22)
            txtP_IMPORTO_NO_IVA.Value = Dato(23)
            txtP_NC_IMPONIBILE.Value = Dato(24)
            txtP_NC_IMPOSTA.Value = Dato(25)
            ' Dato(26) holds the ID returned by SalvaAnagraficha on the last save, so it
            ' round-trips back into txtID here.
            txtID.Value = Dato(26)
        End If
    End Sub

    ''' <summary>
    ''' Nothing is written to Dato unless validation passes; on failure the form stays open with
    ''' focus on the offending field.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        If ControllaDati() Then
            Salva()
            Me.Close()
            Me.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Writes the controls back into Dato using the same index layout Rigo reads: 1–11 registry,
    ''' 12–14 options, 15–25 amounts, 26 ID.
    ''' </summary>
    Private Sub Salva()

        ' "1" tells the caller the row was confirmed; the Cancel path sets "" instead.
        Dato(0) = "1"
        Dato(1) = txtCOGNOME.Text
        Dato(2) = txtNOME.Text
        Dato(3) = txtDATA_NASCITA.Text
        Dato(4) = txtCOMUNE_NASCITA.Text
        ' A combo with no selection gives Nothing, which is stored as "" so Dato never holds
        ' Nothing for these slots.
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
        Dato(12) = DaBooleanAX(optOP_BL.Checked)
        Dato(13) = DaBooleanAX(optOP_NO_RESIDENTI.Checked)
        Dato(14) = DaBooleanAX(optACQ_SERVIZI_NO_RESIDENTI.Checked)
        Dato(15) = txtA_IMPONIBILE.Value
        Dato(16) = txtA_IMPOSTA.Value
        Dato(17) = txtA_IMPORTO_BENI.Value
        Dato(18) = txtA_IMPORTO_SERVIZI.Value
        Dato(19) = txtA_NC_IMPONIBILE.Value
        Dato(20) = txtA_NC_IMPOSTA.Value
        Dato(21) = txtP_IMPONIBILE.Value
        Dato(22) = txtP_IMPOSTA.Value
        Dato(23) = txtP_IMPORTO_NO_IVA.Value
        Dato(24) = txtP_NC_IMPONIBILE.Value
        Dato(25) = txtP_NC_IMPOSTA.Value
        ' Dato(1) to Dato(11) must already be filled before this call, since they are passed to
        ' SalvaAnagraficha together with the current ID, and its return value becomes the new
        ' Dato(26).
        Dato(26) = SalvaAnagraficha(txtID.Value, Dato(1), Dato(2), Dato(3), Dato(4), Dato(5), Dato(6), Dato(7), Dato(8), Dato(9), Dato(10), Dato(11))

    End Sub

    ''' <summary>
    ''' Returns True only if every rule passes; each failing rule shows a message, focuses a control
    ''' and exits, so only the first problem is reported.
    ''' </summary>
    Private Function ControllaDati() As Boolean
        On Error GoTo Errore_Funzione
        ' Set True first, so that a run which reaches the end, or one resumed by the error
        ' handler, reports success.
        ControllaDati = True
        ' Concatenating and trimming each group tests whether any field in it has text. For
        ' example, a surname plus a company name makes both groups non-empty and fails here.
        If Trim(txtCOGNOME.Text & txtNOME.Text & txtDATA_NASCITA.Text & txtCOMUNE_NASCITA.Text & cmbPROVINCIA_NASCITA.Text & cmbSTATO_ESTERO_DOMICILIO.Text) <> "" And Trim(txtDENOMINAZIONE.Text & txtCITTA_SEDE_LEGALE.Text & txtINDIRIZZO_SEDE_LEGALE.Text & cmbSTATO_ESTERO_SEDE_LEGALE.Text) <> "" Then
            MsgBox("Indicare o solo i dati della persona fisica o solo i dati della persona giuridica (i campi sono alternativi).", MsgBoxStyle.Exclamation, "Controllo")
            txtCOGNOME.Focus()
            ControllaDati = False
            Exit Function
        End If
        If Trim(txtCOGNOME.Text & txtNOME.Text & txtDATA_NASCITA.Text & txtCOMUNE_NASCITA.Text & cmbPROVINCIA_NASCITA.Text & cmbSTATO_ESTERO_DOMICILIO.Text) = "" And Trim(txtDENOMINAZIONE.Text & txtCITTA_SEDE_LEGALE.Text & txtINDIRIZZO_SEDE_LEGALE.Text & cmbSTATO_ESTERO_SEDE_LEGALE.Text) = "" Then
            MsgBox("Indicare i dati della persona fisica o i dati della persona giuridica (i campi sono alternativi).", MsgBoxStyle.Exclamation, "Controllo")
            txtCOGNOME.Focus()
            ControllaDati = False
            Exit Function
        End If

        ' Once any person field is filled, every person field becomes required, checked in screen
        ' order.
        If Trim(txtCOGNOME.Text & txtNOME.Text & txtDATA_NASCITA.Text & txtCOMUNE_NASCITA.Text & cmbPROVINCIA_NASCITA.Text & cmbSTATO_ESTERO_DOMICILIO.Text) <> "" Then
            If Trim(txtCOGNOME.Text) = "" Then
                MsgBox("Campo 'Cognome' obbligatorio.", MsgBoxStyle.Exclamation, "Controllo")
                txtCOGNOME.Focus()
                ControllaDati = False
                Exit Function
            End If
            If Trim(txtNOME.Text) = "" Then
                MsgBox("Campo 'Nome' obbligatorio.", MsgBoxStyle.Exclamation, "Controllo")
                txtNOME.Focus()
                ControllaDati = False
                Exit Function
            End If
            If Trim(txtDATA_NASCITA.Text) = "" Then
                MsgBox("Campo 'Data nascita' obbligatorio.", MsgBoxStyle.Exclamation, "Controllo")
                txtDATA_NASCITA.Focus()
                ControllaDati = False
                Exit Function
            End If
            If Trim(txtCOMUNE_NASCITA.Text) = "" Then
                MsgBox("Campo 'Comune nascita' obbligatorio.", MsgBoxStyle.Exclamation, "Controllo")
                txtCOMUNE_NASCITA.Focus()
                ControllaDati = False
                Exit Function
            End If
            If Trim(cmbPROVINCIA_NASCITA.Text) = "" Then
                MsgBox("Campo 'Provincia nascita' obbligatorio.", MsgBoxStyle.Exclamation, "Controllo")
                cmbPROVINCIA_NASCITA.Focus()
                ControllaDati = False
                Exit Function
            End If
            If Trim(cmbSTATO_ESTERO_DOMICILIO.Text) = "" Then
                MsgBox("Campo 'Stato estero domicilio' obbligatorio.", MsgBoxStyle.Exclamation, "Controllo")
                cmbSTATO_ESTERO_DOMICILIO.Focus()
                ControllaDati = False
                Exit Function
            End If
        End If

        ' Same rule for the legal-entity group: one filled field makes all four required.
        If Trim(txtDENOMINAZIONE.Text & txtCITTA_SEDE_LEGALE.Text & txtINDIRIZZO_SEDE_LEGALE.Text & cmbSTATO_ESTERO_SEDE_LEGALE.Text) <> "" Then
            If Trim(txtDENOMINAZIONE.Text) = "" Then
                MsgBox("Campo 'Denominazione' obbligatorio.", MsgBoxStyle.Exclamation, "Controllo")
                txtDENOMINAZIONE.Focus()
                ControllaDati = False
                Exit Function
            End If
            If Trim(txtCITTA_SEDE_LEGALE.Text) = "" Then
                MsgBox("Campo 'Città sede legale' obbligatorio.", MsgBoxStyle.Exclamation, "Controllo")
                txtCITTA_SEDE_LEGALE.Focus()
                ControllaDati = False
                Exit Function
            End If
            If Trim(txtINDIRIZZO_SEDE_LEGALE.Text) = "" Then
                MsgBox("Campo 'Indirizzo sede legale' obbligatorio.", MsgBoxStyle.Exclamation, "Controllo")
                txtINDIRIZZO_SEDE_LEGALE.Focus()
                ControllaDati = False
                Exit Function
            End If
            If Trim(cmbSTATO_ESTERO_SEDE_LEGALE.Text) = "" Then
                MsgBox("Campo 'Stato estero sede legale' obbligatorio.", MsgBoxStyle.Exclamation, "Controllo")
                cmbSTATO_ESTERO_SEDE_LEGALE.Focus()
                ControllaDati = False
                Exit Function
            End If
        End If
        ' Amount rules apply only outside BL mode and when optOP_BL is off; otherwise any amounts
        ' are accepted.
        If BL = False Then
            If optOP_BL.Checked = False Then
                If optOP_NO_RESIDENTI.Checked = False Then
                    ' With no non-resident option, every active amount must be zero. For example,
                    ' txtA_IMPONIBILE = 100 gives a sum of 100 and is rejected.
                    If txtA_IMPONIBILE.Value + txtA_IMPORTO_BENI.Value + txtA_IMPORTO_SERVIZI.Value + txtA_IMPOSTA.Value + txtA_NC_IMPONIBILE.Value + txtA_NC_IMPOSTA.Value <> 0 Then
                        MsgBox("Non è possibile indicare un importo nelle operazioni attive se non è un'operazione con soggetti non residenti.", MsgBoxStyle.Exclamation, "Controllo")
                        optOP_NO_RESIDENTI.Focus()
                        ControllaDati = False
                        Exit Function
                    End If
                End If
                If optOP_NO_RESIDENTI.Checked Then
                    ' With non-residents checked, only txtA_IMPONIBILE and txtA_IMPOSTA may be
                    ' non-zero; goods, services and both credit-note amounts must sum to zero.
                    If txtA_IMPORTO_BENI.Value + txtA_IMPORTO_SERVIZI.Value + txtA_NC_IMPONIBILE.Value + txtA_NC_IMPOSTA.Value <> 0 Then
                        MsgBox("Non è possibile indicare un importo nelle sezioni 4.1, 4.2, 5.1 o 5.2 per operazione con soggetti non residenti.", MsgBoxStyle.Exclamation, "Controllo")
                        optOP_NO_RESIDENTI.Focus()
                        ControllaDati = False
                        Exit Function
                    End If
                End If
                ' The passive side is checked independently of the active side: without the
                ' service-purchase option, all five passive amounts must be zero.
                If optACQ_SERVIZI_NO_RESIDENTI.Checked = False Then
                    If txtP_IMPONIBILE.Value + txtP_IMPORTO_NO_IVA.Value + txtP_IMPOSTA.Value + txtP_NC_IMPONIBILE.Value + txtP_NC_IMPOSTA.Value <> 0 Then
                        MsgBox("Non è possibile indicare un importo nelle operazioni passive se non è un acquisto di servizi da non residenti.", MsgBoxStyle.Exclamation, "Controllo")
                        optACQ_SERVIZI_NO_RESIDENTI.Focus()
                        ControllaDati = False
                        Exit Function
                    End If
                End If
                If optACQ_SERVIZI_NO_RESIDENTI.Checked Then
                    ' With the service-purchase option, only txtP_IMPONIBILE and txtP_IMPOSTA may
                    ' carry values.
                    If txtP_IMPORTO_NO_IVA.Value + txtP_NC_IMPONIBILE.Value + txtP_NC_IMPOSTA.Value <> 0 Then
                        MsgBox("Non è possibile indicare un importo nelle sezioni 7.1, 8.1 e 8.2 per acquisti di servizi da non residenti.", MsgBoxStyle.Exclamation, "Controllo")
                        optACQ_SERVIZI_NO_RESIDENTI.Focus()
                        ControllaDati = False
                        Exit Function
                    End If
                End If
            End If

        End If

        Exit Function
Errore_Funzione:
        ' GestioneERRORE decides: any answer other than "N" resumes at the statement after the
        ' failing one; "N" ends validation as failed.
        If GestioneERRORE(Err.Number, Err.Description, Me.Text & " ControllaDati") <> "N" Then Resume Next
        ControllaDati = False
    End Function

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' Yes/No/Cancel: No discards, Yes follows the same path as OK, and Cancel only sets
        ' DialogResult, leaving Dato untouched.
        Select Case MsgBox("Salvare prima di uscire?", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question, Text)
            Case MsgBoxResult.No
                ' An empty flag tells the caller the edits were discarded.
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

    ''' <summary>
    ''' Rebuilds the three combos from lookup tables on every call; clearing first keeps repeated
    ''' Rigo calls from duplicating items.
    ''' </summary>
    Private Sub RiempiCombo()
        Dim rs As New ADODB.Recordset

        'PAESI INTERNAZIONALI
        cmbSTATO_ESTERO_DOMICILIO.Items.Clear()
        cmbSTATO_ESTERO_SEDE_LEGALE.Items.Clear()
        ' A blank first item with value "" lets the user clear a selection, which Salva stores as
        ' "" and ControllaDati reads as an empty field.
        cmbSTATO_ESTERO_DOMICILIO.Items.Add("", "")
        cmbSTATO_ESTERO_SEDE_LEGALE.Items.Add("", "")
        ' The same read-only recordset object is reused for both tables, so it is closed before
        ' being reopened.
        rs.Open("SELECT * FROM [_PAESI_INTERNAZIONALI] ORDER BY DESCRIZIONE", Base, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
        Do While Not rs.EOF
            cmbSTATO_ESTERO_DOMICILIO.Items.Add(rs.Fields("DESCRIZIONE").Value, rs.Fields("CODICE").Value)
            cmbSTATO_ESTERO_SEDE_LEGALE.Items.Add(rs.Fields("DESCRIZIONE").Value, rs.Fields("CODICE").Value)
            rs.MoveNext()
        Loop
        rs.Close()

        'PROVINCE
        cmbPROVINCIA_NASCITA.Items.Clear()
        cmbPROVINCIA_NASCITA.Items.Add("", "")
        rs.Open("SELECT * FROM [_PROVINCE] ORDER BY DESCRIZIONE", Base, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
        Do While Not rs.EOF
            ' The province list shows "description - code", but the value stored and matched
            ' through SelectedValue is the code alone.
            cmbPROVINCIA_NASCITA.Items.Add(rs.Fields("DESCRIZIONE").Value & " - " & rs.Fields("CODICE").Value, rs.Fields("CODICE").Value)
            rs.MoveNext()
        Loop
        rs.Close()

    End Sub

    ''' <summary>
    ''' Text that is not a valid date is wiped when focus leaves, so a bad date reaches
    ''' ControllaDati as an empty, required field.
    ''' </summary>
    Private Sub txtDATA_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDATA_NASCITA.LostFocus
        Dim Nome As String
        Nome = CType(sender, Janus.Windows.GridEX.EditControls.MaskedEditBox).Name
        ' Branches on the sender's name, so other date boxes could share this handler; only
        ' txtDATA_NASCITA is attached and handled.
        Select Case Nome
            Case "txtDATA_NASCITA"
                If IsDate(txtDATA_NASCITA.Text) = False Then
                    txtDATA_NASCITA.Text = ""
                End If
        End Select
    End Sub


    ''' <summary>
    ''' Opens a modal search over the customer/supplier registry; RisultatoRicerca is read
    ''' afterwards, and "" means nothing was picked.
    ''' </summary>
    Private Sub cmdHelpAna_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHelpAna.Click
        frmRicerca.CortruisciRicerca("_ANA_CLI_FOR", "")
        frmRicerca.ShowDialog()
        If RisultatoRicerca <> "" Then
            ' The chosen ID is stored before loading, so the next Salva passes it to
            ' SalvaAnagraficha.
            txtID.Value = CLng(RisultatoRicerca)
            Denominazione_CLIFOR(RisultatoRicerca)
        End If
    End Sub

    ''' <summary>
    ''' Copies one registry record into the form; if no row matches, every control keeps its current
    ''' content.
    ''' </summary>
    Private Sub Denominazione_CLIFOR(ByVal ID As String)
        On Error GoTo Errore_Funzione
        Dim rs As New ADODB.Recordset
        ' CLng runs before the ID is concatenated, so the query always gets a whole number; text
        ' that does not convert raises an error handled below.
        rs.Open("SELECT * FROM [_ANA_CLI_FOR] WHERE ID=" & CLng(ID) & "", Base, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
        If rs.EOF = False Then
            ' Only non-null columns overwrite a control. A null column leaves whatever the user
            ' typed, so the form can mix old and loaded values.
            If IsDBNull(rs.Fields("COGNOME").Value) = False Then txtCOGNOME.Text = rs.Fields("COGNOME").Value
            If IsDBNull(rs.Fields("NOME").Value) = False Then txtNOME.Text = rs.Fields("NOME").Value
            If IsDBNull(rs.Fields("DATA_NASCITA").Value) = False Then txtDATA_NASCITA.Text = rs.Fields("DATA_NASCITA").Value
            If IsDBNull(rs.Fields("COMUNE_NASCITA").Value) = False Then txtCOMUNE_NASCITA.Text = rs.Fields("COMUNE_NASCITA").Value
            If IsDBNull(rs.Fields("PROVINCIA_NASCITA").Value) = False Then cmbPROVINCIA_NASCITA.SelectedValue = rs.Fields("PROVINCIA_NASCITA").Value
            If IsDBNull(rs.Fields("STATO_ESTERO_DOMICILIO").Value) = False Then cmbSTATO_ESTERO_DOMICILIO.SelectedValue = rs.Fields("STATO_ESTERO_DOMICILIO").Value
            If IsDBNull(rs.Fields("DENOMINAZIONE").Value) = False Then txtDENOMINAZIONE.Text = rs.Fields("DENOMINAZIONE").Value
            If IsDBNull(rs.Fields("CITTA_SEDE_LEGALE").Value) = False Then txtCITTA_SEDE_LEGALE.Text = rs.Fields("CITTA_SEDE_LEGALE").Value
            If IsDBNull(rs.Fields("STATO_ESTERO_SEDE_LEGALE").Value) = False Then cmbSTATO_ESTERO_SEDE_LEGALE.SelectedValue = rs.Fields("STATO_ESTERO_SEDE_LEGALE").Value
            If IsDBNull(rs.Fields("INDIRIZZO_SEDE_LEGALE").Value) = False Then txtINDIRIZZO_SEDE_LEGALE.Text = rs.Fields("INDIRIZZO_SEDE_LEGALE").Value
            If IsDBNull(rs.Fields("CODICE_IVA").Value) = False Then txtCODICE_IVA.Text = rs.Fields("CODICE_IVA").Value
        End If
        rs.Close()
        Exit Sub
Errore_Funzione:
        ' As in ControllaDati, any answer other than "N" resumes at the next statement, so one bad
        ' field does not stop the rest from loading.
        If GestioneERRORE(Err.Number, Err.Description, Me.Text & " Denominazione_CLIFOR") <> "N" Then Resume Next
    End Sub
End Class
