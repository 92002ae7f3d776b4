''' <summary>
''' What the print pages share: the template folder, the connection string and the connection that
''' InizializzaStampa opens, and the helpers that every ScriviFoglioN calls.
''' </summary>
Public Module basModulo

    Public PathModelli As String = ""
    Public ConnessioneVista As String = ""
    Public Base As ADODB.Connection

    ''' <summary>The page list of the print in progress (its lstvLista): SalvaFile adds each saved page to it.</summary>
    Friend PagineSalvate As ListView

    ''' <summary>
    ''' Right-aligns Testo in Larghezza characters, padding on the left with Riempimento (a space when
    ''' it is ""). Longer text is returned whole.
    ''' </summary>
    Public Function FormattaADestra(ByVal Testo As String, ByVal Larghezza As Integer, ByVal Riempimento As String) As String
        If Riempimento = "" Then Riempimento = " "
        Return Testo.PadLeft(Larghezza, Riempimento.Chars(0))
    End Function

    ''' <summary>
    ''' Saves a written page to a new file in the temp folder and lists it in PagineSalvate, with its
    ''' order number, for CreaStampa to join.
    ''' </summary>
    Public Sub SalvaFile(ByVal Documento As PDFCreatorPilotLib.PDFDocument4)
        Dim NomeFile As String = Path.Combine(Path.GetTempPath(), "Spesometro2016_" & Guid.NewGuid().ToString("N") & ".pdf")
        Documento.SaveToFile(NomeFile)
        Dim Riga As New ListViewItem(NomeFile)
        Riga.SubItems.Add(CStr(PagineSalvate.Items.Count + 1))
        PagineSalvate.Items.Add(Riga)
    End Sub

End Module
