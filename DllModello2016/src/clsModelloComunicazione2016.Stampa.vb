Partial Public Class clsModelloComunicazione2016

    ''' <summary>Set by InizializzaStampa: all the page templates 1.pdf to 15.pdf are there.</summary>
    Private ModelliPresenti As Boolean

    ''' <summary>
    ''' Prints the return with this ID (an AB_FRONTESPIZIO.ID) and opens the PDF for the user; returns
    ''' the PDF's path, or "" when nothing was printed.
    ''' </summary>
    Public Function CreaStampa(ByVal ID As String) As String
        Return CreaStampa(ID, False)
    End Function

    ''' <summary>
    ''' Writes the frontispiece (1.pdf, 2.pdf), then, unless SoloImpegno, the pages of every section
    ''' that has rows, then the totals page (15.pdf); joins the pages into one PDF in the temp folder
    ''' and opens it. A failure is shown in a message and nothing is printed.
    ''' </summary>
    Friend Function CreaStampa(ByVal ID As String, ByVal SoloImpegno As Boolean) As String
        Dim NomeFile As String = ""
        PagineSalvate = lstvLista
        Try
            If ModelliPresenti AndAlso ScriviPagine(ID, SoloImpegno) Then
                Dim Stampa As New PDFCreatorPilotLib.PDFDocument4
                For Each Riga As ListViewItem In lstvLista.Items
                    Stampa.AppendFile(Riga.Text)
                Next
                NomeFile = Path.Combine(Path.GetTempPath(), If(SoloImpegno, "Impegno_", "Modello_") & ID & "_" & Format(Now, "yyyyMMddHHmmss") & ".pdf")
                Stampa.SaveToFile(NomeFile)
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Stampa:")
            NomeFile = ""
        End Try
        For Each Riga As ListViewItem In lstvLista.Items
            File.Delete(Riga.Text)
        Next
        lstvLista.Items.Clear()
        FormB.Close()
        Base.Close()
        System.Windows.Forms.Cursor.Current = Cursors.Default
        If NomeFile <> "" Then
            ' Opens the file with the program the system has for PDF files; where there is none, the
            ' file just stays in the temp folder.
            Try
                Process.Start(NomeFile)
            Catch ex As Exception
            End Try
        End If
        Return NomeFile
    End Function

    ''' <summary>Writes and saves every page of the print; False when there is no return with this ID.</summary>
    Private Function ScriviPagine(ByVal ID As String, ByVal SoloImpegno As Boolean) As Boolean
        Dim rsF As ADODB.Recordset = ApriTabella("SELECT * FROM AB_FRONTESPIZIO WHERE ID=?", CLng(ID))
        If rsF.EOF Then Return False
        Dim rsA As ADODB.Recordset = ApriTabella("SELECT * FROM AB_AZIENDE WHERE CodiceAna=?", Testo(rsF.Fields("CodiceAna").Value))
        Dim CF As String = Testo(rsA.Fields("CF").Value)
        Dim Tipo As String = Testo(rsF.Fields("TIPOINVIO").Value)
        Dim Dati As String = Testo(rsF.Fields("TIPO_DATI").Value)
        Dim Impegno As String = Testo(rsF.Fields("TIPO_IMPEGNO").Value)

        Dim Dato As New List(Of String) From {"", "", Segno(Tipo = "0"), Segno(Tipo = "1"), Segno(Tipo = "2")}
        Dato.AddRange(Valori(rsF, "PROTOCOLLO_SOST_ANN", "PROTOCOLLO"))
        Dato.AddRange({Segno(Dati = "A"), Segno(Dati = "D"), Segno(Dati = "BL"), Segno(Dati = "SE")})
        Dato.AddRange(Valori(rsA, "CODATTIVITA", "TELEFONO", "FAX", "EMAIL", "COGNOME", "NOME", "SESSO", "DATANASCITA", "COMUNENASCITA", "PROVINCIANASCITA", "RS"))
        Dato.AddRange(Valori(rsF, "ANNO", "MESE", "PROGRESSIVO_INVIO", "TOT_INVII"))
        ScriviFoglio0(Dato.ToArray(), CF, Caselle(CF, 16), Caselle(Testo(rsA.Fields("PARTITAIVA").Value), 11))

        Dato = New List(Of String) From {"", ""}
        Dato.AddRange(Valori(rsA, "DDCodiceCarica", "DDDataInizio", "DDDataFine", "DDCOGNOME", "DDNOME", "DDSesso", "DDDATANASCITA", "DDCOMUNENASCITA", "DDPROVINCIANASCITA", "DDRS"))
        Dato.AddRange(Valori(rsF, "FA", "SA", "BL", "FE", "FR", "NE", "NR", "DF", "FN", "SE", "TU"))
        Dato.AddRange(Valori(rsA, "INTERMEDIARIONCAF"))
        Dato.AddRange({Segno(Impegno = "1"), Segno(Impegno = "2")})
        Dato.AddRange(Valori(rsF, "DATAIMPEGNO"))
        Dato.AddRange(Valori(rsA, "INTERMEDIARIORS"))
        ScriviFoglio1(Dato.ToArray(), CF, Caselle(Testo(rsA.Fields("DDCodiceFiscale").Value), 16), Caselle(Testo(rsA.Fields("INTERMEDIARIOCF").Value), 16))
        rsA.Close()

        If Not SoloImpegno Then
            ' Each section: its columns in the order its page reads them, rows a page, slots a row.
            Dim FA = LeggiRighe("FA", ID, "PIVA", "CF", "DOC_RIEPILOGATIVO", "N_ATTIVE", "N_PASSIVE", "NOLEGGIO_LEASING", "ATTIVE_IMPONIBILE", "ATTIVE_IMPOSTA", "ATTIVE_IVA_NO_ESPOSTA", "ATTIVE_NC", "ATTIVE_IMPOSTA_NC", "PASSIVE_IMPONIBILE", "PASSIVE_IMPOSTA", "PASSIVE_IVA_NO_ESPOSTA", "PASSIVE_NC", "PASSIVE_IMPOSTA_NC")
            StampaQuadro(FA, 3, 16, Sub(D, NMod, p) ScriviFoglio2(D, CF, NMod, Caselle(FA, p, 0, 11), Caselle(FA, p, 1, 16), Caselle(FA, p + 1, 0, 11), Caselle(FA, p + 1, 1, 16), Caselle(FA, p + 2, 0, 11), Caselle(FA, p + 2, 1, 16)))

            Dim SA = LeggiRighe("SA", ID, "CF", "N_OPERAZIONI", "IMPORTO", "NOLEGGIO_LEASING")
            StampaQuadro(SA, 10, 4, Sub(D, NMod, p) ScriviFoglio3(D, CF, NMod, Caselle(SA, p, 0, 16), Caselle(SA, p + 1, 0, 16), Caselle(SA, p + 2, 0, 16), Caselle(SA, p + 3, 0, 16), Caselle(SA, p + 4, 0, 16), Caselle(SA, p + 5, 0, 16), Caselle(SA, p + 6, 0, 16), Caselle(SA, p + 7, 0, 16), Caselle(SA, p + 8, 0, 16), Caselle(SA, p + 9, 0, 16)))

            Dim BL = LeggiRighe("BL", ID, "COGNOME", "NOME", "DATA_NASCITA", "COMUNE_NASCITA", "PROVINCIA_NASCITA", "STATO_ESTERO_DOMICILIO", "DENOMINAZIONE", "CITTA_SEDE_LEGALE", "STATO_ESTERO_SEDE_LEGALE", "INDIRIZZO_SEDE_LEGALE", "CODICE_IVA", "OP_BL", "OP_NO_RESIDENTI", "ACQ_SERVIZI_NO_RESIDENTI", "A_IMPONIBILE", "A_IMPOSTA", "A_IMPORTO_BENI", "A_IMPORTO_SERVIZI", "A_NC_IMPONIBILE", "A_NC_IMPOSTA", "P_IMPONIBILE", "P_IMPOSTA", "P_IMPORTO_NO_IVA", "P_NC_IMPONIBILE", "P_NC_IMPOSTA")
            StampaQuadro(BL, 1, 27, Sub(D, NMod, p) ScriviFoglio4(D, CF, NMod, Caselle(BL, p, 12, 16)))

            Dim FE = LeggiRighe("FE", ID, "PARTITA_IVA", "CODICE_FISCALE", "DOC_RIEPILOGATIVO", "IVA_NON_ESPOSTA", "NOLEGGIO_LEASING", "AUTOFATTURA", "DATA_DOC", "DATA_REG", "N_DOC", "IMPORTO", "IMPOSTA")
            StampaQuadro(FE, 6, 15, Sub(D, NMod, p) ScriviFoglio5(D, CF, NMod, Caselle(FE, p, 0, 11), Caselle(FE, p + 1, 0, 11), Caselle(FE, p + 2, 0, 11), Caselle(FE, p + 3, 0, 11), Caselle(FE, p + 4, 0, 11), Caselle(FE, p + 5, 0, 11), Caselle(FE, p, 1, 16), Caselle(FE, p + 1, 1, 16), Caselle(FE, p + 2, 1, 16), Caselle(FE, p + 3, 1, 16), Caselle(FE, p + 4, 1, 16), Caselle(FE, p + 5, 1, 16)))

            Dim FR = LeggiRighe("FR", ID, "PARTITA_IVA", "DOC_RIEPILOGATIVO", "DATA_DOC", "DATA_REG", "IVA_NON_ESPOSTA", "OP_REV_CHARGE", "AUTOFATTURA", "IMPORTO", "IMPOSTA")
            StampaQuadro(FR, 6, 13, Sub(D, NMod, p) ScriviFoglio6(D, CF, NMod, Caselle(FR, p, 0, 11), Caselle(FR, p + 1, 0, 11), Caselle(FR, p + 2, 0, 11), Caselle(FR, p + 3, 0, 11), Caselle(FR, p + 4, 0, 11), Caselle(FR, p + 5, 0, 11)))

            Dim NE = LeggiRighe("NE", ID, "PARTITA_IVA", "CODICE_FISCALE", "DATA_DOC", "DATA_REG", "N_DOC", "IMPORTO", "IMPOSTA")
            StampaQuadro(NE, 9, 11, Sub(D, NMod, p) ScriviFoglio7(D, CF, NMod, Caselle(NE, p, 0, 11), Caselle(NE, p + 1, 0, 11), Caselle(NE, p + 2, 0, 11), Caselle(NE, p + 3, 0, 11), Caselle(NE, p + 4, 0, 11), Caselle(NE, p + 5, 0, 11), Caselle(NE, p + 6, 0, 11), Caselle(NE, p + 7, 0, 11), Caselle(NE, p + 8, 0, 11), Caselle(NE, p, 1, 16), Caselle(NE, p + 1, 1, 16), Caselle(NE, p + 2, 1, 16), Caselle(NE, p + 3, 1, 16), Caselle(NE, p + 4, 1, 16), Caselle(NE, p + 5, 1, 16), Caselle(NE, p + 6, 1, 16), Caselle(NE, p + 7, 1, 16), Caselle(NE, p + 8, 1, 16)))

            Dim NR = LeggiRighe("NR", ID, "PARTITA_IVA", "DATA_DOC", "DATA_REG", "IMPORTO", "IMPOSTA")
            StampaQuadro(NR, 10, 9, Sub(D, NMod, p) ScriviFoglio9(D, CF, NMod, Caselle(NR, p, 0, 11), Caselle(NR, p + 1, 0, 11), Caselle(NR, p + 2, 0, 11), Caselle(NR, p + 3, 0, 11), Caselle(NR, p + 4, 0, 11), Caselle(NR, p + 5, 0, 11), Caselle(NR, p + 6, 0, 11), Caselle(NR, p + 7, 0, 11), Caselle(NR, p + 8, 0, 11), Caselle(NR, p + 9, 0, 11)))

            Dim DF = LeggiRighe("DF", ID, "CF", "DATA_OP", "IMPORTO", "NOLEGGIO_LEASING")
            StampaQuadro(DF, 10, 6, Sub(D, NMod, p) ScriviFoglio10(D, CF, NMod, Caselle(DF, p, 0, 16), Caselle(DF, p + 1, 0, 16), Caselle(DF, p + 2, 0, 16), Caselle(DF, p + 3, 0, 16), Caselle(DF, p + 4, 0, 16), Caselle(DF, p + 5, 0, 16), Caselle(DF, p + 6, 0, 16), Caselle(DF, p + 7, 0, 16), Caselle(DF, p + 8, 0, 16), Caselle(DF, p + 9, 0, 16)))

            Dim FN = LeggiRighe("FN", ID, "COGNOME", "NOME", "DATA_NASCITA", "COMUNE_NASCITA", "PROVINCIA_NASCITA", "STATO_ESTERO_DOMICILIO", "DENOMINAZIONE", "CITTA_SEDE_LEGALE", "STATO_ESTERO_SEDE_LEGALE", "INDIRIZZO_SEDE_LEGALE", "DATA_DOC", "DATA_REG", "N_DOC", "NOLEGGIO_LEASING", "IMPORTO", "IMPOSTA")
            StampaQuadro(FN, 3, 22, Sub(D, NMod, p) ScriviFoglio11(D, CF, NMod))

            Dim SE = LeggiRighe("SE", ID, "COGNOME", "NOME", "DATA_NASCITA", "COMUNE_NASCITA", "PROVINCIA_NASCITA", "STATO_ESTERO_DOMICILIO", "DENOMINAZIONE", "CITTA_SEDE_LEGALE", "STATO_ESTERO_SEDE_LEGALE", "INDIRIZZO_SEDE_LEGALE", "CODICE_IVA", "DATA_DOC", "DATA_REG", "N_DOC", "IMPORTO", "IMPOSTA")
            StampaQuadro(SE, 3, 22, Sub(D, NMod, p) ScriviFoglio12(D, CF, NMod))

            Dim TU = LeggiRighe("TU", ID, "COGNOME", "NOME", "DATA_NASCITA", "COMUNE_NASCITA", "PROVINCIA_NASCITA", "CITTA_ESTERO_RESIDENZA", "STATO_ESTERO_RESIDENZA", "INDIRIZZO_RESIDENZA", "DATA_DOC", "DATA_REG", "N_DOC", "IMPORTO", "IMPOSTA")
            StampaQuadro(TU, 3, 19, Sub(D, NMod, p) ScriviFoglio13(D, CF, NMod))
        End If

        Dato = New List(Of String) From {"", ""}
        Dato.AddRange(Valori(rsF, "FA001", "SA002", "BL003_1", "BL003_2", "BL003_3", "FE004_1", "FE004_2", "FR005_1", "FR005_2", "NE006", "NR007", "DF008", "FN009", "SE010", "TU011"))
        rsF.Close()
        ScriviFoglio14(Dato.ToArray(), CF, Caselle("00000001", 8))
        Return True
    End Function

    ''' <summary>
    ''' Writes a section's pages, PerPagina rows to a page, through Pagina (its ScriviFoglioN). Row k
    ''' of a page fills Dato from index 2 + Passo * k, unused slots stay "", and the module number
    ''' counts the section's pages from 1. Pagina also gets the index of the page's first row.
    ''' </summary>
    Private Sub StampaQuadro(ByVal Righe As List(Of String()), ByVal PerPagina As Integer, ByVal Passo As Integer, ByVal Pagina As Action(Of String(), String(), Integer))
        Dim Modulo As Integer = 0
        For Primo As Integer = 0 To Righe.Count - 1 Step PerPagina
            Modulo += 1
            Dim Dato(1 + Passo * PerPagina) As String
            For i As Integer = 0 To Dato.Length - 1
                Dato(i) = ""
            Next
            For k As Integer = 0 To Math.Min(PerPagina, Righe.Count - Primo) - 1
                Righe(Primo + k).CopyTo(Dato, 2 + Passo * k)
            Next
            Pagina(Dato, Caselle(Format(Modulo, "00000000"), 8), Primo)
        Next
    End Sub

    ''' <summary>The rows of a section table for this ID in PROGRESSIVO order, each as Valori of the columns.</summary>
    Private Function LeggiRighe(ByVal Quadro As String, ByVal ID As String, ByVal ParamArray Colonne() As String) As List(Of String())
        Dim Righe As New List(Of String())
        Dim rs As ADODB.Recordset = ApriTabella("SELECT * FROM " & Quadro & " WHERE ID=? ORDER BY PROGRESSIVO", CLng(ID))
        Do While Not rs.EOF
            Righe.Add(Valori(rs, Colonne).ToArray())
            rs.MoveNext()
        Loop
        rs.Close()
        Return Righe
    End Function

    ''' <summary>Opens the query with its one ? bound to Valore (text or a number).</summary>
    Private Function ApriTabella(ByVal Sql As String, ByVal Valore As Object) As ADODB.Recordset
        Dim cmd As New ADODB.Command
        cmd.ActiveConnection = Base
        cmd.CommandText = Sql
        If TypeOf Valore Is String Then
            cmd.Parameters.Append(cmd.CreateParameter("Valore", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 255, Valore))
        Else
            cmd.Parameters.Append(cmd.CreateParameter("Valore", ADODB.DataTypeEnum.adInteger, ADODB.ParameterDirectionEnum.adParamInput, 4, Valore))
        End If
        Return cmd.Execute()
    End Function

    ''' <summary>
    ''' The texts a page prints for these columns of the current record: a column whose name holds
    ''' "DATA" (a date, a Date or "dd/mm/yyyy" text) gives day, month and year; the others
    ''' one text each (see Testo).
    ''' </summary>
    Private Function Valori(ByVal rs As ADODB.Recordset, ByVal ParamArray Colonne() As String) As List(Of String)
        Dim Testi As New List(Of String)
        For Each Colonna As String In Colonne
            Dim Valore As Object = rs.Fields(Colonna).Value
            If Not Colonna.ToUpper().Contains("DATA") Then
                Testi.Add(Testo(Valore))
            ElseIf TypeOf Valore Is Date Then
                Dim Giorno As Date = CDate(Valore)
                Testi.AddRange({Giorno.ToString("dd"), Giorno.ToString("MM"), Giorno.ToString("yyyy")})
            Else
                ' A date kept as text is "dd/mm/yyyy"; other text goes whole in the day's place.
                Dim Parti As String() = Testo(Valore).Split("/"c)
                Testi.AddRange(If(Parti.Length = 3, Parti, {Testo(Valore), "", ""}))
            End If
        Next
        Return Testi
    End Function

    ''' <summary>"" for Null, "X" or "" for a flag, the value as text otherwise.</summary>
    Private Function Testo(ByVal Valore As Object) As String
        If Valore Is Nothing OrElse IsDBNull(Valore) Then Return ""
        If TypeOf Valore Is Boolean Then Return Segno(CBool(Valore))
        Return CStr(Valore)
    End Function

    Private Function Segno(ByVal Vero As Boolean) As String
        Return If(Vero, "X", "")
    End Function

    ''' <summary>Testo one character a box, in Numero boxes ("" past its end).</summary>
    Private Function Caselle(ByVal Testo As String, ByVal Numero As Integer) As String()
        Dim Celle(Numero - 1) As String
        For i As Integer = 0 To Numero - 1
            Celle(i) = If(i < Testo.Length, Testo.Substring(i, 1), "")
        Next
        Return Celle
    End Function

    ''' <summary>The boxes of the text at Posizione in row Riga, empty boxes when there is no such row.</summary>
    Private Function Caselle(ByVal Righe As List(Of String()), ByVal Riga As Integer, ByVal Posizione As Integer, ByVal Numero As Integer) As String()
        Return Caselle(If(Riga < Righe.Count, Righe(Riga)(Posizione), ""), Numero)
    End Function

End Class
