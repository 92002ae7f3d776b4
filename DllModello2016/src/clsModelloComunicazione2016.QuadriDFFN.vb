' Fills two pages of a PDF form by writing text at fixed coordinates onto template files, one
' method per sheet. Each method creates its own PDFDocument4Class, sets licence data, opens a
' numbered template under PathModelli, and writes the taxpayer code and the eight module-number
' characters in the header. It then writes the sheet's rows from the Dato array and hands the
' document to SalvaFile. Only after SalvaFile returns does it advance FormB's progress bar and
' call ControllaBarra with a sheet tag, so the bar counts saved sheets. Amounts go through
' FormatNumber and FormattaADestra inside their own Try blocks, so a non-numeric amount leaves one
' cell blank instead of stopping the sheet.
Imports PDFCreatorPilotLib
Imports Microsoft.VisualBasic
Imports System.Math
Partial Public Class clsModelloComunicazione2016


#Region "Parte B"

#Region "Fogli"
#Region "Foglio 10"
    ''' <summary>
    ''' Writes ten rows onto template 11.pdf, each row a 16-character code from one CodicefiscaleCli
    ''' array followed by five Dato entries. Row r (1 to 10) reads Dato(6r-3) to Dato(6r+1); for
    ''' example, row 2 uses Dato(9) to Dato(13). So Dato needs at least 62 elements, NMod at least
    ''' 8, and every CodicefiscaleCli array at least 16. A shorter array throws outside any Try and
    ''' aborts the sheet before SalvaFile is reached.
    ''' </summary>
    Private Sub ScriviFoglio10(ByVal Dato() As String, ByVal CodiceFiscale As String, ByVal NMod() As String, _
                               ByVal CodicefiscaleCli1() As String, ByVal CodicefiscaleCli2() As String, _
                               ByVal CodicefiscaleCli3() As String, ByVal CodicefiscaleCli4() As String, _
                               ByVal CodicefiscaleCli5() As String, ByVal CodicefiscaleCli6() As String, _
                               ByVal CodicefiscaleCli7() As String, ByVal CodicefiscaleCli8() As String, _
                               ByVal CodicefiscaleCli9() As String, ByVal CodicefiscaleCli10() As String)
        Dim pdfDocument As New PDFCreatorPilotLib.PDFDocument4Class
        Dim ITEM As New ListViewItem
        Dim Errore As String = ""
        Dim j As Integer

        pdfDocument.SetLicenseData("YOUR_LICENSE_NAME", "YOUR_LICENSE_KEY")
        ' The sheet is drawn on template 11.pdf, and ScriviFoglio11 likewise uses 12.pdf, so
        ' template numbers run one ahead of the sheet numbers in the method names.
        pdfDocument.Open(PathModelli & "\11.pdf", "")

        'codice fiscale
        pdfDocument.ShowTextAt(108, 32, CodiceFiscale)
        ' j is an Integer, so 452.0# is converted to 452. The module number is drawn one character
        ' per box, 14 points apart: NMod(0) at x=452 and NMod(7) at 452+7*14 = 550.
        j = 452.0#
        pdfDocument.ShowTextAt(j, 32, NMod(0))
        For t = 1 To 7

            j = j + 14

            pdfDocument.ShowTextAt(j, 32, NMod(t))

        Next

        ' Each code row restarts at x=142 and steps 14 points per character, so the 16th character
        ' (index 15) lands at 142+15*14 = 352, just before the first Dato column at 380.
        j = 142.0#


        pdfDocument.ShowTextAt(j, 74, CodicefiscaleCli1(0))
        For f = 1 To 15

            j = j + 14

            pdfDocument.ShowTextAt(j, 74, CodicefiscaleCli1(f))

        Next f
        ' The three fields after the code sit at fixed x positions 380, 402 and 424, on the same y
        ' as that row's code.
        pdfDocument.ShowTextAt(380, 74, Dato(3))
        pdfDocument.ShowTextAt(402, 74, Dato(4))
        pdfDocument.ShowTextAt(424, 74, Dato(5))
        ' FormatNumber with 0 decimals rounds and groups digits by the current culture; for
        ' example, "1234.6" becomes "1,235" where comma is the group separator. A non-numeric or
        ' empty Dato(6) throws, the catch swallows it, the amount cell stays blank, and Dato(7) is
        ' still written.
        Try

            pdfDocument.ShowTextAt(476, 74, FormattaADestra(FormatNumber(Dato(6), 0), 15, ""))
        Catch errore1 As Exception

        End Try
        pdfDocument.ShowTextAt(542, 74, Dato(7))
        ' Row y positions are hard-coded per row, mostly 36 points apart. However, 290 to 324 is a
        ' 34-point step and 324 to 362 is a 38-point step, so positions cannot be computed from
        ' the row index.
        j = 142.0#

        pdfDocument.ShowTextAt(j, 110, CodicefiscaleCli2(0))
        For g = 1 To 15

            j = j + 14

            pdfDocument.ShowTextAt(j, 110, CodicefiscaleCli2(g))

        Next g

        pdfDocument.ShowTextAt(380, 110, Dato(9))
        pdfDocument.ShowTextAt(402, 110, Dato(10))
        pdfDocument.ShowTextAt(424, 110, Dato(11))
        Try

            pdfDocument.ShowTextAt(476, 110, FormattaADestra(FormatNumber(Dato(12), 0), 15, ""))
        Catch errore2 As Exception

        End Try
        pdfDocument.ShowTextAt(542, 110, Dato(13))
        j = 142.0#

        pdfDocument.ShowTextAt(j, 146, CodicefiscaleCli3(0))
        For h = 1 To 15

            j = j + 14

            pdfDocument.ShowTextAt(j, 146, CodicefiscaleCli3(h))

        Next h

        pdfDocument.ShowTextAt(380, 146, Dato(15))
        pdfDocument.ShowTextAt(402, 146, Dato(16))
        pdfDocument.ShowTextAt(424, 146, Dato(17))
        Try

            pdfDocument.ShowTextAt(476, 146, FormattaADestra(FormatNumber(Dato(18), 0), 15, ""))
        Catch errore3 As Exception

        End Try
        pdfDocument.ShowTextAt(542, 146, Dato(19))
        j = 142.0#

        pdfDocument.ShowTextAt(j, 182, CodicefiscaleCli4(0))
        For i = 1 To 15

            j = j + 14

            pdfDocument.ShowTextAt(j, 182, CodicefiscaleCli4(i))

        Next i

        pdfDocument.ShowTextAt(380, 182, Dato(21))
        pdfDocument.ShowTextAt(402, 182, Dato(22))
        pdfDocument.ShowTextAt(424, 182, Dato(23))
        Try

            pdfDocument.ShowTextAt(476, 182, FormattaADestra(FormatNumber(Dato(24), 0), 15, ""))
        Catch errore4 As Exception

        End Try
        pdfDocument.ShowTextAt(542, 182, Dato(25))
        j = 142.0#

        pdfDocument.ShowTextAt(j, 218, CodicefiscaleCli5(0))
        For k = 1 To 15

            j = j + 14

            pdfDocument.ShowTextAt(j, 218, CodicefiscaleCli5(k))

        Next k
        pdfDocument.ShowTextAt(380, 218, Dato(27))
        pdfDocument.ShowTextAt(402, 218, Dato(28))
        pdfDocument.ShowTextAt(424, 218, Dato(29))
        Try

            pdfDocument.ShowTextAt(476, 218, FormattaADestra(FormatNumber(Dato(30), 0), 15, ""))
        Catch errore5 As Exception

        End Try
        pdfDocument.ShowTextAt(542, 218, Dato(31))
        j = 142.0#

        pdfDocument.ShowTextAt(j, 254, CodicefiscaleCli6(0))
        For l = 1 To 15

            j = j + 14

            pdfDocument.ShowTextAt(j, 254, CodicefiscaleCli6(l))

        Next l
        pdfDocument.ShowTextAt(380, 254, Dato(33))
        pdfDocument.ShowTextAt(402, 254, Dato(34))
        pdfDocument.ShowTextAt(424, 254, Dato(35))
        Try

            pdfDocument.ShowTextAt(476, 254, FormattaADestra(FormatNumber(Dato(36), 0), 15, ""))
        Catch errore6 As Exception

        End Try
        pdfDocument.ShowTextAt(542, 254, Dato(37))
        j = 142.0#

        pdfDocument.ShowTextAt(j, 290, CodicefiscaleCli7(0))
        For m = 1 To 15

            j = j + 14

            pdfDocument.ShowTextAt(j, 290, CodicefiscaleCli7(m))

        Next m

        pdfDocument.ShowTextAt(380, 290, Dato(39))
        pdfDocument.ShowTextAt(402, 290, Dato(40))
        pdfDocument.ShowTextAt(424, 290, Dato(41))
        Try

            pdfDocument.ShowTextAt(476, 290, FormattaADestra(FormatNumber(Dato(42), 0), 15, ""))
        Catch errore7 As Exception

        End Try
        pdfDocument.ShowTextAt(542, 290, Dato(43))
        j = 142.0#

        pdfDocument.ShowTextAt(j, 324, CodicefiscaleCli8(0))
        For n = 1 To 15

            j = j + 14

            pdfDocument.ShowTextAt(j, 324, CodicefiscaleCli8(n))

        Next n
        pdfDocument.ShowTextAt(380, 324, Dato(45))
        pdfDocument.ShowTextAt(402, 324, Dato(46))
        pdfDocument.ShowTextAt(424, 324, Dato(47))
        Try
            pdfDocument.ShowTextAt(476, 324, FormattaADestra(FormatNumber(Dato(48), 0), 15, ""))
        Catch errore8 As Exception

        End Try
        pdfDocument.ShowTextAt(542, 324, Dato(49))
        j = 142.0#

        pdfDocument.ShowTextAt(j, 362, CodicefiscaleCli9(0))
        For o = 1 To 15

            j = j + 14

            pdfDocument.ShowTextAt(j, 362, CodicefiscaleCli9(o))

        Next o
        pdfDocument.ShowTextAt(380, 362, Dato(51))
        pdfDocument.ShowTextAt(402, 362, Dato(52))
        pdfDocument.ShowTextAt(424, 362, Dato(53))
        Try
            pdfDocument.ShowTextAt(476, 362, FormattaADestra(FormatNumber(Dato(54), 0), 15, ""))
        Catch errore9 As Exception

        End Try
        pdfDocument.ShowTextAt(542, 362, Dato(55))
        j = 142.0#

        ' The tenth row reads Dato(57) to Dato(61), the highest indices this sheet uses.
        pdfDocument.ShowTextAt(j, 398, CodicefiscaleCli10(0))
        For o = 1 To 15

            j = j + 14

            pdfDocument.ShowTextAt(j, 398, CodicefiscaleCli10(o))

        Next o
        pdfDocument.ShowTextAt(380, 398, Dato(57))
        pdfDocument.ShowTextAt(402, 398, Dato(58))
        pdfDocument.ShowTextAt(424, 398, Dato(59))
        Try
            pdfDocument.ShowTextAt(476, 398, FormattaADestra(FormatNumber(Dato(60), 0), 15, ""))
        Catch errore9 As Exception

        End Try
        pdfDocument.ShowTextAt(542, 398, Dato(61))

        ' The document is saved before the progress bar moves. If SalvaFile throws, the exception
        ' leaves this method and the bar is not advanced for this sheet.
        SalvaFile(pdfDocument)
        '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        'barra di avanzamento
        Try
            ' The increment and ControllaBarra share one Try. If setting Value throws, the error
            ' is swallowed and ControllaBarra("SE") is not called for this sheet.
            FormB.PBar.Value = FormB.PBar.Value + 1
            ControllaBarra("SE")

        Catch ex As Exception

        End Try
        Try
            ' Refresh runs in a separate Try, so the form is still redrawn when the progress
            ' update failed.
            FormB.Refresh()
            FormB.PBar.Refresh()
        Catch ex As Exception

        End Try
        '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++

    End Sub

#End Region

#Region "Foglio 11"
    ''' <summary>
    ''' Fills template 12.pdf with three identical blocks of 22 entries each. Block k (0 to 2) reads
    ''' Dato(2+22k) to Dato(23+22k), so the last block ends at Dato(67) and Dato must hold at least
    ''' 68 elements. In each block the first 20 entries are written as they are, and the last two
    ''' are amounts passed to FormattaADestra with width argument 30.
    ''' </summary>
    Private Sub ScriviFoglio11(ByVal Dato() As String, ByVal CodiceFiscale As String, ByVal NMod() As String)
        Dim pdfDocument As New PDFCreatorPilotLib.PDFDocument4Class
        Dim ITEM As New ListViewItem
        Dim Errore As String = ""
        Dim j As Integer

        pdfDocument.SetLicenseData("YOUR_LICENSE_NAME", "YOUR_LICENSE_KEY")
        pdfDocument.Open(PathModelli & "\12.pdf", "")

        'codice fiscale
        pdfDocument.ShowTextAt(108, 32, CodiceFiscale)
        j = 452.0#
        pdfDocument.ShowTextAt(j, 32, NMod(0))
        For t = 1 To 7

            j = j + 14

            pdfDocument.ShowTextAt(j, 32, NMod(t))

        Next t

        ' In the first block, the text fields occupy y values 72, 96, 132, 156 and 194, and the
        ' two amounts share y=228.
        pdfDocument.ShowTextAt(136, 72, Dato(2))
        pdfDocument.ShowTextAt(300, 72, Dato(3))
        pdfDocument.ShowTextAt(456, 72, Dato(4))
        pdfDocument.ShowTextAt(483, 72, Dato(5))
        pdfDocument.ShowTextAt(518, 72, Dato(6))
        pdfDocument.ShowTextAt(136, 96, Dato(7))
        pdfDocument.ShowTextAt(434, 96, Dato(8))
        pdfDocument.ShowTextAt(518, 96, Dato(9))
        pdfDocument.ShowTextAt(136, 132, Dato(10))
        pdfDocument.ShowTextAt(342, 132, Dato(11))
        pdfDocument.ShowTextAt(136, 156, Dato(12))
        pdfDocument.ShowTextAt(208, 156, Dato(13))
        pdfDocument.ShowTextAt(146, 194, Dato(14))
        pdfDocument.ShowTextAt(176, 194, Dato(15))
        pdfDocument.ShowTextAt(208, 194, Dato(16))
        pdfDocument.ShowTextAt(270, 194, Dato(17))
        pdfDocument.ShowTextAt(300, 194, Dato(18))
        pdfDocument.ShowTextAt(333, 194, Dato(19))
        pdfDocument.ShowTextAt(386, 194, Dato(20))
        pdfDocument.ShowTextAt(544, 194, Dato(21))

        Try

            ' Each amount has its own Try. If Dato(22) is not numeric, only its own cell stays
            ' blank and Dato(23) is still written.
            pdfDocument.ShowTextAt(144, 228, FormattaADestra(FormatNumber(Dato(22), 0), 30, ""))
        Catch errore88 As Exception

        End Try
        ' The second amount reuses width 30 but starts at x=262, to the right of the first one at
        ' x=144 on the same line.
        Try
            pdfDocument.ShowTextAt(262, 228, FormattaADestra(FormatNumber(Dato(23), 0), 30, ""))
        Catch errore88 As Exception

        End Try

        ' The second block, Dato(24) to Dato(45), repeats the first block's x positions with y
        ' moved down by 192 to 194 points (72 to 266, 228 to 420).
        pdfDocument.ShowTextAt(136, 266, Dato(24))
        pdfDocument.ShowTextAt(300, 266, Dato(25))
        pdfDocument.ShowTextAt(456, 266, Dato(26))
        pdfDocument.ShowTextAt(483, 266, Dato(27))
        pdfDocument.ShowTextAt(518, 266, Dato(28))
        pdfDocument.ShowTextAt(136, 288, Dato(29))
        pdfDocument.ShowTextAt(434, 288, Dato(30))
        pdfDocument.ShowTextAt(518, 288, Dato(31))
        pdfDocument.ShowTextAt(136, 324, Dato(32))
        pdfDocument.ShowTextAt(342, 324, Dato(33))
        pdfDocument.ShowTextAt(136, 348, Dato(34))
        pdfDocument.ShowTextAt(208, 348, Dato(35))
        pdfDocument.ShowTextAt(146, 384, Dato(36))
        pdfDocument.ShowTextAt(174, 384, Dato(37))
        pdfDocument.ShowTextAt(208, 384, Dato(38))
        pdfDocument.ShowTextAt(270, 384, Dato(39))
        pdfDocument.ShowTextAt(300, 384, Dato(40))
        pdfDocument.ShowTextAt(333, 384, Dato(41))
        pdfDocument.ShowTextAt(386, 384, Dato(42))
        pdfDocument.ShowTextAt(544, 384, Dato(43))

        Try

            ' As in the first block, each amount has its own Try, so a non-numeric Dato(44)
            ' leaves only its own cell blank.
            pdfDocument.ShowTextAt(144, 420, FormattaADestra(FormatNumber(Dato(44), 0), 30, ""))
        Catch errore88 As Exception

        End Try
        Try
            pdfDocument.ShowTextAt(262, 420, FormattaADestra(FormatNumber(Dato(45), 0), 30, ""))
        Catch errore88 As Exception

        End Try

        ' The third block, Dato(46) to Dato(67), sits another 192 points lower (266 to 458, 420 to
        ' 612).
        pdfDocument.ShowTextAt(136, 458, Dato(46))
        pdfDocument.ShowTextAt(300, 458, Dato(47))
        pdfDocument.ShowTextAt(456, 458, Dato(48))
        pdfDocument.ShowTextAt(483, 458, Dato(49))
        pdfDocument.ShowTextAt(518, 458, Dato(50))
        pdfDocument.ShowTextAt(136, 480, Dato(51))
        pdfDocument.ShowTextAt(434, 480, Dato(52))
        pdfDocument.ShowTextAt(518, 480, Dato(53))
        pdfDocument.ShowTextAt(136, 518, Dato(54))
        pdfDocument.ShowTextAt(342, 518, Dato(55))
        pdfDocument.ShowTextAt(136, 540, Dato(56))
        pdfDocument.ShowTextAt(208, 540, Dato(57))
        pdfDocument.ShowTextAt(146, 578, Dato(58))
        pdfDocument.ShowTextAt(176, 578, Dato(59))
        pdfDocument.ShowTextAt(208, 578, Dato(60))
        pdfDocument.ShowTextAt(270, 578, Dato(61))
        pdfDocument.ShowTextAt(300, 578, Dato(62))
        pdfDocument.ShowTextAt(333, 578, Dato(63))
        pdfDocument.ShowTextAt(386, 578, Dato(64))
        pdfDocument.ShowTextAt(544, 578, Dato(65))

        Try

            ' Again each amount has its own Try, so a non-numeric Dato(66) leaves only its own
            ' cell blank.
            pdfDocument.ShowTextAt(144, 612, FormattaADestra(FormatNumber(Dato(66), 0), 30, ""))
        Catch errore88 As Exception

        End Try
        Try
            pdfDocument.ShowTextAt(262, 612, FormattaADestra(FormatNumber(Dato(67), 0), 30, ""))
        Catch errore88 As Exception

        End Try

        ' As in ScriviFoglio10, saving comes before the progress update, which passes the tag "TU"
        ' to ControllaBarra instead of "SE".
        SalvaFile(pdfDocument)

        '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        'barra di avanzamento
        Try

            ' If setting Value throws, ControllaBarra("TU") in the same Try is skipped and the
            ' error is swallowed, while the Refresh block below still runs.
            FormB.PBar.Value = FormB.PBar.Value + 1
            ControllaBarra("TU")
        Catch ex As Exception

        End Try

        Try
            FormB.Refresh()
            FormB.PBar.Refresh()
        Catch ex As Exception

        End Try
        '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++

    End Sub


#End Region
#End Region

#End Region

End Class
