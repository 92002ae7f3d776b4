' Fills a PDF form template with text for a header and nine client rows, then hands the document
' to SalvaFile and advances a progress bar on FormB. The header draws CodiceFiscale as one string
' and NMod as eight single boxes. Each client row draws a VAT number as 11 boxes and a fiscal code
' as 16 boxes, each box 14 units right of the last. Below those it draws seven Dato values and two
' rounded amounts. Every position is a fixed coordinate in the template's page space. The Dato
' indices for the row data shift by 11 from one row to the next.
Imports PDFCreatorPilotLib
Imports ADODB
Imports System.IO
Imports System.Net.Mail
Imports System.Security.Cryptography

Partial Public Class clsModelloComunicazione2016

    ''' <summary>
    ''' Draws one template page and saves it. Dato needs at least 101 elements, because the last row
    ''' reads index 100. NMod needs 8 elements, each PartitaIvaCli array needs 11 and each
    ''' CodicefiscaleCli array needs 16. An index that is out of range outside the amount Try blocks
    ''' throws out of the method before SalvaFile runs, so nothing is saved. Rows sit 84 units apart
    ''' vertically: 74, 158, 242 and so on up to 746.
    ''' </summary>
    Private Sub ScriviFoglio7(Dato() As String, CodiceFiscale As String, NMod() As String, PartitaIvaCli1() As String, PartitaIvaCli2() As String, PartitaIvaCli3() As String, PartitaIvaCli4() As String, PartitaIvaCli5() As String, PartitaIvaCli6() As String, PartitaIvaCli7() As String, PartitaIvaCli8() As String, PartitaIvaCli9() As String, CodicefiscaleCli1() As String, CodicefiscaleCli2() As String, CodicefiscaleCli3() As String, CodicefiscaleCli4() As String, CodicefiscaleCli5() As String, CodicefiscaleCli6() As String, CodicefiscaleCli7() As String, CodicefiscaleCli8() As String, CodicefiscaleCli9() As String)


        Dim pdfDocument As PDFDocument4
        Dim lstItem As ListViewItem
        Dim Stringa As String
        Dim Stringa1 As String
        Dim Locazione As String
        Dim K As Integer
        Dim i As Integer


        pdfDocument = New PDFDocument4
        lstItem = New ListViewItem
        Stringa = ""


        pdfDocument.SetLicenseData("YOUR_LICENSE_NAME", "YOUR_LICENSE_KEY")



        ' The template is always 8.pdf in basModulo.PathModelli. The document is opened with an
        ' empty second argument, and every ShowTextAt call below draws onto it.
        pdfDocument.Open(basModulo.PathModelli & "\8.pdf", "")

        '**************************Pagina 2 ************************************


        '1
        pdfDocument.ShowTextAt(108, 32, CodiceFiscale)

        '2
        K = 452
        ' The first module-number box is at x=452. The loop adds 14 before each draw, so NMod(7)
        ' lands at 452+7*14=550.
        pdfDocument.ShowTextAt(K, 32, NMod(0))

        '3
        For i = 1 To (6 + 1)
            K = K + 14
            pdfDocument.ShowTextAt(K, 32, NMod(i))
        Next
        '4
        'Partita iva cliente 1
        K = 140
        ' The VAT number starts at x=140. With ten more 14-unit steps, PartitaIvaCli1(10) ends at
        ' x=280.
        pdfDocument.ShowTextAt(K, 74, PartitaIvaCli1(0))

        ' The loop runs over indices 1 to 10, so only the first 11 elements of the array are
        ' drawn. Any extra elements are ignored.
        For i = 1 To (10)
            K = K + 14
            pdfDocument.ShowTextAt(K, 74, PartitaIvaCli1(i))
        Next
        '5

        K = 336
        ' The fiscal code starts at x=336. Index 15 lands at 336+15*14=546, so the array must hold
        ' at least 16 entries.
        pdfDocument.ShowTextAt(K, 74, CodicefiscaleCli1(0))

        ' K carries on from its reset to 336 just above. The code does not reuse the value left by
        ' the VAT loop, so the two fields stay independent.
        For i = 1 To (15)
            K = K + 14
            pdfDocument.ShowTextAt(K, 74, CodicefiscaleCli1(i))
        Next


        '7
        pdfDocument.ShowTextAt(144, 98, Dato(4))

        '8
        pdfDocument.ShowTextAt(172, 98, Dato(5))

        '9
        pdfDocument.ShowTextAt(206, 98, Dato(6))

        '10
        pdfDocument.ShowTextAt(272, 98, Dato(7))

        '11
        pdfDocument.ShowTextAt(298, 98, Dato(8))
        '12
        pdfDocument.ShowTextAt(336, 98, Dato(9))
        '13
        pdfDocument.ShowTextAt(410, 98, Dato(10))
        '14
        Try
            ' FormatNumber with 0 decimals rounds the amount before FormattaADestra gets it with
            ' width 30. A non-numeric value, such as an empty string, throws and is swallowed
            ' here. Each amount has its own Try, so a failure on the first amount does not leave
            ' the second blank.
            pdfDocument.ShowTextAt(134, 120, basModulo.FormattaADestra(FormatNumber(Dato(11), 0), 30, ""))
        Catch ex As Exception
        End Try
        ' The second amount of row 1 goes at x=266 on the same y=120 line as the first amount. It
        ' is padded to the same width of 30.
        Try
            pdfDocument.ShowTextAt(266, 120, basModulo.FormattaADestra(FormatNumber(Dato(12), 0), 30, ""))
        Catch ex As Exception
        End Try


        '*****************Partita iva cliente 2 *****************

        K = 140
        ' Row 2 repeats row 1's layout 84 units lower at y=158. K is reset to 140 because the
        ' previous fiscal-code loop left it at 546.
        pdfDocument.ShowTextAt(K, 158, PartitaIvaCli2(0))

        For i = 1 To (10)
            K = K + 14
            pdfDocument.ShowTextAt(K, 158, PartitaIvaCli2(i))
        Next
        '5

        K = 336
        pdfDocument.ShowTextAt(K, 158, CodicefiscaleCli2(0))

        ' The same 16-box fiscal code as row 1, drawn for client 2.
        For i = 1 To (15)
            K = K + 14
            pdfDocument.ShowTextAt(K, 158, CodicefiscaleCli2(i))
        Next


        '7
        pdfDocument.ShowTextAt(144, 182, Dato(15))

        '8
        pdfDocument.ShowTextAt(172, 182, Dato(16))

        '9
        pdfDocument.ShowTextAt(206, 182, Dato(17))

        '10
        pdfDocument.ShowTextAt(272, 182, Dato(18))

        '11
        pdfDocument.ShowTextAt(298, 182, Dato(19))
        '12
        pdfDocument.ShowTextAt(336, 182, Dato(20))
        '13
        pdfDocument.ShowTextAt(410, 182, Dato(21))
        '14
        Try
            ' Row 2's amounts come from Dato(22) and Dato(23), which are row 1's indices 11 and 12
            ' plus 11. Row 2's plain values run from Dato(15) to Dato(21).
            pdfDocument.ShowTextAt(134, 206, basModulo.FormattaADestra(FormatNumber(Dato(22), 0), 30, ""))
        Catch ex As Exception
        End Try
        Try
            pdfDocument.ShowTextAt(266, 206, basModulo.FormattaADestra(FormatNumber(Dato(23), 0), 30, ""))
        Catch ex As Exception
        End Try

        ' ******* Partita iva 3

        K = 140
        ' Row 3 is at y=242. Its Dato block runs from 26 to 34, again 11 above the previous row.
        pdfDocument.ShowTextAt(K, 242, PartitaIvaCli3(0))

        For i = 1 To (10)
            K = K + 14
            pdfDocument.ShowTextAt(K, 242, PartitaIvaCli3(i))
        Next
        '5

        K = 336
        pdfDocument.ShowTextAt(K, 242, CodicefiscaleCli3(0))

        For i = 1 To (15)
            K = K + 14
            pdfDocument.ShowTextAt(K, 242, CodicefiscaleCli3(i))
        Next


        '7
        pdfDocument.ShowTextAt(144, 266, Dato(26))

        '8
        pdfDocument.ShowTextAt(172, 266, Dato(27))

        '9
        pdfDocument.ShowTextAt(206, 266, Dato(28))

        '10
        pdfDocument.ShowTextAt(272, 266, Dato(29))

        '11
        pdfDocument.ShowTextAt(298, 266, Dato(30))
        '12
        pdfDocument.ShowTextAt(336, 266, Dato(31))
        '13
        pdfDocument.ShowTextAt(410, 266, Dato(32))
        '14
        Try
            ' The amounts line sits a little below each row's data line. The gap varies between
            ' rows, 46 here against 48 for row 2, so each y value is written out explicitly rather
            ' than computed.
            pdfDocument.ShowTextAt(134, 288, basModulo.FormattaADestra(FormatNumber(Dato(33), 0), 30, ""))
        Catch ex As Exception
        End Try
        Try
            pdfDocument.ShowTextAt(266, 288, basModulo.FormattaADestra(FormatNumber(Dato(34), 0), 30, ""))
        Catch ex As Exception
        End Try

        'Partita Iva 4


        K = 140
        ' Row 4 is at y=326 and uses Dato(37) to Dato(45).
        pdfDocument.ShowTextAt(K, 326, PartitaIvaCli4(0))

        For i = 1 To (10)
            K = K + 14
            pdfDocument.ShowTextAt(K, 326, PartitaIvaCli4(i))
        Next
        '5

        K = 336
        pdfDocument.ShowTextAt(K, 326, CodicefiscaleCli4(0))

        For i = 1 To (15)
            K = K + 14
            pdfDocument.ShowTextAt(K, 326, CodicefiscaleCli4(i))
        Next


        '7
        pdfDocument.ShowTextAt(144, 350, Dato(37))

        '8
        pdfDocument.ShowTextAt(172, 350, Dato(38))

        '9
        pdfDocument.ShowTextAt(206, 350, Dato(39))

        '10
        pdfDocument.ShowTextAt(272, 350, Dato(40))

        '11
        pdfDocument.ShowTextAt(298, 350, Dato(41))
        '12
        pdfDocument.ShowTextAt(336, 350, Dato(42))
        '13
        pdfDocument.ShowTextAt(410, 350, Dato(43))
        '14
        Try
            pdfDocument.ShowTextAt(134, 370, basModulo.FormattaADestra(FormatNumber(Dato(44), 0), 30, ""))
        Catch ex As Exception
        End Try
        Try
            ' The blank line inside this Try does not change behavior. The format-and-draw call is
            ' still the only protected statement.
            pdfDocument.ShowTextAt(266, 370, basModulo.FormattaADestra(FormatNumber(Dato(45), 0), 30, ""))

        Catch ex As Exception
        End Try

        'Partita Iva 5

        K = 140
        ' Row 5 is at y=410 and uses Dato(48) to Dato(56).
        pdfDocument.ShowTextAt(K, 410, PartitaIvaCli5(0))

        For i = 1 To (10)
            K = K + 14
            pdfDocument.ShowTextAt(K, 410, PartitaIvaCli5(i))
        Next
        '5

        K = 336
        pdfDocument.ShowTextAt(K, 410, CodicefiscaleCli5(0))

        For i = 1 To (15)
            K = K + 14
            pdfDocument.ShowTextAt(K, 410, CodicefiscaleCli5(i))
        Next


        '7
        pdfDocument.ShowTextAt(144, 434, Dato(48))

        '8
        pdfDocument.ShowTextAt(172, 434, Dato(49))

        '9
        pdfDocument.ShowTextAt(206, 434, Dato(50))

        '10
        pdfDocument.ShowTextAt(272, 434, Dato(51))

        '11
        pdfDocument.ShowTextAt(298, 434, Dato(52))
        '12
        pdfDocument.ShowTextAt(336, 434, Dato(53))
        '13
        pdfDocument.ShowTextAt(410, 434, Dato(54))
        '14
        Try
            pdfDocument.ShowTextAt(134, 456, basModulo.FormattaADestra(FormatNumber(Dato(55), 0), 30, ""))
        Catch ex As Exception
        End Try
        Try
            pdfDocument.ShowTextAt(266, 456, basModulo.FormattaADestra(FormatNumber(Dato(56), 0), 30, ""))
        Catch ex As Exception
        End Try

        'Partita Iva 6

        K = 140
        ' Row 6 is at y=494 and uses Dato(59) to Dato(67).
        pdfDocument.ShowTextAt(K, 494, PartitaIvaCli6(0))

        For i = 1 To (10)
            K = K + 14
            pdfDocument.ShowTextAt(K, 494, PartitaIvaCli6(i))
        Next
        '5

        K = 336
        pdfDocument.ShowTextAt(K, 494, CodicefiscaleCli6(0))

        For i = 1 To (15)
            K = K + 14
            pdfDocument.ShowTextAt(K, 494, CodicefiscaleCli6(i))
        Next


        '7
        pdfDocument.ShowTextAt(144, 518, Dato(59))

        '8
        pdfDocument.ShowTextAt(172, 518, Dato(60))

        '9
        pdfDocument.ShowTextAt(206, 518, Dato(61))

        '10
        pdfDocument.ShowTextAt(272, 518, Dato(62))

        '11
        pdfDocument.ShowTextAt(298, 518, Dato(63))
        '12
        pdfDocument.ShowTextAt(336, 518, Dato(64))
        '13
        pdfDocument.ShowTextAt(410, 518, Dato(65))
        '14
        Try
            pdfDocument.ShowTextAt(134, 540, basModulo.FormattaADestra(FormatNumber(Dato(66), 0), 30, ""))
        Catch ex As Exception
        End Try
        Try
            pdfDocument.ShowTextAt(266, 540, basModulo.FormattaADestra(FormatNumber(Dato(67), 0), 30, ""))
        Catch ex As Exception
        End Try

        'Partita Iva 7

        K = 140
        ' Row 7 is at y=578 and uses Dato(70) to Dato(78).
        pdfDocument.ShowTextAt(K, 578, PartitaIvaCli7(0))

        For i = 1 To (10)
            K = K + 14
            pdfDocument.ShowTextAt(K, 578, PartitaIvaCli7(i))
        Next
        '5

        K = 336
        pdfDocument.ShowTextAt(K, 578, CodicefiscaleCli7(0))

        For i = 1 To (15)
            K = K + 14
            pdfDocument.ShowTextAt(K, 578, CodicefiscaleCli7(i))
        Next


        '7
        pdfDocument.ShowTextAt(144, 602, Dato(70))

        '8
        pdfDocument.ShowTextAt(172, 602, Dato(71))

        '9
        pdfDocument.ShowTextAt(206, 602, Dato(72))

        '10
        pdfDocument.ShowTextAt(272, 602, Dato(73))

        '11
        pdfDocument.ShowTextAt(298, 602, Dato(74))
        '12
        pdfDocument.ShowTextAt(336, 602, Dato(75))
        '13
        pdfDocument.ShowTextAt(410, 602, Dato(76))
        '14
        Try
            pdfDocument.ShowTextAt(134, 624, basModulo.FormattaADestra(FormatNumber(Dato(77), 0), 30, ""))
        Catch ex As Exception
        End Try
        Try
            pdfDocument.ShowTextAt(266, 624, basModulo.FormattaADestra(FormatNumber(Dato(78), 0), 30, ""))
        Catch ex As Exception
        End Try

        'Partita Iva 8

        K = 140
        ' Row 8 is at y=662 and uses Dato(81) to Dato(89).
        pdfDocument.ShowTextAt(K, 662, PartitaIvaCli8(0))

        For i = 1 To (10)
            K = K + 14
            pdfDocument.ShowTextAt(K, 662, PartitaIvaCli8(i))
        Next
        '5

        K = 336
        pdfDocument.ShowTextAt(K, 662, CodicefiscaleCli8(0))

        For i = 1 To (15)
            K = K + 14
            pdfDocument.ShowTextAt(K, 662, CodicefiscaleCli8(i))
        Next


        '7
        pdfDocument.ShowTextAt(144, 686, Dato(81))

        '8
        pdfDocument.ShowTextAt(172, 686, Dato(82))

        '9
        pdfDocument.ShowTextAt(206, 686, Dato(83))

        '10
        pdfDocument.ShowTextAt(272, 686, Dato(84))

        '11
        pdfDocument.ShowTextAt(298, 686, Dato(85))
        '12
        pdfDocument.ShowTextAt(336, 686, Dato(86))
        '13
        pdfDocument.ShowTextAt(410, 686, Dato(87))
        '14
        Try
            pdfDocument.ShowTextAt(134, 708, basModulo.FormattaADestra(FormatNumber(Dato(88), 0), 30, ""))
        Catch ex As Exception
        End Try
        Try
            pdfDocument.ShowTextAt(266, 708, basModulo.FormattaADestra(FormatNumber(Dato(89), 0), 30, ""))
        Catch ex As Exception
        End Try

        'Partita Iva 9

        K = 140
        ' Row 9 is the last row, at y=746 with its amounts at y=790. Its Dato block ends at index
        ' 100, the highest index the method reads.
        pdfDocument.ShowTextAt(K, 746, PartitaIvaCli9(0))

        For i = 1 To (10)
            K = K + 14
            pdfDocument.ShowTextAt(K, 746, PartitaIvaCli9(i))
        Next
        '5

        K = 336
        pdfDocument.ShowTextAt(K, 746, CodicefiscaleCli9(0))

        For i = 1 To (15)
            K = K + 14
            pdfDocument.ShowTextAt(K, 746, CodicefiscaleCli9(i))
        Next


        '7
        pdfDocument.ShowTextAt(144, 770, Dato(92))

        '8
        pdfDocument.ShowTextAt(172, 770, Dato(93))

        '9
        pdfDocument.ShowTextAt(206, 770, Dato(94))

        '10
        pdfDocument.ShowTextAt(272, 770, Dato(95))

        '11
        pdfDocument.ShowTextAt(298, 770, Dato(96))
        '12
        pdfDocument.ShowTextAt(336, 770, Dato(97))
        '13
        pdfDocument.ShowTextAt(410, 770, Dato(98))
        '14
        Try
            ' As in the other rows, a value that FormatNumber cannot convert leaves this box
            ' empty. The method carries on regardless.
            pdfDocument.ShowTextAt(134, 790, basModulo.FormattaADestra(FormatNumber(Dato(99), 0), 30, ""))
        Catch ex As Exception
        End Try
        Try
            ' Dato(100) is the final value drawn. After this the document goes to SalvaFile, which
            ' is not inside a Try, so any exception it raises reaches the caller and the progress
            ' bar is not advanced.
            pdfDocument.ShowTextAt(266, 790, basModulo.FormattaADestra(FormatNumber(Dato(100), 0), 30, ""))
        Catch ex As Exception
        End Try

        'Salvataggio su file 

        SalvaFile(pdfDocument)

        ' Setting PBar.Value beyond the bar's Maximum raises ArgumentOutOfRangeException. Because
        ' ControllaBarra("NE") is in the same Try, it is skipped in that case and the error is
        ' swallowed.
        Try
            FormB.PBar.Value = FormB.PBar.Value + 1
            ControllaBarra("NE")
        Catch ex As Exception
        End Try

        ' Repaints the form and the bar so the new progress value shows while the work continues.
        ' A failure here is ignored because the page has already been saved.
        Try
            Me.FormB.Refresh()
            FormB.PBar.Refresh()
        Catch ex As Exception
        End Try


    End Sub

End Class
