' Stamps one page of the form template 6.pdf with a fiscal code, a module number and up to six
' client blocks, then saves it and advances the progress bar on FormB. Each block is drawn the
' same way: an 11-character VAT array and a 16-character fiscal-code array, one character per cell
' 14 points apart, followed by fifteen consecutive Dato entries and two amounts. Text goes onto
' the opened template with ShowTextAt, and the page is handed to SalvaFile only after every block
' is drawn. The progress-bar step comes last, so it counts finished pages.
Partial Public Class clsModelloComunicazione2016

    ''' <summary>
    ''' Block k (1 to 6) reads Dato(4 + 15*(k-1)) through Dato(16 + 15*(k-1)), so block 1 uses 4 to
    ''' 16 and block 6 uses 79 to 91. Dato(17), Dato(18) and the matching gaps in later blocks are
    ''' never read. Dato needs at least 92 entries, NMod at least 8, each PartitaIvaCli array at
    ''' least 11 and each CodicefiscaleCli array at least 16. Only the amount draws are inside Try,
    ''' so a shorter array raises out of this method before the file is saved.
    ''' </summary>
    Private Sub ScriviFoglio5(ByVal Dato() As String, ByVal CodiceFiscale As String, ByVal NMod() As String, ByVal PartitaIvaCli1() As String, ByVal PartitaIvaCli2() As String, ByVal PartitaIvaCli3() As String, ByVal PartitaIvaCli4() As String, ByVal PartitaIvaCli5() As String, ByVal PartitaIvaCli6() As String, ByVal CodicefiscaleCli1() As String, ByVal CodicefiscaleCli2() As String, ByVal CodicefiscaleCli3() As String, ByVal CodicefiscaleCli4() As String, ByVal CodicefiscaleCli5() As String, ByVal CodicefiscaleCli6() As String)
        'Proviamo a scrivere nel pdf
        Dim d As New PDFCreatorPilotLib.PDFDocument4
        Dim i As Integer
        Dim c As Integer
        Dim l As New System.Windows.Forms.ListViewItem
        Dim IDDoc As String = ""

        'Setta la licenza
        d.SetLicenseData("ExampleLicensee", "YOUR-LICENSE-KEY")

        'Apre il File Da Compilare
        d.Open(PathModelli & "\6.pdf", "")

        'Scrive il Codice Fiscale
        d.ShowTextAt(108, 32, CodiceFiscale)

        'NModulo
        c = 452
        ' The eight NMod cells run from x 452 to 452 + 7*14 = 550.
        d.ShowTextAt(c, 32, NMod(0))
        For i = 1 To 7
            c = c + 14
            d.ShowTextAt(c, 32, NMod(i))
        Next

        ' Cells run from x 142 to 142 + 10*14 = 282. The fiscal-code cells below start at 336 and
        ' end at 336 + 15*14 = 546.
        c = 142
        d.ShowTextAt(c, 60, PartitaIvaCli1(0))
        For i = 1 To 10
            c = c + 14
            d.ShowTextAt(c, 60, PartitaIvaCli1(i))
        Next
        c = 336
        d.ShowTextAt(c, 60, CodicefiscaleCli1(0))
        For i = 1 To 15
            c = c + 14
            d.ShowTextAt(c, 60, CodicefiscaleCli1(i))
        Next

        ' These coordinates are fixed positions on the template. The six fields from x 328 onward
        ' sit 4 points lower than the first four in this block.
        d.ShowTextAt(142, 94, Dato(4))
        d.ShowTextAt(190, 94, Dato(5))
        d.ShowTextAt(236, 94, Dato(6))
        d.ShowTextAt(280, 94, Dato(7))
        d.ShowTextAt(328, 98, Dato(8))
        d.ShowTextAt(358, 98, Dato(9))
        d.ShowTextAt(390, 98, Dato(10))
        d.ShowTextAt(456, 98, Dato(11))
        d.ShowTextAt(482, 98, Dato(12))
        d.ShowTextAt(506, 98, Dato(13))
        d.ShowTextAt(142, 120, Dato(14))
        ' FormatNumber throws on text that is not numeric, such as an empty string. Each amount
        ' is tried on its own, so a failing first amount does not skip the second, and the page
        ' is still saved.
        Try
            ' FormatNumber with 0 decimals rounds and groups by the current culture. For example,
            ' "1234.6" becomes "1,235" in an English culture. That text is passed with width 30 to
            ' FormattaADestra and drawn at x 321.
            d.ShowTextAt(321, 120, FormattaADestra(FormatNumber(Dato(15), 0), 30, ""))
        Catch ex As Exception

        End Try
        Try
            d.ShowTextAt(452, 120, FormattaADestra(FormatNumber(Dato(16), 0), 30, ""))
        Catch ex As Exception

        End Try


        ' Block 2 repeats block 1's layout on the row at y 146. The block rows are 60, 146, 230,
        ' 314, 400 and 480, so the spacing between them is not constant.
        c = 142
        d.ShowTextAt(c, 146, PartitaIvaCli2(0))
        For i = 1 To 10
            c = c + 14
            d.ShowTextAt(c, 146, PartitaIvaCli2(i))
        Next
        c = 336
        d.ShowTextAt(c, 146, CodicefiscaleCli2(0))
        For i = 1 To 15
            c = c + 14
            d.ShowTextAt(c, 146, CodicefiscaleCli2(i))
        Next

        ' Block 2's data fields use Dato(19) to Dato(31), 15 indexes after block 1.
        d.ShowTextAt(142, 180, Dato(19))
        d.ShowTextAt(190, 180, Dato(20))
        d.ShowTextAt(236, 180, Dato(21))
        d.ShowTextAt(280, 180, Dato(22))
        d.ShowTextAt(328, 182, Dato(23))
        d.ShowTextAt(358, 182, Dato(24))
        d.ShowTextAt(390, 182, Dato(25))
        d.ShowTextAt(456, 182, Dato(26))
        d.ShowTextAt(482, 182, Dato(27))
        d.ShowTextAt(506, 182, Dato(28))
        d.ShowTextAt(142, 204, Dato(29))
        Try
            d.ShowTextAt(321, 204, FormattaADestra(FormatNumber(Dato(30), 0), 30, ""))
        Catch ex As Exception

        End Try
        Try
            d.ShowTextAt(452, 204, FormattaADestra(FormatNumber(Dato(31), 0), 30, ""))
        Catch ex As Exception

        End Try


        ' Block 3 is drawn on the row at y 230.
        c = 142
        d.ShowTextAt(c, 230, PartitaIvaCli3(0))
        For i = 1 To 10
            c = c + 14
            d.ShowTextAt(c, 230, PartitaIvaCli3(i))
        Next
        c = 336
        d.ShowTextAt(c, 230, CodicefiscaleCli3(0))
        For i = 1 To 15
            c = c + 14
            d.ShowTextAt(c, 230, CodicefiscaleCli3(i))
        Next


        ' Block 3's data fields use Dato(34) to Dato(46), again 15 indexes after the previous
        ' block.
        d.ShowTextAt(142, 264, Dato(34))
        d.ShowTextAt(190, 264, Dato(35))
        d.ShowTextAt(236, 264, Dato(36))
        d.ShowTextAt(280, 264, Dato(37))
        d.ShowTextAt(328, 266, Dato(38))
        d.ShowTextAt(358, 266, Dato(39))
        d.ShowTextAt(390, 266, Dato(40))
        d.ShowTextAt(456, 266, Dato(41))
        d.ShowTextAt(482, 266, Dato(42))
        d.ShowTextAt(506, 266, Dato(43))
        d.ShowTextAt(142, 286, Dato(44))
        Try
            d.ShowTextAt(321, 286, FormattaADestra(FormatNumber(Dato(45), 0), 30, ""))
        Catch ex As Exception

        End Try
        Try
            d.ShowTextAt(452, 286, FormattaADestra(FormatNumber(Dato(46), 0), 30, ""))
        Catch ex As Exception

        End Try


        ' Block 4 is drawn on the row at y 314.
        c = 142
        d.ShowTextAt(c, 314, PartitaIvaCli4(0))
        For i = 1 To 10
            c = c + 14
            d.ShowTextAt(c, 314, PartitaIvaCli4(i))
        Next
        c = 336
        d.ShowTextAt(c, 314, CodicefiscaleCli4(0))
        For i = 1 To 15
            c = c + 14
            d.ShowTextAt(c, 314, CodicefiscaleCli4(i))
        Next


        ' Unlike the other blocks, every field from x 142 to 506 in block 4 shares the single y
        ' 350.
        d.ShowTextAt(142, 350, Dato(49))
        d.ShowTextAt(190, 350, Dato(50))
        d.ShowTextAt(236, 350, Dato(51))
        d.ShowTextAt(280, 350, Dato(52))
        d.ShowTextAt(328, 350, Dato(53))
        d.ShowTextAt(358, 350, Dato(54))
        d.ShowTextAt(390, 350, Dato(55))
        d.ShowTextAt(456, 350, Dato(56))
        d.ShowTextAt(482, 350, Dato(57))
        d.ShowTextAt(506, 350, Dato(58))
        d.ShowTextAt(142, 372, Dato(59))
        Try
            d.ShowTextAt(321, 372, FormattaADestra(FormatNumber(Dato(60), 0), 30, ""))
        Catch ex As Exception

        End Try
        Try
            d.ShowTextAt(452, 372, FormattaADestra(FormatNumber(Dato(61), 0), 30, ""))
        Catch ex As Exception

        End Try

        ' Block 5 is drawn on the row at y 400.
        c = 142
        d.ShowTextAt(c, 400, PartitaIvaCli5(0))
        For i = 1 To 10
            c = c + 14
            d.ShowTextAt(c, 400, PartitaIvaCli5(i))
        Next
        c = 336
        d.ShowTextAt(c, 400, CodicefiscaleCli5(0))
        For i = 1 To 15
            c = c + 14
            d.ShowTextAt(c, 400, CodicefiscaleCli5(i))
        Next


        ' Block 5's data fields use Dato(64) to Dato(76). All ten fields share y 435, as in block
        ' 4.
        d.ShowTextAt(142, 435, Dato(64))
        d.ShowTextAt(190, 435, Dato(65))
        d.ShowTextAt(236, 435, Dato(66))
        d.ShowTextAt(280, 435, Dato(67))
        d.ShowTextAt(328, 435, Dato(68))
        d.ShowTextAt(358, 435, Dato(69))
        d.ShowTextAt(390, 435, Dato(70))
        d.ShowTextAt(456, 435, Dato(71))
        d.ShowTextAt(482, 435, Dato(72))
        d.ShowTextAt(506, 435, Dato(73))
        d.ShowTextAt(142, 457, Dato(74))
        Try
            d.ShowTextAt(321, 457, FormattaADestra(FormatNumber(Dato(75), 0), 30, ""))
        Catch ex As Exception

        End Try
        Try
            d.ShowTextAt(452, 457, FormattaADestra(FormatNumber(Dato(76), 0), 30, ""))
        Catch ex As Exception

        End Try

        ' Block 6 is the last one on the page and is drawn on the row at y 480.
        c = 142
        d.ShowTextAt(c, 480, PartitaIvaCli6(0))
        For i = 1 To 10
            c = c + 14
            d.ShowTextAt(c, 480, PartitaIvaCli6(i))
        Next
        c = 336
        d.ShowTextAt(c, 480, CodicefiscaleCli6(0))
        For i = 1 To 15
            c = c + 14
            d.ShowTextAt(c, 480, CodicefiscaleCli6(i))
        Next


        ' Block 6's data fields use Dato(79) to Dato(91), so Dato(91) is the highest index this
        ' method reads.
        d.ShowTextAt(142, 516, Dato(79))
        d.ShowTextAt(190, 516, Dato(80))
        d.ShowTextAt(236, 516, Dato(81))
        d.ShowTextAt(280, 516, Dato(82))
        d.ShowTextAt(328, 518, Dato(83))
        d.ShowTextAt(358, 518, Dato(84))
        d.ShowTextAt(390, 518, Dato(85))
        d.ShowTextAt(456, 518, Dato(86))
        d.ShowTextAt(482, 518, Dato(87))
        d.ShowTextAt(506, 518, Dato(88))
        d.ShowTextAt(142, 540, Dato(89))
        Try
            d.ShowTextAt(321, 540, FormattaADestra(FormatNumber(Dato(90), 0), 30, ""))
        Catch ex As Exception

        End Try
        Try
            d.ShowTextAt(452, 540, FormattaADestra(FormatNumber(Dato(91), 0), 30, ""))
        Catch ex As Exception

        End Try
        ' Saving happens once, after all six blocks, so a partly filled page is never saved
        ' mid-way unless an exception is raised first.
        SalvaFile(d)

        ' Setting Value above the ProgressBar's Maximum throws. When that happens, the Catch
        ' swallows it and ControllaBarra("FR") is skipped for this page.
        Try
            FormB.PBar.Value = FormB.PBar.Value + 1
            ControllaBarra("FR")
        Catch ex As Exception

        End Try
        ' This refresh is kept in its own Try, so it still runs when the increment above failed.
        Try
            FormB.Refresh()
            FormB.PBar.Refresh()
        Catch ex As Exception

        End Try

    End Sub
End Class
