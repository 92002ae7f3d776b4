Public Class LicenzaTests

    Private Const Chiave As String = "IndirizzoServizioAttivazioni"

    ' A port of this machine with nothing listening on it.
    Private Shared Function PortaLibera() As Integer
        Dim l As New System.Net.Sockets.TcpListener(System.Net.IPAddress.Loopback, 0)
        l.Start()
        PortaLibera = CType(l.LocalEndpoint, System.Net.IPEndPoint).Port
        l.Stop()
    End Function

    ' Points the service setting at the port, runs the checks, puts the setting back.
    Private Shared Sub VerificaRifiuto(ByVal porta As Integer)
        Dim prima As String = GetSetting("Spesometro2016", "Costanti", Chiave, "")
        SaveSetting("Spesometro2016", "Costanti", Chiave, "http://localhost:" & porta & "/ServizioAttivazioni.asmx")
        Try
            Assert.True(Global.RegistrazioneSpesometro2016.Cls.VersioneDemo())
            Assert.False(Global.RegistrazioneSpesometro2016.Cls.VersioneMultiaziendale())
        Finally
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
            Assert.False(ws.VerificaLicenza("", True))
            VerificaRifiuto(porta)
        Finally
            server.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub ServerNonRaggiungibile_VersioneDemoNonMultiaziendale()
        VerificaRifiuto(PortaLibera())
    End Sub

End Class
