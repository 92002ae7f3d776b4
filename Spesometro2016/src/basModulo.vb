Public Module basModulo

#Region "Globali"
    ''' <summary>
    ''' The program's database, opened at start-up from CartellaDtb with the connection string
    ''' ConnessioneVista.
    ''' </summary>
    Public Base As ADODB.Connection
    Public CartellaDtb As String = ""
    Public ConnessioneVista As String = ""

    ''' <summary>
    ''' Row buffer shared by the grids, the record dialogs and the imports: index 0 is the "saved"
    ''' flag ("1"), 1 to 26 the fields of a row in the grid's column order.
    ''' </summary>
    Public Dato(26) As Object

    ''' <summary>
    ''' CodiceAna of the current company; "" while a new company is being entered.
    ''' </summary>
    Public CodAnaAzienda As String = ""
    ''' <summary>
    ''' The program the current company comes from (AB_AZIENDE ABACO, GESTIONALE, PARCELLAZIONE).
    ''' </summary>
    Public AziendaAbaco As Boolean = False
    Public AziendaGestionale As Boolean = False
    Public AziendaParcellazione As Boolean = False

    ''' <summary>
    ''' True while an import adds rows, so that AggiungiRiga leaves the totals to the end.
    ''' </summary>
    Public InsRigoDaImportazione As Boolean = False

    ''' <summary>After an import stopped on an error: the return editor usable again, as at the end of an import.</summary>
    Public Sub RiabilitaModello()
        InsRigoDaImportazione = False
        frmModello.stbPanelLeftTempo.Visible = False
        frmModello.pgbTempo.Visible = False
        frmModello.Enabled = True
        frmModello.UseWaitCursor = False
        frmModello.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Answers of frmSceltaModello and frmRicerca.
    ''' </summary>
    Public ModelloNuovo As Boolean = False
    Public InserisciNuovo As Boolean = False
    Public RisultatoRicerca As String = ""

    ''' <summary>
    ''' Year of the returns of type A, D and BL.
    ''' </summary>
    Public Const ANNO_RIFERIMENTO As Integer = 2015
#End Region

