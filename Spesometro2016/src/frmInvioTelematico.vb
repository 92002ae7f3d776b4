''' <summary>
''' "Invia file": writes the current company's return as the fixed-width telematic file that
''' frmImportaFile reads back, and marks the return sent (AB_FRONTESPIZIO.INVIATO).
''' Every record is 1897 characters, then "A" at column 1898 and CR LF. A is the supplier header,
''' B the frontispiece, C the FA/SA/BL fields, D the FE...SE fields, E the totals and Z the record
''' counts. C, D and E carry from column 90 up to 75 fields of 24 characters: an 8-character code
''' (section, row in the module, field) and a 16-character value.
''' </summary>
Public Class frmInvioTelematico

    Private CFAzienda As String = ""
    ' The records written so far, the C or D record being filled, its field count and the module
    ' counter (columns 18-25 of C and D).
    Private Righe As List(Of String)
    Private RecordCorrente As String = ""
    Private NumeroCampi As Integer = 0
    Private Modulo As Integer = 0

    ''' <summary>
    ''' Lists the company's returns, newest first, and selects the newest one not yet sent: Salva
    ''' clears INVIATO, so that is the return just saved.
    ''' </summary>
    Private Sub frmInvioTelematico_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error GoTo ERR_Load
        Dim rs As ADODB.Recordset
        Dim Scelto As Object = Nothing
        Dim Primo As Object = Nothing

        rs = Apri("SELECT * FROM AB_AZIENDE WHERE CodiceAna=?", CodAnaAzienda)
        If Not rs.EOF Then
            CFAzienda = Convert.ToString(rs.Fields("CF").Value)
            If DaValore(rs.Fields("Persona").Value) Then
                lblAzienda.Text = Convert.ToString(rs.Fields("COGNOME").Value) & " " & Convert.ToString(rs.Fields("NOME").Value)
            Else
                lblAzienda.Text = Convert.ToString(rs.Fields("RS").Value)
            End If
            lblAzienda.Text = lblAzienda.Text & " - " & CFAzienda
        End If
        rs.Close()

        cmbModello.Items.Clear()
        rs = Apri("SELECT * FROM AB_FRONTESPIZIO WHERE CodiceAna=? ORDER BY ID DESC", CodAnaAzienda)
        Do While Not rs.EOF
            Dim Testo As String = "Anno " & Convert.ToString(rs.Fields("ANNO").Value)
            If Convert.ToString(rs.Fields("MESE").Value) <> "" Then Testo = Testo & " periodo " & Convert.ToString(rs.Fields("MESE").Value)
            Testo = Testo & " - dati " & Convert.ToString(rs.Fields("TIPO_DATI").Value)
            Select Case Convert.ToString(rs.Fields("TIPOINVIO").Value)
                Case "1"
                    Testo = Testo & " - sostitutiva"
                Case "2"
                    Testo = Testo & " - annullamento"
                Case Else
                    Testo = Testo & " - ordinaria"
            End Select
            If DaValore(rs.Fields("INVIATO").Value) Then
                Testo = Testo & " - già inviata"
            ElseIf Scelto Is Nothing Then
                Scelto = rs.Fields("ID").Value
            End If
            If Primo Is Nothing Then Primo = rs.Fields("ID").Value
            cmbModello.Items.Add(Testo, rs.Fields("ID").Value)
            rs.MoveNext()
        Loop
        rs.Close()
        If Scelto Is Nothing Then Scelto = Primo
        If Not Scelto Is Nothing Then cmbModello.SelectedValue = Scelto

        Exit Sub
