' Fills one page of a PDF form template with a declarant code, a module number and up to six
' client blocks, then saves it and advances a progress bar. A single sub opens the template,
' stamps each value at fixed page coordinates with ShowTextAt, and hands the document to
' SalvaFile. The Dato array is read in six runs of twelve values with a stride of 13, and each
' client code comes from its own character array.
Imports ADODB

Partial Public Class clsModelloComunicazione2016

    ''' <summary>
    ''' Requires Dato to have at least 80 elements, NMod at least 8 and each PartitaIvaCli array at
    ''' least 11. A shorter array throws outside any Try and aborts the page before SalvaFile runs.
    ''' </summary>
    Private Sub ScriviFoglio6(ByVal Dato() As String, ByVal CodiceFiscale As String, ByVal NMod() As String, ByVal PartitaIvaCli1() As String, ByVal PartitaIvaCli2() As String, ByVal PartitaIvaCli3() As String, ByVal PartitaIvaCli4() As String, ByVal PartitaIvaCli5() As String, ByVal PartitaIvaCli6() As String)
        Dim d2 As PDFCreatorPilotLib.PDFDocument4 = New PDFCreatorPilotLib.PDFDocument4

        Dim COntr As New ListViewItem
        Dim NomeFoglio As String = ""

        d2.SetLicenseData("LICENSE_NAME_PLACEHOLDER", "LICENSE_KEY_PLACEHOLDER")

        ' The template file must exist under basModulo.PathModelli; every coordinate below is tied
        ' to this page's layout.
        d2.Open(basModulo.PathModelli & "\7.pdf")

        d2.ShowTextAt(108, 32, CodiceFiscale) 'Codice fiscale dichiarante
        ' The module number is written one character per box, 14 units apart: NMod(0) at x=452,
        ' then NMod(1) at 466, up to NMod(7) at 452+7*14=550.
        Dim XX As Integer = 452
        d2.ShowTextAt(XX, 32, NMod(0))

        ' Only indices 0 to 7 of NMod are printed; any further elements are ignored.
        For I As Integer = 1 To 7
            XX += 14
            d2.ShowTextAt(XX, 32, NMod(I))
        Next

        '1

        XX = 140
        ' The client code fills 11 boxes starting at x=140 and stepping by 14, so the last
        ' character, PartitaIvaCli1(10), lands at 140+10*14=280.
        d2.ShowTextAt(XX, 74, PartitaIvaCli1(0)) 'Codice fiscale del cliente
        For I As Integer = 1 To 10
            XX += 14
            d2.ShowTextAt(XX, 74, PartitaIvaCli1(I)) 'Codice fiscale del cliente
        Next

        ' Seven values go on the block's first row and three on its second row, 34 units lower (74
        ' to 108), all printed as given.
        d2.ShowTextAt(303, 74, Dato(3))
        d2.ShowTextAt(330, 74, Dato(4))
        d2.ShowTextAt(358, 74, Dato(5))
        d2.ShowTextAt(396, 74, Dato(6))
        d2.ShowTextAt(454, 74, Dato(7))
        d2.ShowTextAt(478, 74, Dato(8))
        d2.ShowTextAt(508, 74, Dato(9))

        ' Row 2 ends with two amounts at x=328 and x=450. FormatNumber with 0 decimals rounds each
        ' amount to a whole number, and the result is passed to FormattaADestra with width 30.
        d2.ShowTextAt(158, 108, Dato(10))
        d2.ShowTextAt(220, 108, Dato(11))
        d2.ShowTextAt(280, 108, Dato(12))
        Try
            ' FormatNumber throws on text that is not numeric. Each amount has its own Try, so
            ' the Catch skips only the amount that failed.
            d2.ShowTextAt(328, 108, FormattaADestra(FormatNumber(Dato(13), 0), 30, ""))
        Catch ex As Exception

        End Try
        Try
            d2.ShowTextAt(450, 108, FormattaADestra(FormatNumber(Dato(14), 0), 30, ""))
        Catch ex As Exception

        End Try


        '2
        XX = 140
        ' The second block repeats the first at y=146/180. Its Dato indices are the first block's
        ' plus 13, so Dato(15) is skipped, as are Dato(28), Dato(41), Dato(54) and Dato(67)
        ' between later blocks.
        d2.ShowTextAt(XX, 146, PartitaIvaCli2(0)) 'Codice fiscale del cliente
        For I As Integer = 1 To 10
            XX += 14
            d2.ShowTextAt(XX, 146, PartitaIvaCli2(I)) 'Codice fiscale del cliente
        Next

        d2.ShowTextAt(303, 146, Dato(16))
        d2.ShowTextAt(330, 146, Dato(17))
        d2.ShowTextAt(358, 146, Dato(18))
        d2.ShowTextAt(396, 146, Dato(19))
        d2.ShowTextAt(454, 146, Dato(20))
        d2.ShowTextAt(478, 146, Dato(21))
        d2.ShowTextAt(508, 146, Dato(22))

        d2.ShowTextAt(158, 180, Dato(23))
        d2.ShowTextAt(220, 180, Dato(24))
        d2.ShowTextAt(280, 180, Dato(25))
        Try
            d2.ShowTextAt(328, 180, FormattaADestra(FormatNumber(Dato(26), 0), 30, ""))
        Catch ex As Exception

        End Try
        Try
            d2.ShowTextAt(450, 180, FormattaADestra(FormatNumber(Dato(27), 0), 30, ""))
        Catch ex As Exception

        End Try

        '3
        XX = 140
        ' Block rows are set by hand, not computed: 74, 146, 218, 292, 362, 436, each with a
        ' second row 30 to 34 units below.
        d2.ShowTextAt(XX, 218, PartitaIvaCli3(0)) 'Codice fiscale del cliente
        For I As Integer = 1 To 10
            XX += 14
            d2.ShowTextAt(XX, 218, PartitaIvaCli3(I)) 'Codice fiscale del cliente
        Next

        d2.ShowTextAt(303, 218, Dato(29))
        d2.ShowTextAt(330, 218, Dato(30))
        d2.ShowTextAt(358, 218, Dato(31))
        d2.ShowTextAt(396, 218, Dato(32))
        d2.ShowTextAt(454, 218, Dato(33))
        d2.ShowTextAt(478, 218, Dato(34))
        d2.ShowTextAt(508, 218, Dato(35))

        d2.ShowTextAt(158, 252, Dato(36))
        d2.ShowTextAt(220, 252, Dato(37))
        d2.ShowTextAt(280, 252, Dato(38))
        Try
            d2.ShowTextAt(328, 252, FormattaADestra(FormatNumber(Dato(39), 0), 30, ""))
        Catch ex As Exception

        End Try
        Try
            d2.ShowTextAt(450, 252, FormattaADestra(FormatNumber(Dato(40), 0), 30, ""))
        Catch ex As Exception

        End Try

        '4
        XX = 140
        d2.ShowTextAt(XX, 292, PartitaIvaCli4(0)) 'Codice fiscale del cliente
        For I As Integer = 1 To 10
            XX += 14
            d2.ShowTextAt(XX, 292, PartitaIvaCli4(I)) 'Codice fiscale del cliente
        Next

        d2.ShowTextAt(303, 292, Dato(42))
        d2.ShowTextAt(330, 292, Dato(43))
        d2.ShowTextAt(358, 292, Dato(44))
        d2.ShowTextAt(396, 292, Dato(45))
        d2.ShowTextAt(454, 292, Dato(46))
        d2.ShowTextAt(478, 292, Dato(47))
        d2.ShowTextAt(508, 292, Dato(48))

        d2.ShowTextAt(158, 322, Dato(49))
        d2.ShowTextAt(220, 322, Dato(50))
        d2.ShowTextAt(280, 322, Dato(51))
        Try
            d2.ShowTextAt(328, 322, FormattaADestra(FormatNumber(Dato(52), 0), 30, ""))
        Catch ex As Exception

        End Try
        Try
            d2.ShowTextAt(450, 322, FormattaADestra(FormatNumber(Dato(53), 0), 30, ""))
        Catch ex As Exception

        End Try

        '5
        XX = 140
        d2.ShowTextAt(XX, 362, PartitaIvaCli5(0)) 'Codice fiscale del cliente
        For I As Integer = 1 To 10
            XX += 14
            d2.ShowTextAt(XX, 362, PartitaIvaCli5(I)) 'Codice fiscale del cliente
        Next

        d2.ShowTextAt(303, 362, Dato(55))
        d2.ShowTextAt(330, 362, Dato(56))
        d2.ShowTextAt(358, 362, Dato(57))
        d2.ShowTextAt(396, 362, Dato(58))
        d2.ShowTextAt(454, 362, Dato(59))
        d2.ShowTextAt(478, 362, Dato(60))
        d2.ShowTextAt(508, 362, Dato(61))

        d2.ShowTextAt(158, 394, Dato(62))
        d2.ShowTextAt(220, 394, Dato(63))
        d2.ShowTextAt(280, 394, Dato(64))
        Try
            d2.ShowTextAt(328, 394, FormattaADestra(FormatNumber(Dato(65), 0), 30, ""))
        Catch ex As Exception

        End Try
        Try
            d2.ShowTextAt(450, 394, FormattaADestra(FormatNumber(Dato(66), 0), 30, ""))
        Catch ex As Exception

        End Try

        '6
        XX = 140
        ' The last block reads Dato(68) to Dato(79), the highest index used.
        d2.ShowTextAt(XX, 436, PartitaIvaCli6(0)) 'Codice fiscale del cliente
        For I As Integer = 1 To 10
            XX += 14
            d2.ShowTextAt(XX, 436, PartitaIvaCli6(I)) 'Codice fiscale del cliente
        Next

        d2.ShowTextAt(303, 436, Dato(68))
        d2.ShowTextAt(330, 436, Dato(69))
        d2.ShowTextAt(358, 436, Dato(70))
        d2.ShowTextAt(396, 436, Dato(71))
        d2.ShowTextAt(454, 436, Dato(72))
        d2.ShowTextAt(478, 436, Dato(73))
        d2.ShowTextAt(508, 436, Dato(74))

        d2.ShowTextAt(158, 468, Dato(75))
        d2.ShowTextAt(220, 468, Dato(76))
        d2.ShowTextAt(280, 468, Dato(77))
        Try
            d2.ShowTextAt(328, 468, FormattaADestra(FormatNumber(Dato(78), 0), 30, ""))
        Catch ex As Exception

        End Try
        Try
            d2.ShowTextAt(450, 468, FormattaADestra(FormatNumber(Dato(79), 0), 30, ""))
        Catch ex As Exception

        End Try


        ' Saving comes after all text is placed, so every value stamped above is in the file
        ' passed to SalvaFile.
        SalvaFile(d2)

        Try
            ' The progress bar update is wrapped so that a failure here cannot undo the saved
            ' page, for example when Value+1 exceeds the bar's Maximum, which throws
            ' ArgumentOutOfRangeException.
            FormB.PBar.Value = FormB.PBar.Value + 1
            ControllaBarra("NE")
        Catch ex As Exception

        End Try

        Try
            ' Refreshing repaints the form and bar at once, so progress shows during a long run on
            ' the calling thread; errors are ignored, as with the update above.
            FormB.Refresh()
            FormB.PBar.Refresh()
        Catch ex As Exception

        End Try

    End Sub

End Class
