' Stand-in for ADODB.Command, ADODB.Parameters and ADODB.Parameter (ActiveX Data Objects): SQL with
' "?" placeholders, filled in order by the appended parameters.
Namespace ADODB

    Public Class Command

        Public Property ActiveConnection As Connection
        Public Property CommandText As String = ""
        Public ReadOnly Property Parameters As New Parameters

        Public Function CreateParameter(Optional ByVal Name As String = "", Optional ByVal Type As DataTypeEnum = DataTypeEnum.adVarWChar, Optional ByVal Direction As ParameterDirectionEnum = ParameterDirectionEnum.adParamInput, Optional ByVal Size As Integer = 0, Optional ByVal Value As Object = Nothing) As Parameter
            Return New Parameter With {.Name = Name, .Type = Type, .Direction = Direction, .Size = Size, .Value = Value}
        End Function

        ''' <summary>
        ''' A SELECT gives its rows as an open Recordset; any other statement runs and gives a closed one.
        ''' </summary>
        Public Function Execute() As Recordset
            If ActiveConnection Is Nothing Then Throw New InvalidOperationException("The command has no connection.")
            Return ActiveConnection.Esegui(CommandText, Parameters.Valori())
        End Function

    End Class

    Public Class Parameters

        Private ReadOnly Elenco As New List(Of Parameter)

        Public Sub Append(ByVal Parametro As Parameter)
            Elenco.Add(Parametro)
        End Sub

        Friend Function Valori() As List(Of Object)
            Return Elenco.ConvertAll(Function(p) p.Value)
        End Function

    End Class

    Public Class Parameter
        Public Property Name As String
        Public Property Type As DataTypeEnum
        Public Property Direction As ParameterDirectionEnum
        Public Property Size As Integer
        Public Property Value As Object
    End Class

End Namespace
