' Helper routines that read customer or supplier master data and foreign-state attributes through
' ADO recordsets on the shared BaseMondoJalvevioFatturazione connection, plus small string, array
' and logging utilities. Each lookup opens a read-only keyset recordset, returns a default when no
' row or a null field is found, then closes it. Every lookup except CodiceIVADaconsiderare routes
' errors to GestioneERRORE; unless that returns "N", execution resumes at the next statement, so
' the function returns whatever value it held before the failure. The string helpers TogliSpazi
' and VBL normalise and truncate extracted values.
Partial Module basImportaZallaFen
#Region "Funzioni Varie"
    ''' <summary>
    ''' Returns PartitaIVA from CLIENTI when Tipo is "C" or from FORNITORI when Tipo is "F", or an
    ''' empty string when no row matches or the field is null. CodiceAna is concatenated without
    ''' quotes, so it must be numeric text.
    ''' </summary>
    Private Function PIVAAna(ByVal CodiceAna As String, _
                             ByVal Tipo As String) As String
        On Error GoTo errPIVAAna
        
        Dim RsCliFor As New ADODB.Recordset
        
        PIVAAna = ""
        ' With any other Tipo no query is opened; reading EOF on the unopened recordset then
        ' raises an error, which goes to the handler, and the result stays empty.
        Select Case Tipo
            Case "C"
                RsCliFor.Open( _
                "SELECT PartitaIVA " & _
                "FROM CLIENTI " & _
                "WHERE CodiceAna=" & CodiceAna & "", _
                                BaseMondoJalvevioFatturazione, _
                                ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
            Case "F"
                RsCliFor.Open( _
                "SELECT PartitaIVA " & _
                "FROM FORNITORI " & _
                "WHERE CodiceAna=" & CodiceAna & "", _
                                BaseMondoJalvevioFatturazione, _
                                ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
        End Select
        If Not RsCliFor.EOF Then
            If Not IsDBNull(RsCliFor.Fields("PartitaIVA").Value) Then
                PIVAAna = RsCliFor.Fields("PartitaIVA").Value
            End If
        End If
        RsCliFor.Close
        Exit Function
        
errPIVAAna:
        ' Resume Next continues after the failing statement, so a failed Open still reaches the
        ' EOF check and Close. The function keeps the default set at its start unless a later line
        ' assigns a value.
        If GestioneERRORE(Err.Number, Err.Description, "PIVAAna", False) <> "N" Then
            Resume Next
        Else
            Exit Function
        End If
    End Function
    ''' <summary>
    ''' Same lookup as PIVAAna, but it returns the CodiceFiscale field, or an empty string when it
    ''' is missing or null.
    ''' </summary>
    Private Function CFAAna(ByVal CodiceAna As String, _
                            ByVal Tipo As String) As String
        On Error GoTo errCFAAna
        
        Dim RsCliFor As New ADODB.Recordset
        
        CFAAna = ""
        Select Case Tipo
            Case "C"
                RsCliFor.Open( _
                "SELECT CodiceFiscale " & _
                "FROM CLIENTI " & _
                "WHERE CodiceAna=" & CodiceAna & "", _
                            BaseMondoJalvevioFatturazione, _
                            ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
            Case "F"
                RsCliFor.Open( _
                "SELECT CodiceFiscale " & _
                "FROM FORNITORI " & _
                "WHERE CodiceAna=" & CodiceAna & "", _
                            BaseMondoJalvevioFatturazione, _
                            ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
        End Select
        If Not RsCliFor.EOF Then
            If Not IsDBNull(RsCliFor.Fields("CodiceFiscale").Value) Then
                CFAAna = RsCliFor.Fields("CodiceFiscale").Value
            End If
        End If
            
        RsCliFor.Close
        Exit Function
        
errCFAAna:
        If GestioneERRORE(Err.Number, Err.Description, "CFAAna", False) <> "N" Then
            Resume Next
        Else
            Exit Function
        End If
    End Function
    ''' <summary>
    ''' True only when the party's CODICESTERO is non-null and Len of its value is above zero. A
    ''' missing row or a null field leaves False.
    ''' </summary>
    Private Function AnaEstera(ByVal CodiceAna As String, _
                               ByVal Tipo As String) As Boolean
                            
        On Error GoTo errAnaEstera
        
        Dim RsCliFor As New ADODB.Recordset
        
        AnaEstera = False
        Select Case Tipo
            Case "C"
                RsCliFor.Open( _
                "SELECT CODICESTERO " & _
                "FROM CLIENTI " & _
                "WHERE CodiceAna=" & CodiceAna & "", _
                            BaseMondoJalvevioFatturazione, _
                            ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
            Case "F"
                RsCliFor.Open( _
                "SELECT CODICESTERO " & _
                "FROM FORNITORI " & _
                "WHERE CodiceAna=" & CodiceAna & "", _
                            BaseMondoJalvevioFatturazione, _
                            ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
        End Select
        If Not RsCliFor.EOF Then
            If Not IsDBNull(RsCliFor.Fields("CODICESTERO").Value) Then
                If Len(RsCliFor.Fields("CODICESTERO").Value) > 0 Then
                    AnaEstera = True
                End If
            End If
        End If
        RsCliFor.Close
        Exit Function
        
errAnaEstera:
        If GestioneERRORE(Err.Number, Err.Description, "AnaEstera", False) <> "N" Then
            Resume Next
        Else
            Exit Function
        End If
    End Function
    ''' <summary>
    ''' Two-step lookup: it reads CODICESTERO from the party table, then the StatiEsteri row whose
    ''' ID equals it. It returns True if either the BL flag or the IntraUE flag is true. A missing
    ''' code, a missing state row, or both flags false give False.
    ''' </summary>
    Private Function AnaEsteraBL_o_Intra(ByVal CodiceAna As String, _
                                             ByVal Tipo As String) As Boolean
                                            
        On Error GoTo errAnaEsteraBL_o_Intra
        
        Dim RsCliFor As New ADODB.Recordset
        Dim RsStato As New ADODB.Recordset
        
        AnaEsteraBL_o_Intra = False
        Select Case Tipo
            Case "C"
                RsCliFor.Open( _
                "SELECT CODICESTERO " & _
                "FROM CLIENTI " & _
                "WHERE CodiceAna=" & CodiceAna & "", _
                            BaseMondoJalvevioFatturazione, _
                            ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
            Case "F"
                RsCliFor.Open( _
                "SELECT CODICESTERO " & _
                "FROM FORNITORI " & _
                "WHERE CodiceAna=" & CodiceAna & "", _
                            BaseMondoJalvevioFatturazione, _
                            ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
        End Select
        If Not RsCliFor.EOF Then
            If Not IsDBNull(RsCliFor.Fields("CODICESTERO").Value) Then
                If Len(RsCliFor.Fields("CODICESTERO").Value) > 0 Then
                    ' The state recordset is opened and closed only inside this branch, so RsStato
                    ' is never closed when it was never opened.
                    RsStato.Open( _
                    "SELECT * " & _
                    "FROM StatiEsteri " & _
                    "WHERE ID=" & RsCliFor.Fields("CODICESTERO").Value & "", _
                                BaseMondoJalvevioFatturazione, _
                                ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
                                
                    If Not RsStato.EOF Then
                        ' The checks are independent, not Else branches. Either flag alone sets
                        ' the result, and a second true flag changes nothing.
                        If RsStato.Fields("BL").Value Then
                            AnaEsteraBL_o_Intra = True
                        End If
                        If RsStato.Fields("IntraUE").Value Then
                            AnaEsteraBL_o_Intra = True
                        End If
                    End If
                    RsStato.Close
                End If
            End If
        End If
        RsCliFor.Close
        Exit Function
        
errAnaEsteraBL_o_Intra:
        If GestioneERRORE(Err.Number, Err.Description, "AnaEsteraNoBL_e_NoIntra", False) <> "N" Then
            Resume Next
        Else
            Exit Function
        End If
    End Function
    ''' <summary>
    ''' Maps a StatiEsteri ID to its CodiceStato and returns "000" when no row has that ID. The
    ''' Integer parameter keeps the WHERE clause numeric.
    ''' </summary>
    Private Function CodiceStato_da_CODICESTERO(ByVal CODICESTERO As Integer) As String
        On Error GoTo errCodiceStato_da_CODICESTERO
        
        Dim RsStato As New ADODB.Recordset
        
        CodiceStato_da_CODICESTERO = "000"
        RsStato.Open( _
        "SELECT CodiceStato " & _
        "FROM StatiEsteri " & _
        "WHERE ID=" & CODICESTERO & "", _
                    BaseMondoJalvevioFatturazione, _
                    ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
                        
        If Not RsStato.EOF Then
            ' A null CodiceStato cannot be assigned to the String result. The error goes to the
            ' handler, and the function returns "000" on either handler path.
            CodiceStato_da_CODICESTERO = RsStato.Fields("CodiceStato").Value
        End If
        RsStato.Close
        Exit Function
        
errCodiceStato_da_CODICESTERO:
        If GestioneERRORE(Err.Number, Err.Description, "CodiceStato_da_CODICESTERO", False) <> "N" Then
            Resume Next
        Else
            Exit Function
        End If
    End Function
#End Region
#Region "Funzioni Tratta.."    
'******************************************************************
' Funzioni "TRATTA.." <nome campo>                                *
'                                                                 *
' Dopo avere ricavato il dato dalla base dati vanno               *
' eliminati gli eventuali spazi iniziali finali e gli eventuali   *
' spazi contenuti nella stringa.                                  *
' Alcune informazioni sono contenute in una sola stringa          *
' mentre nel programma sono divise in campi diversi. Per cui vanno*
' smistate nelle giuste variabili. Non solo: questi dati vanno    *
' poi trasformati per come il programma li vuole ricevere.        *
'******************************************************************
    Private Function TogliSpazi(ByVal tsCampo) As String
        
        ' Strips characters in sequence: spaces, then dots, hyphens, colons, semicolons and
        ' commas. For example, " 12.345-67 " becomes "12.345-67", then "12345-67", then "1234567".
        ' The parameter is untyped, so any value Replace accepts can be passed.
        TogliSpazi = Trim(Replace(tsCampo, " ", ""))
        TogliSpazi = Trim(Replace(TogliSpazi, ".", ""))
        TogliSpazi = Trim(Replace(TogliSpazi, "-", ""))
        TogliSpazi = Trim(Replace(TogliSpazi, ":", ""))
        TogliSpazi = Trim(Replace(TogliSpazi, ";", ""))
        TogliSpazi = Trim(Replace(TogliSpazi, ",", ""))
        
    End Function
    Private Function VBL(ByVal vblCampo As String, _
                         ByVal vblLen As Integer) As String
        
        ' Truncates to at most vblLen characters and leaves shorter strings as they are. For
        ' example, ("ABCDEF", 3) gives "ABC", while ("AB", 3) gives "AB".
        VBL = Left(vblCampo, vblLen)
        
    End Function
#End Region

    Private Sub SvuotaDato()
        
        ' Clears every element of the module-level Dato array, from index 0 through UBound, to an
        ' empty string.
        For i As Integer = 0 To UBound(Dato)
            Dato(i) = ""
        Next
        
    End Sub
    ''' <summary>
    ''' Appends one line to a text file on the current user's desktop; AppendText creates the file
    ''' when it is absent. There is no error handler, so I/O failures reach the caller.
    ''' </summary>
    Private Sub CreaLog(ByVal Testo As String)
        Dim Percorso As String
        Percorso = System.Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)
        Dim fs As System.IO.StreamWriter
        fs = IO.File.AppendText(Percorso & "\abacospesometro2016.txt") 
        fs.WriteLine(Testo) 
        ' Flushing and closing on each call releases the file, so separate calls never hold it
        ' open between writes.
        fs.Flush 
        fs.Close 
    End Sub

    ''' <summary>
    ''' Returns False only when the CodiciIVA row for CIVA has Tipo equal to "Escluso". A missing
    ''' code, a null Tipo or any other value gives True.
    ''' </summary>
    Private Function CodiceIVADaconsiderare(ByVal CIVA As String) As Boolean
        Dim rsCI As New ADODB.Recordset
        CodiceIVADaconsiderare = True
        ' Single quotes in CIVA are doubled so they stay inside the SQL string literal; for
        ' example, A'B becomes 'A''B'.
        rsCI.Open("SELECT Tipo From CodiciIVA WHERE CodiceIVA='" & Replace(CIVA, "'", "''") & "'", _
                BaseMondoJalvevioFatturazione, _
                ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
        If Not rsCI.EOF Then
            If Not IsDBNull(rsCI.Fields("Tipo").Value) Then
                If rsCI.Fields("Tipo").Value = "Escluso" Then
                    CodiceIVADaconsiderare = False
                End If
            End If
        End If
        rsCI.Close
        Exit Function
        
errCodiceIVADaconsiderare:
        If GestioneERRORE(Err.Number, Err.Description, "CodiceIVADaconsiderare", False) <> "N" Then
            Resume Next
        Else
            Exit Function
        End If
    End Function

End Module