#Region "Archivi dei programmi di origine"
    ''' <summary>
    ''' The accounting programs' databases the imports read, each opened by its own opener from
    ''' the path held in a setting (Spesometro2016\Costanti\...): the Abaco/Jalvevio database
    ''' (DatabaseJalvevio), the ZallaFen/Mondo Jalvevio invoicing database
    ''' (DatabaseMondoJalvevioFatturazione) and the Parcellazione database
    ''' (DatabaseMondoJalvevioParcellazione).
    ''' </summary>
    Public BaseJalvevio As ADODB.Connection
    Public BaseMondoJalvevioFatturazione As ADODB.Connection
    Public BaseMondoJalvevioParcellazione As ADODB.Connection

    Public Function ApriDBJalvevio() As Boolean
        Return ApriDBOrigine(BaseJalvevio, "DatabaseJalvevio")
    End Function

    Public Function ApriDBMondoJalvevio() As Boolean
        Return ApriDBOrigine(BaseMondoJalvevioFatturazione, "DatabaseMondoJalvevioFatturazione")
    End Function

    Public Function ApriDBMondoJalvevioParcellazione() As Boolean
        Return ApriDBOrigine(BaseMondoJalvevioParcellazione, "DatabaseMondoJalvevioParcellazione")
    End Function

    ''' <summary>
    ''' False when the setting is empty (the program is not installed: nothing is said), or when the
    ''' file it names is missing or does not open (a message names the file and the setting).
    ''' </summary>
    Private Function ApriDBOrigine(ByRef Connessione As ADODB.Connection, ByVal Impostazione As String) As Boolean
        Dim Percorso As String = GetSetting("Spesometro2016", "Costanti", Impostazione, "")
        If Percorso = "" Then Return False
        Try
            If Not System.IO.File.Exists(Percorso) Then Throw New System.IO.FileNotFoundException("file non trovato")
            Connessione = New ADODB.Connection
            Connessione.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Percorso & ";"
            Connessione.Open()
            Return True
        Catch ex As Exception
            MsgBox("Impossibile aprire l'archivio " & Percorso & " (impostazione Spesometro2016\Costanti\" & Impostazione & "): " & ex.Message, MsgBoxStyle.Exclamation, "Archivio di origine")
            Return False
        End Try
    End Function
#End Region

#Region "Anagrafiche"
    ''' <summary>
    ''' Writes the company into AB_AZIENDE. With CodAnaAzienda set, that row is updated. With
    ''' CodAnaAzienda "" a company is added and CodAnaAzienda set to its code: the source program's
    ''' code (CodiceAnaOrigine) when one is given, so that the imports find the company in the
    ''' source database, else the next free number; a row with that code already there is updated.
    ''' </summary>
    Public Sub SalvaAB_AZIENDE(ByVal CF As Object, ByVal PARTITAIVA As Object, ByVal CODATTIVITA As Object, ByVal EMAIL As Object, ByVal TELEFONO As Object, ByVal FAX As Object, ByVal Persona As Object, ByVal COGNOME As Object, ByVal NOME As Object, ByVal SESSO As Object, ByVal DATANASCITA As Object, ByVal COMUNENASCITA As Object, ByVal PROVINCIANASCITA As Object, ByVal RS As Object, ByVal DDCodiceFiscale As Object, ByVal DDCodiceCarica As Object, ByVal DDDataInizio As Object, ByVal DDDataFine As Object, ByVal DDCOGNOME As Object, ByVal DDNOME As Object, ByVal DDSesso As Object, ByVal DDDATANASCITA As Object, ByVal DDCOMUNENASCITA As Object, ByVal DDPROVINCIANASCITA As Object, ByVal DDRS As Object, ByVal INTERMEDIARIOCF As Object, ByVal INTERMEDIARIONCAF As Object, ByVal INTERMEDIARIORS As Object, ByVal ABACO As Object, ByVal CodiceAnaOrigine As Object, ByVal GESTIONALE As Object, ByVal PARCELLAZIONE As Object)
        On Error GoTo Errori
        Dim Codice As String = CodAnaAzienda
        If Codice = "" Then
            If TypeOf CodiceAnaOrigine Is Boolean OrElse Convert.ToString(CodiceAnaOrigine) = "" Then
                Codice = CStr(ProssimoCodiceAzienda())
            Else
                Codice = Convert.ToString(CodiceAnaOrigine)
            End If
        End If

        Dim cmd As New ADODB.Command
        cmd.ActiveConnection = Base
        cmd.CommandText = "SELECT * FROM AB_AZIENDE WHERE CodiceAna=?"
        cmd.Parameters.Append(cmd.CreateParameter("CodiceAna", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 255, Codice))
        Dim Rec As New ADODB.Recordset
        Rec.Open(cmd, , ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        If Rec.EOF Then
            Rec.AddNew()
            Rec.Fields("CodiceAna").Value = Codice
        End If
        Rec.Fields("CF").Value = CF
        Rec.Fields("PARTITAIVA").Value = PARTITAIVA
        Rec.Fields("CODATTIVITA").Value = CODATTIVITA
        Rec.Fields("EMAIL").Value = EMAIL
        Rec.Fields("TELEFONO").Value = TELEFONO
        Rec.Fields("FAX").Value = FAX
        Rec.Fields("Persona").Value = CBool(Persona)
        Rec.Fields("COGNOME").Value = COGNOME
        Rec.Fields("NOME").Value = NOME
        Rec.Fields("SESSO").Value = SESSO
        Rec.Fields("DATANASCITA").Value = ValoreData(DATANASCITA)
        Rec.Fields("COMUNENASCITA").Value = COMUNENASCITA
        Rec.Fields("PROVINCIANASCITA").Value = PROVINCIANASCITA
        Rec.Fields("RS").Value = RS
        Rec.Fields("DDCodiceFiscale").Value = DDCodiceFiscale
        Rec.Fields("DDCodiceCarica").Value = DDCodiceCarica
        Rec.Fields("DDDataInizio").Value = ValoreData(DDDataInizio)
        Rec.Fields("DDDataFine").Value = ValoreData(DDDataFine)
        Rec.Fields("DDCOGNOME").Value = DDCOGNOME
        Rec.Fields("DDNOME").Value = DDNOME
        Rec.Fields("DDSesso").Value = DDSesso
        Rec.Fields("DDDATANASCITA").Value = ValoreData(DDDATANASCITA)
        Rec.Fields("DDCOMUNENASCITA").Value = DDCOMUNENASCITA
        Rec.Fields("DDPROVINCIANASCITA").Value = DDPROVINCIANASCITA
        Rec.Fields("DDRS").Value = DDRS
        Rec.Fields("INTERMEDIARIOCF").Value = INTERMEDIARIOCF
        Rec.Fields("INTERMEDIARIONCAF").Value = INTERMEDIARIONCAF
        Rec.Fields("INTERMEDIARIORS").Value = INTERMEDIARIORS
        Rec.Fields("ABACO").Value = CBool(ABACO)
        Rec.Fields("GESTIONALE").Value = CBool(GESTIONALE)
        Rec.Fields("PARCELLAZIONE").Value = CBool(PARCELLAZIONE)
        Rec.Update()
        Rec.Close()
        CodAnaAzienda = Codice
        Exit Sub
Errori:
        If GestioneERRORE(Err.Number, Err.Description, "SalvaAB_AZIENDE") <> "N" Then Resume Next
    End Sub

    ''' <summary>
    ''' One more than the highest numeric CodiceAna in AB_AZIENDE (1 for the first company).
    ''' </summary>
    Private Function ProssimoCodiceAzienda() As Long
        Dim rs As New ADODB.Recordset
        Dim Massimo As Double = 0
        rs.Open("SELECT CodiceAna FROM AB_AZIENDE", Base, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
        Do While Not rs.EOF
            Dim Codice As String = Convert.ToString(rs.Fields("CodiceAna").Value)
            If IsNumeric(Codice) AndAlso Val(Codice) > Massimo Then Massimo = Val(Codice)
            rs.MoveNext()
        Loop
        rs.Close()
        Return CLng(Int(Massimo)) + 1
    End Function

    ''' <summary>
    ''' Writes a customer/supplier into _ANA_CLI_FOR: the row with this ID when there is one, else
    ''' a new row. Returns the row's ID.
    ''' </summary>
    Public Function SalvaAnagraficha(ByVal ID As Object, ByVal COGNOME As Object, ByVal NOME As Object, ByVal DATA_NASCITA As Object, ByVal COMUNE_NASCITA As Object, ByVal PROVINCIA_NASCITA As Object, ByVal STATO_ESTERO_DOMICILIO As Object, ByVal DENOMINAZIONE As Object, ByVal CITTA_SEDE_LEGALE As Object, ByVal STATO_ESTERO_SEDE_LEGALE As Object, ByVal INDIRIZZO_SEDE_LEGALE As Object, ByVal CODICE_IVA As Object) As Long
        On Error GoTo Errori
        Dim cmd As New ADODB.Command
        cmd.ActiveConnection = Base
        cmd.CommandText = "SELECT * FROM [_ANA_CLI_FOR] WHERE ID=?"
        cmd.Parameters.Append(cmd.CreateParameter("ID", ADODB.DataTypeEnum.adInteger, ADODB.ParameterDirectionEnum.adParamInput, 4, CLng(Val(Convert.ToString(ID)))))
        Dim rs As New ADODB.Recordset
        rs.Open(cmd, , ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        If rs.EOF Then rs.AddNew()
        rs.Fields("COGNOME").Value = COGNOME
        rs.Fields("NOME").Value = NOME
        rs.Fields("DATA_NASCITA").Value = ValoreData(DATA_NASCITA)
        rs.Fields("COMUNE_NASCITA").Value = COMUNE_NASCITA
        rs.Fields("PROVINCIA_NASCITA").Value = PROVINCIA_NASCITA
        rs.Fields("STATO_ESTERO_DOMICILIO").Value = STATO_ESTERO_DOMICILIO
        rs.Fields("DENOMINAZIONE").Value = DENOMINAZIONE
        rs.Fields("CITTA_SEDE_LEGALE").Value = CITTA_SEDE_LEGALE
        rs.Fields("STATO_ESTERO_SEDE_LEGALE").Value = STATO_ESTERO_SEDE_LEGALE
        rs.Fields("INDIRIZZO_SEDE_LEGALE").Value = INDIRIZZO_SEDE_LEGALE
        rs.Fields("CODICE_IVA").Value = CODICE_IVA
        rs.Update()
        SalvaAnagraficha = rs.Fields("ID").Value
        rs.Close()
        Exit Function
Errori:
        If GestioneERRORE(Err.Number, Err.Description, "SalvaAnagraficha") <> "N" Then Resume Next
    End Function

    ''' <summary>
    ''' A date typed in a text box as a date, or Null when it is empty or not a date.
    ''' </summary>
    Private Function ValoreData(ByVal Valore As Object) As Object
        If IsDate(Valore) Then Return CDate(Valore)
        Return DBNull.Value
    End Function
#End Region

#Region "Varie"
    ''' <summary>
    ''' True gives "X", anything else (False, Null, Nothing) "".
    ''' </summary>
    Public Function DaBooleanAX(ByVal Valore As Object) As String
        If Valore Is Nothing OrElse IsDBNull(Valore) Then Return ""
        Return If(CBool(Valore), "X", "")
    End Function

    ''' <summary>
    ''' "X" gives True, anything else False.
    ''' </summary>
    Public Function DaXABoolean(ByVal Valore As Object) As Boolean
        Return Convert.ToString(Valore) = "X"
    End Function

    ''' <summary>
    ''' Opens a file or an internet address with the program the desktop associates with it. When
    ''' there is none, a message names the file or address; the caller goes on.
    ''' </summary>
    Public Sub ApriLink(ByVal Link As String)
        Try
            System.Diagnostics.Process.Start(Link)
        Catch ex As Exception
            MsgBox("Impossibile aprire " & Link & ": " & ex.Message, MsgBoxStyle.Exclamation, "Apri")
        End Try
    End Sub

    ''' <summary>
    ''' Shown at the end of the imports from another program: imported rows are only in the grids
    ''' until the return is saved.
    ''' </summary>
    Public Sub Messaggio()
        MsgBox("Controllare i dati dei quadri e salvare il modello per registrarli in archivio.", MsgBoxStyle.Information, "Importazione dati")
    End Sub

    ''' <summary>
    ''' The first row of the grid whose column ColPIVA holds the given VAT number or whose column
    ''' ColCF holds the given tax code (an empty one matches nothing); Nothing when there is none.
    ''' </summary>
    Public Function CercaCFPIVAInItem(ByVal Griglia As Janus.Windows.GridEX.GridEX, ByVal ColPIVA As Integer, ByVal PIVA As String, ByVal ColCF As Integer, ByVal CF As String) As Janus.Windows.GridEX.GridEXRow
        For i As Integer = 0 To Griglia.RowCount - 1
            Dim Riga As Janus.Windows.GridEX.GridEXRow = Griglia.GetRow(i)
            If Trim(PIVA) <> "" AndAlso Trim(Convert.ToString(Riga.Cells(ColPIVA).Value)) = Trim(PIVA) Then Return Riga
            If Trim(CF) <> "" AndAlso UCase(Trim(Convert.ToString(Riga.Cells(ColCF).Value))) = UCase(Trim(CF)) Then Return Riga
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' The first row of the grid whose column Col holds the given name (spaces at the ends and case
    ''' ignored); Nothing when there is none.
    ''' </summary>
    Public Function CercaRAGSOCInItem(ByVal Griglia As Janus.Windows.GridEX.GridEX, ByVal Col As Integer, ByVal RagioneSociale As String) As Janus.Windows.GridEX.GridEXRow
        For i As Integer = 0 To Griglia.RowCount - 1
            Dim Riga As Janus.Windows.GridEX.GridEXRow = Griglia.GetRow(i)
            If UCase(Trim(Convert.ToString(Riga.Cells(Col).Value))) = UCase(Trim(RagioneSociale)) Then Return Riga
        Next
        Return Nothing
    End Function
#End Region

#Region "Aggiornamenti"
    ''' <summary>
    ''' Reads the latest release from the update site (setting Spesometro2016\Costanti\
    ''' SitoAggiornamenti: a text file with the lines "Versione=x.y.z" and "Pagina=address") and
    ''' compares it with the program's version. A newer release is always offered, with its page;
    ''' Silenzioso = False (the "Controlla Aggiornamenti" command) also tells that the program is up
    ''' to date, or that the site could not be read.
    ''' </summary>
    Public Sub ControlloAggiornamentoSito(ByVal Silenzioso As Boolean)
        Dim Indirizzo As String = GetSetting("Spesometro2016", "Costanti", "SitoAggiornamenti", "http://localhost:8717/spesometro2016/release.txt")
        Dim Versione As Version = Nothing
        Dim Pagina As String = ""
        Try
            Dim Client As New System.Net.WebClient
            Client.Encoding = System.Text.Encoding.UTF8
            For Each Riga As String In Split(Client.DownloadString(Indirizzo), vbLf)
                Riga = Trim(Replace(Riga, vbCr, ""))
                If Riga.StartsWith("Versione=") Then Versione = New Version(Mid(Riga, 10))
                If Riga.StartsWith("Pagina=") Then Pagina = Mid(Riga, 8)
            Next
            If Versione Is Nothing OrElse Pagina = "" Then Throw New FormatException("versione o pagina non indicata")
        Catch ex As Exception
            If Not Silenzioso Then MsgBox("Impossibile verificare gli aggiornamenti (" & Indirizzo & "): " & ex.Message, MsgBoxStyle.Exclamation, "Controlla Aggiornamenti")
            Exit Sub
        End Try

        If Versione > My.Application.Info.Version Then
            If MsgBox("È disponibile la versione " & Versione.ToString & " (versione in uso " & My.Application.Info.Version.ToString & "). Aprire la pagina dell'aggiornamento?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Controlla Aggiornamenti") = MsgBoxResult.Yes Then
                ApriLink(Pagina)
            End If
        ElseIf Not Silenzioso Then
            MsgBox("Il programma è aggiornato (versione " & My.Application.Info.Version.ToString & ").", MsgBoxStyle.Information, "Controlla Aggiornamenti")
        End If
    End Sub
#End Region

End Module
