' Fills two pages of a PDF form by opening a template from PathModelli, writing text at fixed page
' coordinates with ShowTextAt and handing the finished document to SalvaFile. ScriviFoglio3 and
' ScriviFoglio4 share a header: a code at x=108 followed by eight single-character cells taken
' from NMod. After it, ScriviFoglio3 writes ten identical rows and ScriviFoglio4 writes single
' fields and amounts. After saving, both step the FormB progress bar by one and call
' ControllaBarra with a section tag.
Imports System.Windows.Forms

Partial Public Class clsModelloComunicazione2016

    ''' <summary>
    ''' Writes the page from template 4.pdf. It has ten rows, and each row is a sixteen-cell code
    ''' array plus three Dato values. Any array that is too short raises an index error that is not
    ''' caught here.
    ''' </summary>
    Private Sub ScriviFoglio3(ByVal Dato() As String, ByVal CodiceFiscale As String, ByVal NMod() As String, _
                                     ByVal CodiceFiscale1() As String, ByVal CodiceFiscale2() As String, ByVal CodiceFiscale3() As String, _
                                     ByVal CodiceFiscale4() As String, ByVal CodiceFiscale5() As String, ByVal CodiceFiscale6() As String, _
                                     ByVal CodiceFiscale7() As String, ByVal CodiceFiscale8() As String, ByVal CodiceFiscale9() As String, _
                                     ByVal CodiceFiscale10() As String)
        '======> Variabili per gestire l'inserimento delle tabelle nel documento PDF
        Dim UnPDFDocument As New PDFCreatorPilotLib.PDFDocument4Class

        Dim UnItem As New ListViewItem
        Dim sTabella As String
        ' nCont holds the x coordinate of the next one-character cell. Each step adds 1 + 13 = 14
        ' points, so every character lands in its own box on the template.
        Dim nCont As Integer
        Dim nProgCella As Integer

        sTabella = ""

        With UnPDFDocument

            .SetLicenseData("LICENSE_NAME", "LICENSE_KEY")

            .Open(PathModelli & "\4.pdf", "")
            .ShowTextAt(108, 32, CodiceFiscale)
            nCont = 452
            .ShowTextAt(nCont, 32, NMod(0))
            ' NMod needs at least eight elements. Starting at 452, the cells fall at 452, 466, …
            ' up to 452 + 7·14 = 550.
            For nProgCella = 1 To 7
                nCont = nCont + 1 + (13)
                .ShowTextAt(nCont, 32, NMod(nProgCella))
            Next
            nCont = 142
            .ShowTextAt(nCont, 75, CodiceFiscale1(0))
            ' The code array needs sixteen elements, indices 0 to 15. The cells run from x=142 to
            ' 142 + 15·14 = 352, which is left of the value column that starts at 376.
            For nProgCella = 1 To 15
                nCont = nCont + 1 + (13)
                .ShowTextAt(nCont, 75, CodiceFiscale1(nProgCella))
            Next
            ' Row n (1 to 10) reads Dato(4n−1), Dato(4n) and Dato(4n+1), so row 1 uses indices 3,
            ' 4 and 5 and row 10 uses 39, 40 and 41. Dato therefore needs at least 42 elements.
            ' Indices 4n−2 are never read.
            .ShowTextAt(376, 75, Dato(3))
            Try
                ' FormatNumber with zero decimals rounds the value and adds digit grouping. The
                ' result is then passed to FormattaADestra with width 30. If Dato(4) is not
                ' numeric, FormatNumber throws, the empty Catch skips only this cell, and the row
                ' continues.
                .ShowTextAt(452, 75, FormattaADestra(FormatNumber(Dato(4), 0), 30, ""))
            Catch ex As Exception

            End Try
            .ShowTextAt(544, 75, Dato(5))
            nCont = 142
            .ShowTextAt(nCont, 109, CodiceFiscale2(0))
            For nProgCella = 1 To 15
                nCont = nCont + 1 + (13)
                .ShowTextAt(nCont, 109, CodiceFiscale2(nProgCella))
            Next
            ' From the second row on, the values may sit one point lower than their code cells,
            ' here y=110 against y=109. The row positions step by about 36 points: 75, 109, 146,
            ' 182, 218, 254, 290, 326, 362, 396.
            .ShowTextAt(376, 110, Dato(7))
            Try
                .ShowTextAt(452, 110, FormattaADestra(FormatNumber(Dato(8), 0), 30, ""))
            Catch ex As Exception

            End Try
            .ShowTextAt(544, 110, Dato(9))
            nCont = 142
            .ShowTextAt(nCont, 146, CodiceFiscale3(0))
            For nProgCella = 1 To 15
                nCont = nCont + 1 + (13)
                .ShowTextAt(nCont, 146, CodiceFiscale3(nProgCella))
            Next
            .ShowTextAt(376, 146, Dato(11))
            Try
                .ShowTextAt(452, 146, FormattaADestra(FormatNumber(Dato(12), 0), 30, ""))
            Catch ex As Exception

            End Try
            .ShowTextAt(544, 146, Dato(13))
            nCont = 142
            .ShowTextAt(nCont, 182, CodiceFiscale4(0))
            For nProgCella = 1 To 15
                nCont = nCont + 1 + (13)
                .ShowTextAt(nCont, 182, CodiceFiscale4(nProgCella))
            Next
            .ShowTextAt(376, 182, Dato(15))
            Try
                .ShowTextAt(452, 182, FormattaADestra(FormatNumber(Dato(16), 0), 30, ""))
            Catch ex As Exception

            End Try
            .ShowTextAt(544, 182, Dato(17))
            nCont = 142
            .ShowTextAt(nCont, 218, CodiceFiscale5(0))
            For nProgCella = 1 To 15
                nCont = nCont + 1 + (13)
                .ShowTextAt(nCont, 218, CodiceFiscale5(nProgCella))
            Next
            .ShowTextAt(376, 218, Dato(19))
            Try
                .ShowTextAt(452, 218, FormattaADestra(FormatNumber(Dato(20), 0), 30, ""))
            Catch ex As Exception

            End Try
            .ShowTextAt(544, 218, Dato(21))
            nCont = 142
            .ShowTextAt(nCont, 254, CodiceFiscale6(0))
            For nProgCella = 1 To 15
                nCont = nCont + 1 + (13)
                .ShowTextAt(nCont, 254, CodiceFiscale6(nProgCella))
            Next
            .ShowTextAt(376, 254, Dato(23))
            Try
                .ShowTextAt(452, 254, FormattaADestra(FormatNumber(Dato(24), 0), 30, ""))
            Catch ex As Exception

            End Try
            .ShowTextAt(544, 254, Dato(25))
            nCont = 142
            .ShowTextAt(nCont, 290, CodiceFiscale7(0))
            For nProgCella = 1 To 15
                nCont = nCont + 1 + (13)
                .ShowTextAt(nCont, 290, CodiceFiscale7(nProgCella))
            Next
            .ShowTextAt(376, 290, Dato(27))
            Try
                .ShowTextAt(452, 290, FormattaADestra(FormatNumber(Dato(28), 0), 30, ""))
            Catch ex As Exception

            End Try
            .ShowTextAt(544, 290, Dato(29))
            nCont = 142
            .ShowTextAt(nCont, 326, CodiceFiscale8(0))
            For nProgCella = 1 To 15
                nCont = nCont + 1 + (13)
                .ShowTextAt(nCont, 326, CodiceFiscale8(nProgCella))
            Next
            .ShowTextAt(376, 326, Dato(31))
            Try
                .ShowTextAt(452, 326, FormattaADestra(FormatNumber(Dato(32), 0), 30, ""))
            Catch ex As Exception

            End Try
            .ShowTextAt(544, 326, Dato(33))
            nCont = 142
            .ShowTextAt(nCont, 362, CodiceFiscale9(0))
            For nProgCella = 1 To 15
                nCont = nCont + 1 + (13)
                .ShowTextAt(nCont, 362, CodiceFiscale9(nProgCella))
            Next
            .ShowTextAt(376, 362, Dato(35))
            Try
                .ShowTextAt(452, 362, FormattaADestra(FormatNumber(Dato(36), 0), 30, ""))
            Catch ex As Exception

            End Try
            .ShowTextAt(544, 362, Dato(37))
            nCont = 142
            .ShowTextAt(nCont, 396, CodiceFiscale10(0))
            For nProgCella = 1 To 15
                nCont = nCont + 1 + (13)
                .ShowTextAt(nCont, 396, CodiceFiscale10(nProgCella))
            Next
            .ShowTextAt(376, 396, Dato(39))
            Try
                .ShowTextAt(452, 396, FormattaADestra(FormatNumber(Dato(40), 0), 30, ""))
            Catch ex As Exception

            End Try
            .ShowTextAt(544, 396, Dato(41))
            
            ' SalvaFile is called only after every row has been written, and before the progress
            ' update.
            SalvaFile(UnPDFDocument)
            Try
                ' PBar is a WinForms ProgressBar, so setting Value above Maximum throws. The Catch
                ' swallows that error, and ControllaBarra is then skipped for this page.
                FormB.PBar.Value = FormB.PBar.Value + 1
                ControllaBarra("BL")
            Catch ex As Exception


            End Try
            Try
                ' Refresh repaints the form and the bar at once instead of waiting for the next
                ' paint cycle. Any failure here is ignored, so the page result is unaffected.
                FormB.Refresh()
                FormB.PBar.Refresh()
            Catch ex As Exception

            End Try
        End With

    End Sub


    ''' <summary>
    ''' Writes the page from template 5.pdf. It takes the same header as ScriviFoglio3, then single
    ''' text fields, a sixteen-cell PartitaIvaCli code and a block of formatted amounts. Dato must
    ''' reach index 28.
    ''' </summary>
    Private Sub ScriviFoglio4(ByVal Dato() As String, ByVal CodiceFiscale As String, ByVal NMod() As String, _
                                     ByVal PartitaIvaCli() As String)
        '======> Variabili per gestire l'inserimento delle tabelle nel documento PDF
        Dim UnPDFDocument As New PDFCreatorPilotLib.PDFDocument4Class

        Dim UnItem As New ListViewItem
        Dim sTabella As String
        Dim nCont As Integer
        Dim nProgCella As Integer

        sTabella = ""

        With UnPDFDocument

            .SetLicenseData("LICENSE_NAME", "LICENSE_KEY")

            .Open(PathModelli & "\5.pdf", "")
            .ShowTextAt(108, 32, CodiceFiscale)
            nCont = 452
            .ShowTextAt(nCont, 32, NMod(0))
            For nProgCella = 1 To 7
                nCont = nCont + 1 + (13)
                .ShowTextAt(nCont, 32, NMod(nProgCella))
            Next
            ' Dato(2) to Dato(13) are written as given, with no number formatting. Their x and y
            ' positions are fixed to the template's boxes, so text that is too long is not
            ' truncated here.
            .ShowTextAt(138, 74, Dato(2))
            .ShowTextAt(296, 74, Dato(3))
            .ShowTextAt(453, 74, Dato(4))
            .ShowTextAt(482, 74, Dato(5))
            .ShowTextAt(518, 74, Dato(6))
            .ShowTextAt(138, 96, Dato(7))
            .ShowTextAt(422, 96, Dato(8))
            .ShowTextAt(473, 96, Dato(9))

            .ShowTextAt(138, 132, Dato(10))
            .ShowTextAt(342, 132, Dato(11))

            .ShowTextAt(138, 157, Dato(12))
            .ShowTextAt(203, 157, Dato(13))

            ' PartitaIvaCli needs sixteen elements. Its cells start at x=140, two points left of
            ' the code rows in ScriviFoglio3, and end at 140 + 15·14 = 350.
            nCont = 140
            .ShowTextAt(nCont, 193, PartitaIvaCli(0))
            For nProgCella = 1 To 15
                nCont = nCont + 1 + (13)
                .ShowTextAt(nCont, 193, PartitaIvaCli(nProgCella))
            Next
            ' Dato(15) to Dato(17) follow the code on the same line at y=193. Dato(14) is not
            ' read.
            .ShowTextAt(378, 193, Dato(15))
            .ShowTextAt(458, 193, Dato(16))
            .ShowTextAt(538, 193, Dato(17))

            ' Each amount has its own Try. A value that fails to format leaves only its cell
            ' blank and the remaining amounts are still written.
            Try
                ' The amounts from Dato(18) to Dato(28) form a left column at x=138 and a right
                ' column at x=448. The pairs sit at y = 240, 289, 324, 374 and 444, while the row
                ' at y=410 has only a left value, Dato(26). Each amount is formatted the same way
                ' as in ScriviFoglio3.
                .ShowTextAt(138, 240, FormattaADestra(FormatNumber(Dato(18), 0), 30, ""))
            Catch ex As Exception

            End Try
            Try
                .ShowTextAt(448, 240, FormattaADestra(FormatNumber(Dato(19), 0), 30, ""))
            Catch ex As Exception

            End Try

            Try
                .ShowTextAt(138, 289, FormattaADestra(FormatNumber(Dato(20), 0), 30, ""))
            Catch ex As Exception

            End Try
            Try
                .ShowTextAt(448, 289, FormattaADestra(FormatNumber(Dato(21), 0), 30, ""))
            Catch ex As Exception

            End Try

            Try
                .ShowTextAt(138, 324, FormattaADestra(FormatNumber(Dato(22), 0), 30, ""))
            Catch ex As Exception

            End Try
            Try
                .ShowTextAt(448, 324, FormattaADestra(FormatNumber(Dato(23), 0), 30, ""))
            Catch ex As Exception

            End Try

            Try
                .ShowTextAt(138, 374, FormattaADestra(FormatNumber(Dato(24), 0), 30, ""))
            Catch ex As Exception

            End Try
            Try
                .ShowTextAt(448, 374, FormattaADestra(FormatNumber(Dato(25), 0), 30, ""))
            Catch ex As Exception

            End Try

            Try
                .ShowTextAt(138, 410, FormattaADestra(FormatNumber(Dato(26), 0), 30, ""))
            Catch ex As Exception

            End Try
            Try
                .ShowTextAt(138, 444, FormattaADestra(FormatNumber(Dato(27), 0), 30, ""))
            Catch ex As Exception

            End Try
            Try
                .ShowTextAt(448, 444, FormattaADestra(FormatNumber(Dato(28), 0), 30, ""))
            Catch ex As Exception

            End Try

            ' The same save-then-progress sequence as in ScriviFoglio3 follows, but the tag passed
            ' to ControllaBarra here is "FE" instead of "BL".
            SalvaFile(UnPDFDocument)
            Try
                FormB.PBar.Value = FormB.PBar.Value + 1
                ControllaBarra("FE")
            Catch ex As Exception


            End Try
            Try
                FormB.Refresh()
                FormB.PBar.Refresh()
            Catch ex As Exception

            End Try
        End With
    End Sub

End Class
