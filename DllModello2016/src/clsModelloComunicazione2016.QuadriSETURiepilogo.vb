' Fills three pages of a printed form by writing text onto PDF templates taken from PathModelli.
' ScriviFoglio12, ScriviFoglio13 and ScriviFoglio14 each open one template, write the tax code and
' eight NMod entries across the header, place the Dato strings at fixed page coordinates, then
' pass the document to SalvaFile. After saving, each one advances the progress bar on FormB.
' ScriviFoglio12 also calls ControllaBarra, which updates the page-count label, wraps the bar and
' pumps the message loop. Placement depends only on array position, so callers must fill Dato in
' the exact order the coordinates expect.
Imports System.Math
Imports PDFCreatorPilotLib
Partial Public Class clsModelloComunicazione2016
    ''' <summary>
    ''' Writes three repeated blocks of 22 values: Dato(2) to Dato(23), Dato(24) to Dato(45) and
    ''' Dato(46) to Dato(67). Dato(0) and Dato(1) are not read. Dato needs at least 68 elements and
    ''' NMod at least 8, because a shorter array raises IndexOutOfRangeException, which nothing here
    ''' catches, so SalvaFile is never reached.
    ''' </summary>
    Private Sub ScriviFoglio12(ByVal Dato() As String, ByVal CodiceFiscale As String, ByVal NMod() As String)
        Dim A As New PDFDocument4Class
        Dim LL As ListViewItem
        Dim StringaDefinitiva As String
        LL = New ListViewItem
        StringaDefinitiva = ""
        Dim i As Integer
        A.SetLicenseData("YOUR_LICENSE_NAME", "YOUR_LICENSE_KEY")
        ' The template name is fixed per page; ScriviFoglio13 and ScriviFoglio14 open 14.pdf and
        ' 15.pdf instead.
        A.Open(PathModelli & "\13.pdf", "")
        A.ShowTextAt(108, 32, CodiceFiscale)
        ' The eight NMod cells step 14 units right from x=452, so NMod(7) lands at 452 + 7*14 =
        ' 550.
        i = 452
        A.ShowTextAt(i, 32, NMod(0))
        For k = 1 To 7
            i = i + 14
            A.ShowTextAt(i, 32, NMod(k))
        Next
        ' In the first block, rows sit at y 72, 96, 132, 156, 186 and 218, and its two amounts
        ' follow on y 240.
        A.ShowTextAt(136, 72, Dato(2))
        A.ShowTextAt(300, 72, Dato(3))
        A.ShowTextAt(456, 72, Dato(4))
        A.ShowTextAt(483, 72, Dato(5))
        A.ShowTextAt(518, 72, Dato(6))
        A.ShowTextAt(136, 96, Dato(7))
        A.ShowTextAt(434, 96, Dato(8))
        A.ShowTextAt(474, 96, Dato(9))
        A.ShowTextAt(136, 132, Dato(10))
        A.ShowTextAt(342, 132, Dato(11))
        A.ShowTextAt(136, 156, Dato(12))
        A.ShowTextAt(208, 156, Dato(13))
        A.ShowTextAt(136, 186, Dato(14))
        A.ShowTextAt(146, 218, Dato(15))
        A.ShowTextAt(176, 218, Dato(16))
        A.ShowTextAt(208, 218, Dato(17))
        A.ShowTextAt(282, 218, Dato(18))
        A.ShowTextAt(312, 218, Dato(19))
        A.ShowTextAt(345, 218, Dato(20))
        A.ShowTextAt(420, 218, Dato(21))
        ' FormatNumber with 0 decimals throws on a non-numeric value such as an empty string. The
        ' catch then leaves that amount blank; each amount has its own Try, so one
        ' failing does not skip the other.
        Try
            A.ShowTextAt(144, 240, FormattaADestra(FormatNumber(Dato(22), 0), 30, ""))
        Catch ex As Exception
        End Try
        Try
            A.ShowTextAt(282, 240, FormattaADestra(FormatNumber(Dato(23), 0), 30, ""))
        Catch ex As Exception
        End Try
        ' The second block repeats the first layout shifted by 204 (72 + 204 = 276) and reads from
        ' Dato(24) onward.
        A.ShowTextAt(136, 276, Dato(24))
        A.ShowTextAt(300, 276, Dato(25))
        A.ShowTextAt(456, 276, Dato(26))
        A.ShowTextAt(483, 276, Dato(27))
        A.ShowTextAt(518, 276, Dato(28))
        A.ShowTextAt(136, 300, Dato(29))
        A.ShowTextAt(434, 300, Dato(30))
        A.ShowTextAt(474, 300, Dato(31))
        A.ShowTextAt(136, 336, Dato(32))
        A.ShowTextAt(342, 336, Dato(33))
        A.ShowTextAt(136, 360, Dato(34))
        A.ShowTextAt(208, 360, Dato(35))
        A.ShowTextAt(136, 390, Dato(36))
        A.ShowTextAt(146, 422, Dato(37))
        A.ShowTextAt(176, 422, Dato(38))
        A.ShowTextAt(208, 422, Dato(39))
        ' Unlike the other two blocks, this row uses x 270, 300, 333 and 386 in place of 282, 312,
        ' 345 and 420.
        A.ShowTextAt(270, 422, Dato(40))
        A.ShowTextAt(300, 422, Dato(41))
        A.ShowTextAt(333, 422, Dato(42))
        A.ShowTextAt(386, 422, Dato(43))
        Try
            A.ShowTextAt(144, 444, FormattaADestra(FormatNumber(Dato(44), 0), 30, ""))
        Catch ex As Exception
        End Try
        Try
            A.ShowTextAt(282, 444, FormattaADestra(FormatNumber(Dato(45), 0), 30, ""))
        Catch ex As Exception
        End Try
        ' The third block is again 204 further on than the second (276 + 204 = 480).
        A.ShowTextAt(136, 480, Dato(46))
        A.ShowTextAt(300, 480, Dato(47))
        A.ShowTextAt(456, 480, Dato(48))
        A.ShowTextAt(483, 480, Dato(49))
        A.ShowTextAt(518, 480, Dato(50))
        A.ShowTextAt(136, 504, Dato(51))
        A.ShowTextAt(434, 504, Dato(52))
        A.ShowTextAt(474, 504, Dato(53))
        A.ShowTextAt(136, 540, Dato(54))
        A.ShowTextAt(342, 540, Dato(55))
        A.ShowTextAt(136, 564, Dato(56))
        A.ShowTextAt(208, 564, Dato(57))
        A.ShowTextAt(136, 594, Dato(58))
        A.ShowTextAt(146, 626, Dato(59))
        A.ShowTextAt(176, 626, Dato(60))
        A.ShowTextAt(208, 626, Dato(61))
        A.ShowTextAt(282, 626, Dato(62))
        A.ShowTextAt(312, 626, Dato(63))
        A.ShowTextAt(345, 626, Dato(64))
        A.ShowTextAt(420, 626, Dato(65))
        Try
            A.ShowTextAt(144, 646, FormattaADestra(FormatNumber(Dato(66), 0), 30, ""))
        Catch ex As Exception
        End Try
        Try
            A.ShowTextAt(282, 646, FormattaADestra(FormatNumber(Dato(67), 0), 30, ""))
        Catch ex As Exception
        End Try
        ' Saving happens only after every field is written; an exception from any unguarded
        ' ShowTextAt above ends the method before this point.
        SalvaFile(A)
        ' Setting Value above PBar.Maximum throws and is swallowed here. Because ControllaBarra
        ' shares this Try, it is skipped as well, so the label is not updated and the bar is not
        ' wrapped on that call.
        Try
            FormB.PBar.Value = FormB.PBar.Value + 1
            controllabarra("TA")
        Catch ex As Exception
        End Try
        Try
            FormB.Refresh()
            FormB.PBar.Refresh()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same header, save and progress steps as ScriviFoglio12, but with three blocks of 19
    ''' values: Dato(2) to Dato(20), Dato(21) to Dato(39) and Dato(40) to Dato(58). Dato needs at
    ''' least 59 elements.
    ''' </summary>
    Private Sub ScriviFoglio13(ByVal Dato() As String, ByVal CodiceFiscale As String, ByVal NMod() As String)
        Dim A As New PDFDocument4Class
        Dim LL As ListViewItem
        Dim StringaDefinitiva As String
        LL = New ListViewItem
        StringaDefinitiva = ""
        Dim i As Integer
        A.SetLicenseData("YOUR_LICENSE_NAME", "YOUR_LICENSE_KEY")
        A.Open(PathModelli & "\14.pdf", "")
        A.ShowTextAt(108, 32, CodiceFiscale)
        i = 452
        A.ShowTextAt(i, 32, NMod(0))
        For k = 1 To 7
            i = i + 14
            A.ShowTextAt(i, 32, NMod(k))
        Next
        A.ShowTextAt(136, 72, Dato(2))
        A.ShowTextAt(310, 72, Dato(3))
        A.ShowTextAt(456, 72, Dato(4))
        A.ShowTextAt(483, 72, Dato(5))
        A.ShowTextAt(518, 72, Dato(6))
        A.ShowTextAt(136, 96, Dato(7))
        A.ShowTextAt(452, 96, Dato(8))
        A.ShowTextAt(136, 132, Dato(9))
        A.ShowTextAt(136, 156, Dato(10))
        A.ShowTextAt(208, 156, Dato(11))
        A.ShowTextAt(146, 192, Dato(12))
        A.ShowTextAt(176, 192, Dato(13))
        A.ShowTextAt(208, 192, Dato(14))
        A.ShowTextAt(280, 192, Dato(15))
        A.ShowTextAt(310, 192, Dato(16))
        A.ShowTextAt(343, 192, Dato(17))
        A.ShowTextAt(418, 192, Dato(18))
        Try
            ' Each block ends with two numeric amounts, and the second sits at x 277 rather than
            ' the 282 used in ScriviFoglio12.
            A.ShowTextAt(144, 216, FormattaADestra(FormatNumber(Dato(19), 0), 30, ""))
        Catch ex As Exception
        End Try
        Try
            A.ShowTextAt(277, 216, FormattaADestra(FormatNumber(Dato(20), 0), 30, ""))
        Catch ex As Exception
        End Try
        ' The blocks are not evenly spaced: the second starts 182 after the first (72 to 254), and
        ' the third starts 178 after the second (254 to 432).
        A.ShowTextAt(136, 254, Dato(21))
        A.ShowTextAt(310, 254, Dato(22))
        A.ShowTextAt(456, 254, Dato(23))
        A.ShowTextAt(483, 254, Dato(24))
        A.ShowTextAt(518, 254, Dato(25))
        A.ShowTextAt(136, 276, Dato(26))
        A.ShowTextAt(452, 276, Dato(27))
        A.ShowTextAt(136, 314, Dato(28))
        A.ShowTextAt(136, 336, Dato(29))
        A.ShowTextAt(208, 336, Dato(30))
        A.ShowTextAt(146, 376, Dato(31))
        A.ShowTextAt(176, 376, Dato(32))
        A.ShowTextAt(208, 376, Dato(33))
        A.ShowTextAt(280, 376, Dato(34))
        A.ShowTextAt(310, 376, Dato(35))
        A.ShowTextAt(343, 376, Dato(36))
        A.ShowTextAt(418, 376, Dato(37))
        Try
            A.ShowTextAt(144, 396, FormattaADestra(FormatNumber(Dato(38), 0), 30, ""))
        Catch ex As Exception
        End Try
        Try
            A.ShowTextAt(277, 396, FormattaADestra(FormatNumber(Dato(39), 0), 30, ""))
        Catch ex As Exception
        End Try
        A.ShowTextAt(136, 432, Dato(40))
        A.ShowTextAt(310, 432, Dato(41))
        A.ShowTextAt(456, 432, Dato(42))
        A.ShowTextAt(483, 432, Dato(43))
        A.ShowTextAt(518, 432, Dato(44))
        A.ShowTextAt(136, 456, Dato(45))
        A.ShowTextAt(452, 456, Dato(46))
        A.ShowTextAt(136, 492, Dato(47))
        A.ShowTextAt(136, 516, Dato(48))
        A.ShowTextAt(208, 516, Dato(49))
        A.ShowTextAt(146, 554, Dato(50))
        A.ShowTextAt(176, 554, Dato(51))
        A.ShowTextAt(208, 554, Dato(52))
        A.ShowTextAt(280, 554, Dato(53))
        A.ShowTextAt(310, 554, Dato(54))
        A.ShowTextAt(343, 554, Dato(55))
        A.ShowTextAt(418, 554, Dato(56))
        Try
            A.ShowTextAt(144, 576, FormattaADestra(FormatNumber(Dato(57), 0), 30, ""))
        Catch ex As Exception
        End Try
        Try
            A.ShowTextAt(277, 576, FormattaADestra(FormatNumber(Dato(58), 0), 30, ""))
        Catch ex As Exception
        End Try
        SalvaFile(A)
        ' No ControllaBarra call follows, so nothing wraps the bar here. Once Value reaches
        ' Maximum, every later increment in these methods throws and is ignored, and the bar stays
        ' full.
        Try
            FormB.PBar.Value = FormB.PBar.Value + 1
        Catch ex As Exception
        End Try
        Try
            FormB.Refresh()
            FormB.PBar.Refresh()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Writes a single page of 15 values, Dato(2) to Dato(16), so Dato needs at least 17 elements.
    ''' Most go at x=156, with Dato(5), Dato(8) and Dato(10) at x=306 and Dato(6) at x=456. No value
    ''' passes through FormatNumber, so each is printed exactly as given.
    ''' </summary>
    Private Sub ScriviFoglio14(ByVal Dato() As String, ByVal CodiceFiscale As String, ByVal NMod() As String)
        Dim A As New PDFDocument4Class
        Dim LL As ListViewItem
        Dim StringaDefinitiva As String
        LL = New ListViewItem
        StringaDefinitiva = ""
        Dim i As Integer
        A.SetLicenseData("YOUR_LICENSE_NAME", "YOUR_LICENSE_KEY")
        A.Open(PathModelli & "\15.pdf", "")
        A.ShowTextAt(108, 32, CodiceFiscale)
        i = 452
        A.ShowTextAt(i, 32, NMod(0))
        For k = 1 To 7
            i = i + 14
            A.ShowTextAt(i, 32, NMod(k))
        Next
        A.ShowTextAt(156, 82, Dato(2))
        A.ShowTextAt(156, 132, Dato(3))
        A.ShowTextAt(156, 180, Dato(4))
        A.ShowTextAt(306, 180, Dato(5))
        A.ShowTextAt(456, 180, Dato(6))
        A.ShowTextAt(156, 228, Dato(7))
        A.ShowTextAt(306, 228, Dato(8))
        A.ShowTextAt(156, 278, Dato(9))
        A.ShowTextAt(306, 278, Dato(10))
        A.ShowTextAt(156, 324, Dato(11))
        A.ShowTextAt(156, 370, Dato(12))
        A.ShowTextAt(156, 420, Dato(13))
        A.ShowTextAt(156, 468, Dato(14))
        A.ShowTextAt(156, 518, Dato(15))
        A.ShowTextAt(156, 564, Dato(16))
        SalvaFile(A)
        Try
            FormB.PBar.Value = FormB.PBar.Value + 1
        Catch ex As Exception
        End Try
        Try
            FormB.Refresh()
            FormB.PBar.Refresh()
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Updates FormB's status label with a page count, wraps the progress bar and lets pending
    ''' window messages run. Any exception while touching FormB or lstvLista is ignored, so PDF
    ''' generation continues regardless.
    ''' </summary>
    Private Sub ControllaBarra(ByVal Quadro As String)
        Try
            ' The shown count is the list's item count plus two; with 5 items, the label ends in
            ' "n. pagina creata: 7".
            FormB.lblAgg.Text = StringaAgg & "n. pagina creata: " & (lstvLista.Items.Count + 2)
            ' When the bar is full it restarts at Minimum, so the next increment in ScriviFoglio12
            ' succeeds instead of throwing.
            If FormB.PBar.Value = FormB.PBar.Maximum Then
                FormB.PBar.Value = FormB.PBar.Minimum
            End If
            ' DoEvents lets the form repaint the label and bar while generation keeps running on
            ' the calling thread.
            System.Windows.Forms.Application.DoEvents()
        Catch ex As Exception
        End Try
    End Sub
End Class
