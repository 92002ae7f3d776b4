Option Strict Off
Option Explicit On

Imports ADODB
Imports System.Math
Imports PDFCreatorPilotLib


Partial Public Class clsModelloComunicazione2016

    ''' <summary>
    ''' Fills template 9 with a single client row. NMod needs indexes 0 to 7, PartitaIvaCli1 0 to
    ''' 10, CodicefiscaleCli1 0 to 15 and Dato up to 12. A shorter array throws outside any Try,
    ''' before SalvaFile, so the page is not saved.
    ''' </summary>
    Private Sub ScriviFoglio8(ByVal Dato() As String, ByVal CodiceFiscale As String, _
                              ByVal NMod() As String, ByVal PartitaIvaCli1() As String, ByVal PartitaIvaCli2() As String, _
                              ByVal PartitaIvaCli3() As String, ByVal PartitaIvaCli4() As String, ByVal PartitaIvaCli5() As String, _
                              ByVal PartitaIvaCli6() As String, ByVal PartitaIvaCli7() As String, ByVal PartitaIvaCli8() As String, _
                              ByVal PartitaIvaCli9() As String, ByVal CodicefiscaleCli1() As String, ByVal CodicefiscaleCli2() As String, _
                              ByVal CodicefiscaleCli3() As String, ByVal CodicefiscaleCli4() As String, ByVal CodicefiscaleCli5() As String, _
                              ByVal CodicefiscaleCli6() As String, ByVal CodicefiscaleCli7() As String, ByVal CodicefiscaleCli8() As String, _
                              ByVal CodicefiscaleCli9() As String)

        ' objB is local, so each call builds its own page from the template and keeps no PDF state
        ' between calls; the finished document is handed to SalvaFile once every field is drawn.
        Dim objB As PDFDocument4

        Dim TempItem As New ListViewItem
        Dim LineaWarning As String = ""
        Dim I, R As Integer

        objB = New PDFDocument4

        ' SetLicenseData comes before Open, the same order every page in this class follows before
        ' drawing.
        objB.SetLicenseData("LICENSE_NAME", "LICENSE_KEY")

        ' The path joins PathModelli with "\9" and ".pdf", which gives the file 9.pdf in the
        ' templates folder.
        objB.Open(PathModelli & "\9" & ".pdf", "")

        ' INTESTAZIONE
        objB.ShowTextAt(108, 32, CodiceFiscale)

        ' The characters go one per box, 14 points apart: NMod(0) at x 452 up to NMod(7) at 452 +
        ' 7 × 14 = 550.
        I = 452
        ' NMod(0) is drawn before the loop because the loop adds 14 before each write, so index 0
        ' has to sit at the starting value.
        objB.ShowTextAt(I, 32, NMod(0))

        For R = 1 To 7
            I = I + 14

            objB.ShowTextAt(I, 32, NMod(R))
        Next R

        ' This writes eleven boxes, from x 140 to 140 + 10 × 14 = 280.
        I = 140

        ' The VAT boxes and the tax code boxes share y 74. The last VAT box at 280 and the first
        ' tax code box at 336 leave a 56 point gap.
        objB.ShowTextAt(I, 74, PartitaIvaCli1(0))

        For R = 1 To 10
            I = I + 14

            objB.ShowTextAt(I, 74, PartitaIvaCli1(R))
        Next R


        ' This writes sixteen boxes, from x 336 to 336 + 15 × 14 = 546.
        I = 336

        objB.ShowTextAt(I, 74, CodicefiscaleCli1(0))

        For R = 1 To 15
            I = I + 14

            objB.ShowTextAt(I, 74, CodicefiscaleCli1(R))
        Next R

        ' This details line sits 24 points below the code line, at y 98, and reads seven entries,
        ' Dato(4) to Dato(10). Dato(0) to Dato(3) are not read anywhere in this method.
        objB.ShowTextAt(144, 98, Dato(4))
        objB.ShowTextAt(172, 98, Dato(5))
        objB.ShowTextAt(206, 98, Dato(6))

        objB.ShowTextAt(272, 98, Dato(7))
        objB.ShowTextAt(298, 98, Dato(8))
        objB.ShowTextAt(336, 98, Dato(9))

        ' The last detail field jumps 74 points, from x 336 to 410, so the positions cannot be
        ' derived from a fixed step.
        objB.ShowTextAt(410, 98, Dato(10))


        ' The amounts sit at y 120, 22 points under the details. FormatNumber with 0 decimals
        ' rounds and groups digits by the regional settings, so "1234.6" becomes "1,235" under US
        ' settings before FormattaADestra gets it with width 50.
        Try
            ' If FormatNumber cannot convert Dato(11), only its box is left empty. Dato(12) has its
            ' own Try, and the rest of the page is still saved.
            objB.ShowTextAt(134, 120, FormattaADestra(FormatNumber(Dato(11), 0), 50, ""))
        Catch ex As Exception

        End Try
        Try
            ' The second amount starts 132 points to the right of the first, at x 266, on the same
            ' y 120.
            objB.ShowTextAt(266, 120, FormattaADestra(FormatNumber(Dato(12), 0), 50, ""))
        Catch ex As Exception

        End Try


        ' Saving comes before the progress update, so a failing bar update cannot lose the page
        ' already written.
        SalvaFile(objB)

        ' Going past PBar.Maximum, or an unset FormB, throws here. The Catch keeps that from
        ' stopping the run, and ControllaBarra is skipped whenever the increment fails.
        Try
            FormB.PBar.Value = FormB.PBar.Value + 1
            ' ControllaBarra is given "NE" here, as in ScriviFoglio6 and ScriviFoglio7, while
            ' ScriviFoglio9 passes "FN".
            ControllaBarra("NE")
        Catch ex As Exception

        End Try

        ' Refresh repaints at once, so the new bar value shows even while this method keeps the UI
        ' thread busy.
        Try
            FormB.Refresh()
            ' The bar is refreshed after its form, inside the same Try, so if FormB is Nothing the
            ' first call throws and neither repaint happens.
            FormB.PBar.Refresh()
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Fills template 10 with up to ten client rows. Row k reads PartitaIvaCliK(0) to (10) and
    ''' Dato(9k-6) to Dato(9k+1), so Dato must reach index 91; Dato(11), Dato(20) and the other
    ''' ninth entries are never read. Row 10, for example, uses Dato(84) to Dato(91).
    ''' </summary>
    Private Sub ScriviFoglio9(ByVal Dato() As String, ByVal CodiceFiscale As String, _
                              ByVal NMod() As String, ByVal PartitaIvaCli1() As String, ByVal PartitaIvaCli2() As String, _
                              ByVal PartitaIvaCli3() As String, ByVal PartitaIvaCli4() As String, ByVal PartitaIvaCli5() As String, _
                              ByVal PartitaIvaCli6() As String, ByVal PartitaIvaCli7() As String, ByVal PartitaIvaCli8() As String, _
                              ByVal PartitaIvaCli9() As String, ByVal PartitaIvaCli10() As String)

        ' objC is a separate local document for template 10, drawn and saved within this one call.
        Dim objC As PDFDocument4
        Dim TempItem As New ListViewItem
        Dim LineaWarning As String = ""
        Dim I, R As Integer

        objC = New PDFDocument4

        objC.SetLicenseData("LICENSE_NAME", "LICENSE_KEY")

        ' The path follows the same pattern as ScriviFoglio8, with "\10" giving 10.pdf.
        objC.Open(PathModelli & "\10" & ".pdf", "")

        ' INTESTAZIONE
        objC.ShowTextAt(108, 32, CodiceFiscale)

        ' The header repeats ScriviFoglio8 exactly: CodiceFiscale at x 108 and the eight NMod
        ' boxes from 452 to 550 on y 32, so NMod still needs indexes 0 to 7.
        I = 452
        objC.ShowTextAt(I, 32, NMod(0))

        For R = 1 To 7
            I = I + 14

            objC.ShowTextAt(I, 32, NMod(R))
        Next R

        ' This page has no tax code boxes. After the eleven VAT boxes end at x 280, the next field
        ' starts at 319.
        I = 140

        objC.ShowTextAt(I, 74, PartitaIvaCli1(0))

        For R = 1 To 10
            I = I + 14

            objC.ShowTextAt(I, 74, PartitaIvaCli1(R))
        Next R


        ' These are six fields at fixed x positions on the same line as the VAT code, taken from
        ' Dato(3) to Dato(8).
        objC.ShowTextAt(319, 74, Dato(3))
        ' The six fields are spaced unevenly, at 28, 36, 62, 29 and 31 points apart, so each x is
        ' written by hand.
        objC.ShowTextAt(347, 74, Dato(4))
        objC.ShowTextAt(383, 74, Dato(5))

        objC.ShowTextAt(445, 74, Dato(6))
        objC.ShowTextAt(474, 74, Dato(7))
        objC.ShowTextAt(505, 74, Dato(8))

        Try
            ' Here the width passed is 30, not the 50 used on the other page. Each amount has its
            ' own Try, so a failure on Dato(9) leaves Dato(10) and the rows below printed.
            objC.ShowTextAt(144, 96, FormattaADestra(FormatNumber(Dato(9), 0), 30, ""))
        Catch ex As Exception

        End Try
        Try
            ' The amounts here sit at x 144 and 268, whereas ScriviFoglio8 uses 134 and 266.
            objC.ShowTextAt(268, 96, FormattaADestra(FormatNumber(Dato(10), 0), 30, ""))
        Catch ex As Exception

        End Try

        '------------------------------------------------------------------------------------
        I = 140

        ' This row uses the same x layout as the first row, 62 points lower, with every Dato index
        ' shifted by 9.
        objC.ShowTextAt(I, 136, PartitaIvaCli2(0))

        ' Row 2 places its amounts at y 156, 20 points below its code line, while row 1 uses 22.
        For R = 1 To 10
            I = I + 14

            objC.ShowTextAt(I, 136, PartitaIvaCli2(R))
        Next R

        objC.ShowTextAt(319, 136, Dato(12))
        objC.ShowTextAt(347, 136, Dato(13))
        objC.ShowTextAt(383, 136, Dato(14))

        objC.ShowTextAt(445, 136, Dato(15))
        objC.ShowTextAt(474, 136, Dato(16))
        objC.ShowTextAt(505, 136, Dato(17))

        Try
            objC.ShowTextAt(144, 156, FormattaADestra(FormatNumber(Dato(18), 0), 30, ""))
        Catch ex As Exception

        End Try
        Try
            objC.ShowTextAt(268, 156, FormattaADestra(FormatNumber(Dato(19), 0), 30, ""))
        Catch ex As Exception

        End Try
        '---------------------------------------------------------------------------------------------------------------------
        I = 140

        ' Row 3 is only 56 points below row 2 (136 to 192), while row 2 is 62 below row 1, so each
        ' y value is written per row rather than computed.
        objC.ShowTextAt(I, 192, PartitaIvaCli3(0))

        For R = 1 To 10
            I = I + 14

            objC.ShowTextAt(I, 192, PartitaIvaCli3(R))
        Next R

        objC.ShowTextAt(319, 192, Dato(21))
        objC.ShowTextAt(347, 192, Dato(22))
        objC.ShowTextAt(383, 192, Dato(23))

        objC.ShowTextAt(445, 192, Dato(24))
        objC.ShowTextAt(474, 192, Dato(25))
        objC.ShowTextAt(505, 192, Dato(26))

        Try
            ' Row 3's amounts come 24 points under its code line. By the formula in the summary, k
            ' = 3 gives fields Dato(21) to Dato(26) and amounts Dato(27) and Dato(28).
            objC.ShowTextAt(144, 216, FormattaADestra(FormatNumber(Dato(27), 0), 30, ""))
        Catch ex As Exception

        End Try
        Try
            objC.ShowTextAt(268, 216, FormattaADestra(FormatNumber(Dato(28), 0), 30, ""))
        Catch ex As Exception

        End Try
        '-----------------------------------------------------------------------------------------------------------------

        I = 140

        ' Row 4 is 62 points below row 3. From here on each following row is 60 points lower: 314,
        ' 374, 434, 494, 554, 614.
        objC.ShowTextAt(I, 254, PartitaIvaCli4(0))

        For R = 1 To 10
            I = I + 14

            objC.ShowTextAt(I, 254, PartitaIvaCli4(R))
        Next R

        objC.ShowTextAt(319, 254, Dato(30))
        objC.ShowTextAt(347, 254, Dato(31))
        objC.ShowTextAt(383, 254, Dato(32))

        objC.ShowTextAt(445, 254, Dato(33))
        objC.ShowTextAt(474, 254, Dato(34))
        objC.ShowTextAt(505, 254, Dato(35))

        Try
            objC.ShowTextAt(144, 276, FormattaADestra(FormatNumber(Dato(36), 0), 30, ""))
        Catch ex As Exception

        End Try
        Try
            objC.ShowTextAt(268, 276, FormattaADestra(FormatNumber(Dato(37), 0), 30, ""))
        Catch ex As Exception

        End Try
        '-------------------------------------------------------------------------------------------------------------------------
        I = 140

        ' Rows 5 to 9 all place their amounts 22 points below the code line.
        objC.ShowTextAt(I, 314, PartitaIvaCli5(0))

        For R = 1 To 10
            I = I + 14

            objC.ShowTextAt(I, 314, PartitaIvaCli5(R))
        Next R

        objC.ShowTextAt(319, 314, Dato(39))
        objC.ShowTextAt(347, 314, Dato(40))
        objC.ShowTextAt(383, 314, Dato(41))

        objC.ShowTextAt(445, 314, Dato(42))
        objC.ShowTextAt(474, 314, Dato(43))
        objC.ShowTextAt(505, 314, Dato(44))

        Try
            objC.ShowTextAt(144, 336, FormattaADestra(FormatNumber(Dato(45), 0), 30, ""))
        Catch ex As Exception

        End Try
        Try
            objC.ShowTextAt(268, 336, FormattaADestra(FormatNumber(Dato(46), 0), 30, ""))
        Catch ex As Exception

        End Try
        '-------------------------------------------------------------------------------------------------------------------------
        I = 140

        objC.ShowTextAt(I, 374, PartitaIvaCli6(0))

        For R = 1 To 10
            I = I + 14

            objC.ShowTextAt(I, 374, PartitaIvaCli6(R))
        Next R

        objC.ShowTextAt(319, 374, Dato(48))
        objC.ShowTextAt(347, 374, Dato(49))
        objC.ShowTextAt(383, 374, Dato(50))

        objC.ShowTextAt(445, 374, Dato(51))
        objC.ShowTextAt(474, 374, Dato(52))
        objC.ShowTextAt(505, 374, Dato(53))

        Try
            objC.ShowTextAt(144, 396, FormattaADestra(FormatNumber(Dato(54), 0), 30, ""))
        Catch ex As Exception

        End Try
        Try
            objC.ShowTextAt(268, 396, FormattaADestra(FormatNumber(Dato(55), 0), 30, ""))
        Catch ex As Exception

        End Try

        '-------------------------------------------------------------------------------------------------------------------------
        I = 140

        objC.ShowTextAt(I, 434, PartitaIvaCli7(0))

        For R = 1 To 10
            I = I + 14

            objC.ShowTextAt(I, 434, PartitaIvaCli7(R))
        Next R

        ' Row 7 reads Dato(57) to Dato(64), that is 9 × 7 − 6 = 57 up to 9 × 7 + 1 = 64, and skips
        ' Dato(65) before row 8 starts at 66.
        objC.ShowTextAt(319, 434, Dato(57))
        objC.ShowTextAt(347, 434, Dato(58))
        objC.ShowTextAt(383, 434, Dato(59))

        objC.ShowTextAt(445, 434, Dato(60))
        objC.ShowTextAt(474, 434, Dato(61))
        objC.ShowTextAt(505, 434, Dato(62))

        Try
            objC.ShowTextAt(144, 456, FormattaADestra(FormatNumber(Dato(63), 0), 30, ""))
        Catch ex As Exception

        End Try
        Try
            objC.ShowTextAt(268, 456, FormattaADestra(FormatNumber(Dato(64), 0), 30, ""))
        Catch ex As Exception

        End Try

        '---------------------------------------------------------------------------------------------------------------------
        I = 140

        objC.ShowTextAt(I, 494, PartitaIvaCli8(0))

        For R = 1 To 10
            I = I + 14

            objC.ShowTextAt(I, 494, PartitaIvaCli8(R))
        Next R

        objC.ShowTextAt(319, 494, Dato(66))
        objC.ShowTextAt(347, 494, Dato(67))
        objC.ShowTextAt(383, 494, Dato(68))

        objC.ShowTextAt(445, 494, Dato(69))
        objC.ShowTextAt(474, 494, Dato(70))
        objC.ShowTextAt(505, 494, Dato(71))

        Try
            objC.ShowTextAt(144, 516, FormattaADestra(FormatNumber(Dato(72), 0), 30, ""))
        Catch ex As Exception

        End Try
        Try
            objC.ShowTextAt(268, 516, FormattaADestra(FormatNumber(Dato(73), 0), 30, ""))
        Catch ex As Exception

        End Try
        '---------------------------------------------------------------------------------------------------------------------

        I = 140

        objC.ShowTextAt(I, 554, PartitaIvaCli9(0))

        For R = 1 To 10
            I = I + 14

            objC.ShowTextAt(I, 554, PartitaIvaCli9(R))
        Next R


        objC.ShowTextAt(319, 554, Dato(75))
        objC.ShowTextAt(347, 554, Dato(76))
        objC.ShowTextAt(383, 554, Dato(77))

        objC.ShowTextAt(445, 554, Dato(78))
        objC.ShowTextAt(474, 554, Dato(79))
        objC.ShowTextAt(505, 554, Dato(80))

        Try
            objC.ShowTextAt(144, 576, FormattaADestra(FormatNumber(Dato(81), 0), 30, ""))
        Catch ex As Exception

        End Try
        Try
            objC.ShowTextAt(268, 576, FormattaADestra(FormatNumber(Dato(82), 0), 30, ""))
        Catch ex As Exception

        End Try

        '-----------------------------------------------------------------------------------------
        I = 140

        ' PartitaIvaCli10 is the one array this page adds beyond ScriviFoglio8's list, which stops
        ' at the ninth; it needs 11 entries like the rest.
        objC.ShowTextAt(I, 614, PartitaIvaCli10(0))

        For R = 1 To 10
            I = I + 14

            objC.ShowTextAt(I, 614, PartitaIvaCli10(R))
        Next R


        objC.ShowTextAt(319, 614, Dato(84))
        objC.ShowTextAt(347, 614, Dato(85))
        objC.ShowTextAt(383, 614, Dato(86))

        objC.ShowTextAt(445, 614, Dato(87))
        objC.ShowTextAt(474, 614, Dato(88))
        objC.ShowTextAt(505, 614, Dato(89))

        Try
            ' An index past the end of Dato inside these Try blocks is swallowed just like a
            ' format failure. An array ending at index 89 leaves only these two boxes blank, while
            ' a shorter one throws earlier, at an unguarded ShowTextAt.
            objC.ShowTextAt(144, 638, FormattaADestra(FormatNumber(Dato(90), 0), 30, ""))
        Catch ex As Exception

        End Try
        Try
            objC.ShowTextAt(268, 638, FormattaADestra(FormatNumber(Dato(91), 0), 30, ""))
        Catch ex As Exception

        End Try


        ' SalvaFile runs once, after all ten rows. An index error at any unguarded ShowTextAt
        ' above ends the method before this line, and the page is not saved.
        SalvaFile(objC)

        Try
            FormB.PBar.Value = FormB.PBar.Value + 1
            ' Unlike the other pages, this one passes "FN". It runs only if the increment on the
            ' line above succeeded.
            ControllaBarra("FN")
        Catch ex As Exception

        End Try

        Try
            FormB.Refresh()
            FormB.PBar.Refresh()
        Catch ex As Exception

        End Try

    End Sub

End Class
