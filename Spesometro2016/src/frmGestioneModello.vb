''' <summary>
''' Edits the master data of the company identified by CodAnaAzienda and opens the model editor from
''' it. On load, the fields are filled from its AB_AZIENDE row, and the data-type options are set
''' from the TIPO_DATI rows that already exist in AB_FRONTESPIZIO for that company. cmdSpesometro
''' runs ControllaDati, saves with SalvaDatiAnagrafici, prepares frmModello by calling CreaColonne
''' and then RichiamaModelloEsistente, sets frmDaAprire and closes. The FormClosing handler reads
''' frmDaAprire to decide between saving and returning to frmInputAzienda or showing frmModello, so
''' frmDaAprire must be set before any Close call that should lead to the editor.
''' </summary>
Public Class frmGestioneModello
    ''' <summary>
    ''' Form to open when this one closes. It starts at "frmInputAzienda", so every close not
    ''' preceded by a successful path in cmdSpesometro_Click goes back to the company form; only
    ''' that handler sets it to "frmModello".
    ''' </summary>
    Private frmDaAprire As String = "frmInputAzienda"

    ''' <summary>
    ''' When returning to the company form with an empty CodAnaAzienda, the user is asked whether to
    ''' save, with No as the default button; answering Yes with data that fail ControllaDati cancels
    ''' the close. With a non-empty CodAnaAzienda the data are saved with no prompt and no
    ''' validation. When frmDaAprire is "frmModello" nothing is saved here, because
    ''' cmdSpesometro_Click has already saved.
    ''' </summary>
    Private Sub frmGestioneModello_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        '*** 201610 *** 
        If frmDaAprire = "frmInputAzienda" Then
            If CodAnaAzienda = "" Then
                If MsgBox("Salvare i dati anagrafici inseriti?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) = MsgBoxResult.Yes Then
                    If ControllaDati() = True Then
                        SalvaDatiAnagrafici()
                    Else
                        ' Cancelling keeps the form open for correction; Exit Sub skips the Show
                        ' and Dispose below, which would otherwise leave the user on a disposed
                        ' form.
                        e.Cancel = True
                        Exit Sub
                    End If
                End If
            Else
                ' Known company: saved directly, without running ControllaDati.
                SalvaDatiAnagrafici()
            End If
            frmInputAzienda.Show()
        ElseIf frmDaAprire = "frmModello" Then
            frmModello.Show()
        End If
        Me.Dispose()

    End Sub

    ''' <summary>
    ''' Converts the option buttons into the sex and role codes and passes every field positionally
    ''' to SalvaAB_AZIENDE, so the argument order must match that routine's parameter list. Sex
    ''' defaults to "M" and becomes "F" only when the matching F option is checked.
    ''' </summary>
    Private Sub SalvaDatiAnagrafici()

        Dim CodCarica As String = ""
        Dim SessoDD As String = "M"
        Dim SessoTD As String = "M"
        Dim CanaleArchivio As String = "0"
        Dim Archivio As String = "A"

        If optSessoF.Checked = True Then
            SessoTD = "F"
        End If
        If optDDSessoF.Checked = True Then
            SessoDD = "F"
        End If

        ' A taxpayer that is not an individual (optPersona2) is saved with an empty sex, whatever
        ' the sex buttons show.
        If optPersona2.Checked = True Then
            SessoTD = ""
        End If

        ' With no signer fiscal code, every signer field is blanked on screen before the call, so
        ' stale text is not written. For example, a signer surname left over after the code was
        ' erased is saved as "".
        If Trim$(txtDDCodiceFiscale.Text) = "" Then
            SessoDD = ""
            cmbDDCodiceCarica.SelectedValue = ""
            txtDDDataFine.Text = ""
            txtDDDataInizio.Text = ""
            txtDDCOGNOME.Text = ""
            txtDDCOMUNENASCITA.Text = ""
            txtDDDATANASCITA.Text = ""
            txtDDNOME.Text = ""
            txtDDPROVINCIANASCITA.Text = ""
            txtDDRS.Text = ""
        Else
            ' A signer with a company name in txtDDRS is treated as a non-individual and saved
            ' with an empty sex.
            If Trim$(txtDDRS.Text) <> "" Then SessoDD = ""
        End If

        ' An empty combo selection is passed as "" rather than Nothing.
        If cmbDDCodiceCarica.SelectedValue = Nothing Then
            CodCarica = ""
        Else
            CodCarica = cmbDDCodiceCarica.SelectedValue
        End If

        ' The empty string between AziendaAbaco and AziendaGestionale is passed as a fixed value
        ' on every save.
        SalvaAB_AZIENDE(txtCF.Text, txtPARTITAIVA.Text, txtCODATTIVITA.Text, txtEMAIL.Text, txtTELEFONO.Text, txtFAX.Text, optPersona1.Checked, txtCOGNOME.Text, txtNOME.Text, SessoTD, txtDATANASCITA.Text, txtCOMUNENASCITA.Text, txtPROVINCIANASCITA.Text, txtRS.Text, txtDDCodiceFiscale.Text, CodCarica, txtDDDataInizio.Text, txtDDDataFine.Text, txtDDCOGNOME.Text, txtDDNOME.Text, SessoDD, txtDDDATANASCITA.Text, txtDDCOMUNENASCITA.Text, txtDDPROVINCIANASCITA.Text, txtDDRS.Text, txtINTERMEDIARIOCF.Text, txtINTERMEDIARIONCAF.Text, txtINTERMEDIARIORS.Text, AziendaAbaco, "", AziendaGestionale, AziendaParcellazione)
    End Sub

    ''' <summary>
    ''' Fills the form only when CodAnaAzienda is set. Each field is copied only when it is not
    ''' DBNull, so designer defaults stay for missing values. On any error GestioneERRORE is
    ''' consulted; a return of "N" resumes at the next statement, and any other return ends the
    ''' Load.
    ''' </summary>
    Private Sub frmGestioneModello_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim rs As New ADODB.Recordset


        On Error GoTo ERR_frmGestioneModello_Load

        If CodAnaAzienda <> "" Then
            ' Single quotes are doubled to keep the SQL literal intact; for example, A'B becomes
            ' A''B.
            rs.Open("SELECT * FROM AB_AZIENDE WHERE CodiceAna='" & Replace(CodAnaAzienda, "'", "''") & "'", Base)


            If Not rs.EOF Then
                If IsDBNull(rs.Fields("CF").Value) = False Then
                    txtCF.Text = rs.Fields("CF").Value
                End If
                If IsDBNull(rs.Fields("PARTITAIVA").Value) = False Then
                    txtPARTITAIVA.Text = rs.Fields("PARTITAIVA").Value
                End If
                If IsDBNull(rs.Fields("CODATTIVITA").Value) = False Then
                    ' Dots are stripped from the activity code, for example "46.19.01" becomes
                    ' "461901", the same form cmdHelp3_Click writes.
                    txtCODATTIVITA.Text = Replace(rs.Fields("CODATTIVITA").Value, ".", "")
                End If
                If IsDBNull(rs.Fields("EMAIL").Value) = False Then
                    txtEMAIL.Text = rs.Fields("EMAIL").Value
                End If

                If IsDBNull(rs.Fields("TELEFONO").Value) = False Then
                    txtTELEFONO.Text = rs.Fields("TELEFONO").Value
                End If
                If IsDBNull(rs.Fields("FAX").Value) = False Then
                    txtFAX.Text = rs.Fields("FAX").Value
                End If
                ' Persona True shows the individual fields (surname, name, sex, birth data); any
                ' other non-null value shows only the company name.
                If IsDBNull(rs.Fields("Persona").Value) = False Then

                    If rs.Fields("Persona").Value = True Then
                        optPersona1.Checked = True

                        If IsDBNull(rs.Fields("COGNOME").Value) = False Then
                            txtCOGNOME.Text = rs.Fields("COGNOME").Value
                        End If
                        If IsDBNull(rs.Fields("NOME").Value) = False Then
                            txtNOME.Text = rs.Fields("NOME").Value
                        End If

                        If IsDBNull(rs.Fields("SESSO").Value) = False Then
                            ' Any stored sex other than "M" checks the F option.
                            If rs.Fields("SESSO").Value = "M" Then
                                optSessoM.Checked = True
                            Else
                                optSessoF.Checked = True
                            End If

                        End If


                        If IsDBNull(rs.Fields("DATANASCITA").Value) = False Then
                            txtDATANASCITA.Text = rs.Fields("DATANASCITA").Value
                        End If
                        If IsDBNull(rs.Fields("COMUNENASCITA").Value) = False Then
                            txtCOMUNENASCITA.Text = rs.Fields("COMUNENASCITA").Value
                        End If
                        If IsDBNull(rs.Fields("PROVINCIANASCITA").Value) = False Then
                            txtPROVINCIANASCITA.Text = rs.Fields("PROVINCIANASCITA").Value
                        End If
                    Else

                        optPersona2.Checked = True

                        If IsDBNull(rs.Fields("RS").Value) = False Then
                            txtRS.Text = rs.Fields("RS").Value
                        End If
                    End If

                End If


            ' Signer and intermediary fields are read whenever the row exists, regardless of
            ' Persona.
            If IsDBNull(rs.Fields("DDCodiceFiscale").Value) = False Then
                txtDDCodiceFiscale.Text = rs.Fields("DDCodiceFiscale").Value
            End If
            If IsDBNull(rs.Fields("DDCodiceCarica").Value) = False Then
                ' An empty stored role is skipped so the combo keeps no selection.
                If rs.Fields("DDCodiceCarica").Value <> "" Then
                    cmbDDCodiceCarica.SelectedValue = rs.Fields("DDCodiceCarica").Value
                End If
            End If
            If IsDBNull(rs.Fields("DDDataInizio").Value) = False Then
                txtDDDataInizio.Text = rs.Fields("DDDataInizio").Value
            End If
            If IsDBNull(rs.Fields("DDDataFine").Value) = False Then
                txtDDDataFine.Text = rs.Fields("DDDataFine").Value
            End If
            If IsDBNull(rs.Fields("DDCOGNOME").Value) = False Then
                txtDDCOGNOME.Text = rs.Fields("DDCOGNOME").Value
            End If
            If IsDBNull(rs.Fields("DDNOME").Value) = False Then
                txtDDNOME.Text = rs.Fields("DDNOME").Value
            End If
            If IsDBNull(rs.Fields("DDSesso").Value) = False Then
                If rs.Fields("DDSesso").Value = "M" Then
                    optDDSessoM.Checked = True
                Else
                    optDDSessoF.Checked = True
                End If
            End If

            If IsDBNull(rs.Fields("DDDATANASCITA").Value) = False Then
                txtDDDATANASCITA.Text = rs.Fields("DDDATANASCITA").Value
            End If

            If IsDBNull(rs.Fields("DDCOMUNENASCITA").Value) = False Then
                txtDDCOMUNENASCITA.Text = rs.Fields("DDCOMUNENASCITA").Value
            End If

            If IsDBNull(rs.Fields("DDPROVINCIANASCITA").Value) = False Then
                txtDDPROVINCIANASCITA.Text = rs.Fields("DDPROVINCIANASCITA").Value
            End If

            If IsDBNull(rs.Fields("DDRS").Value) = False Then
                txtDDRS.Text = rs.Fields("DDRS").Value
            End If

            If IsDBNull(rs.Fields("INTERMEDIARIOCF").Value) = False Then
                txtINTERMEDIARIOCF.Text = rs.Fields("INTERMEDIARIOCF").Value
            End If

            If IsDBNull(rs.Fields("INTERMEDIARIONCAF").Value) = False Then
                txtINTERMEDIARIONCAF.Text = rs.Fields("INTERMEDIARIONCAF").Value
            End If

            If IsDBNull(rs.Fields("INTERMEDIARIORS").Value) = False Then
                txtINTERMEDIARIORS.Text = rs.Fields("INTERMEDIARIORS").Value
            End If
            End If

            rs.Close()

            ' The data-type checks run in a fixed order: D, then A, then BL, then SE. A D row
            ' fixes Analitici and disables Aggregati; an A row does the reverse. If both exist,
            ' both options end up disabled, Aggregati checked and the label names Aggregato,
            ' because the A check runs last.
            rs.Open("SELECT TIPO_DATI FROM [AB_FRONTESPIZIO] WHERE CodiceAna='" & Replace(CodAnaAzienda, "'", "''") & "' AND TIPO_DATI='D'", Base, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
            If Not rs.EOF Then
                optDATIANALITICI.Checked = True
                optDATIAGGREGATI.Checked = False
                optDATIAGGREGATI.Enabled = False
                lblNB.Visible = True
                lblNB.Text = "N.B.: E' presente una dichiarazione annuale di tipo Analitico"
            End If
            rs.Close()

            rs.Open("SELECT TIPO_DATI FROM [AB_FRONTESPIZIO] WHERE CodiceAna='" & Replace(CodAnaAzienda, "'", "''") & "' AND TIPO_DATI='A'", Base, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
            If Not rs.EOF Then
                optDATIAGGREGATI.Checked = True
                optDATIANALITICI.Checked = False
                optDATIANALITICI.Enabled = False
                lblNB.Visible = True
                lblNB.Text = "N.B.: E' presente una dichiarazione annuale di tipo Aggregato"
            End If
            rs.Close()

            ' A BL row checks optBL and unchecks the other three options without disabling them.
            rs.Open("SELECT TIPO_DATI FROM [AB_FRONTESPIZIO] WHERE CodiceAna='" & Replace(CodAnaAzienda, "'", "''") & "' AND TIPO_DATI='BL'", Base, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
            If Not rs.EOF Then
                optBL.Checked = True
                optDATIAGGREGATI.Checked = False
                optDATIANALITICI.Checked = False
                optSE.Checked = False
            End If
            rs.Close()

            ' SE is looked up only when no BL row was found, so BL takes precedence over SE.
            If optBL.Checked = False Then

                rs.Open("SELECT TIPO_DATI FROM [AB_FRONTESPIZIO] WHERE CodiceAna='" & Replace(CodAnaAzienda, "'", "''") & "' AND TIPO_DATI='SE'", Base, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                If Not rs.EOF Then
                    optSE.Checked = True
                    optDATIAGGREGATI.Checked = False
                    optDATIANALITICI.Checked = False
                    optBL.Checked = False
                End If
                rs.Close()
            End If
        End If

        '****** GESTIONE ERRORE
        Exit Sub

ERR_frmGestioneModello_Load:
        ' Only an "N" answer resumes at the statement after the failing one; any other answer
        ' leaves the Load with the form partly filled.
        If GestioneERRORE(Err.Number, Err.Description, Me.Text & " frmGestioneModello_Load") = "N" Then
            Resume Next
        End If

    End Sub

    ''' <summary>
    ''' Shared by both person-type buttons. The individual fields are enabled only for optPersona1,
    ''' and the company name only for optPersona2, so the disabled set always follows the current
    ''' choice.
    ''' </summary>
    Private Sub optPersona_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optPersona1.CheckedChanged, optPersona2.CheckedChanged

        txtCOGNOME.Enabled = optPersona1.Checked
        txtNOME.Enabled = optPersona1.Checked
        txtCOMUNENASCITA.Enabled = optPersona1.Checked
        txtPROVINCIANASCITA.Enabled = optPersona1.Checked
        optSessoM.Enabled = optPersona1.Checked
        optSessoF.Enabled = optPersona1.Checked
        txtDATANASCITA.Enabled = optPersona1.Checked

        txtRS.Enabled = optPersona2.Checked

    End Sub

    ''' <summary>
    ''' Returns True unless a check fails. Each failure shows a message, focuses the field and sets
    ''' False. Format errors can be forced through by answering Yes (default No), and a No jumps to
    ''' EsciDalControllo. The checks are nested, so a missing required field skips every check below
    ''' it; an empty CF, for example, stops before the VAT number is looked at.
    ''' </summary>
    Private Function ControllaDati() As Boolean

        Dim rs As New ADODB.Recordset

        ControllaDati = True
        If Trim$(txtCF.Text) = "" Then
            MsgBox("Campo codice fiscale obbligatorio.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "Controllo")
            txtCF.Focus()
            ControllaDati = False
        Else
            ' A purely numeric CF, such as eleven digits, is validated with CheckPartitaIVA and
            ' "IT"; any other text is validated with CheckCodFiscale.
            If IsNumeric(txtCF.Text) = True Then
                If CheckPartitaIVA(txtCF.Text, "IT") = False Then
                    If MsgBox("Campo 'codice fiscale' formalmente errato. Forzatura?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, "Controllo") = MsgBoxResult.No Then
                        txtCF.Focus()
                        ControllaDati = False
                        GoTo EsciDalControllo
                    End If
                End If
            Else
                If CheckCodFiscale(txtCF.Text) = False Then
                    If MsgBox("Campo 'codice fiscale' formalmente errato. Forzatura?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, "Controllo") = MsgBoxResult.No Then
                        txtCF.Focus()
                        ControllaDati = False
                        GoTo EsciDalControllo
                    End If
                End If
            End If

            ' The VAT number is required and always checked with CheckPartitaIVA, whatever its
            ' content.
            If Trim$(txtPARTITAIVA.Text) = "" Then
                MsgBox("Campo partita iva obbligatorio.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "Controllo")
                txtPARTITAIVA.Focus()
                ControllaDati = False
            Else
                If CheckPartitaIVA(txtPARTITAIVA.Text, "IT") = False Then
                    If MsgBox("Campo 'Partita IVA' formalmente errato. Forzatura?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, "Controllo") = MsgBoxResult.No Then
                        txtPARTITAIVA.Focus()
                        ControllaDati = False
                        GoTo EsciDalControllo
                    End If
                End If


                ' The activity code is required. The person, intermediary and protocol checks run
                ' only when it is present.
                If Trim$(txtCODATTIVITA.Text) = "" Then
                    MsgBox("Campo codice attività obbligatorio.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "Controllo")
                    txtCODATTIVITA.Focus()
                    ControllaDati = False

                Else
                    If optPersona1.Checked = True Then
                        If Trim$(txtCOGNOME.Text) = "" Then
                            MsgBox("Campo cognome obbligatorio.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "Controllo")
                            txtCOGNOME.Focus()
                            ControllaDati = False
                            GoTo EsciDalControllo
                        End If

                        If Trim$(txtNOME.Text) = "" Then
                            MsgBox("Campo nome obbligatorio.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "Controllo")
                            txtNOME.Focus()
                            ControllaDati = False
                            GoTo EsciDalControllo
                        End If
                        txtRS.Text = ""
                    Else

                        If Trim$(txtRS.Text) = "" Then
                            MsgBox("Campo Denominazione/Ragione Sociale obbligatorio.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "Controllo")
                            txtRS.Focus()
                            ControllaDati = False
                            GoTo EsciDalControllo
                        End If
                        txtCOGNOME.Text = ""
                        txtNOME.Text = ""
                    End If
                    ' Intermediary checks apply only when its CF is filled. It uses the same
                    ' numeric-or-text rule as the taxpayer CF, and then the CAF registration
                    ' number becomes required.
                    If Trim$(txtINTERMEDIARIOCF.Text) <> "" Then
                        If IsNumeric(txtINTERMEDIARIOCF.Text) = True Then
                            If CheckPartitaIVA(txtINTERMEDIARIOCF.Text, "IT") = False Then
                                If MsgBox("Campo 'codice fiscale del delegato' formalmente errato. Forzatura?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, "Controllo") = MsgBoxResult.No Then
                                    txtINTERMEDIARIOCF.Focus()
                                    ControllaDati = False
                                    GoTo EsciDalControllo
                                End If
                            End If
                        Else
                            If CheckCodFiscale(txtINTERMEDIARIOCF.Text) = False Then
                                If MsgBox("Campo 'codice fiscale del delegato' formalmente errato. Forzatura?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, "Controllo") = MsgBoxResult.No Then
                                    txtINTERMEDIARIOCF.Focus()
                                    ControllaDati = False
                                    GoTo EsciDalControllo
                                End If
                            End If
                        End If

                        If Trim$(txtINTERMEDIARIONCAF.Text) = "" Then
                            MsgBox("Campo 'N. Iscrizione all'albo di C.A.F.' obbligatorio. Inserire 00000 in caso di assenza di iscrizione.", MsgBoxStyle.Exclamation, "Controllo")
                            txtINTERMEDIARIONCAF.Focus()
                            ControllaDati = False
                            GoTo EsciDalControllo
                        End If
                    End If

                    ' For send types other than 0, the protocol must be exactly 17 characters (Len
                    ' counts spaces too), and txtPROTOCOLLO is rejected while it equals 0, the
                    ' value optTipoInvio_CheckedChanged puts there.
                    If optTipoInvio_0.Checked = False Then
                        If Len(txtPROTOCOLLO_SOST_ANN.Text) <> 17 Then
                            MsgBox("Campo protocollo telematico non corretto. Previsti 17 caratteri.", MsgBoxStyle.Exclamation, "Controllo")
                            txtPROTOCOLLO_SOST_ANN.Focus()
                            ControllaDati = False
                        Else
                            If txtPROTOCOLLO.Text = 0 Then
                                MsgBox("Campo protocollo non corretto.", MsgBoxStyle.Exclamation, "Controllo")
                                txtPROTOCOLLO.Focus()
                                ControllaDati = False
                            Else

                            End If
                        End If

                    Else

                    End If
                End If
            End If
        End If
' Jump target for early exits; the result is whatever was last assigned, False on every jump.
EsciDalControllo:

    End Function


    ''' <summary>
    ''' TipoInvio defaults to "0" and TipoArchivio to "A". Each later checked option overrides the
    ''' earlier ones, so the last checked in the order A, D, BL, SE wins.
    ''' </summary>
    Private Sub cmdSpesometro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSpesometro.Click

        Dim rs As ADODB.Recordset
        Dim TipoInvio As String = "0"
        Dim TipoArchivio As String = "A"
        Dim rsFrontespizio As ADODB.Recordset

        If ControllaDati() = True Then
            SalvaDatiAnagrafici()

            If optTipoInvio_0.Checked = True Then
                TipoInvio = "0"
            End If

            If optTipoInvio_1.Checked = True Then
                TipoInvio = "1"
            End If

            If optTipoInvio_2.Checked = True Then
                TipoInvio = "2"
            End If


            If optDATIAGGREGATI.Checked = True Then
                TipoArchivio = "A"
            End If
            If optDATIANALITICI.Checked = True Then
                TipoArchivio = "D"
            End If
            If optBL.Checked = True Then
                TipoArchivio = "BL"
            End If
            If optSE.Checked = True Then
                TipoArchivio = "SE"
            End If


            ' For A, D and BL, the front page is looked up by company, send type and data type
            ' together. The existing row decides whether a new or a stored model is opened.
            Select Case TipoArchivio
                Case "A", "D", "BL"
                    rs = New ADODB.Recordset
                    rs.Open("SELECT * FROM [AB_FRONTESPIZIO] WHERE CodiceAna='" & Replace(CodAnaAzienda, "'", "''") & "' AND TIPOINVIO='" & TipoInvio & "' AND TIPO_DATI='" & TipoArchivio & "'", Base, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
                    ' ModelloNuovo is shared state: True when no front page matches.
                    ModelloNuovo = rs.EOF

                    If ModelloNuovo Then
                        rs.Close()

                        ' In every branch CreaColonne is called before RichiamaModelloEsistente,
                        ' and frmDaAprire is set before Close.
                        frmModello.CreaColonne(TipoInvio, txtPROTOCOLLO_SOST_ANN.Text, txtPROTOCOLLO.Text, TipoArchivio)
                        ' For a new model with a non-zero send type, the ID of the company's
                        ' send-type "0" front page of the same data type is passed with True, or 0
                        ' with True when none exists. Send type 0 passes 0 with False.
                        If TipoInvio <> "0" Then
                            rsFrontespizio = New ADODB.Recordset
                            rsFrontespizio.Open("SELECT * FROM [AB_FRONTESPIZIO] WHERE CodiceAna='" & Replace(CodAnaAzienda, "'", "''") & "' AND TIPOINVIO='0' AND TIPO_DATI='" & TipoArchivio & "'", Base, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
                            If Not rsFrontespizio.EOF Then
                                frmModello.RichiamaModelloEsistente(rsFrontespizio.Fields("ID").Value, True)
                            Else
                                frmModello.RichiamaModelloEsistente(0, True)
                            End If
                            rsFrontespizio.Close()
                        Else
                            frmModello.RichiamaModelloEsistente(0, False)
                        End If
                        ' Setting this before Close makes FormClosing show frmModello and skip the
                        ' save, which already ran at the start of this handler.
                        frmDaAprire = "frmModello"

                        Me.Close()
                        Me.Dispose()
                    Else
                        ' For an existing model, stored protocol values replace what the user
                        ' typed before they reach CreaColonne.
                        If IsDBNull(rs.Fields("PROTOCOLLO_SOST_ANN").Value) = False Then
                            txtPROTOCOLLO_SOST_ANN.Text = rs.Fields("PROTOCOLLO_SOST_ANN").Value
                        End If

                        If IsDBNull(rs.Fields("PROTOCOLLO").Value) = False Then
                            txtPROTOCOLLO.Text = rs.Fields("PROTOCOLLO").Value
                        End If

                        frmModello.CreaColonne(TipoInvio, txtPROTOCOLLO_SOST_ANN.Text, txtPROTOCOLLO.Text, TipoArchivio)

                        frmModello.RichiamaModelloEsistente(rs.Fields("ID").Value, False)

                        frmDaAprire = "frmModello"
                        rs.Close()

                        Me.Close()
                        Me.Dispose()
                    End If

                ' SE goes through frmSceltaModello; cancelling it leaves this form open with the
                ' data already saved.
                Case "SE"

                    frmSceltaModello.SceltaModello(TipoInvio, TipoArchivio)
                    If frmSceltaModello.ShowDialog = Windows.Forms.DialogResult.Cancel Then
                        Exit Sub
                    End If

                    ' ModelloNuovo is not assigned in this branch; its value after the dialog
                    ' chooses between a blank model and a search among saved ones.
                    If ModelloNuovo Then

                        frmModello.CreaColonne(TipoInvio, txtPROTOCOLLO_SOST_ANN.Text, txtPROTOCOLLO.Text, TipoArchivio)
                        frmModello.RichiamaModelloEsistente(0, False)
                        frmDaAprire = "frmModello"

                        Me.Close()
                        Me.Dispose()
                    Else
                        ' RisultatoRicerca holds the chosen model ID as text, converted with CLng.
                        ' It is empty when nothing was picked.
                        frmRicerca.CortruisciRicerca("Modelli", TipoArchivio)
                        frmRicerca.ShowDialog()

                        If RisultatoRicerca <> "" Then
                            frmModello.CreaColonne(TipoInvio, txtPROTOCOLLO_SOST_ANN.Text, txtPROTOCOLLO.Text, TipoArchivio)

                            frmModello.RichiamaModelloEsistente(CLng(RisultatoRicerca), False)

                            frmDaAprire = "frmModello"
                            Me.Close()
                            Me.Dispose()
                        Else

                            ' With no search result, the form closes to frmModello only when the
                            ' shared InserisciNuovo is True; otherwise it stays open.
                            If InserisciNuovo = True Then
                                frmDaAprire = "frmModello"
                                Me.Close()
                                Me.Dispose()
                            End If
                        End If
                    End If
            End Select
        End If

    End Sub

    ''' <summary>
    ''' frmDaAprire keeps its default here, so FormClosing saves and reopens frmInputAzienda.
    ''' </summary>
    Private Sub cmdCambioAzienda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCambioAzienda.Click

        Me.Close()

    End Sub

    ''' <summary>
    ''' The handler fires for both the button being checked and the one being unchecked, so it runs
    ''' twice per switch; the end state depends only on the final selection. The protocol fields
    ''' reset to 0 and are enabled only for non-zero send types. For those, they are prefilled from
    ''' the first AB_FRONTESPIZIO row of the company with that send type, whatever its data type.
    ''' </summary>
    Private Sub optTipoInvio_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optTipoInvio_0.CheckedChanged, optTipoInvio_1.CheckedChanged, optTipoInvio_2.CheckedChanged

        txtPROTOCOLLO_SOST_ANN.Text = 0
        txtPROTOCOLLO.Text = 0
        Label15.Enabled = Not (optTipoInvio_0.Checked)
        Label18.Enabled = Not (optTipoInvio_0.Checked)
        txtPROTOCOLLO_SOST_ANN.Enabled = Not (optTipoInvio_0.Checked)
        txtPROTOCOLLO.Enabled = Not (optTipoInvio_0.Checked)

        Dim TipoInvio As String = "0"
        Dim rs As ADODB.Recordset
        If optTipoInvio_0.Checked = True Then
            TipoInvio = "0"
        End If
        If optTipoInvio_1.Checked = True Then
            TipoInvio = "1"
        End If

        If optTipoInvio_2.Checked = True Then
            TipoInvio = "2"
        End If

        If TipoInvio <> "0" Then
            rs = New ADODB.Recordset
            rs.Open("SELECT * FROM [AB_FRONTESPIZIO] WHERE CodiceAna='" & Replace(CodAnaAzienda, "'", "''") & "' AND TIPOINVIO='" & TipoInvio & "'", Base, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)

            If Not rs.EOF Then
                If IsDBNull(rs.Fields("PROTOCOLLO_SOST_ANN").Value) = False Then
                    txtPROTOCOLLO_SOST_ANN.Text = rs.Fields("PROTOCOLLO_SOST_ANN").Value
                End If

                If IsDBNull(rs.Fields("PROTOCOLLO").Value) = False Then
                    txtPROTOCOLLO.Text = rs.Fields("PROTOCOLLO").Value
                End If

            End If
            rs.Close()
        End If

    End Sub

    ''' <summary>
    ''' The Select on the sender name allows more help buttons to share this handler. The picked
    ''' activity code is stored without dots, matching the Load format.
    ''' </summary>
    Private Sub cmdHelp3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdHelp3.Click
        Dim NomeControlloChiamante As String

        NomeControlloChiamante = CType(sender, Button).Name

        Select Case NomeControlloChiamante
            Case "cmdHelp3"

                frmRicerca.CortruisciRicerca("_CODICEATTIVITA", "")
                frmRicerca.ShowDialog()

                If RisultatoRicerca <> "" Then
                    txtCODATTIVITA.Text = Replace(RisultatoRicerca, ".", "")
                End If

        End Select

    End Sub

    ''' <summary>
    ''' Any date field whose text IsDate rejects (for example "31/02/1980") is emptied on losing
    ''' focus, so saves receive either a valid date or "".
    ''' </summary>
    Private Sub txtDATA_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDATANASCITA.LostFocus, txtDDDataFine.LostFocus, txtDDDataInizio.LostFocus, txtDDDATANASCITA.LostFocus
        Dim NomeControlloChiamante As String

        NomeControlloChiamante = CType(sender, Janus.Windows.GridEX.EditControls.MaskedEditBox).Name

        Select Case NomeControlloChiamante

            Case "txtDATANASCITA"
                If IsDate(txtDATANASCITA.Text) = False Then
                    txtDATANASCITA.Text = ""
                End If
            Case "txtDDDataFine"
                If IsDate(txtDDDataFine.Text) = False Then
                    txtDDDataFine.Text = ""
                End If
            Case "txtDDDataInizio"
                If IsDate(txtDDDataInizio.Text) = False Then
                    txtDDDataInizio.Text = ""
                End If
            Case "txtDDDATANASCITA"
                If IsDate(txtDDDATANASCITA.Text) = False Then
                    txtDDDATANASCITA.Text = ""
                End If

        End Select

    End Sub

    Private Sub optDATIAGGREGATI_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optDATIAGGREGATI.CheckedChanged

    End Sub
End Class
