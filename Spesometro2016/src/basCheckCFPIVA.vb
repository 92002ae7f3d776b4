Public Module basCheckCFPIVA

    ' Positions (1-based) of the tax code that hold digits; omocodia may replace each of them with
    ' one of the letters in LettereOmocodia (L = 0 … V = 9).
    Private ReadOnly PosizioniNumeriche() As Integer = {7, 8, 10, 11, 13, 14, 15}
    Private Const LettereOmocodia As String = "LMNPQRSTUV"
    Private Const LettereMese As String = "ABCDEHLMPRST"
    ' Values of a character in an odd position for the check character, for 0-9 and A-Z alike
    ' (the digit d counts as the letter at index d).
    Private ReadOnly ValoriDispari() As Integer = {1, 0, 5, 7, 9, 13, 15, 17, 19, 21, 2, 4, 18, 20, 11, 3, 6, 8, 12, 14, 16, 10, 22, 25, 24, 23}

    ''' <summary>
    ''' Formal check of an Italian personal tax code: 16 upper-case characters, letters and digits in
    ''' their places (omocodia letters allowed for the digits), a month letter, and the check
    ''' character. Nothing or DBNull counts as an empty code, which fails.
    ''' </summary>
    Public Function CheckCodFiscale(ByVal cf As Object) As Boolean
        Dim s As String = Convert.ToString(cf)
        If Len(s) <> 16 Then Return False
        Dim Somma As Integer = 0
        For i As Integer = 1 To 15
            Dim c As Char = s.Chars(i - 1)
            Dim Cifra As Boolean = c >= "0"c And c <= "9"c
            If Array.IndexOf(PosizioniNumeriche, i) >= 0 Then
                If Not Cifra And LettereOmocodia.IndexOf(c) < 0 Then Return False
            ElseIf i = 9 Then
                If LettereMese.IndexOf(c) < 0 Then Return False
            ElseIf c < "A"c Or c > "Z"c Then
                Return False
            End If
            Dim Indice As Integer = If(Cifra, AscW(c) - AscW("0"c), AscW(c) - AscW("A"c))
            ' Position 1 is odd.
            Somma += If(i Mod 2 = 1, ValoriDispari(Indice), Indice)
        Next
        Return s.Chars(15) = ChrW(AscW("A"c) + Somma Mod 26)
    End Function

    ''' <summary>
    ''' Formal check of a VAT number. For Italy ("IT"): 11 digits, the last being the check digit
    ''' of the first ten (digits in even positions doubled, 9 taken off a result above 9). Other
    ''' countries have no rule here and are accepted.
    ''' </summary>
    Public Function CheckPartitaIVA(ByVal piva As Object, ByVal country As String) As Boolean
        If country <> "IT" Then Return True
        Dim s As String = Convert.ToString(piva)
        If Len(s) <> 11 Then Return False
        Dim Somma As Integer = 0
        For i As Integer = 1 To 11
            Dim c As Char = s.Chars(i - 1)
            If Not (c >= "0"c And c <= "9"c) Then Return False
            Dim d As Integer = AscW(c) - AscW("0"c)
            If i Mod 2 = 0 Then
                d *= 2
                If d > 9 Then d -= 9
            End If
            Somma += d
        Next
        Return Somma Mod 10 = 0
    End Function

End Module
