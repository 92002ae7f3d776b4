' Supplies lookup and utility helpers for the import. The lookup helpers read one field from
' CLIENTI or FORNITORI by CodiceAna, or look up StatiEsteri and CodiciIVA. Each one opens a
' read-only keyset recordset on the shared BaseMondoJalvevioParcellazione connection and starts
' from a default result. It overwrites that default only when a matching non-null row is found,
' then closes the recordset. Failures go to GestioneERRORE, whose answer decides whether execution
' resumes or the function returns the value it holds at that point.
Imports System.IO


Partial Module basImportaZallaFenParc



    ''' <summary>
    ''' Returns PartitaIVA from the table that Tipo selects: "C" for CLIENTI, "F" for FORNITORI.
    ''' CodiceAna goes through CLng, so a non-numeric code raises an error before any query runs.
    ''' </summary>
    Private Function PIVAAna(ByVal CodiceAna As String, ByVal Tipo As String) As String

        On Error GoTo Errore

        Dim RecAna As New ADODB.Recordset

        ' The default means a missing row or a null column returns an empty string.
        PIVAAna = ""

        ' Only "C" and "F" open a query; with any other Tipo RecAna stays closed and the EOF test
        ' below falls into the error handler.
        Select Case Tipo
            Case "C"
                RecAna.Open("SELECT PartitaIVA FROM CLIENTI WHERE CodiceAna=" & CLng(CodiceAna) & "", BaseMondoJalvevioParcellazione, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
            Case "F"
                RecAna.Open("SELECT PartitaIVA FROM FORNITORI WHERE CodiceAna=" & CLng(CodiceAna) & "", BaseMondoJalvevioParcellazione, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
        End Select


        If Not RecAna.EOF Then
            If Not IsDBNull(RecAna.Fields("PartitaIVA").Value) Then
                PIVAAna = RecAna.Fields("PartitaIVA").Value
            End If
        End If

        RecAna.Close()

        Exit Function

Errore:

        ' On "N" the function ends, keeping the value assigned so far; any other answer resumes at
        ' the statement after the one that failed.
        If GestioneERRORE(Err.Number, Err.Description, "PIVAAna", False) = "N" Then
        Else
            Resume Next
        End If


    End Function


    ''' <summary>
    ''' Same lookup as PIVAAna, but it reads CodiceFiscale and returns "" when there is no row or
    ''' the value is null.
    ''' </summary>
    Private Function CFAAna(ByVal CodiceAna As String, ByVal Tipo As String) As String

        On Error GoTo Errore

        Dim RecAna As New ADODB.Recordset

        CFAAna = ""

        Select Case Tipo
            Case "C"
                RecAna.Open("SELECT CodiceFiscale FROM CLIENTI WHERE CodiceAna=" & CLng(CodiceAna) & "", BaseMondoJalvevioParcellazione, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
            Case "F"
                RecAna.Open("SELECT CodiceFiscale FROM FORNITORI WHERE CodiceAna=" & CLng(CodiceAna) & "", BaseMondoJalvevioParcellazione, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)

        End Select


        If Not RecAna.EOF Then
            If Not IsDBNull(RecAna.Fields("CodiceFiscale").Value) Then
                CFAAna = RecAna.Fields("CodiceFiscale").Value
            End If
        End If

        RecAna.Close()

        Exit Function

Errore:

        If GestioneERRORE(Err.Number, Err.Description, "CFAAna", False) = "N" Then
        Else
            Resume Next
        End If


    End Function


    ''' <summary>
    ''' True only when CODICESTERO is non-null and has at least one character; for example an empty
    ''' value gives False and "12" gives True.
    ''' </summary>
    Private Function AnaEstera(ByVal CodiceAna As String, ByVal Tipo As String) As Boolean

        On Error GoTo Errore

        Dim RecAna As New ADODB.Recordset

        AnaEstera = False

        Select Case Tipo
            Case "C"
                RecAna.Open("SELECT CODICESTERO FROM CLIENTI WHERE CodiceAna=" & CLng(CodiceAna) & "", BaseMondoJalvevioParcellazione, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
            Case "F"
                RecAna.Open("SELECT CODICESTERO FROM FORNITORI WHERE CodiceAna=" & CLng(CodiceAna) & "", BaseMondoJalvevioParcellazione, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)

        End Select


        If Not RecAna.EOF Then
            If Not IsDBNull(RecAna.Fields("CODICESTERO").Value) Then
                If Len(RecAna.Fields("CODICESTERO").Value) > 0 Then
                    AnaEstera = True
                End If

            End If
        End If

        RecAna.Close()

        Exit Function

Errore:

        If GestioneERRORE(Err.Number, Err.Description, "AnaEstera", False) = "N" Then
        Else
            Resume Next
        End If


    End Function


    ''' <summary>
    ''' Resolves the record's CODICESTERO against StatiEsteri by ID and returns True when that state
    ''' has either the BL or the IntraUE flag set.
    ''' </summary>
    Private Function AnaEsteraBL_o_Intra(ByVal CodiceAna As String, ByVal Tipo As String) As Boolean

        On Error GoTo Errore

        Dim RecAna As New ADODB.Recordset
        Dim RecStatiEsteri As New ADODB.Recordset

        AnaEsteraBL_o_Intra = False

        Select Case Tipo
            Case "C"
                RecAna.Open("SELECT CODICESTERO FROM CLIENTI WHERE CodiceAna=" & CLng(CodiceAna) & "", BaseMondoJalvevioParcellazione, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
            Case "F"
                RecAna.Open("SELECT CODICESTERO FROM FORNITORI WHERE CodiceAna=" & CLng(CodiceAna) & "", BaseMondoJalvevioParcellazione, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)

        End Select

        If Not RecAna.EOF Then
            If Not IsDBNull(RecAna.Fields("CODICESTERO").Value) Then
                If Len(RecAna.Fields("CODICESTERO").Value) > 0 Then
                    'sto testando codicestero

                    RecStatiEsteri.Open("SELECT * FROM StatiEsteri WHERE ID=" & CLng(RecAna.Fields("CODICESTERO").Value) & "", BaseMondoJalvevioParcellazione, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)

                    If Not RecStatiEsteri.EOF Then
                        ' The two separate checks act as an OR; neither one resets the result to
                        ' False.
                        If RecStatiEsteri.Fields("BL").Value Then
                            AnaEsteraBL_o_Intra = True
                        End If
                        If RecStatiEsteri.Fields("IntraUE").Value Then
                            AnaEsteraBL_o_Intra = True

                        End If
                    End If

                    RecStatiEsteri.Close()

                End If

            End If
        End If

        RecAna.Close()

        Exit Function

Errore:

        If GestioneERRORE(Err.Number, Err.Description, "AnaEsteraNoBL_e_NoIntra", False) = "N" Then
        Else
            Resume Next
        End If


    End Function


    ''' <summary>
    ''' Returns "000" when no StatiEsteri row has this ID.
    ''' </summary>
    Private Function CodiceStato_da_CODICESTERO(ByVal CODICESTERO As Integer) As String

        On Error GoTo Errore


        Dim RecStatiEsteri As New ADODB.Recordset

        CodiceStato_da_CODICESTERO = "000"

        RecStatiEsteri.Open("SELECT CodiceStato FROM StatiEsteri WHERE ID=" & CODICESTERO & "", BaseMondoJalvevioParcellazione, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)

        If Not RecStatiEsteri.EOF Then
            CodiceStato_da_CODICESTERO = RecStatiEsteri.Fields("CodiceStato").Value
        End If

        RecStatiEsteri.Close()


        Exit Function

Errore:

        If GestioneERRORE(Err.Number, Err.Description, "CodiceStato_da_CODICESTERO", False) = "N" Then
        Else
            Resume Next
        End If


    End Function


    ''' <summary>
    ''' Removes spaces, dots, dashes, colons, semicolons and commas, trimming after each pass; for
    ''' example " 12.345-67 8 " becomes "12345678".
    ''' </summary>
    Private Function TogliSpazi(ByVal tsCampo) As String

        TogliSpazi = Trim(Replace(tsCampo, " ", ""))
        TogliSpazi = Trim(Replace(TogliSpazi, ".", ""))
        TogliSpazi = Trim(Replace(TogliSpazi, "-", ""))
        TogliSpazi = Trim(Replace(TogliSpazi, ":", ""))
        TogliSpazi = Trim(Replace(TogliSpazi, ";", ""))
        TogliSpazi = Trim(Replace(TogliSpazi, ",", ""))

    End Function


    ''' <summary>
    ''' Cuts the value to at most vblLen characters; for example ("ABCDEF", 3) gives "ABC", and
    ''' shorter strings come back unchanged.
    ''' </summary>
    Private Function VBL(ByVal vblCampo As String, ByVal vblLen As Integer) As String

        VBL = Left(vblCampo, vblLen)

    End Function


    ''' <summary>
    ''' Empties every element of the module-level Dato array while keeping its size, so the next
    ''' record starts from blank fields.
    ''' </summary>
    Private Sub SvuotaDato()

        For conta As Integer = 0 To UBound(Dato)
            Dato(conta) = ""
        Next

    End Sub


    ''' <summary>
    ''' Appends one line to abacospesometro2016.txt on the user's desktop and creates the file if it
    ''' is absent. Because the writer is opened and closed on each call, every line is on disk as
    ''' soon as the call returns.
    ''' </summary>
    Private Sub CreaLog(ByVal Testo As String)

        Dim desktop As String = System.Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)
        Dim fLog As StreamWriter = File.AppendText(desktop & "\" & "abacospesometro2016.txt")

        fLog.WriteLine(Testo)
        fLog.Flush()
        fLog.Close()

    End Sub




    ''' <summary>
    ''' Returns False only when the code's Tipo is exactly "Escluso"; an unknown code or a null Tipo
    ''' keeps the default True.
    ''' </summary>
    Private Function CodiceIVADaconsiderare(ByVal CIVA As String) As Boolean

        Dim RecIVA As New ADODB.Recordset

        CodiceIVADaconsiderare = True

        ' Single quotes are doubled so that a code such as A'1 is sent as the literal 'A''1'.
        RecIVA.Open("SELECT Tipo From CodiciIVA WHERE CodiceIVA='" & Replace(CIVA, "'", "''") & "'", BaseMondoJalvevioParcellazione, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)

        If Not RecIVA.EOF Then

            If Not IsDBNull(RecIVA.Fields("Tipo").Value) Then
                If RecIVA.Fields("Tipo").Value = "Escluso" Then
                    CodiceIVADaconsiderare = False
                End If
            End If

        End If

        RecIVA.Close()


        Exit Function

ERRORE:

        If GestioneERRORE(Err.Number, Err.Description, "CodiceIVADaconsiderare", False) = "N" Then
        Else
            Resume Next
        End If

    End Function

End Module