ERR_Load:
        If GestioneERRORE(Err.Number, Err.Description, Me.Text & " frmInvioTelematico_Load", False) <> "N" Then Resume Next
    End Sub

    Private Sub cmdCrea_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCrea.Click
        If cmbModello.SelectedValue Is Nothing Then
            MsgBox("Nessuna comunicazione da inviare per questa azienda.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, Me.Text)
            Exit Sub
        End If

        SaveFileDialog.FileName = "Spesometro_" & CFAzienda & ".txt"
        SaveFileDialog.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)
        If SaveFileDialog.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub

        If CreaFileTelematico(CLng(cmbModello.SelectedValue), SaveFileDialog.FileName) Then
            MsgBox("File telematico creato:" & vbCrLf & SaveFileDialog.FileName, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, Me.Text)
            Me.Close()
        End If
    End Sub

    Private Sub cmdAnnulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnnulla.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Goes back to the company's data, as frmModello does when no file is sent.
    ''' </summary>
    Private Sub frmInvioTelematico_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        frmGestioneModello.Show()
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Writes return ID to NomeFile and marks it sent. False, after a message, when it fails; the
    ''' return then stays unsent.
    ''' </summary>
    Public Function CreaFileTelematico(ByVal ID As Long, ByVal NomeFile As String) As Boolean
        Try
            Dim rsF As ADODB.Recordset = Apri("SELECT * FROM AB_FRONTESPIZIO WHERE ID=?", ID)
            Dim rsA As ADODB.Recordset = Apri("SELECT * FROM AB_AZIENDE WHERE CodiceAna=?", Convert.ToString(rsF.Fields("CodiceAna").Value))

            Righe = New List(Of String)
            RecordCorrente = ""
            Modulo = 0
            CFAzienda = Convert.ToString(rsA.Fields("CF").Value)
            Dim TipoDati As String = Convert.ToString(rsF.Fields("TIPO_DATI").Value)
            Dim TipoImpegno As String = Convert.ToString(rsF.Fields("TIPO_IMPEGNO").Value)
            Dim Intermediario As String = Trim(Convert.ToString(rsA.Fields("INTERMEDIARIOCF").Value))

            ' A: the supplier; columns 21-22 give TIPO_IMPEGNO back ("01" = 1, "10" = 2).
            Dim A As String = NuovoRecord("A", 0)
            Mid(A, 16, 5) = "NSP00"
            Mid(A, 21, 2) = If(TipoImpegno = "2", "10", "01")
            Mid(A, 23, 16) = Campo(If(Intermediario <> "", Intermediario, CFAzienda), 16)
            Righe.Add(A)

            ' B: the frontispiece, at the columns frmImportaFile takes.
            Dim B As String = NuovoRecord("B", 1)
            For i As Integer = 0 To 2
                Mid(B, 90 + i, 1) = If(Convert.ToString(rsF.Fields("TIPOINVIO").Value) = CStr(i), "1", "0")
            Next
            Mid(B, 93, 17) = Campo(rsF.Fields("PROTOCOLLO_SOST_ANN").Value, 17)
            Mid(B, 110, 6) = Campo(rsF.Fields("PROTOCOLLO").Value, 6)
            Mid(B, 116, 1) = If(TipoDati = "A" Or TipoDati = "BL", "1", "0")
            Mid(B, 117, 1) = If(TipoDati = "D" Or TipoDati = "SE", "1", "0")
            Dim Quadri() As String = {"FA", "SA", "BL", "FE", "FR", "NE", "NR", "DF", "FN", "SE", "TU"}
            For i As Integer = 0 To UBound(Quadri)
                Mid(B, 118 + i, 1) = If(DaValore(rsF.Fields(Quadri(i)).Value), "1", "0")
            Next
            ' Column 129: the totals (TA), always in the E record.
            Mid(B, 129, 1) = "1"
            Mid(B, 130, 11) = Campo(rsA.Fields("PARTITAIVA").Value, 11)
            Mid(B, 141, 6) = Campo(Replace(Convert.ToString(rsA.Fields("CODATTIVITA").Value), ".", ""), 6)
            Mid(B, 147, 12) = Campo(rsA.Fields("TELEFONO").Value, 12)
            Mid(B, 159, 12) = Campo(rsA.Fields("FAX").Value, 12)
            Mid(B, 171, 50) = Campo(rsA.Fields("EMAIL").Value, 50)
            If DaValore(rsA.Fields("Persona").Value) Then
                Mid(B, 221, 24) = Campo(rsA.Fields("COGNOME").Value, 24)
                Mid(B, 245, 20) = Campo(rsA.Fields("NOME").Value, 20)
                Mid(B, 265, 1) = Campo(rsA.Fields("SESSO").Value, 1)
                Mid(B, 266, 8) = Campo(Data8(rsA.Fields("DATANASCITA").Value), 8)
                Mid(B, 274, 40) = Campo(rsA.Fields("COMUNENASCITA").Value, 40)
                Mid(B, 314, 2) = Campo(rsA.Fields("PROVINCIANASCITA").Value, 2)
            Else
                Mid(B, 316, 60) = Campo(rsA.Fields("RS").Value, 60)
            End If
            Mid(B, 376, 4) = Campo(rsF.Fields("ANNO").Value, 4)
            Mid(B, 380, 2) = Campo(rsF.Fields("MESE").Value, 2)
            Mid(B, 382, 16) = Campo(rsA.Fields("DDCodiceFiscale").Value, 16)
            Mid(B, 398, 2) = Campo(rsA.Fields("DDCodiceCarica").Value, 2)
            Mid(B, 400, 8) = Campo(Data8(rsA.Fields("DDDataInizio").Value), 8)
            Mid(B, 408, 8) = Campo(Data8(rsA.Fields("DDDataFine").Value), 8)
            Mid(B, 416, 24) = Campo(rsA.Fields("DDCOGNOME").Value, 24)
            Mid(B, 440, 20) = Campo(rsA.Fields("DDNOME").Value, 20)
            Mid(B, 460, 1) = Campo(rsA.Fields("DDSesso").Value, 1)
            Mid(B, 461, 8) = Campo(Data8(rsA.Fields("DDDATANASCITA").Value), 8)
            Mid(B, 469, 40) = Campo(rsA.Fields("DDCOMUNENASCITA").Value, 40)
            Mid(B, 509, 2) = Campo(rsA.Fields("DDPROVINCIANASCITA").Value, 2)
            Mid(B, 511, 60) = Campo(rsA.Fields("DDRS").Value, 60)
            Mid(B, 571, 16) = Campo(Intermediario, 16)
            Mid(B, 587, 5) = Campo(rsA.Fields("INTERMEDIARIONCAF").Value, 5)
            Mid(B, 592, 1) = Campo(TipoImpegno, 1)
            Mid(B, 594, 8) = Campo(Data8(rsF.Fields("DATAIMPEGNO").Value), 8)
            Righe.Add(B)
            rsA.Close()

            ' C and D: every field of every row, in field order, so that frmImportaFile sees a new
            ' row where the field number goes back. Rows per module as on the printed pages.
            ' Kinds: T text, N number, D date, F flag ("X" gives "1").
            ScriviQuadro(ID, "C", "FA", 3, {"PIVA", "CF", "DOC_RIEPILOGATIVO:F", "N_ATTIVE:N", "N_PASSIVE:N", "NOLEGGIO_LEASING", "ATTIVE_IMPONIBILE:N", "ATTIVE_IMPOSTA:N", "ATTIVE_IVA_NO_ESPOSTA:N", "ATTIVE_NC:N", "ATTIVE_IMPOSTA_NC:N", "PASSIVE_IMPONIBILE:N", "PASSIVE_IMPOSTA:N", "PASSIVE_IVA_NO_ESPOSTA:N", "PASSIVE_NC:N", "PASSIVE_IMPOSTA_NC:N"})
            ScriviQuadro(ID, "C", "SA", 10, {"CF", "N_OPERAZIONI:N", "IMPORTO:N", "NOLEGGIO_LEASING"})
            ' BL has one row per module; its codes carry the group (1-8) and the field in it.
            ScriviQuadro(ID, "C", "BL", 1, {"COGNOME", "NOME", "DATA_NASCITA:D", "COMUNE_NASCITA", "PROVINCIA_NASCITA", "STATO_ESTERO_DOMICILIO", "DENOMINAZIONE", "CITTA_SEDE_LEGALE", "STATO_ESTERO_SEDE_LEGALE", "INDIRIZZO_SEDE_LEGALE", "CODICE_IVA", "OP_BL:F", "OP_NO_RESIDENTI:F", "ACQ_SERVIZI_NO_RESIDENTI:F", "A_IMPONIBILE:N", "A_IMPOSTA:N", "A_IMPORTO_BENI:N", "A_IMPORTO_SERVIZI:N", "A_NC_IMPONIBILE:N", "A_NC_IMPOSTA:N", "P_IMPONIBILE:N", "P_IMPOSTA:N", "P_IMPORTO_NO_IVA:N", "P_NC_IMPONIBILE:N", "P_NC_IMPOSTA:N"}, _
                         {"001001", "001002", "001003", "001004", "001005", "001006", "001007", "001008", "001009", "001010", "002001", "002002", "002003", "002004", "003001", "003002", "004001", "004002", "005001", "005002", "006001", "006002", "007001", "008001", "008002"})
            ScriviQuadro(ID, "D", "FE", 6, {"PARTITA_IVA", "CODICE_FISCALE", "DOC_RIEPILOGATIVO:F", "IVA_NON_ESPOSTA:F", "NOLEGGIO_LEASING", "AUTOFATTURA:F", "DATA_DOC:D", "DATA_REG:D", "N_DOC", "IMPORTO:N", "IMPOSTA:N", "CONFERMA_IMPORTO:F"})
            ScriviQuadro(ID, "D", "FR", 6, {"PARTITA_IVA", "DOC_RIEPILOGATIVO:F", "DATA_DOC:D", "DATA_REG:D", "IVA_NON_ESPOSTA:F", "OP_REV_CHARGE:F", "AUTOFATTURA:F", "IMPORTO:N", "IMPOSTA:N", "CONFERMA_IMPORTO:F"})
            ScriviQuadro(ID, "D", "NE", 9, {"PARTITA_IVA", "CODICE_FISCALE", "DATA_DOC:D", "DATA_REG:D", "N_DOC", "IMPORTO:N", "IMPOSTA:N", "CONFERMA_IMPORTO:F"})
            ScriviQuadro(ID, "D", "NR", 10, {"PARTITA_IVA", "DATA_DOC:D", "DATA_REG:D", "IMPORTO:N", "IMPOSTA:N", "CONFERMA_IMPORTO:F"})
            ScriviQuadro(ID, "D", "DF", 10, {"CF", "DATA_OP:D", "IMPORTO:N", "NOLEGGIO_LEASING", "CONFERMA_IMPORTO:F"})
            ScriviQuadro(ID, "D", "FN", 3, {"COGNOME", "NOME", "DATA_NASCITA:D", "COMUNE_NASCITA", "PROVINCIA_NASCITA", "STATO_ESTERO_DOMICILIO", "DENOMINAZIONE", "CITTA_SEDE_LEGALE", "STATO_ESTERO_SEDE_LEGALE", "INDIRIZZO_SEDE_LEGALE", "DATA_DOC:D", "DATA_REG:D", "N_DOC", "NOLEGGIO_LEASING", "IMPORTO:N", "IMPOSTA:N", "CONFERMA_IMPORTO:F"})
            ScriviQuadro(ID, "D", "SE", 3, {"COGNOME", "NOME", "DATA_NASCITA:D", "COMUNE_NASCITA", "PROVINCIA_NASCITA", "STATO_ESTERO_DOMICILIO", "DENOMINAZIONE", "CITTA_SEDE_LEGALE", "STATO_ESTERO_SEDE_LEGALE", "INDIRIZZO_SEDE_LEGALE", "CODICE_IVA", "DATA_DOC:D", "DATA_REG:D", "N_DOC", "IMPORTO:N", "IMPOSTA:N", "CONFERMA_IMPORTO:F"})
            ScriviQuadro(ID, "D", "TU", 3, {"COGNOME", "NOME", "DATA_NASCITA:D", "COMUNE_NASCITA", "PROVINCIA_NASCITA", "CITTA_ESTERO_RESIDENZA", "STATO_ESTERO_RESIDENZA", "INDIRIZZO_RESIDENZA", "DATA_DOC:D", "DATA_REG:D", "N_DOC", "IMPORTO:N", "IMPOSTA:N", "CONFERMA_IMPORTO:F"})

            ' E: the totals of the frontispiece.
            Dim E As String = NuovoRecord("E", 1)
            Dim Totali() As String = {"TA001001FA001", "TA002001SA002", "TA003001BL003_1", "TA003002BL003_2", "TA003003BL003_3", "TA004001FE004_1", "TA004002FE004_2", "TA005001FR005_1", "TA005002FR005_2", "TA006001NE006", "TA007001NR007", "TA008001DF008", "TA009001FN009", "TA010001SE010", "TA011001TU011"}
            For i As Integer = 0 To UBound(Totali)
                Mid(E, 90 + i * 24, 24) = Strings.Left(Totali(i), 8) & Valori(rsF.Fields(Mid(Totali(i), 9)).Value, "N")(0)
            Next
            Righe.Add(E)
            rsF.Close()

            ' Z: how many B, C, D and E records the file holds.
            Dim Z As String = NuovoRecord("Z", 0)
            Dim Tipi As String = "BCDE"
            For i As Integer = 0 To 3
                Dim Conta As Integer = 0
                For Each Riga As String In Righe
                    If Strings.Left(Riga, 1) = Mid(Tipi, i + 1, 1) Then Conta = Conta + 1
                Next
                Mid(Z, 16 + i * 9, 9) = Format(Conta, "000000000")
            Next
            Righe.Add(Z)

            Using Scrittore As New IO.StreamWriter(NomeFile, False)
                For Each Riga As String In Righe
                    Scrittore.Write(Riga & vbCrLf)
                Next
            End Using

            rsF = Apri("SELECT * FROM AB_FRONTESPIZIO WHERE ID=?", ID)
            rsF.Fields("INVIATO").Value = True
            rsF.Update()
            rsF.Close()
            Return True
        Catch ex As Exception
            MsgBox("Errore durante la creazione del file. " & ex.Message, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, Me.Text)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Adds the rows of section table Sigla for return ID as C or D fields. Campi names the
    ''' columns in field order, each with its kind after ":" (none for text). The code is Sigla,
    ''' the row in the module and the field number, or Sigla and Codici(field) when given.
    ''' </summary>
    Private Sub ScriviQuadro(ByVal ID As Long, ByVal Tipo As String, ByVal Sigla As String, ByVal RighePerModulo As Integer, ByVal Campi() As String, Optional ByVal Codici() As String = Nothing)
        Dim rs As ADODB.Recordset = Apri("SELECT * FROM " & Sigla & " WHERE ID=? ORDER BY PROGRESSIVO", ID)
        Dim Riga As Integer = 0
        Do While Not rs.EOF
            If Riga Mod RighePerModulo = 0 Then
                ChiudiRecord()
                Modulo = Modulo + 1
            End If
            For f As Integer = 0 To UBound(Campi)
                Dim Parti() As String = Split(Campi(f), ":")
                Dim Codice As String
                If Codici Is Nothing Then
                    Codice = Sigla & Format(Riga Mod RighePerModulo + 1, "000") & Format(f + 1, "000")
                Else
                    Codice = Sigla & Codici(f)
                End If
                For Each Valore As String In Valori(rs.Fields(Parti(0)).Value, If(Parti.Length > 1, Parti(1), "T"))
                    If RecordCorrente = "" Then
                        RecordCorrente = NuovoRecord(Tipo, Modulo)
                        NumeroCampi = 0
                    End If
                    Mid(RecordCorrente, 90 + NumeroCampi * 24, 24) = Codice & Valore
                    NumeroCampi = NumeroCampi + 1
                    If NumeroCampi = 75 Then ChiudiRecord()
                Next
            Next
            Riga = Riga + 1
            rs.MoveNext()
        Loop
        rs.Close()
        ChiudiRecord()
    End Sub

    Private Sub ChiudiRecord()
        If RecordCorrente <> "" Then Righe.Add(RecordCorrente)
        RecordCorrente = ""
    End Sub

    ''' <summary>
    ''' A blank record of type Tipo ending with "A" at column 1898; B to E carry the company's tax
    ''' code (2-17) and the module number (18-25).
    ''' </summary>
    Private Function NuovoRecord(ByVal Tipo As String, ByVal NumeroModulo As Integer) As String
        Dim Riga As String = Tipo & Space(1896) & "A"
        If Tipo <> "A" And Tipo <> "Z" Then
            Mid(Riga, 2, 16) = Campo(CFAzienda, 16)
            Mid(Riga, 18, 8) = Format(NumeroModulo, "00000000")
        End If
        Return Riga
    End Function

    ''' <summary>
    ''' The 16-character values of one field. Numbers, dates (ddmmyyyy) and flags ("1"/"0") are
    ''' right-aligned. Text is left-aligned; text longer than 16 goes on in further values that
    ''' start with "+" and hold up to 15 characters each, which frmImportaFile joins back.
    ''' </summary>
    Private Function Valori(ByVal Valore As Object, ByVal Tipo As String) As List(Of String)
        Dim Risultato As New List(Of String)
        Select Case Tipo
            Case "N"
                Risultato.Add(Strings.Right(Space(16) & If(IsNumeric(Valore), CStr(CLng(Valore)), "0"), 16))
            Case "D"
                Risultato.Add(Strings.Right(Space(16) & Data8(Valore), 16))
            Case "F"
                Risultato.Add(Strings.Right(Space(16) & If(DaXABoolean(Valore), "1", "0"), 16))
            Case Else
                Dim Testo As String = Trim(Convert.ToString(Valore))
                Dim p As Integer = 1
                Do
                    ' A piece never ends with a blank, which the reader would trim away: the
                    ' blank goes on to the next piece.
                    Dim n As Integer = If(p = 1, 16, 15)
                    Do While n > 1 And Mid(Testo, p + n - 1, 1) = " "
                        n = n - 1
                    Loop
                    Risultato.Add(Campo(If(p = 1, "", "+") & Mid(Testo, p, n), 16))
                    p = p + n
                Loop While p <= Len(Testo)
        End Select
        Return Risultato
    End Function

    ''' <summary>
    ''' Text cut or filled with blanks to Lunghezza; Null gives blanks.
    ''' </summary>
    Private Function Campo(ByVal Valore As Object, ByVal Lunghezza As Integer) As String
        Return Strings.Left(Convert.ToString(Valore) & Space(Lunghezza), Lunghezza)
    End Function

    ''' <summary>
    ''' A date as ddmmyyyy ("" when there is none), from a Date or from dd/mm/yyyy text.
    ''' </summary>
    Private Function Data8(ByVal Valore As Object) As String
        If TypeOf Valore Is Date Then Return Format(Valore, "ddMMyyyy")
        Dim Testo As String = Replace(Convert.ToString(Valore), "/", "")
        If Len(Testo) = 8 And IsNumeric(Testo) Then Return Testo
        If IsDate(Valore) Then Return Format(CDate(Valore), "ddMMyyyy")
        Return ""
    End Function

    ''' <summary>
    ''' A Yes/No column as Boolean; Null gives False.
    ''' </summary>
    Private Function DaValore(ByVal Valore As Object) As Boolean
        If IsDBNull(Valore) Or Valore Is Nothing Then Return False
        Return CBool(Valore)
    End Function

    ''' <summary>
    ''' Opens Sql with its one "?" bound to Valore: text for a String, else a whole number.
    ''' </summary>
    Private Function Apri(ByVal Sql As String, ByVal Valore As Object) As ADODB.Recordset
        Dim cmd As New ADODB.Command
        cmd.ActiveConnection = Base
        cmd.CommandText = Sql
        If TypeOf Valore Is String Then
            cmd.Parameters.Append(cmd.CreateParameter("P1", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 255, Valore))
        Else
            cmd.Parameters.Append(cmd.CreateParameter("P1", ADODB.DataTypeEnum.adInteger, ADODB.ParameterDirectionEnum.adParamInput, 4, Valore))
        End If
        Dim rs As New ADODB.Recordset
        rs.Open(cmd, , ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        Return rs
    End Function

End Class
