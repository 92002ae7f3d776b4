' Stand-in for the PDFCreatorPilotLib COM library (PDFDocument4 and its coclass PDFDocument4Class),
' with the members that DllModello2016 calls: it opens a one-page form template, writes text at
' points measured from the top-left corner of the page, saves the page and joins saved pages into
' one file. The work is done by PDFsharp.

''' <summary>One PDF document: a template opened for writing, or a new one that saved pages are joined into.</summary>
Public Class PDFDocument4

    Private Const FileCarattere As String = "/usr/share/fonts/truetype/dejavu/DejaVuSans.ttf"
    Private Const DimensioneCarattere As Double = 9

    Private Documento As PdfDocument
    Private Grafica As XGraphics
    Private Carattere As XFont
    Private NomeLicenza As String = ""
    Private ChiaveLicenza As String = ""

    Shared Sub New()
        If GlobalFontSettings.FontResolver Is Nothing Then
            GlobalFontSettings.FontResolver = New RisolutoreCaratteri
        End If
    End Sub

    ''' <summary>Keeps the licence data; it checks nothing.</summary>
    Public Sub SetLicenseData(ByVal Name As String, ByVal Key As String)
        NomeLicenza = Name
        ChiaveLicenza = Key
    End Sub

    ''' <summary>Opens a PDF file for writing on its first page.</summary>
    Public Sub Open(ByVal FileName As String, Optional ByVal Password As String = "")
        Chiudi()
        If String.IsNullOrEmpty(Password) Then
            Documento = PdfReader.Open(FileName, PdfDocumentOpenMode.Modify)
        Else
            Documento = PdfReader.Open(FileName, Password, PdfDocumentOpenMode.Modify)
        End If
    End Sub

    ''' <summary>Writes Text with its baseline at (X, Y) on the first page, in points from the top-left corner.</summary>
    Public Sub ShowTextAt(ByVal X As Double, ByVal Y As Double, ByVal Text As String)
        If String.IsNullOrEmpty(Text) Then Exit Sub
        If Documento Is Nothing Then Throw New InvalidOperationException("No document is open.")
        If Grafica Is Nothing Then
            Grafica = XGraphics.FromPdfPage(Documento.Pages(0), XGraphicsPdfPageOptions.Append)
            Carattere = New XFont("DejaVu Sans", DimensioneCarattere)
        End If
        Grafica.DrawString(Text, Carattere, XBrushes.Black, X, Y)
    End Sub

    ''' <summary>Adds the pages of a saved PDF file at the end; without an open document it starts a new one.</summary>
    Public Sub AppendFile(ByVal FileName As String)
        If Documento Is Nothing Then Documento = New PdfDocument
        Using Origine As PdfDocument = PdfReader.Open(FileName, PdfDocumentOpenMode.Import)
            For Each Pagina As PdfPage In Origine.Pages
                Documento.AddPage(Pagina)
            Next
        End Using
    End Sub

    ''' <summary>Saves the document with what was written on it to FileName and closes it.</summary>
    Public Sub SaveToFile(ByVal FileName As String)
        If Documento Is Nothing Then Throw New InvalidOperationException("No document is open.")
        If Grafica IsNot Nothing Then
            Grafica.Dispose()
            Grafica = Nothing
        End If
        Documento.Save(FileName)
        Chiudi()
    End Sub

    Private Sub Chiudi()
        If Grafica IsNot Nothing Then Grafica.Dispose()
        Grafica = Nothing
        If Documento IsNot Nothing Then Documento.Dispose()
        Documento = Nothing
    End Sub

    ''' <summary>Gives PDFsharp the DejaVu Sans file for every font it asks for.</summary>
    Private Class RisolutoreCaratteri
        Implements IFontResolver

        Public Function ResolveTypeface(ByVal familyName As String, ByVal isBold As Boolean, ByVal isItalic As Boolean) As FontResolverInfo Implements IFontResolver.ResolveTypeface
            Return New FontResolverInfo("DejaVuSans")
        End Function

        Public Function GetFont(ByVal faceName As String) As Byte() Implements IFontResolver.GetFont
            Return File.ReadAllBytes(FileCarattere)
        End Function
    End Class

End Class

''' <summary>The coclass: callers create documents with New PDFDocument4Class as well as New PDFDocument4.</summary>
Public Class PDFDocument4Class
    Inherits PDFDocument4
End Class
