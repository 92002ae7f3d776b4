' Stand-in for ADODB.Connection (ActiveX Data Objects): an Access-style connection string whose
' "Data Source=" names a SQLite file, opened through Mono.Data.Sqlite.
Namespace ADODB

    Public Class Connection

        Private Db As SqliteConnection

        Public Property ConnectionString As String = ""
        Public Property CursorLocation As CursorLocationEnum = CursorLocationEnum.adUseServer
        Public Property CommandTimeout As Integer = 30

        Public ReadOnly Property State As Integer
            Get
                Return If(Db Is Nothing, ObjectStateEnum.adStateClosed, ObjectStateEnum.adStateOpen)
            End Get
        End Property

        ''' <summary>
        ''' Opens the file that "Data Source=" names (a missing file is created empty); the other parts of
        ''' the Access string (Provider, Mode, Jet OLEDB:…) mean nothing to SQLite.
        ''' </summary>
        Public Sub Open(Optional ByVal ConnectionString As String = "")
            If ConnectionString <> "" Then Me.ConnectionString = ConnectionString
            If Db IsNot Nothing Then Throw New InvalidOperationException("Operation is not allowed when the object is open.")
            Dim File As String = Nothing
            For Each Parte As String In Me.ConnectionString.Split(";"c)
                Dim Uguale As Integer = Parte.IndexOf("="c)
                If Uguale > 0 AndAlso String.Equals(Parte.Substring(0, Uguale).Trim(), "Data Source", StringComparison.OrdinalIgnoreCase) Then
                    File = Parte.Substring(Uguale + 1).Trim()
                End If
            Next
            If String.IsNullOrEmpty(File) Then Throw New ArgumentException("The connection string names no Data Source.")
            ' The native library opens the path itself, past MONO_IOMAP: the code's "\" separators become "/" here.
            If IO.Path.DirectorySeparatorChar = "/"c Then File = File.Replace("\"c, "/"c)
            Dim Stringa As New SqliteConnectionStringBuilder()
            Stringa.DataSource = File
            Dim Nuova As New SqliteConnection(Stringa.ToString())
            Nuova.Open()
            Db = Nuova
        End Sub

        Public Sub Close()
            If Db Is Nothing Then Throw New InvalidOperationException("Operation is not allowed when the object is closed.")
            Db.Close()
            Db = Nothing
        End Sub

        ''' <summary>
        ''' A transaction: what is written after BeginTrans is kept by CommitTrans and undone by
        ''' RollbackTrans (or by the program ending first).
        ''' </summary>
        Public Sub BeginTrans()
            Execute("BEGIN TRANSACTION")
        End Sub

        Public Sub CommitTrans()
            Execute("COMMIT")
        End Sub

        Public Sub RollbackTrans()
            Execute("ROLLBACK")
        End Sub

        ''' <summary>
        ''' Runs a statement, or a whole script of them. A SELECT gives its rows as an open Recordset;
        ''' anything else gives a closed one.
        ''' </summary>
        Public Function Execute(ByVal CommandText As String) As Recordset
            Return Esegui(CommandText, Nothing)
        End Function

        Friend Function Esegui(ByVal Sql As String, ByVal Valori As List(Of Object)) As Recordset
            Dim rs As New Recordset
            If Regex.IsMatch(Sql, "^\s*SELECT\b", RegexOptions.IgnoreCase) Then
                rs.Carica(Me, Sql, Valori)
            Else
                Using Cmd As SqliteCommand = Comando(AccessSql.InSqlite(Sql), Valori)
                    Cmd.ExecuteNonQuery()
                End Using
            End If
            Return rs
        End Function

        ''' <summary>
        ''' A command on this connection, its @p1, @p2, … bound to the values in order.
        ''' </summary>
        Friend Function Comando(ByVal Sql As String, ByVal Valori As IList(Of Object)) As SqliteCommand
            If Db Is Nothing Then Throw New InvalidOperationException("Operation is not allowed when the object is closed.")
            Dim Cmd As SqliteCommand = Db.CreateCommand()
            Cmd.CommandText = Sql
            If Valori IsNot Nothing Then
                For i As Integer = 0 To Valori.Count - 1
                    Dim v As Object = Valori(i)
                    Cmd.Parameters.Add(New SqliteParameter("@p" & CStr(i + 1), If(v Is Nothing, DBNull.Value, v)))
                Next
            End If
            Return Cmd
        End Function

    End Class

End Namespace
