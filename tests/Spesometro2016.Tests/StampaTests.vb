' The print of DllModello2016: the return and the intermediary's commitment as one PDF, on a
' database made from dati.sql and the placeholder page templates, in a temp folder.
Public Class StampaTests
    Implements IDisposable

    ''' <summary>
    ''' A single return id ties together every row the tests add and each CreaStampa call.
    ''' </summary>
    Private Const ID As String = "7"
    ''' <summary>
    ''' xUnit makes a new instance for each test, so each test gets its own folder, database and
    ''' template copies.
    ''' </summary>
    Private ReadOnly Cartella As String = IO.Path.Combine(IO.Path.GetTempPath(), "StampaTests_" & Guid.NewGuid().ToString("N"))
    Private ReadOnly Pagine As String = IO.Path.Combine(Cartella, "Modelli", "Pagine")
    ''' <summary>
    ''' The same connection string goes to the library, so it reads the rows this class inserts.
    ''' </summary>
    Private ReadOnly Connessione As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & IO.Path.Combine(Cartella, "dati.db")
    Private ReadOnly Messaggi As New List(Of String)
    Private Base As ADODB.Connection
    Private Pdf As String = ""

    Public Sub New()
        ' dati.sql and the Pagine folder are taken from the build output next to the test
        ' assembly.
        Dim Uscita As String = IO.Path.GetDirectoryName(New Uri(GetType(StampaTests).Assembly.CodeBase).LocalPath)
        IO.Directory.CreateDirectory(Pagine)
        ' The templates are copied so a test can delete one without touching the build output.
        For Each Modello As String In IO.Directory.GetFiles(IO.Path.Combine(Uscita, "Pagine"), "*.pdf")
            IO.File.Copy(Modello, IO.Path.Combine(Pagine, IO.Path.GetFileName(Modello)))
        Next
        Base = New ADODB.Connection
        Base.Open(Connessione)
        Base.Execute(IO.File.ReadAllText(IO.Path.Combine(Uscita, "dati.sql")))
        Aggiungi("AB_AZIENDE", "CodiceAna", "A1", "CF", "RSSMRA80A01H501U", "PARTITAIVA", "01234567890", "Persona", False, "RS", "Ditta Prova",
                 "INTERMEDIARIOCF", "BNCLRD70B02F205X", "INTERMEDIARIORS", "Studio Verdi")
        ' FA001 is 4, matching the four FA rows added by the first print test.
        Aggiungi("AB_FRONTESPIZIO", "ID", CLng(ID), "CodiceAna", "A1", "ANNO", "2015", "TIPOINVIO", "0", "TIPO_DATI", "A", "TIPO_IMPEGNO", "1",
                 "FA", True, "SA", True, "BL", True, "FE", True, "FA001", 4, "SA002", 1, "BL003_1", 1, "FE004_1", 1)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Stampa closes Base before printing, so Dispose closes it only if it is still open (0 is
        ' adStateClosed).
        If Base.State <> 0 Then Base.Close()
        IO.Directory.Delete(Cartella, True)
        ' Pdf is "" when no print returned a path.
        If Pdf <> "" Then IO.File.Delete(Pdf)
    End Sub

    ' Adds a row through a Recordset, as the program's Salva does: column names and values in pairs.
    Private Sub Aggiungi(ByVal Tabella As String, ByVal ParamArray CampiValori() As Object)
        Dim rs As New ADODB.Recordset
        rs.Open("SELECT * FROM " & Tabella, Base, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        rs.AddNew()
        ' Names and values alternate, so an odd count would throw on CampiValori(i + 1).
        For i As Integer = 0 To CampiValori.Length - 1 Step 2
            rs.Fields(CStr(CampiValori(i))).Value = CampiValori(i + 1)
        Next
        rs.Update()
        rs.Close()
    End Sub

    ' Runs Crea (a print, giving the PDF's path) while a timer answers every message box (clicking its
    ' button) and keeps its text.
    Private Sub Stampa(ByVal Crea As Func(Of String))
        ' The test's own connection is closed before the library opens its own with the same
        ' string.
        Base.Close()
        Dim Timer As New System.Windows.Forms.Timer With {.Interval = 100}
        AddHandler Timer.Tick, Sub()
                                   For Each Finestra As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                       ' Every visible message box is recorded and its first
                                       ' button clicked, whatever that button is.
                                       If Finestra.GetType().Name = "MessageBoxForm" AndAlso Finestra.Visible Then
                                           Messaggi.Add(CStr(Finestra.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Finestra)))
                                           Finestra.Controls.OfType(Of Button)().First().PerformClick()
                                       End If
                                   Next
                               End Sub
        Timer.Start()
        Try
            ' If Crea throws, Pdf stays "", while the Finally still stops the timer.
            Pdf = Crea()
        Finally
            Timer.Dispose()
        End Try
    End Sub

    ' The text of each page of the PDF, without spaces or line breaks (pdftotext).
    Private Shared Function TestoPagine(ByVal Pdf As String) As String()
        ' The "-" argument sends the text to standard output.
        Dim Avvio As New ProcessStartInfo("pdftotext", """" & Pdf & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Using Processo As Process = Process.Start(Avvio)
            Dim Testo As String = Processo.StandardOutput.ReadToEnd()
            Processo.WaitForExit()
            ' pdftotext ends each page with a form feed, so the split yields one element more than
            ' there are pages, and Take drops that last one.
            Dim Pagine As String() = Text.RegularExpressions.Regex.Replace(Testo, "[ \r\n]", "").Split(ChrW(12))
            Return Pagine.Take(Pagine.Length - 1).ToArray()
        End Using
    End Function

    <Fact>
    Public Sub Modello_UnPdfConIValoriDiOgniQuadro()
        ' FA has one row more than its page holds (3), so it takes two pages.
        For r As Integer = 1 To 4
            ' Taxable amounts are 101 times r, so 101, 202, 303 and 404. Row 4 spills onto the
            ' second FA page, which holds 404.
            Aggiungi("FA", "ID", CLng(ID), "CodiceAna", "A1", "PROGRESSIVO", r, "PIVA", "0000000000" & r, "CF", "", "DOC_RIEPILOGATIVO", "",
                     "N_ATTIVE", 1, "N_PASSIVE", 0, "ATTIVE_IMPONIBILE", 101 * r, "ATTIVE_IMPOSTA", 22, "ATTIVE_IVA_NO_ESPOSTA", 0, "ATTIVE_NC", 0, "ATTIVE_IMPOSTA_NC", 0,
                     "PASSIVE_IMPONIBILE", 0, "PASSIVE_IMPOSTA", 0, "PASSIVE_IVA_NO_ESPOSTA", 0, "PASSIVE_NC", 0, "PASSIVE_IMPOSTA_NC", 0)
        Next
        Aggiungi("SA", "ID", CLng(ID), "CodiceAna", "A1", "PROGRESSIVO", 1, "CF", "VRDGNN75C03L219K", "N_OPERAZIONI", 2, "IMPORTO", 505, "NOLEGGIO_LEASING", "")
        Aggiungi("BL", "ID", CLng(ID), "CodiceAna", "A1", "PROGRESSIVO", 1, "COGNOME", "Bianchi", "NOME", "Luca", "DATA_NASCITA", "09/03/1970", "CODICE_IVA", "CH123",
                 "OP_BL", "X", "A_IMPONIBILE", 606, "A_IMPOSTA", 0, "A_IMPORTO_BENI", 0, "A_IMPORTO_SERVIZI", 0, "A_NC_IMPONIBILE", 0, "A_NC_IMPOSTA", 0,
                 "P_IMPONIBILE", 0, "P_IMPOSTA", 0, "P_IMPORTO_NO_IVA", 0, "P_NC_IMPONIBILE", 0, "P_NC_IMPOSTA", 0)
        Aggiungi("FE", "ID", CLng(ID), "CodiceAna", "A1", "PROGRESSIVO", 1, "PARTITA_IVA", "09876543210", "CODICE_FISCALE", "", "DOC_RIEPILOGATIVO", "",
                 "DATA_DOC", "04/05/2015", "DATA_REG", "06/05/2015", "N_DOC", "FT77", "IMPORTO", 707, "IMPOSTA", 155)

        Stampa(Function()
                   Dim Modello As New DllModello2016.clsModelloComunicazione2016
                   Modello.InizializzaStampa(Pagine, Connessione, False, Nothing)
                   Return Modello.CreaStampa(ID)
               End Function)

        ' No message box may show during a successful print.
        Assert.Empty(Messaggi)
        Dim Testi As String() = TestoPagine(Pdf)
        ' Frontispiece (2), FA (2), SA, BL, FE, totals.
        Assert.Equal(8, Testi.Length)
        Assert.Contains("RSSMRA80A01H501U", Testi(0))
        Assert.Contains("DittaProva", Testi(0))
        Assert.Contains("00000000001", Testi(2))
        Assert.Contains("303", Testi(2))
        Assert.Contains("00000000004", Testi(3))
        Assert.Contains("404", Testi(3))
        Assert.Contains("00000002", Testi(3))
        Assert.Contains("VRDGNN75C03L219K", Testi(4))
        Assert.Contains("505", Testi(4))
        Assert.Contains("Bianchi", Testi(5))
        ' The birth date 09/03/1970 is printed as digits only, and so is read as 09031970.
        Assert.Contains("09031970", Testi(5))
        Assert.Contains("606", Testi(5))
        Assert.Contains("FT77", Testi(6))
        Assert.Contains("707", Testi(6))
    End Sub

    <Fact>
    Public Sub Impegno_FrontespizioConLIntermediarioETotali()
        Stampa(Function()
                   Dim Impegno As New DllModello2016.clsModelloImpegnoATrasmettere2016
                   Impegno.InizializzaStampa(Pagine, Connessione)
                   Return Impegno.CreaStampa(ID)
               End Function)

        Assert.Empty(Messaggi)
        Dim Testi As String() = TestoPagine(Pdf)
        ' Three pages, with the intermediary's data on the second.
        Assert.Equal(3, Testi.Length)
        Assert.Contains("BNCLRD70B02F205X", Testi(1))
        Assert.Contains("StudioVerdi", Testi(1))
    End Sub

    <Fact>
    Public Sub ModelloMancante_SegnalatoENienteStampato()
        ' Removing this template makes CreaStampa report it and return "" instead of a path.
        IO.File.Delete(IO.Path.Combine(Pagine, "7.pdf"))

        Stampa(Function()
                   Dim Modello As New DllModello2016.clsModelloComunicazione2016
                   Modello.InizializzaStampa(Pagine, Connessione, False, Nothing)
                   Return Modello.CreaStampa(ID)
               End Function)

        Assert.Equal("", Pdf)
        Assert.Contains(Messaggi, Function(m) m.Contains("7.pdf inesistente"))
    End Sub

End Class
