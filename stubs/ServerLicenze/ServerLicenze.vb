' Stand-in for the maker's licence server: the SOAP service (asmx, document/literal) that 001's
' ServizioAttivazioni client calls. It answers every SOAP request with a refusal: the operation's
' result is false. Start: mono ServerLicenze.exe [port] (default 8716, the port of the default
' setting Costanti\IndirizzoServizioAttivazioni).
Public Module ServerLicenze

    Sub Main(ByVal args() As String)
        Dim porta As Integer = If(args.Length > 0, CInt(args(0)), 8716)
        Avvia(porta)
        Console.WriteLine("Licence server stand-in on http://localhost:" & porta & "/ (every request refused)")
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub

    ' Starts listening on the port of this machine and serves on a background thread; Stop ends it.
    Public Function Avvia(ByVal porta As Integer) As HttpListener
        Dim server As New HttpListener
        server.Prefixes.Add("http://localhost:" & porta & "/")
        server.Start()
        Dim t As New Threading.Thread(Sub() Servi(server))
        t.IsBackground = True
        t.Start()
        Return server
    End Function

    Private Sub Servi(ByVal server As HttpListener)
        Do
            Dim ctx As HttpListenerContext
            Try
                ctx = server.GetContext()
            Catch
                Exit Do
            End Try
            Try
                ' The operation is the first element of soap:Body; the answer is <op>Response with
                ' <op>Result false, in the operation's namespace.
                Dim richiesta As New XmlDocument
                richiesta.Load(ctx.Request.InputStream)
                Dim ns As New XmlNamespaceManager(richiesta.NameTable)
                ns.AddNamespace("soap", "http://schemas.xmlsoap.org/soap/envelope/")
                Dim op As XmlElement = CType(richiesta.SelectSingleNode("/soap:Envelope/soap:Body/*", ns), XmlElement)
                Dim risposta As String = "<?xml version=""1.0"" encoding=""utf-8""?>" &
                    "<soap:Envelope xmlns:soap=""http://schemas.xmlsoap.org/soap/envelope/""><soap:Body>" &
                    "<" & op.LocalName & "Response xmlns=""" & op.NamespaceURI & """><" & op.LocalName & "Result>false</" &
                    op.LocalName & "Result></" & op.LocalName & "Response></soap:Body></soap:Envelope>"
                Dim dati() As Byte = Text.Encoding.UTF8.GetBytes(risposta)
                ctx.Response.ContentType = "text/xml; charset=utf-8"
                ctx.Response.OutputStream.Write(dati, 0, dati.Length)
            Catch
                ctx.Response.StatusCode = 400
            End Try
            ctx.Response.Close()
        Loop
    End Sub

End Module
