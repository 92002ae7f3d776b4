' Builds one page of the 2016 communication form as a PDF from the template 3.pdf under
' PathModelli. ScriviFoglio2 writes the taxpayer's fiscal code and the model number, then three
' blocks that share one layout. Each block holds a VAT number, a fiscal code, four text fields and
' ten amounts. Amounts go through ScriviImporto, which formats each one and writes it on its own.
' After SalvaFile saves the document, the method moves the progress bar on FormB forward by one
' step.
Partial Public Class clsModelloComunicazione2016

    ''' <summary>
    ''' Each array element fills one box on the form. NMod needs at least 8 entries, each PartitaIVA
    ''' array 11 and each CodiceFiscale array 16. Dato needs at least 50, since the code reads
    ''' indexes 4 to 17, 20 to 33 and 36 to 49. A shorter array throws outside any Try, so SalvaFile
    ''' is never reached.
    ''' </summary>
    Private Sub ScriviFoglio2(ByVal Dato() As String, ByVal CodiceFiscale As String, ByVal NMod() As String, _
                              ByVal PartitaIVA1() As String, ByVal CodiceFiscale1() As String, ByVal PartitaIVA2() As String, _
                              ByVal CodiceFiscale2() As String, ByVal PartitaIVA3() As String, ByVal CodiceFiscale3() As String)
        Dim Documento As PDFCreatorPilotLib.PDFDocument4
        Dim Riga As System.Windows.Forms.ListViewItem
        Dim NomeFoglio As String
        Documento = New PDFCreatorPilotLib.PDFDocument4
        Riga = New System.Windows.Forms.ListViewItem
        NomeFoglio = ""

        Documento.SetLicenseData("LICENSE_NAME", "LICENSE_KEY")
        Documento.Open(PathModelli & "\3.pdf", "")

        Documento.ShowTextAt(108, 32, CodiceFiscale)

        Dim i As Integer

        '   Identificativo Modello
        Dim RX As Integer
        ' Boxes are 14 units apart, so the eight model characters go at x 452, 466 and so on up to
        ' 550.
        RX = 452
        Documento.ShowTextAt(RX, 32, NMod(0))
        For i = 1 To 7
            RX = RX + 14
            Documento.ShowTextAt(RX, 32, NMod(i))
        Next

        '   Codici fiscali/partita 1
        RX = 140
        ' The 11 VAT boxes run from x 140 to 280 (140 + 10 × 14).
        Documento.ShowTextAt(RX, 75, PartitaIVA1(0))
        For i = 1 To 10
            RX = RX + 14
            Documento.ShowTextAt(RX, 75, PartitaIVA1(i))
        Next
        RX = 337
        ' The 16 fiscal code boxes run from x 337 to 547 (337 + 15 × 14).
        Documento.ShowTextAt(RX, 75, CodiceFiscale1(0))
        For i = 1 To 15
            RX = RX + 14
            Documento.ShowTextAt(RX, 75, CodiceFiscale1(i))
        Next

        ' ------------------------------------------------------------------------------------------------------------------------

        ' PRIMO BLOCCO
        Documento.ShowTextAt(176, 96, Dato(4))
        Documento.ShowTextAt(303, 96, Dato(5))
        Documento.ShowTextAt(432, 96, Dato(6))
        Documento.ShowTextAt(543, 96, Dato(7))

        ' If FormatNumber cannot convert an amount, only that amount stays blank. The other
        ' amounts in the block are still written, and the page is still saved.
        Try
            ' Amounts sit in three columns at x 136, 296 and 450. Rows with only two amounts leave
            ' the middle column empty.
            ScriviImporto(Documento, 136, 144, Dato(8))
            ScriviImporto(Documento, 296, 144, Dato(9))
            ScriviImporto(Documento, 450, 144, Dato(10))
            ' --
            ScriviImporto(Documento, 136, 180, Dato(11))
            ScriviImporto(Documento, 450, 180, Dato(12))

            ScriviImporto(Documento, 136, 230, Dato(13))
            ScriviImporto(Documento, 296, 230, Dato(14))
            ScriviImporto(Documento, 450, 230, Dato(15))
            ' --
            ScriviImporto(Documento, 136, 266, Dato(16))
            ScriviImporto(Documento, 450, 266, Dato(17))

        Catch ex As Exception

        End Try

        ' SECONDO BLOCCO
        '   Codici fiscali/partita 2
        RX = 140
        ' The second block uses the same x positions as the first but lower rows. It reads Dato 16
        ' places further on: 20 to 23 for text and 24 to 33 for amounts, matching 4 to 7 and 8 to
        ' 17 in the first block.
        Documento.ShowTextAt(RX, 300, PartitaIVA2(0))
        For i = 1 To 10
            RX = RX + 14
            Documento.ShowTextAt(RX, 300, PartitaIVA2(i))
        Next
        RX = 337
        Documento.ShowTextAt(RX, 300, CodiceFiscale2(0))
        For i = 1 To 15
            RX = RX + 14
            Documento.ShowTextAt(RX, 300, CodiceFiscale2(i))
        Next

        Documento.ShowTextAt(176, 324, Dato(20))
        Documento.ShowTextAt(303, 324, Dato(21))
        Documento.ShowTextAt(432, 324, Dato(22))
        Documento.ShowTextAt(543, 324, Dato(23))

        Try
            ScriviImporto(Documento, 136, 372, Dato(24))
            ScriviImporto(Documento, 296, 372, Dato(25))
            ScriviImporto(Documento, 450, 372, Dato(26))
            ' --
            ScriviImporto(Documento, 136, 408, Dato(27))
            ScriviImporto(Documento, 450, 408, Dato(28))

            ScriviImporto(Documento, 136, 456, Dato(29))
            ScriviImporto(Documento, 296, 456, Dato(30))
            ScriviImporto(Documento, 450, 456, Dato(31))
            ' --
            ScriviImporto(Documento, 136, 492, Dato(32))
            ScriviImporto(Documento, 450, 492, Dato(33))

        Catch ex As Exception

        End Try

        ' TERZO BLOCCO
        '   Codici fiscali/partita 3
        RX = 140
        ' The third block moves 16 places further again, to Dato 36 to 39 and 40 to 49.
        Documento.ShowTextAt(RX, 530, PartitaIVA3(0))
        For i = 1 To 10
            RX = RX + 14
            Documento.ShowTextAt(RX, 530, PartitaIVA3(i))
        Next
        RX = 337
        Documento.ShowTextAt(RX, 530, CodiceFiscale3(0))
        For i = 1 To 15
            RX = RX + 14
            Documento.ShowTextAt(RX, 530, CodiceFiscale3(i))
        Next

        Documento.ShowTextAt(176, 552, Dato(36))
        Documento.ShowTextAt(303, 552, Dato(37))
        Documento.ShowTextAt(432, 552, Dato(38))
        Documento.ShowTextAt(543, 552, Dato(39))

        Try
            ScriviImporto(Documento, 136, 600, Dato(40))
            ScriviImporto(Documento, 296, 600, Dato(41))
            ScriviImporto(Documento, 450, 600, Dato(42))
            ' --
            ScriviImporto(Documento, 136, 638, Dato(43))
            ScriviImporto(Documento, 450, 638, Dato(44))

            ScriviImporto(Documento, 136, 684, Dato(45))
            ScriviImporto(Documento, 296, 684, Dato(46))
            ScriviImporto(Documento, 450, 684, Dato(47))
            ' --
            ScriviImporto(Documento, 136, 720, Dato(48))
            ScriviImporto(Documento, 450, 720, Dato(49))

        Catch ex As Exception

        End Try

        ' ----------------------------------------------------------------

        SalvaFile(Documento)

        ' The progress update runs only after the page is saved. Any exception from FormB or
        ' ControllaBarra is swallowed, so a problem with the form never turns a saved page into a
        ' failure.
        Try
            FormB.PBar.Value = FormB.PBar.Value + 1
            ControllaBarra("SA")
        Catch ex As Exception

        End Try
        Try
            ' Refreshing the form and the bar repaints them at once, so the new progress value
            ' shows right away.
            FormB.Refresh()
            FormB.PBar.Refresh()
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Writes one amount at the given point. Any exception is caught inside, so one bad value never
    ''' stops the caller's other calls.
    ''' </summary>
    Private Sub ScriviImporto(ByVal Documento As PDFCreatorPilotLib.PDFDocument4, ByVal X As Integer, ByVal Y As Integer, ByVal Valore As String)
        Try
            ' FormatNumber with 0 decimals rounds the text to a whole number and adds group
            ' separators from the regional settings. For example, under US settings "1234.6"
            ' becomes "1,235". The result then goes to FormattaADestra with 30.
            Documento.ShowTextAt(X, Y, FormattaADestra(FormatNumber(Valore, 0), 30, ""))
        Catch ex As Exception

        End Try
    End Sub


End Class
