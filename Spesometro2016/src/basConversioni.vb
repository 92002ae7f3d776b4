''' <summary>
''' Brings the database behind the shared Base connection up to date at startup and provides schema
''' checks for it. Conversioni reads the stored release from _RELEASE, runs a one-time import of
''' company and customer/supplier rows from the older edition's Access database, then runs
''' Conversione, and finally stamps _RELEASE with the running application's version. The import is
''' guarded by a registry flag, and that flag is written only when the import block finishes without
''' an exception. The other three functions probe Base for a table, for columns, or for a column's
''' defined size. Two of them turn any error into False.
''' </summary>
Module basConversioni

    Private Fase As String = ""
    ''' <summary>
    ''' Nine-digit version keys made of three zero-padded groups, e.g. version 1.2.3 becomes
    ''' 001002003; the database key is read from _RELEASE by Conversioni.
    ''' </summary>
    Dim VersioneCheConverte As String
    Dim VersioneDatabase As String

    Public Function Conversioni() As Boolean
        On Error GoTo errExit
        Dim Tb As New ADODB.Recordset
        VersioneCheConverte = Format(My.Application.Info.Version.Major, "000") & _
            Format(My.Application.Info.Version.Minor, "000") & Format(My.Application.Info.Version.Revision, "000")
        ' Default kept when _RELEASE has no row or when any of Major, Minor or Revision is null or
        ' not numeric; all three must pass before it is replaced.
        VersioneDatabase = "001000000"
        Tb.Open("SELECT * FROM _RELEASE", Base, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        If Not Tb.EOF Then
            If Not IsDBNull(Tb.Fields("Major").Value) Then
                If IsNumeric(Tb.Fields("Major").Value) Then
                    If Not IsDBNull(Tb.Fields("Minor").Value) Then
                        If IsNumeric(Tb.Fields("Minor").Value) Then
                            If Not IsDBNull(Tb.Fields("Revision").Value) Then
                                If IsNumeric(Tb.Fields("Revision").Value) Then
                                    ' CInt normalises the stored values, so a stored "1" and a
                                    ' stored "001" both come out as 001.
                                    VersioneDatabase = Format(CInt(Tb.Fields("Major").Value), "000") & Format(CInt(Tb.Fields("Minor").Value), "000") & Format(CInt(Tb.Fields("Revision").Value), "000")
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
        Tb.Close()

        ' An error raised inside the import, including one rethrown after its Finally block, lands
        ' in errExit, where Resume Next carries on with the following statement.
        ConvertiDaSpesometro2015()
        Conversione()

        Conversioni = True

        If Conversioni = True Then
            ' The first _RELEASE row is overwritten, or one is added when the table is empty, with
            ' each part stored as a three-digit string such as "001".
            Tb.Open("SELECT * FROM _RELEASE", Base, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
            If Tb.EOF Then
                Tb.AddNew()
            End If
            Tb.Fields("Major").Value = Format(My.Application.Info.Version.Major, "000")
            Tb.Fields("Minor").Value = Format(My.Application.Info.Version.Minor, "000")
            Tb.Fields("Revision").Value = Format(My.Application.Info.Version.Revision, "000")
            Tb.Update()
            Tb.Close()
        End If

        Exit Function


errExit:

        ' GestioneERRORE returns N for the offline-server error or when its own handling fails;
        ' the function then ends, and its result stays False unless the error came after it was
        ' set to True. Any other reply resumes at the statement after the failing one.
        If GestioneERRORE(Err.Number, Err.Description, "Conversioni") <> "N" Then Resume Next

    End Function

    ''' <summary>
    ''' Runs only while the registry flag Conversione2015 is still No, and copies rows only when the
    ''' local AB_AZIENDE is empty and the older edition's Connessione setting names an existing
    ''' file.
    ''' </summary>
    Private Sub ConvertiDaSpesometro2015()

        Dim CONNini As String = ""
        Dim stringaConnDatiCell As String = ""
        Dim Ris As String
        Dim RsSpeso15 As New ADODB.Recordset
        Dim RsSpeso15TEMP As New ADODB.Recordset
        Dim rs As New ADODB.Recordset
        Dim DataBaseDiSpeso15 As New ADODB.Connection

        Ris = GetSetting("Spesometro2016", "Costanti", "Conversione2015", "No")
        If Ris = "No" Then
            rs.Open("SELECT * FROM AB_AZIENDE", Base, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
            Try
            ' A non-empty AB_AZIENDE skips the whole copy, yet the flag is still set afterwards,
            ' so the import is never tried again.
            If rs.EOF Then
                CONNini = GetSetting("Spesometro2015", "Costanti", "Connessione", "")
                If Trim(CONNini) <> "" Then
                    If System.IO.File.Exists(CONNini) Then

                        ' The old database is opened through the Jet OLE DB provider in shared
                        ' read-write mode, using the path exactly as stored in the older edition's
                        ' setting.
                        stringaConnDatiCell = "Provider=Microsoft.Jet.OLEDB.4.0;" & _
                                              "Data Source=" & CONNini & ";Mode=ReadWrite|Share Deny None;" & _
                                              "Persist Security Info=False;Jet OLEDB:Database Password=YOUR_DB_PASSWORD;"
                        DataBaseDiSpeso15.ConnectionString = stringaConnDatiCell
                        DataBaseDiSpeso15.CursorLocation = ADODB.CursorLocationEnum.adUseServer
                        DataBaseDiSpeso15.Open()
                        RsSpeso15.Open("SELECT * FROM AB_AZIENDE", DataBaseDiSpeso15, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)

                        ' Each source company row is appended to rs field by field under the same
                        ' column names, so every listed column must exist in both tables or the
                        ' assignment raises.
                        Do While Not RsSpeso15.EOF
                            rs.AddNew()
                            rs.Fields("CodiceAna").Value = RsSpeso15.Fields("CodiceAna").Value
                            rs.Fields("CF").Value = RsSpeso15.Fields("CF").Value
                            rs.Fields("PARTITAIVA").Value = RsSpeso15.Fields("PARTITAIVA").Value
                            rs.Fields("CODATTIVITA").Value = RsSpeso15.Fields("CODATTIVITA").Value
                            rs.Fields("EMAIL").Value = RsSpeso15.Fields("EMAIL").Value
                            rs.Fields("TELEFONO").Value = RsSpeso15.Fields("TELEFONO").Value
                            rs.Fields("FAX").Value = RsSpeso15.Fields("FAX").Value
                            rs.Fields("Persona").Value = RsSpeso15.Fields("Persona").Value
                            rs.Fields("COGNOME").Value = RsSpeso15.Fields("COGNOME").Value
                            rs.Fields("NOME").Value = RsSpeso15.Fields("NOME").Value
                            rs.Fields("SESSO").Value = RsSpeso15.Fields("SESSO").Value
                            rs.Fields("DATANASCITA").Value = RsSpeso15.Fields("DATANASCITA").Value
                            rs.Fields("COMUNENASCITA").Value = RsSpeso15.Fields("COMUNENASCITA").Value
                            rs.Fields("PROVINCIANASCITA").Value = RsSpeso15.Fields("PROVINCIANASCITA").Value
                            rs.Fields("RS").Value = RsSpeso15.Fields("RS").Value
                            rs.Fields("DDCodiceFiscale").Value = RsSpeso15.Fields("DDCodiceFiscale").Value
                            rs.Fields("DDCodiceCarica").Value = RsSpeso15.Fields("DDCodiceCarica").Value
                            rs.Fields("DDDataInizio").Value = RsSpeso15.Fields("DDDataInizio").Value
                            rs.Fields("DDDataFine").Value = RsSpeso15.Fields("DDDataFine").Value
                            rs.Fields("DDCOGNOME").Value = RsSpeso15.Fields("DDCOGNOME").Value
                            rs.Fields("DDNOME").Value = RsSpeso15.Fields("DDNOME").Value
                            rs.Fields("DDSesso").Value = RsSpeso15.Fields("DDSesso").Value
                            rs.Fields("DDDATANASCITA").Value = RsSpeso15.Fields("DDDATANASCITA").Value
                            rs.Fields("DDCOMUNENASCITA").Value = RsSpeso15.Fields("DDCOMUNENASCITA").Value
                            rs.Fields("DDPROVINCIANASCITA").Value = RsSpeso15.Fields("DDPROVINCIANASCITA").Value
                            rs.Fields("DDRS").Value = RsSpeso15.Fields("DDRS").Value
                            rs.Fields("INTERMEDIARIOCF").Value = RsSpeso15.Fields("INTERMEDIARIOCF").Value
                            rs.Fields("INTERMEDIARIONCAF").Value = RsSpeso15.Fields("INTERMEDIARIONCAF").Value
                            rs.Fields("ABACO").Value = RsSpeso15.Fields("ABACO").Value
                            rs.Fields("GESTIONALE").Value = RsSpeso15.Fields("GESTIONALE").Value
                            rs.Fields("INTERMEDIARIORS").Value = RsSpeso15.Fields("INTERMEDIARIORS").Value
                            rs.Fields("PARCELLAZIONE").Value = RsSpeso15.Fields("PARCELLAZIONE").Value
                            rs.Update()
                            RsSpeso15.MoveNext()
                        Loop
                        RsSpeso15.Close()
                        RsSpeso15.Open("SELECT * FROM _ANA_CLI_FOR", DataBaseDiSpeso15, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
                        Do While Not RsSpeso15.EOF
                            ' The destination recordset is reopened and closed for every source
                            ' row; only these eleven columns are copied, and any others are left
                            ' unset.
                            RsSpeso15TEMP.Open("SELECT * FROM _ANA_CLI_FOR", Base, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
                            RsSpeso15TEMP.AddNew()
                            RsSpeso15TEMP.Fields("COGNOME").Value = RsSpeso15.Fields("COGNOME").Value
                            RsSpeso15TEMP.Fields("NOME").Value = RsSpeso15.Fields("NOME").Value
                            RsSpeso15TEMP.Fields("DATA_NASCITA").Value = RsSpeso15.Fields("DATA_NASCITA").Value
                            RsSpeso15TEMP.Fields("COMUNE_NASCITA").Value = RsSpeso15.Fields("COMUNE_NASCITA").Value
                            RsSpeso15TEMP.Fields("PROVINCIA_NASCITA").Value = RsSpeso15.Fields("PROVINCIA_NASCITA").Value
                            RsSpeso15TEMP.Fields("STATO_ESTERO_DOMICILIO").Value = RsSpeso15.Fields("STATO_ESTERO_DOMICILIO").Value
                            RsSpeso15TEMP.Fields("DENOMINAZIONE").Value = RsSpeso15.Fields("DENOMINAZIONE").Value
                            RsSpeso15TEMP.Fields("CITTA_SEDE_LEGALE").Value = RsSpeso15.Fields("CITTA_SEDE_LEGALE").Value
                            RsSpeso15TEMP.Fields("STATO_ESTERO_SEDE_LEGALE").Value = RsSpeso15.Fields("STATO_ESTERO_SEDE_LEGALE").Value
                            RsSpeso15TEMP.Fields("INDIRIZZO_SEDE_LEGALE").Value = RsSpeso15.Fields("INDIRIZZO_SEDE_LEGALE").Value
                            RsSpeso15TEMP.Fields("CODICE_IVA").Value = RsSpeso15.Fields("CODICE_IVA").Value
                            RsSpeso15TEMP.Update()
                            RsSpeso15TEMP.Close()
                            RsSpeso15.MoveNext()
                        Loop
                        DataBaseDiSpeso15.Close()
                    End If
                End If
            End If
            rs.Close()
            Finally
                ' Closes whatever is still open when an exception cuts the import short; the State
                ' checks prevent a second Close, since rs is already closed on the normal path.
                If RsSpeso15TEMP.State <> ADODB.ObjectStateEnum.adStateClosed Then RsSpeso15TEMP.Close()
                If RsSpeso15.State <> ADODB.ObjectStateEnum.adStateClosed Then RsSpeso15.Close()
                If DataBaseDiSpeso15.State <> ADODB.ObjectStateEnum.adStateClosed Then DataBaseDiSpeso15.Close()
                If rs.State <> ADODB.ObjectStateEnum.adStateClosed Then rs.Close()
            End Try
            ' Reached only when the Try block completes, so a failed import leaves the flag at No
            ' and is retried on the next run.
            SaveSetting("Spesometro2016", "Costanti", "Conversione2015", "Si")
        End If
    End Sub
    Private Sub Conversione()

    End Sub

    ''' <summary>
    ''' Opens the table by its bracketed name and matches the field name case-insensitively; returns
    ''' True only when the column exists and its DefinedSize equals Dimensione, e.g. a 50-character
    ''' text column checked with 50. A missing column gives False, while a missing table raises from
    ''' the Open.
    ''' </summary>
    Private Function VerificaDimensioneCampo(ByVal Tabella As String, ByVal NOME As String, ByVal Dimensione As Integer) As Boolean
        Dim R As Boolean = False
        Dim TabellaAdo As New ADODB.Recordset
        TabellaAdo.Open("[" & Tabella & "]", Base, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
        For Each Cam As ADODB.Field In TabellaAdo.Fields
            If UCase(Cam.Name) = UCase(NOME) Then
                If Cam.DefinedSize = Dimensione Then
                    R = True
                Else
                    R = False
                End If
                Exit For
            End If
        Next Cam
        TabellaAdo.Close()
        TabellaAdo = Nothing
        VerificaDimensioneCampo = R
    End Function

    ''' <summary>
    ''' Any exception from the SELECT TOP 1, such as one for a missing table, turns into False; the
    ''' name is inserted without brackets.
    ''' </summary>
    Function VerificaEsistenzaTabella(ByVal NOME As String) As Boolean
        Dim Rec As New ADODB.Recordset
        Dim RittornoFunzione As Boolean = True
        Try
            Rec.Open("SELECT TOP 1 * FROM " & NOME & "", Base, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
            Rec.Close()
        Catch ex As Exception
            RittornoFunzione = False
        End Try
        Rec = Nothing
        VerificaEsistenzaTabella = RittornoFunzione
    End Function

    ''' <summary>
    ''' Returns True only if a SELECT TOP 1 of all the listed columns runs, e.g. table T with A and
    ''' B gives SELECT TOP 1 A, B FROM [T]. Under On Error Resume Next any failure, including the
    ''' reconnect, leaves Err.Number nonzero and yields False; an empty column list also gives an
    ''' invalid query and so False.
    ''' </summary>
    Function VerifiEsistenzaCampo(ByVal Tabella As String, ByVal ParamArray Campo() As Object) As Boolean
        On Error Resume Next
        Dim Rec As New ADODB.Recordset
        Dim CampiElenco As String = ""
        Dim Conta As Integer
        Dim Sql As String
        ' The shared Base connection is closed and reopened here, so calling this drops its
        ' current session and leaves a 120-second command timeout set on it.
        Base.Close()
        Base.CommandTimeout = 120
        Base.Open()
        For Conta = LBound(Campo) To UBound(Campo)
            If Conta = LBound(Campo) Then
                CampiElenco = Campo(Conta)
            Else
                CampiElenco = CampiElenco & ", " & Campo(Conta)
            End If
        Next
        Sql = "SELECT TOP 1 " & CampiElenco & " FROM [" & Tabella & "]"
        Rec.Open(Sql, Base, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
        Rec.Close()

        VerifiEsistenzaCampo = True
        If Err.Number Then
            VerifiEsistenzaCampo = False
        End If

    End Function


End Module
