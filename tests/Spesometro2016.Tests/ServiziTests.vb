Imports Spesometro2016.My

' The return editor's services: print and export of a section, CSV import and its sample, the
' lookup tables and the about box, the update check, the period proposed for a new return, and the
' error path through GestioneERRORE.
Public Class ServiziTests

    ' A new return of that data type opened from the company form ("Spesometro"; for SE, "Crea un
    ' nuovo modello" in frmSceltaModello); the first time, the company is a new one from the
    ' company list ("Nuova azienda"), its data typed in the company form.
    Private Shared Function ApriModello(ByVal p As Programma, ByVal TipoDati As String) As Spesometro2016.frmModello
        ' Azienda is the default instance of frmGestioneModello, so a second call within the same
        ' test finds it still visible and reuses it. It then skips the company list and the typing
        ' below, which means only a test's first call creates a company.
        Dim Azienda As Spesometro2016.frmGestioneModello = MyProject.Forms.frmGestioneModello
        If Not Azienda.Visible Then
            Dim Lista As Spesometro2016.frmInputAzienda = MyProject.Forms.frmInputAzienda
            Lista.Show()
            ' The default instance is fetched again after the click, because the click is what
            ' shows the form. Attendi then waits for the form to become visible and throws a
            ' TimeoutException after ten seconds.
            Lista.cmdNuovaAzienda.PerformClick()
            Azienda = MyProject.Forms.frmGestioneModello
            Programma.Attendi(Function() Azienda.Visible)
            Azienda.txtCF.Text = "RSSMRA80A01H501U"
            Azienda.txtPARTITAIVA.Text = "01234567897"
            Azienda.txtCODATTIVITA.Text = "620100"
            Azienda.txtCOGNOME.Text = "ROSSI"
            Azienda.txtNOME.Text = "MARIO"
        End If
        ' Any TipoDati other than D, BL or SE leaves the option the form already has.
        Select Case TipoDati
            Case "D" : Azienda.optDATIANALITICI.Checked = True
            Case "BL" : Azienda.optBL.Checked = True
            Case "SE"
                Azienda.optSE.Checked = True
                ' The handler is registered before cmdSpesometro is clicked, so Programma's timer
                ' can answer frmSceltaModello as soon as the form shows. The timer then drops the
                ' handler, so it serves this one form.
                p.Quando(Of Spesometro2016.frmSceltaModello)(Sub(f) f.cmdOK.PerformClick())
        End Select
        Azienda.cmdSpesometro.PerformClick()
        Dim Modello As Spesometro2016.frmModello = MyProject.Forms.frmModello
        ' The return form may show only after the click returns, so its visibility is polled
        ' instead of assumed.
        Programma.Attendi(Function() Modello.Visible)
        Return Modello
    End Function

    ' A return of type D with one FE row entered through its dialog, the FE tab selected.
    Private Shared Function ModelloConRigaFE(ByVal p As Programma) As Spesometro2016.frmModello
        Dim Modello As Spesometro2016.frmModello = ApriModello(p, "D")
        ' Index 4 is the tab whose grid is rptcFE: the export test takes the print header from
        ' TabPages(4) and checks it against the rptcFE document. Selecting it first makes
        ' cmdInserisci open frmFE.
        Modello.tabModello.SelectedIndex = 4
        ' The frmFE handler must be queued before the command, because the dialog runs modally
        ' inside Comando. The timer fills and confirms it from within that modal loop, so Comando
        ' returns only once the row has been added.
        p.Quando(Of Spesometro2016.frmFE)(Sub(f)
                                             f.txtPARTITA_IVA.Text = "01234567897"
                                             f.txtN_DOC.Text = "FT1"
                                             f.txtIMPORTO.Value = 1000
                                             f.txtIMPOSTA.Value = 220
                                             f.cmdOK.PerformClick()
                                         End Sub)
        Programma.Comando(Modello, "cmdInserisci")
        Return Modello
    End Function

    ' The output of the default printer (a cups-pdf queue, as .ci/run sets up) lands here.
    Private Shared ReadOnly CartellaPdf As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")

    Private Shared Function Pdfinfo(ByVal Pdf As String) As String
        ' Standard error is redirected so pdfinfo's complaints stay out of the test output.
        Dim Avvio As New ProcessStartInfo("pdfinfo", """" & Pdf & """") With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True}
        Using Processo As Process = Process.Start(Avvio)
            ' Standard output is read to its end before WaitForExit, so a full pipe cannot stall
            ' the child process.
            Dim Testo As String = Processo.StandardOutput.ReadToEnd()
            Processo.WaitForExit()
            ' A non-zero exit gives "" rather than the text. The waiting loop in the print test
            ' relies on this, retrying until the PDF is complete enough for pdfinfo to read it.
            Return If(Processo.ExitCode = 0, Testo, "")
        End Using
    End Function

    <Fact>
    Public Sub EsportaXml_StampaQuadro_AnteprimaEStampaOrizzontale()
        Using p As New Programma
            Dim Modello As Spesometro2016.frmModello = ModelloConRigaFE(p)

            ' "Esporta": the section as a spreadsheet file.
            Dim Xml As String = IO.Path.Combine(p.Cartella, "QuadroFE.xml")
            ' The save dialog opens inside the export command, so its answer has to be queued
            ' first.
            p.File(Xml)
            Programma.Comando(Modello, "cmdExportCSV")
            Assert.Contains("Esportazione terminata", p.Messaggi.Last())
            Dim Foglio As New Xml.XmlDocument
            Foglio.Load(Xml)
            Dim ss As New Xml.XmlNamespaceManager(Foglio.NameTable)
            ss.AddNamespace("ss", "urn:schemas-microsoft-com:office:spreadsheet")
            ' The XPath selects the rows of the worksheet named QuadroFE. Two rows means a title
            ' row plus the single FE row, so Righe(1) holds the data and must contain FT1.
            Dim Righe As Xml.XmlNodeList = Foglio.SelectNodes("//ss:Worksheet[@ss:Name='QuadroFE']/ss:Table/ss:Row", ss)
            Assert.Equal(2, Righe.Count)
            Assert.Contains("FT1", Righe(1).InnerText)

            ' The preview is not handed back by the command, so the test polls OpenForms until a
            ' visible frmPrintPreview appears.
            Programma.Comando(Modello, "cmdStampaLista")
            Dim Anteprima As Spesometro2016.frmPrintPreview = Nothing
            Programma.Attendi(Function()
                                  Anteprima = Application.OpenForms.OfType(Of Spesometro2016.frmPrintPreview)().FirstOrDefault()
                                  Return Anteprima IsNot Nothing AndAlso Anteprima.Visible
                              End Function)
            ' No "No printers are installed." from Mono's preview.
            Assert.Equal(1, p.Messaggi.Count)
            Dim Documento As Janus.Windows.GridEX.GridEXPrintDocument = Anteprima.ppcAnteprima.Document
            Assert.Same(Modello.rptcFE, Documento.GridEX)
            Assert.Equal(Modello.tabModello.TabPages(4).Text, Documento.PageHeaderCenter)
            ' "Stampa...", OK in the print dialog: one landscape page on the default printer.
            IO.Directory.CreateDirectory(CartellaPdf)
            ' Files already in the PDF folder are noted first. The PDF of this print is then the
            ' first one that was not there before.
            Dim Prima As New HashSet(Of String)(IO.Directory.GetFiles(CartellaPdf))
            Dim Pdf As String = Nothing
            ' This "DialogForm" is the print dialog, not a file dialog, so its OK button is
            ' clicked directly and no file name is filled in.
            p.Quando("DialogForm", Sub(f) f.Controls.OfType(Of Button)().First(Function(b) b.Text = "OK").PerformClick())
            Anteprima.cmdStampa.PerformClick()
            Programma.Attendi(Function()
                                  Pdf = IO.Directory.GetFiles(CartellaPdf, "*.pdf").FirstOrDefault(Function(f) Not Prima.Contains(f))
                                  ' The loop ends only when a new PDF exists and pdfinfo can read
                                  ' it; the ten-second limit still applies.
                                  Return Pdf IsNot Nothing AndAlso Pdfinfo(Pdf) <> ""
                              End Function)
            Dim Info As String = Pdfinfo(Pdf)
            IO.File.Delete(Pdf)
            Assert.Matches("Pages:\s+1\s", Info)
            ' Sizes are in points, and 841 x 595 is A4 with its width greater than its height,
            ' which is landscape.
            Assert.Matches("Page size:\s+841 x 595", Info)
        End Using
    End Sub

    <Fact>
    Public Sub ImportaCsv_EsempioGenerato_RigaNellaGriglia_ColonneErrateRifiutato()
        Using p As New Programma
            Dim Modello As Spesometro2016.frmModello = ApriModello(p, "D")
            Dim Esempio As String = IO.Path.Combine(p.Cartella, "dettaglioFE.csv")
            Dim Errato As String = IO.Path.Combine(p.Cartella, "errato.csv")
            ' The line has nine semicolons, giving 10 fields against the 11 the import requires.
            ' That is what produces the rejection message checked below.
            IO.File.WriteAllText(Errato, "01234567897;;;;;;01/02/2015;01/02/2015;FT9;100" & vbCrLf)
            ' All the work on frmImportaCSV runs in this one handler, since the form is modal
            ' inside the command. Each p.File is queued just before the click that opens its file
            ' dialog, because entries for "DialogForm" are used one per dialog, first queued
            ' first.
            p.Quando(Of Spesometro2016.frmImportaCSV)(Sub(f)
                                                         f.optModelloFE.Checked = True
                                                         p.File(Esempio)
                                                         f.cmdGeneraFileEsempio.PerformClick()
                                                         ' The sample, its titles excluded; no formal check.
                                                         f.chkIntestazioneSuPrimaRigaCSV.Checked = True
                                                         ' No answers the first message box after this
                                                         ' import, the one checked at index 1.
                                                         p.Risposta(DialogResult.No)
                                                         p.File(Esempio)
                                                         f.cmdImporta.PerformClick()
                                                         ' The box is cleared so the single line of the wrong
                                                         ' file counts as data, and its column count is then
                                                         ' rejected.
                                                         f.chkIntestazioneSuPrimaRigaCSV.Checked = False
                                                         p.File(Errato)
                                                         f.cmdImporta.PerformClick()
                                                         ' Closing the import form ends its modal loop, which
                                                         ' lets Comando return to the test.
                                                         f.cmdEsci.PerformClick()
                                                     End Sub)
            Programma.Comando(Modello, "Importa Elenchi da File CSV")

            Dim Righe As String() = IO.File.ReadAllLines(Esempio)
            ' The sample holds a title line and one row, and each has 11 fields, the count the
            ' import requires.
            Assert.Equal(2, Righe.Length)
            Assert.Equal(11, Righe(0).Split(";"c).Length)
            Assert.Equal(11, Righe(1).Split(";"c).Length)
            Assert.Equal("Creazione file ultimata.", p.Messaggi(0))
            Assert.Contains("Importazione terminata", p.Messaggi(1))
            Assert.Equal("Nel file sono presenti 10 colonne invece che le 11 richieste. File non conforme.", p.Messaggi(2))
            ' Only the sample's row, its placeholders read as the import reads them.
            Assert.Equal(1, Modello.rptcFE.RowCount)
            Dim Riga As Janus.Windows.GridEX.GridEXRow = Modello.rptcFE.GetRow(0)
            Assert.Equal("99999999999", Riga.Cells(1).Value)
            Assert.Equal("AAAAAAAAAAAAAAAA", Riga.Cells(9).Value)
            Assert.Equal(999999999L, CLng(Riga.Cells(10).Value))
            Assert.Equal("X", Modello.lblFE.Text)
        End Using
    End Sub

    <Fact>
    Public Sub Tabelle_TreTabelleDiConsultazione_EInformazioniSu()
        Using p As New Programma
            Dim Modello As Spesometro2016.frmModello = ApriModello(p, "D")
            ' Each entry gives the command key, the table, the expected form caption and the
            ' column to order by. That order must match the grid's first row, so it also fixes how
            ' the form sorts each table.
            For Each Voce As String() In {New String() {"PROVINCE", "_PROVINCE", "Tabella province italiane", "DESCRIZIONE"},
                                          New String() {"Paesi internazionali", "_PAESI_INTERNAZIONALI", "Tabella Paesi internazionali", "DESCRIZIONE"},
                                          New String() {"CODICEATTIVITA", "_CODICEATTIVITA", "Tabella codici attività", "CODICE"}}
                Programma.Comando(Modello, Voce(0))
                ' The default instance of frmTabelle is fetched on each pass, after its command
                ' has run.
                Dim Tabella As Spesometro2016.frmTabelle = MyProject.Forms.frmTabelle
                Programma.Attendi(Function() Tabella.Visible)
                Assert.Equal(Voce(2), Tabella.Text)
                Dim rs As ADODB.Recordset = Programma.Leggi("SELECT CODICE, DESCRIZIONE FROM [" & Voce(1) & "] ORDER BY " & Voce(3))
                Dim Conta As Integer = 0
                Dim Primo As String = rs.Fields("CODICE").Value
                Do Until rs.EOF
                    Conta += 1
                    rs.MoveNext()
                Loop
                rs.Close()
                ' More than one row is required, so the first-row check below says something about
                ' order.
                Assert.True(Conta > 1)
                Assert.Equal(Conta, Tabella.rptcTabella.RowCount)
                Assert.Equal(Primo, Tabella.rptcTabella.GetRow(0).Cells(0).Value)
                ' The grid shows exactly two columns, code and description.
                Assert.Equal(2, Tabella.rptcTabella.RootTable.Columns.Count)
            Next

            Programma.Comando(Modello, "Informazioni Su...")
            Dim Info As Spesometro2016.frmAbout = Nothing
            Programma.Attendi(Function()
                                  Info = Application.OpenForms.OfType(Of Spesometro2016.frmAbout)().FirstOrDefault()
                                  Return Info IsNot Nothing AndAlso Info.Visible
                              End Function)
            Assert.Equal(MyProject.Application.Info.ProductName, Info.lblProdotto.Text)
            Assert.Equal("Versione " & MyProject.Application.Info.Version.ToString, Info.lblVersione.Text)
            Assert.Equal(MyProject.Application.Info.Copyright, Info.lblCopyright.Text)
            ' The about box must be owned by the return form that opened it.
            Assert.Same(Modello, Info.Owner)
        End Using
    End Sub

    ' The update site stand-in's release file, as the test serves it on a free local port.
    Private Shared Function Sito(ByVal Versione As Version, ByRef Indirizzo As String) As System.Net.HttpListener
        ' Binding port 0 on loopback lets the system pick a free port. The listener is stopped
        ' straight away so HttpListener can take that same port.
        Dim l As New System.Net.Sockets.TcpListener(System.Net.IPAddress.Loopback, 0)
        l.Start()
        Dim Porta As Integer = CType(l.LocalEndpoint, System.Net.IPEndPoint).Port
        l.Stop()
        Indirizzo = "http://localhost:" & Porta & "/spesometro2016/"
        Dim Server As New System.Net.HttpListener
        Server.Prefixes.Add(Indirizzo)
        Server.Start()
        ' The body is two LF-separated lines, the version and then the page address.
        Dim Testo As String = "Versione=" & Versione.ToString & vbLf & "Pagina=" & Indirizzo & "index.html" & vbLf
        ' Only one request is answered, since BeginGetContext is called once. The Catch absorbs
        ' the error raised when the listener is disposed before any request arrives.
        Server.BeginGetContext(Sub(r)
                                   Try
                                       Dim c As System.Net.HttpListenerContext = Server.EndGetContext(r)
                                       Dim Dati As Byte() = Text.Encoding.UTF8.GetBytes(Testo)
                                       c.Response.OutputStream.Write(Dati, 0, Dati.Length)
                                       c.Response.Close()
                                   Catch
                                   End Try
                               End Sub, Nothing)
        Return Server
    End Function

    <Fact>
    Public Sub ControllaAggiornamenti_NuovaRelease_StessaRelease_SitoAssente()
        ' The previous update address is kept and restored in Finally, even when an assertion
        ' fails.
        Dim Prima As String = GetSetting("Spesometro2016", "Costanti", "SitoAggiornamenti", "")
        Try
            Using p As New Programma
                    Dim Modello As Spesometro2016.frmModello = ApriModello(p, "D")
                Dim InUso As Version = MyProject.Application.Info.Version
                Dim Indirizzo As String = ""
                ' Not now to the page of the new release.
                p.Risposta(DialogResult.No)
                ' With version 1.2 in use, for example, the first pass offers 1.3.0 and the second
                ' serves 1.2 itself.
                For Each Release As Version In {New Version(InUso.Major, InUso.Minor + 1, 0), InUso}
                    ' Each server is disposed after its check. The setting still points at the
                    ' last address, so the third check finds nothing listening there.
                    Using Server As System.Net.HttpListener = Sito(Release, Indirizzo)
                        SaveSetting("Spesometro2016", "Costanti", "SitoAggiornamenti", Indirizzo & "release.txt")
                        Programma.Comando(Modello, "Controlla Aggiornamenti")
                    End Using
                Next
                Programma.Comando(Modello, "Controlla Aggiornamenti")
                ' One message per check, three checks in all.
                Assert.Equal(3, p.Messaggi.Count)
                Assert.StartsWith("È disponibile la versione " & New Version(InUso.Major, InUso.Minor + 1, 0).ToString & " (versione in uso " & InUso.ToString & ")", p.Messaggi(0))
                Assert.Equal("Il programma è aggiornato (versione " & InUso.ToString & ").", p.Messaggi(1))
                Assert.StartsWith("Impossibile verificare gli aggiornamenti (" & Indirizzo & "release.txt)", p.Messaggi(2))
            End Using
        Finally
            If Prima = "" Then DeleteSetting("Spesometro2016", "Costanti", "SitoAggiornamenti") Else SaveSetting("Spesometro2016", "Costanti", "SitoAggiornamenti", Prima)
        End Try
    End Sub

    <Fact>
    Public Sub PeriodoProposto_SEMeseSuccessivoAlSalvato_BLSenzaMese()
        Using p As New Programma
            Dim Modello As Spesometro2016.frmModello = ApriModello(p, "SE")
            ' The company's first SE return: the previous month.
            Assert.Equal(Now.AddMonths(-1).Month.ToString("00"), Modello.udMese.Text)
            Assert.True(Modello.optPeriodo1.Checked)
            Assert.Equal("Nuovo Modello", Modello.stbPanelLeft.Text)
            ' Saved for May (on leaving, no formal check); a new one proposes June.
            Modello.udMese.Text = "05"
            ' Yes saves when leaving the return, and No declines the formal check that follows.
            p.Risposta(DialogResult.Yes, DialogResult.No)
            Programma.Comando(Modello, "cmdCambiaModello")
            ' The form has to be disposed before ApriModello runs again, otherwise the same
            ' default instance would come back.
            Programma.Attendi(Function() Modello.IsDisposed)
            Modello = ApriModello(p, "SE")
            ' An empty lblID shows that a new return opened rather than the saved one.
            Assert.Equal("", Modello.lblID.Text)
            Assert.Equal("06", Modello.udMese.Text)
            ' Saved for December: a new one proposes January.
            Modello.udMese.Text = "12"
            p.Risposta(DialogResult.Yes, DialogResult.No)
            Programma.Comando(Modello, "cmdCambiaModello")
            Programma.Attendi(Function() Modello.IsDisposed)
            Modello = ApriModello(p, "SE")
            ' December wraps around: the saved "12" leads to "01".
            Assert.Equal("01", Modello.udMese.Text)
            ' A single No leaves without saving, so this January return adds no row.
            p.Risposta(DialogResult.No)
            Programma.Comando(Modello, "cmdCambiaModello")
            Programma.Attendi(Function() Modello.IsDisposed)

            ' A BL return is saved without a month: a new ordinary BL return beside it opens
            ' without an error.
            Dim rs As New ADODB.Recordset
            ' A BL frontispiece with an empty MESE is written directly for the company created
            ' earlier, whose code is in CodAnaAzienda.
            rs.Open("SELECT * FROM AB_FRONTESPIZIO", Spesometro2016.basModulo.Base, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
            rs.AddNew()
            rs.Fields("CodiceAna").Value = Spesometro2016.basModulo.CodAnaAzienda
            rs.Fields("ANNO").Value = "2015"
            rs.Fields("MESE").Value = ""
            rs.Fields("TIPOINVIO").Value = "1"
            rs.Fields("TIPO_DATI").Value = "BL"
            rs.Update()
            rs.Close()
            ' The count is taken before opening, so an equal count afterwards proves no message
            ' box, error or otherwise, appeared.
            Dim Messaggi As Integer = p.Messaggi.Count
            Modello = ApriModello(p, "BL")
            Assert.Equal("", Modello.lblID.Text)
            Assert.Equal(Messaggi, p.Messaggi.Count)
        End Using
    End Sub

    <Fact>
    Public Sub GestioneErrore_IlGestoreRiceveLErrore_RispostaY_ServerDatiNonInLineaN()
        Using p As New Programma
            Dim Modello As Spesometro2016.frmModello = ModelloConRigaFE(p)
            ' The export to a folder that does not exist fails; the reporter shows the error and
            ' Yes ("Y") goes on: the export ends, the program stays open.
            p.File(IO.Path.Combine(p.Cartella, "manca", "QuadroFE.xml"))
            ' Yes answers the reporter's "Continuare?" prompt.
            p.Risposta(DialogResult.Yes)
            Programma.Comando(Modello, "cmdExportCSV")
            Assert.Equal(1, p.Messaggi.Count)
            ' The reporter's text names the form's caption and the routine that failed.
            Assert.Contains("GestioneErrore: " & Modello.Text & " EsportaCSVJanus", p.Messaggi(0))
            Assert.Contains("Continuare?", p.Messaggi(0))
            Assert.True(Modello.Visible)

            ' The data server's error number: "N" without the reporter (no End).
            Assert.Equal("N", Spesometro2016.basGestioneErrore.GestioneERRORE(-2147467259, "rete", "Prova"))
            ' GestioneERRORE is called directly. It returns "N" after showing this second message
            ' box, and the test goes on, with the program still running.
            Assert.StartsWith("Attenzione il server dati non è più in linea.", p.Messaggi(1))
        End Using
    End Sub

End Class
