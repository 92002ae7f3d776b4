' Stand-in for ADODB.Fields and ADODB.Field (ActiveX Data Objects): the columns of a Recordset, by
' name (any case) or position; Value reads and writes the current row.
Namespace ADODB

    Public Class Fields
        Implements IEnumerable

        Private ReadOnly Elenco As New List(Of Field)

        Friend Sub Aggiungi(ByVal f As Field)
            Elenco.Add(f)
        End Sub

        Friend Function Trova(ByVal Nome As String) As Field
            Return Elenco.Find(Function(f) String.Equals(f.Name, Nome, StringComparison.OrdinalIgnoreCase))
        End Function

        ''' <summary>
        ''' Count is Friend here, while ADO's Fields.Count is public.
        ''' </summary>
        Friend ReadOnly Property Count As Integer
            Get
                Return Elenco.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal Index As Object) As Field
            Get
                If TypeOf Index Is String Then
                    Dim f As Field = Trova(CStr(Index))
                    ' An unknown name throws IndexOutOfRangeException here, where ADO raises a COM
                    ' error (3265) with this text.
                    If f Is Nothing Then Throw New IndexOutOfRangeException("Item cannot be found in the collection corresponding to the requested name or ordinal: " & CStr(Index))
                    Return f
                End If
                Return Elenco(CInt(Index))
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Elenco.GetEnumerator()
        End Function

    End Class

    Public Class Field

        Private ReadOnly Rs As Recordset
        Friend ReadOnly Indice As Integer
        Friend ReadOnly Genere As Genere
        Private ReadOnly Nome As String
        Private ReadOnly Misura As Integer

        Friend Sub New(ByVal Rs As Recordset, ByVal Indice As Integer, ByVal Nome As String, ByVal Genere As Genere, ByVal Misura As Integer)
            Me.Rs = Rs
            Me.Indice = Indice
            Me.Nome = Nome
            Me.Genere = Genere
            Me.Misura = Misura
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return Nome
            End Get
        End Property

        Public ReadOnly Property DefinedSize As Integer
            Get
                Return Misura
            End Get
        End Property

        ''' <summary>
        ''' Typed by the column's declared type: Boolean, Date, Integer, Double/Decimal, String; NULL is DBNull.
        ''' </summary>
        Public Property Value As Object
            Get
                Return Rs.Leggi(Indice)
            End Get
            Set(ByVal v As Object)
                Rs.Scrivi(Indice, v)
            End Set
        End Property

    End Class

End Namespace
