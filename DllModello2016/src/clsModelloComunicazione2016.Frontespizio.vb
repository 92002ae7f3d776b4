Partial Public Class clsModelloComunicazione2016

    ''' <summary>
    ''' Fills template 1.pdf (PDFDoc, opened by InizializzaStampa): type of communication, type of
    ''' data, the company and the period. Dato(2..4) mark ordinary, replacing, cancelling; Dato(5..6)
    ''' the protocols; Dato(7..10) mark aggregated, analytical, BL, SE; Dato(11..14) activity code,
    ''' phone, fax, e-mail; Dato(15..23) surname, name, sex, birth date split in 3, birth town,
    ''' province, company name; Dato(24..27) year, month or quarter, send n. of total.
    ''' CodiceFiscaleSogg needs 16 boxes and PartitaIvaSogg 11.
    ''' </summary>
    Private Sub ScriviFoglio0(ByVal Dato() As String, ByVal CodiceFiscale As String, ByVal CodiceFiscaleSogg() As String, ByVal PartitaIvaSogg() As String)
        Dim i, RX As Integer

        PDFDoc.ShowTextAt(108, 32, CodiceFiscale)

        ' Tipo di comunicazione
        PDFDoc.ShowTextAt(90, 96, Dato(2))
        PDFDoc.ShowTextAt(190, 96, Dato(3))
        PDFDoc.ShowTextAt(290, 96, Dato(4))
        PDFDoc.ShowTextAt(350, 96, Dato(5))
        PDFDoc.ShowTextAt(512, 96, Dato(6))

        ' Tipologia dei dati
        PDFDoc.ShowTextAt(90, 132, Dato(7))
        PDFDoc.ShowTextAt(190, 132, Dato(8))
        PDFDoc.ShowTextAt(290, 132, Dato(9))
        PDFDoc.ShowTextAt(390, 132, Dato(10))

        ' Soggetto: codice fiscale and partita IVA, one character a box, 14 points apart.
        RX = 140
        For i = 0 To 15
            PDFDoc.ShowTextAt(RX, 176, CodiceFiscaleSogg(i))
            RX = RX + 14
        Next
        RX = 140
        For i = 0 To 10
            PDFDoc.ShowTextAt(RX, 200, PartitaIvaSogg(i))
            RX = RX + 14
        Next
        PDFDoc.ShowTextAt(140, 224, Dato(11))
        PDFDoc.ShowTextAt(260, 224, Dato(12))
        PDFDoc.ShowTextAt(400, 224, Dato(13))
        PDFDoc.ShowTextAt(140, 248, Dato(14))

        ' Persona fisica
        PDFDoc.ShowTextAt(140, 292, Dato(15))
        PDFDoc.ShowTextAt(340, 292, Dato(16))
        PDFDoc.ShowTextAt(540, 292, Dato(17))
        PDFDoc.ShowTextAt(140, 316, Dato(18))
        PDFDoc.ShowTextAt(166, 316, Dato(19))
        PDFDoc.ShowTextAt(192, 316, Dato(20))
        PDFDoc.ShowTextAt(260, 316, Dato(21))
        PDFDoc.ShowTextAt(540, 316, Dato(22))

        ' Soggetto diverso dalle persone fisiche
        PDFDoc.ShowTextAt(140, 360, Dato(23))

        ' Periodo di riferimento e invio
        PDFDoc.ShowTextAt(140, 404, Dato(24))
        PDFDoc.ShowTextAt(260, 404, Dato(25))
        PDFDoc.ShowTextAt(400, 404, Dato(26))
        PDFDoc.ShowTextAt(460, 404, Dato(27))

        SalvaFile(PDFDoc)

        Try
            FormB.PBar.Value = FormB.PBar.Value + 1
            ControllaBarra("FA")
        Catch ex As Exception

        End Try
        Try
            FormB.Refresh()
            FormB.PBar.Refresh()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Fills template 2.pdf: the signing representative, the sections filled in and the
    ''' intermediary's commitment to transmit. Dato(2) office code; Dato(3..8) start and end dates
    ''' split in 3; Dato(9..17) surname, name, sex, birth date split in 3, birth town, province,
    ''' company name; Dato(18..28) marks FA, SA, BL, FE, FR, NE, NR, DF, FN, SE, TU; Dato(29) CAF
    ''' registration number; Dato(30..31) mark commitment 1 or 2; Dato(32..34) commitment date split
    ''' in 3; Dato(35) the intermediary's name. Both code arrays need 16 boxes.
    ''' </summary>
    Private Sub ScriviFoglio1(ByVal Dato() As String, ByVal CodiceFiscale As String, ByVal CodiceFiscaleRapp() As String, ByVal CodiceFiscaleInt() As String)
        Dim Documento As New PDFCreatorPilotLib.PDFDocument4
        Dim i, RX As Integer

        Documento.SetLicenseData("LICENSE_NAME", "LICENSE_KEY")
        Documento.Open(PathModelli & "\2.pdf", "")

        Documento.ShowTextAt(108, 32, CodiceFiscale)

        ' Rappresentante firmatario
        RX = 140
        For i = 0 To 15
            Documento.ShowTextAt(RX, 74, CodiceFiscaleRapp(i))
            RX = RX + 14
        Next
        Documento.ShowTextAt(400, 74, Dato(2))
        Documento.ShowTextAt(140, 98, Dato(3))
        Documento.ShowTextAt(166, 98, Dato(4))
        Documento.ShowTextAt(192, 98, Dato(5))
        Documento.ShowTextAt(300, 98, Dato(6))
        Documento.ShowTextAt(326, 98, Dato(7))
        Documento.ShowTextAt(352, 98, Dato(8))
        Documento.ShowTextAt(140, 122, Dato(9))
        Documento.ShowTextAt(340, 122, Dato(10))
        Documento.ShowTextAt(540, 122, Dato(11))
        Documento.ShowTextAt(140, 146, Dato(12))
        Documento.ShowTextAt(166, 146, Dato(13))
        Documento.ShowTextAt(192, 146, Dato(14))
        Documento.ShowTextAt(260, 146, Dato(15))
        Documento.ShowTextAt(540, 146, Dato(16))
        Documento.ShowTextAt(140, 170, Dato(17))

        ' Quadri compilati, 36 points apart
        RX = 140
        For i = 18 To 28
            Documento.ShowTextAt(RX, 222, Dato(i))
            RX = RX + 36
        Next

        ' Impegno alla presentazione telematica
        RX = 140
        For i = 0 To 15
            Documento.ShowTextAt(RX, 300, CodiceFiscaleInt(i))
            RX = RX + 14
        Next
        Documento.ShowTextAt(420, 300, Dato(29))
        Documento.ShowTextAt(140, 324, Dato(30))
        Documento.ShowTextAt(300, 324, Dato(31))
        Documento.ShowTextAt(140, 348, Dato(32))
        Documento.ShowTextAt(166, 348, Dato(33))
        Documento.ShowTextAt(192, 348, Dato(34))
        Documento.ShowTextAt(140, 372, Dato(35))

        SalvaFile(Documento)

        Try
            FormB.PBar.Value = FormB.PBar.Value + 1
            ControllaBarra("FA")
        Catch ex As Exception

        End Try
        Try
            FormB.Refresh()
            FormB.PBar.Refresh()
        Catch ex As Exception

        End Try
    End Sub

End Class
