' Stand-in for the Chilkat CSV component (Chilkat.Csv), with the members Spesometro2016's frmImportaCSV
' calls: the file is read with the chosen delimiter, fields may be quoted ("" inside quotes is a
' quote, and a quoted field may hold the delimiter or line breaks), the first row is taken as the
' column names when HasColumnNames is set, and empty lines are skipped.

Namespace Chilkat

    Public Class Csv

        Private Righe As New List(Of List(Of String))
        Private Intestazione As New List(Of String)

        Public Property Delimiter As String = ","
        Public Property HasColumnNames As Boolean = False
        Public Property LastErrorText As String = ""

        ''' <summary>
        ''' Data rows, the header row not counted.
        ''' </summary>
        Public ReadOnly Property NumRows As Integer
            Get
                Return Righe.Count
            End Get
        End Property

        ''' <summary>
        ''' Columns of the header row when there is one, else of the first row.
        ''' </summary>
        Public ReadOnly Property NumColumns As Integer
            Get
                If HasColumnNames Then Return Intestazione.Count
                If Righe.Count = 0 Then Return 0
                Return Righe(0).Count
            End Get
        End Property

        ''' <summary>
        ''' The field of data row Riga (from 0) in column Colonna (from 0); "" outside the table.
        ''' </summary>
        Public Function GetCell(ByVal Riga As Integer, ByVal Colonna As Integer) As String
            If Riga < 0 OrElse Riga >= Righe.Count Then Return ""
            If Colonna < 0 OrElse Colonna >= Righe(Riga).Count Then Return ""
            Return Righe(Riga)(Colonna)
        End Function

        ''' <summary>
        ''' Reads and splits the file (UTF-8 unless a byte-order mark says otherwise). False, with
        ''' the reason in LastErrorText, when the file cannot be read or a quote is left open.
        ''' </summary>
        Public Function LoadFile(ByVal Percorso As String) As Boolean
            Righe = New List(Of List(Of String))
            Intestazione = New List(Of String)
            LastErrorText = ""
            Dim Testo As String
            Try
                Testo = System.IO.File.ReadAllText(Percorso)
            Catch ex As Exception
                LastErrorText = ex.Message
                Return False
            End Try
            If String.IsNullOrEmpty(Delimiter) Then
                LastErrorText = "Delimiter is empty."
                Return False
            End If

            Dim Sep As Char = Delimiter.Chars(0)
            Dim Riga As New List(Of String)
            Dim Campo As New System.Text.StringBuilder
            Dim TraVirgolette As Boolean = False
            Dim RigaVuota As Boolean = True
            Dim i As Integer = 0
            Do While i < Testo.Length
                Dim c As Char = Testo.Chars(i)
                If TraVirgolette Then
                    If c = """"c Then
                        If i + 1 < Testo.Length AndAlso Testo.Chars(i + 1) = """"c Then
                            Campo.Append(""""c)
                            i += 1
                        Else
                            TraVirgolette = False
                        End If
                    Else
                        Campo.Append(c)
                    End If
                ElseIf c = """"c AndAlso Campo.Length = 0 Then
                    TraVirgolette = True
                    RigaVuota = False
                ElseIf c = Sep Then
                    Riga.Add(Campo.ToString())
                    Campo.Clear()
                    RigaVuota = False
                ElseIf c = vbCr OrElse c = vbLf Then
                    If c = vbCr AndAlso i + 1 < Testo.Length AndAlso Testo.Chars(i + 1) = vbLf Then i += 1
                    AggiungiRiga(Riga, Campo, RigaVuota)
                    Riga = New List(Of String)
                    RigaVuota = True
                Else
                    Campo.Append(c)
                    RigaVuota = False
                End If
                i += 1
            Loop
            If TraVirgolette Then
                LastErrorText = "Unterminated quoted field."
                Return False
            End If
            AggiungiRiga(Riga, Campo, RigaVuota)
            Return True
        End Function

        Private Sub AggiungiRiga(ByVal Riga As List(Of String), ByVal Campo As System.Text.StringBuilder, ByVal RigaVuota As Boolean)
            If RigaVuota Then Return
            Riga.Add(Campo.ToString())
            Campo.Clear()
            If HasColumnNames AndAlso Intestazione.Count = 0 AndAlso Righe.Count = 0 Then
                Intestazione = Riga
            Else
                Righe.Add(Riga)
            End If
        End Sub

    End Class

End Namespace
