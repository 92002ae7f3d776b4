' Stand-in for ADODB.Recordset (ActiveX Data Objects): Open reads the rows of a query (or of a bare
' [table]) at once; AddNew/Update and edits of the current row write to the table the query reads.
Namespace ADODB

    Public Class Recordset

        Private Conn As Connection
        Private Tabella As String
        Private ConRowid As Boolean
        Private Campi As Fields
        Friend Righe As New List(Of Object())
        Private Rowid As New List(Of Long)
        Private Posizione As Integer
        Private Aperto As Boolean
        Private Nuova As Object()
        Private Cambiati As New List(Of Integer)
        Private Originale As Object()

        Public ReadOnly Property State As Integer
            Get
                Return If(Aperto, ObjectStateEnum.adStateOpen, ObjectStateEnum.adStateClosed)
            End Get
        End Property

        ''' <summary>
        ''' Source is a SELECT, a bare table name or a Command; cursor, lock and options (given or not,
        ''' as enums or plain numbers) change nothing: every recordset is a snapshot that can be written.
        ''' </summary>
        Public Sub Open(Optional ByVal Source As Object = Nothing, Optional ByVal ActiveConnection As Object = Nothing, Optional ByVal CursorType As CursorTypeEnum = CursorTypeEnum.adOpenUnspecified, Optional ByVal LockType As LockTypeEnum = LockTypeEnum.adLockUnspecified, Optional ByVal Options As Integer = -1)
            ' CursorType and LockType are never read, so a recordset opened adLockReadOnly can
            ' still be written here, which ADO refuses.
            If TypeOf Source Is Command Then
                Dim Cmd As Command = DirectCast(Source, Command)
                Carica(Cmd.ActiveConnection, Cmd.CommandText, Cmd.Parameters.Valori())
            Else
                ' A connection string passed as ActiveConnection is not a Connection, so it
                ' becomes Nothing and Carica throws. ADO would open a connection from the string.
                Carica(TryCast(ActiveConnection, Connection), CStr(Source), Nothing)
            End If
        End Sub

        Friend Sub Carica(ByVal Connessione As Connection, ByVal Sorgente As String, ByVal Valori As List(Of Object))
            If Aperto Then Throw New InvalidOperationException("Operation is not allowed when the object is open.")
            If Connessione Is Nothing Then Throw New ArgumentException("The recordset has no open connection.")
            Dim Sql As String = AccessSql.InSqlite(Sorgente).Trim()
            If Regex.IsMatch(Sql, "^(\[[^\]]+\]|\w+)$") Then Sql = "SELECT * FROM " & Sql
            Tabella = AccessSql.TabellaDi(Sql)
            ConRowid = False
            Dim Cmd As SqliteCommand = Nothing
            Dim Lettore As SqliteDataReader = Nothing
            If Tabella IsNot Nothing Then
                ' The hidden first column keeps each row's rowid, the key that Update writes back to.
                Try
                    Cmd = Connessione.Comando(Regex.Replace(Sql, "^SELECT\s", "SELECT rowid AS [__rowid__], ", RegexOptions.IgnoreCase), Valori)
                    Lettore = Cmd.ExecuteReader()
                    ConRowid = True
                Catch ex As SqliteException
                    If Cmd IsNot Nothing Then Cmd.Dispose()
                End Try
            End If
            If Not ConRowid Then
                Cmd = Connessione.Comando(Sql, Valori)
                Lettore = Cmd.ExecuteReader()
            End If
            Try
                Dim Primo As Integer = If(ConRowid, 1, 0)
                Campi = New Fields()
                For i As Integer = Primo To Lettore.FieldCount - 1
                    Dim Misura As Integer
                    Dim g As Genere = AccessSql.GenereDi(Lettore.GetDataTypeName(i), Misura)
                    Campi.Aggiungi(New Field(Me, i - Primo, Lettore.GetName(i), g, Misura))
                Next
                Righe = New List(Of Object())
                Rowid = New List(Of Long)
                Do While Lettore.Read()
                    Dim Riga(Campi.Count - 1) As Object
                    For i As Integer = 0 To Campi.Count - 1
                        Riga(i) = AccessSql.DaArchivio(Campi(i).Genere, Grezzo(Lettore, i + Primo))
                    Next
                    Righe.Add(Riga)
                    If ConRowid Then Rowid.Add(If(Lettore.IsDBNull(0), 0L, Lettore.GetInt64(0)))
                Loop
            Finally
                Lettore.Close()
                Cmd.Dispose()
            End Try
            Conn = Connessione
            Posizione = 0
            Nuova = Nothing
            Cambiati.Clear()
            Aperto = True
        End Sub

        ''' <summary>
        ''' A pending AddNew or edit is dropped here without saving and without error, while ADO
        ''' raises an error if Close is called during an edit.
        ''' </summary>
        Public Sub Close()
            ControllaAperto()
            Aperto = False
            Righe = New List(Of Object())
            Rowid = New List(Of Long)
            Nuova = Nothing
            Cambiati.Clear()
        End Sub

        Public ReadOnly Property Fields As Fields
            Get
                ControllaAperto()
                Return Campi
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal Index As Object) As Field
            Get
                Return Fields(Index)
            End Get
        End Property

        Public ReadOnly Property EOF As Boolean
            Get
                ControllaAperto()
                Return Nuova Is Nothing AndAlso Posizione >= Righe.Count
            End Get
        End Property

        Public ReadOnly Property BOF As Boolean
            Get
                ControllaAperto()
                Return Nuova Is Nothing AndAlso (Posizione < 0 OrElse Righe.Count = 0)
            End Get
        End Property

        ''' <summary>
        ''' The count of rows read is given for every cursor type, while ADO gives -1 for a
        ''' forward-only cursor.
        ''' </summary>
        Public ReadOnly Property RecordCount As Integer
            Get
                ControllaAperto()
                Return Righe.Count
            End Get
        End Property

        ''' <summary>
        ''' Moving saves a pending AddNew or edit first, as ADO does.
        ''' </summary>
        Public Sub MoveFirst()
            Salva()
            Posizione = 0
        End Sub

        ''' <summary>
        ''' On an empty recordset, MoveFirst and MoveLast succeed here and leave EOF True, while ADO
        ''' raises an error.
        ''' </summary>
        Public Sub MoveLast()
            Salva()
            Posizione = Math.Max(Righe.Count - 1, 0)
        End Sub

        Public Sub MoveNext()
            Salva()
            ' Past the last row this throws InvalidOperationException, where ADO raises COM error
            ' 3021 with the same text.
            If Posizione >= Righe.Count Then Throw New InvalidOperationException("Either BOF or EOF is True, or the current record has been deleted.")
            Posizione += 1
        End Sub

        Public Sub AddNew()
            Salva()
            If Tabella Is Nothing Then Throw New InvalidOperationException("The recordset does not read a single table: it cannot be written.")
            Dim Riga(Campi.Count - 1) As Object
            For i As Integer = 0 To Riga.Length - 1
                Riga(i) = DBNull.Value
            Next
            Nuova = Riga
        End Sub

        ''' <summary>
        ''' Writes the new row (reading back what the table gave it, e.g. its autonumber ID) or the
        ''' changed fields of the current row.
        ''' </summary>
        Public Sub Update()
            ControllaAperto()
            If Nuova Is Nothing AndAlso Cambiati.Count = 0 Then Return
            If Tabella Is Nothing OrElse (Nuova Is Nothing AndAlso Not ConRowid) Then Throw New InvalidOperationException("The recordset does not read a single table: it cannot be written.")
            Dim Riga As Object() = If(Nuova, Righe(Posizione))
            Dim Nomi As New List(Of String)
            Dim Valori As New List(Of Object)
            For Each i As Integer In Cambiati
                Nomi.Add("[" & Campi(i).Name & "]")
                Valori.Add(Riga(i))
            Next
            Dim Sql As String
            If Nuova IsNot Nothing Then
                If Nomi.Count = 0 Then
                    Sql = "INSERT INTO [" & Tabella & "] DEFAULT VALUES"
                Else
                    Sql = "INSERT INTO [" & Tabella & "] (" & String.Join(", ", Nomi) & ") VALUES (" & String.Join(", ", Nomi.ConvertAll(Function(x) "?")) & ")"
                End If
            Else
                Sql = "UPDATE [" & Tabella & "] SET " & String.Join(", ", Nomi.ConvertAll(Function(x) x & "=?")) & " WHERE rowid=?"
                Valori.Add(Rowid(Posizione))
            End If
            Using Cmd As SqliteCommand = Conn.Comando(AccessSql.InSqlite(Sql), Valori)
                Cmd.ExecuteNonQuery()
            End Using
            If Nuova IsNot Nothing Then
                Dim Id As Long
                Using Cmd As SqliteCommand = Conn.Comando("SELECT last_insert_rowid()", Nothing)
                    Id = CLng(Cmd.ExecuteScalar())
                End Using
                If ConRowid Then
                    Using Cmd As SqliteCommand = Conn.Comando("SELECT * FROM [" & Tabella & "] WHERE rowid=@p1", New Object() {Id})
                        Using Lettore As SqliteDataReader = Cmd.ExecuteReader()
                            If Lettore.Read() Then
                                For i As Integer = 0 To Lettore.FieldCount - 1
                                    Dim f As Field = Campi.Trova(Lettore.GetName(i))
                                    If f IsNot Nothing Then Riga(f.Indice) = AccessSql.DaArchivio(f.Genere, Grezzo(Lettore, i))
                                Next
                            End If
                        End Using
                    End Using
                    Rowid.Add(Id)
                End If
                Righe.Add(Riga)
                Posizione = Righe.Count - 1
                Nuova = Nothing
            End If
            Cambiati.Clear()
        End Sub

        ''' <summary>adEditAdd after AddNew, adEditInProgress while the current row has unsaved changes.</summary>
        Public ReadOnly Property EditMode As EditModeEnum
            Get
                ControllaAperto()
                If Nuova IsNot Nothing Then Return EditModeEnum.adEditAdd
                Return If(Cambiati.Count > 0, EditModeEnum.adEditInProgress, EditModeEnum.adEditNone)
            End Get
        End Property

        ''' <summary>Drops the new row, or gives the current row back the values it had before its unsaved changes.</summary>
        Public Sub CancelUpdate()
            ControllaAperto()
            If Nuova Is Nothing AndAlso Cambiati.Count > 0 Then Righe(Posizione) = Originale
            Nuova = Nothing
            Cambiati.Clear()
        End Sub

        Private Shared Function Grezzo(ByVal Lettore As SqliteDataReader, ByVal i As Integer) As Object
            Try
                Return Lettore.GetValue(i)
            Catch ex As FormatException
                ' A text that the provider can't read as the declared type is taken as it is stored.
                Return Lettore.GetString(i)
            End Try
        End Function

        Private Sub Salva()
            ControllaAperto()
            If Nuova IsNot Nothing OrElse Cambiati.Count > 0 Then Update()
        End Sub

        Private Sub ControllaAperto()
            If Not Aperto Then Throw New InvalidOperationException("Operation is not allowed when the object is closed.")
        End Sub

        Friend Function Leggi(ByVal Indice As Integer) As Object
            ControllaAperto()
            If Nuova IsNot Nothing Then Return Nuova(Indice)
            If Posizione < 0 OrElse Posizione >= Righe.Count Then Throw New InvalidOperationException("Either BOF or EOF is True, or the current record has been deleted.")
            Return Righe(Posizione)(Indice)
        End Function

        Friend Sub Scrivi(ByVal Indice As Integer, ByVal Valore As Object)
            ControllaAperto()
            Dim Riga As Object() = Nuova
            If Riga Is Nothing Then
                If Posizione < 0 OrElse Posizione >= Righe.Count Then Throw New InvalidOperationException("Either BOF or EOF is True, or the current record has been deleted.")
                Riga = Righe(Posizione)
                If Cambiati.Count = 0 Then Originale = CType(Riga.Clone(), Object())
            End If
            Dim f As Field = Campi(Indice)
            ' What the table keeps reads back as the column's kind: a Boolean or Date stays one.
            Riga(Indice) = AccessSql.DaArchivio(f.Genere, AccessSql.InArchivio(f.Genere, Valore))
            If Not Cambiati.Contains(Indice) Then Cambiati.Add(Indice)
        End Sub

        ''' <summary>
        ''' The rows from the current one to the last (for the DataSet fill).
        ''' </summary>
        Friend Function RigheDaQui() As List(Of Object())
            Salva()
            Return Righe.GetRange(Math.Min(Math.Max(Posizione, 0), Righe.Count), Righe.Count - Math.Min(Math.Max(Posizione, 0), Righe.Count))
        End Function

    End Class

End Namespace
