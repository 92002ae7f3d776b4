''' <summary>
''' Checks that a licence refusal keeps the program in its demo, single-company mode, whether the
''' activation service answers no or cannot be reached at all. It also checks that importing a file,
''' adding a company or importing companies then refuses a second company without writing anything.
''' ServerLicenze.Avvia starts the answering server on a port chosen by PortaLibera. The program is
''' pointed at that server through the Chiave setting. VerificaRifiuto and ConServerCheRifiuta
''' overwrite that setting before their checks and restore it in Finally blocks, so a failing assert
''' never leaves the test address behind. Companies are stored through SalvaAB_AZIENDE and counted
''' with Aziende.
''' </summary>
Public Class LicenzaTests

    ''' <summary>
    ''' Name of the value, under the Spesometro2016 application and its Costanti section, that holds
    ''' the activation service address; both helpers save and restore it.
    ''' </summary>
    Private Const Chiave As String = "IndirizzoServizioAttivazioni"

    ' A port of this machine with nothing listening on it.
    Private Shared Function PortaLibera() As Integer
        ' Binding to port 0 on loopback makes the system pick an unused port, which LocalEndpoint
        ' reports once Start has run.
        Dim l As New System.Net.Sockets.TcpListener(System.Net.IPAddress.Loopback, 0)
        l.Start()
        PortaLibera = CType(l.LocalEndpoint, System.Net.IPEndPoint).Port
        ' The listener is stopped so the port is free again, either for the server to take or to
        ' stay empty so the service is unreachable.
        l.Stop()
    End Function

    ' Points the service setting at the port, runs the checks, puts the setting back.
    Private Shared Sub VerificaRifiuto(ByVal porta As Integer)
        ' Read with an empty default so the Finally block can tell whether a value existed, and
        ' either put it back or delete the one written here.
        Dim prima As String = GetSetting("Spesometro2016", "Costanti", Chiave, "")
        SaveSetting("Spesometro2016", "Costanti", Chiave, "http://localhost:" & porta & "/ServizioAttivazioni.asmx")
        Try
            ' Both outcomes are expected from the same refusal: demo mode on and multi-company
            ' mode off.
            Assert.True(Global.RegistrazioneSpesometro2016.Cls.VersioneDemo())
            Assert.False(Global.RegistrazioneSpesometro2016.Cls.VersioneMultiaziendale())
        Finally
            ' Runs even when an assert fails, so later tests and the user's own setting do not
            ' keep the test address.
            If prima = "" Then DeleteSetting("Spesometro2016", "Costanti", Chiave) Else SaveSetting("Spesometro2016", "Costanti", Chiave, prima)
        End Try
    End Sub

    <Fact>
    Public Sub ServerCheRifiuta_VersioneDemoNonMultiaziendale()
        Dim porta As Integer = PortaLibera()
        Dim server As System.Net.HttpListener = Global.ServerLicenze.ServerLicenze.Avvia(porta)
        Try
            ' The server answers (no error) with the refusal.
            Dim ws As New Global.RegistrazioneSpesometro2016.WebServiceServizioAttivazioni.ServizioAttivazioni
            ws.Url = "http://localhost:" & porta & "/ServizioAttivazioni.asmx"
            ' Calling the service directly first shows it returns False rather than throwing, so
            ' the checks that follow exercise an answered refusal, not a connection failure.
            Assert.False(ws.VerificaLicenza("", True))
            VerificaRifiuto(porta)
        Finally
            server.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub ServerNonRaggiungibile_VersioneDemoNonMultiaziendale()
        ' Nothing listens on the fresh port, so here the connection itself fails and the same two
        ' results must still come out.
        VerificaRifiuto(PortaLibera())
    End Sub

    ' frmImportaFile: a telematic file of a company that isn't in the database, which already holds
    ' another, is refused while the licence server refuses: nothing is written.
    <Fact>
    Public Sub ImportaFileDiUnaSecondaAzienda_RifiutatoDallaLicenza()
        Using p As New Programma
            ' Clearing the current company makes SalvaAB_AZIENDE store a new one; after the second
            ' save CodAnaAzienda holds the new company's code, which is read just after.
            Spesometro2016.basModulo.CodAnaAzienda = ""
            Spesometro2016.basModulo.SalvaAB_AZIENDE("RSSMRA80A01H501U", "01234567897", "620100", "", "", "", True, "ROSSI", "MARIO", "M", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", False, "", False, False)
            Spesometro2016.basModulo.CodAnaAzienda = ""
            Spesometro2016.basModulo.SalvaAB_AZIENDE("VRDGNN75C03L219K", "09876543213", "620100", "", "", "", True, "VERDI", "GIANNI", "M", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", False, "", False, False)
            Dim Seconda As String = Spesometro2016.basModulo.CodAnaAzienda
            ' A header for the second company gives CreaFileTelematico a return to write into the
            ' file.
            Spesometro2016.basModulo.Base.Execute("INSERT INTO AB_FRONTESPIZIO (CodiceAna, ANNO, MESE, TIPOINVIO, TIPO_DATI, TIPO_IMPEGNO) VALUES ('" & Seconda & "', '2015', '', '0', 'D', '1')")
            Dim File As String = IO.Path.Combine(p.Cartella, "seconda.txt")
            Assert.True(New Spesometro2016.frmInvioTelematico().CreaFileTelematico(1, File))
            ' Removing the header and the second company leaves one company and no return, so the
            ' file now names a company the database lacks.
            Spesometro2016.basModulo.Base.Execute("DELETE FROM AB_FRONTESPIZIO")
            Spesometro2016.basModulo.Base.Execute("DELETE FROM AB_AZIENDE WHERE CodiceAna='" & Seconda & "'")

            Dim Lista As Spesometro2016.frmInputAzienda = Spesometro2016.My.MyProject.Forms.frmInputAzienda
            Lista.Show()
            ' Under the refusal the import must leave the company count at one and add no header.
            ConServerCheRifiuta(Sub() Importa(p, Lista, File))
            Assert.Equal(1, Aziende())
            Dim rs As ADODB.Recordset = Programma.Leggi("SELECT COUNT(*) AS N FROM AB_FRONTESPIZIO")
            Assert.Equal(0, CInt(rs.Fields("N").Value))
            rs.Close()
            ' The same file into an empty database needs no licence: the refusal above was the check's.
            Spesometro2016.basModulo.Base.Execute("DELETE FROM AB_AZIENDE")
            Importa(p, Lista, File)
            rs = Programma.Leggi("SELECT * FROM AB_AZIENDE")
            ' The company stored is the one written in the file, not the first one deleted just
            ' before.
            Assert.Equal("VRDGNN75C03L219K", rs.Fields("CF").Value)
            rs.Close()
        End Using
    End Sub

    ' The company list, with one company stored: "Nuova azienda" and "Importa aziende" say that the
    ' licence allows one company, and open neither the company form nor the import.
    <Fact>
    Public Sub ListaAziende_NuovaEImportaAziende_RifiutateDallaLicenza()
        Using p As New Programma
            Spesometro2016.basModulo.CodAnaAzienda = ""
            Spesometro2016.basModulo.SalvaAB_AZIENDE("RSSMRA80A01H501U", "01234567897", "620100", "", "", "", True, "ROSSI", "MARIO", "M", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", False, "", False, False)
            Dim Lista As Spesometro2016.frmInputAzienda = Spesometro2016.My.MyProject.Forms.frmInputAzienda
            Lista.Show()
            Dim Importazione As Boolean = False
            ' Records whether the company import form ever opens, and closes it so the test cannot
            ' hang; with the refusal it must not run.
            p.Quando(Of Spesometro2016.frmImportAziendaJalvevio)(Sub(f)
                                                                     Importazione = True
                                                                     f.Close()
                                                                 End Sub)
            ConServerCheRifiuta(Sub()
                                    Lista.cmdNuovaAzienda.PerformClick()
                                    Lista.cmdImportaAziende.PerformClick()
                                End Sub)
            ' One refusal message per click, both with the same text.
            Assert.Equal({"La licenza consente una sola azienda.", "La licenza consente una sola azienda."}, p.Messaggi)
            Assert.True(Lista.Visible)
            Assert.False(Importazione)
            Assert.Equal(1, Aziende())
        End Using
    End Sub

    ' Runs the action with the licence service setting pointed at the refusing stand-in.
    Private Shared Sub ConServerCheRifiuta(ByVal Azione As Action)
        ' Same setup as VerificaRifiuto but around any action: a server on a free port and the
        ' setting pointed at it. In Finally the server is stopped and the earlier setting
        ' restored, even if the action throws.
        Dim porta As Integer = PortaLibera()
        Dim server As System.Net.HttpListener = Global.ServerLicenze.ServerLicenze.Avvia(porta)
        Dim prima As String = GetSetting("Spesometro2016", "Costanti", Chiave, "")
        SaveSetting("Spesometro2016", "Costanti", Chiave, "http://localhost:" & porta & "/ServizioAttivazioni.asmx")
        Try
            Azione()
        Finally
            server.Stop()
            If prima = "" Then DeleteSetting("Spesometro2016", "Costanti", Chiave) Else SaveSetting("Spesometro2016", "Costanti", Chiave, prima)
        End Try
    End Sub

    Private Shared Function Aziende() As Integer
        Dim rs As ADODB.Recordset = Programma.Leggi("SELECT COUNT(*) AS N FROM AB_AZIENDE")
        Aziende = CInt(rs.Fields("N").Value)
        rs.Close()
    End Function

    ' "Importa file telematico" on the company list, confirmed, with that file.
    Private Shared Sub Importa(ByVal p As Programma, ByVal Lista As Spesometro2016.frmInputAzienda, ByVal File As String)
        ' The handler, the Yes answer and the file are all registered before the click, since the
        ' click runs the import and the callers assert on its results right after.
        p.Quando(Of Spesometro2016.frmImportaFile)(Sub(f) f.cmdImporta.PerformClick())
        p.Risposta(DialogResult.Yes)
        p.File(File)
        Lista.cmdImportaFile.PerformClick()
    End Sub

End Class
