' Stand-in for what the Jet/Access provider behind ADODB did for the program: the Access SQL that the
' files use, turned into SQLite's, and the column types that decide the type of Field.Value.
Namespace ADODB

    ''' <summary>
    ''' The kinds of value a column gives, from its declared type.
    ''' </summary>
    Friend Enum Genere
        Testo
        SiNo
        Data
        Intero
        Lungo
        Doppio
        Decimale
        Altro
    End Enum

    Friend Module AccessSql

        ' String literals, quoted or bracketed names and comments: left as they are.
        Private ReadOnly Protetti As New Regex("'(?:[^']|'')*'|""[^""]*""|\[[^\]]*\]|--[^\n]*|/\*.*?\*/", RegexOptions.Singleline)

        ''' <summary>
        ''' Access SQL → SQLite: DELETE * FROM, SELECT TOP n, YEAR(x); and ? placeholders → @p1, @p2, ….
        ''' </summary>
        Friend Function InSqlite(ByVal Sql As String) As String
            Dim Pezzi As New List(Of String)
            Dim Codice As String = Protetti.Replace(Sql, Function(m As Match)
                                                             Pezzi.Add(m.Value)
                                                             Return ChrW(1) & CStr(Pezzi.Count - 1) & ChrW(2)
                                                         End Function)

            Codice = Regex.Replace(Codice, "\bDELETE\s+\*\s+FROM\b", "DELETE FROM", RegexOptions.IgnoreCase)

            Dim Top As Match = Regex.Match(Codice, "^(\s*SELECT\s+)TOP\s+(\d+)\s+", RegexOptions.IgnoreCase)
            If Top.Success Then
                Codice = Top.Groups(1).Value & Codice.Substring(Top.Length).TrimEnd().TrimEnd(";"c) & " LIMIT " & Top.Groups(2).Value
            End If

            ' YEAR(x) → an integer, so that both YEAR(x)=2015 and YEAR(x)='2015' compare as numbers.
            Dim Anno As Match = Regex.Match(Codice, "\bYEAR\s*\(", RegexOptions.IgnoreCase)
            Do While Anno.Success
                Dim Inizio As Integer = Anno.Index + Anno.Length
                Dim i As Integer = Inizio
                Dim Livello As Integer = 1
                Do While i < Codice.Length AndAlso Livello > 0
                    If Codice(i) = "("c Then Livello += 1
                    If Codice(i) = ")"c Then Livello -= 1
                    i += 1
                Loop
                If Livello > 0 Then Exit Do
                Codice = Codice.Substring(0, Anno.Index) & "CAST(strftime('%Y', " & Codice.Substring(Inizio, i - 1 - Inizio) & ") AS INTEGER)" & Codice.Substring(i)
                Anno = Regex.Match(Codice, "\bYEAR\s*\(", RegexOptions.IgnoreCase)
            Loop

            Dim n As Integer = 0
            Codice = Regex.Replace(Codice, "\?", Function(m As Match)
                                                     n += 1
                                                     Return "@p" & CStr(n)
                                                 End Function)
            Return Regex.Replace(Codice, ChrW(1) & "(\d+)" & ChrW(2), Function(m As Match) Pezzi(CInt(m.Groups(1).Value)))
        End Function

        ''' <summary>
        ''' The one table a SELECT reads (brackets taken off), or Nothing when it reads more or groups.
        ''' </summary>
        Friend Function TabellaDi(ByVal Sql As String) As String
            If Regex.IsMatch(Sql, "\b(JOIN|UNION|GROUP\s+BY|DISTINCT)\b", RegexOptions.IgnoreCase) Then Return Nothing
            Dim m As Match = Regex.Match(Sql, "^\s*SELECT\s.+?\sFROM\s+(?:\[([^\]]+)\]|([A-Za-z_]\w*))\s*(,)?", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            If Not m.Success OrElse m.Groups(3).Success Then Return Nothing
            Return If(m.Groups(1).Success, m.Groups(1).Value, m.Groups(2).Value)
        End Function

        ''' <summary>
        ''' The kind of a declared column type (e.g. "VARCHAR(16)", "BIT", "DATETIME") and its size.
        ''' </summary>
        Friend Function GenereDi(ByVal Dichiarato As String, ByRef Misura As Integer) As Genere
            Dim Tipo As String = UCase(Trim(Dichiarato))
            Dim Parentesi As Match = Regex.Match(Tipo, "\(\s*(\d+)")
            Dim g As Genere
            Select Case Regex.Replace(Tipo, "\s*\(.*$", "")
                Case "BIT", "YESNO", "BOOL", "BOOLEAN", "LOGICAL"
                    g = Genere.SiNo : Misura = 2
                Case "DATETIME", "DATE", "TIME", "TIMESTAMP"
                    g = Genere.Data : Misura = 8
                Case "BIGINT"
                    g = Genere.Lungo : Misura = 8
                Case "CURRENCY", "MONEY", "DECIMAL", "NUMERIC"
                    g = Genere.Decimale : Misura = 8
                Case "DOUBLE", "FLOAT", "REAL", "SINGLE"
                    g = Genere.Doppio : Misura = 8
                Case ""
                    g = Genere.Altro : Misura = 0
                Case Else
                    If Tipo.Contains("INT") OrElse Tipo.Contains("LONG") OrElse Tipo.Contains("COUNTER") Then
                        g = Genere.Intero : Misura = 4
                    ElseIf Tipo.Contains("CHAR") OrElse Tipo.Contains("TEXT") OrElse Tipo.Contains("MEMO") Then
                        g = Genere.Testo : Misura = 255
                    Else
                        g = Genere.Altro : Misura = 0
                    End If
            End Select
            If g = Genere.Testo AndAlso Parentesi.Success Then Misura = CInt(Parentesi.Groups(1).Value)
            Return g
        End Function

        ''' <summary>
        ''' The .NET type of a kind's values (Object when the column has no declared type).
        ''' </summary>
        Friend Function TipoDi(ByVal g As Genere) As Type
            Select Case g
                Case Genere.Testo : Return GetType(String)
                Case Genere.SiNo : Return GetType(Boolean)
                Case Genere.Data : Return GetType(Date)
                Case Genere.Intero : Return GetType(Integer)
                Case Genere.Lungo : Return GetType(Long)
                Case Genere.Doppio : Return GetType(Double)
                Case Genere.Decimale : Return GetType(Decimal)
                Case Else : Return GetType(Object)
            End Select
        End Function

        ''' <summary>
        ''' A stored value as the column's kind gives it (NULL → DBNull). A stored value that doesn't fit
        ''' the kind (a text that is no date or number) comes as it is stored.
        ''' </summary>
        Friend Function DaArchivio(ByVal g As Genere, ByVal v As Object) As Object
            If v Is Nothing OrElse IsDBNull(v) Then Return DBNull.Value
            Try
                Select Case g
                    Case Genere.Testo : Return CStr(v)
                    Case Genere.SiNo : Return CBool(v)
                    Case Genere.Data : Return CDate(v)
                    Case Genere.Intero : Return CInt(v)
                    Case Genere.Lungo : Return CLng(v)
                    Case Genere.Doppio : Return CDbl(v)
                    Case Genere.Decimale : Return CDec(v)
                    Case Else : Return v
                End Select
            Catch ex As Exception When TypeOf ex Is InvalidCastException OrElse TypeOf ex Is OverflowException
                Return v
            End Try
        End Function

        ''' <summary>
        ''' A value written to a column, converted to the column's kind as Access does: Nothing/DBNull → NULL,
        ''' and an empty text → NULL in a column that is not text. A value that doesn't convert raises an error.
        ''' </summary>
        Friend Function InArchivio(ByVal g As Genere, ByVal v As Object) As Object
            If v Is Nothing OrElse IsDBNull(v) Then Return DBNull.Value
            If g <> Genere.Testo AndAlso g <> Genere.Altro AndAlso TypeOf v Is String AndAlso Trim(CStr(v)) = "" Then Return DBNull.Value
            Select Case g
                Case Genere.Testo : Return CStr(v)
                Case Genere.SiNo : Return CBool(v)
                Case Genere.Data : Return CDate(v)
                Case Genere.Intero, Genere.Lungo : Return CLng(v)
                Case Genere.Doppio : Return CDbl(v)
                Case Genere.Decimale : Return CDec(v)
                Case Else : Return v
            End Select
        End Function

    End Module

End Namespace
