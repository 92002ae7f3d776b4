Imports Spesometro2016.My
Imports Janus.Windows.GridEX

' Imports from the accounting programs into a new return (Abaco, ZallaFen Gestionale and
' Parcellazione) and of their companies into the company list. Each source database is a small
' SQLite file made here from a short script with the tables and columns the import reads.
Public Class ImportazioniTests

    ''' <summary>
    ''' Company AZ1, customer C1, supplier F1, foreign E1 (state ID 5, code 071) and N1 with neither
    ''' VAT number nor tax code; MovIVA holds sales (VE), a sale with an excluded line, a document
    ''' flagged SNC, purchases (AQ) and N1's sale; the receipts table has two amounts for one tax
    ''' code.
    ''' </summary>
    Private Const Abaco As String =
        "CREATE TABLE Aziende (CODICEAZ VARCHAR(10), NRegistriIVAVendite INTEGER, NRegistriIVAAcquisti INTEGER, NRegistriIVACorrispettivi INTEGER);" &
        "INSERT INTO Aziende VALUES ('BASE',1,1,1), ('AZ1',1,1,1);" &
        "CREATE TABLE Anagrafiche (CodiceAna VARCHAR(10), PartitaIVA VARCHAR(11), CodiceFiscale VARCHAR(16), IDStato INTEGER, Persona INTEGER, CodicePF VARCHAR(10), RagioneSociale VARCHAR(120), Comune VARCHAR(40), Indirizzo VARCHAR(40), NumeroCivico VARCHAR(10), Email VARCHAR(50), Telefono1 VARCHAR(12), Fax VARCHAR(12));" &
        "INSERT INTO Anagrafiche VALUES ('AZ1','12345678903','12345678903',0,0,NULL,'Alfa srl','BOLOGNA','VIA EMILIA','5','alfa@example.com','051111','051112')," &
        " ('C1','01234567897','',0,0,NULL,'CLIENTE SPA','BOLOGNA','VIA ROMA','1',NULL,NULL,NULL), ('F1','09876543217','',0,0,NULL,'FORNITORE SRL','MODENA','VIA PO','2',NULL,NULL,NULL)," &
        " ('E1','','',5,0,NULL,'ACME SA','LUGANO','VIA CENTRALE','1',NULL,NULL,NULL), ('N1','','',0,0,NULL,'SENZA DATI','','','',NULL,NULL,NULL);" &
        "CREATE TABLE StatiEsteri (ID INTEGER, BL BIT, IntraUE BIT, CodiceStato VARCHAR(3)); INSERT INTO StatiEsteri VALUES (5,0,0,'071');" &
        "CREATE TABLE CodiciIVA (CodiceIVA VARCHAR(5), Tipo VARCHAR(20)); INSERT INTO CodiciIVA VALUES ('22','Imponibile'), ('ES','Escluso');" &
        "CREATE TABLE CorrispettiviGest3000 (CODICEAZ VARCHAR(10), AnnoIVA VARCHAR(4), CodiceFiscale VARCHAR(16), Importo DOUBLE, DataOp DATETIME);" &
        "INSERT INTO CorrispettiviGest3000 VALUES ('AZ1','2015','BNCLRD70A01F205X',4000,'2015-05-02'), ('AZ1','2015','BNCLRD70A01F205X',100,'2015-05-03');" &
        "CREATE TABLE MovIVA (CODICEAZ VARCHAR(10), AnnoIVA VARCHAR(4), Anno VARCHAR(4), NTestata INTEGER, NRigo INTEGER, TipoRegistro VARCHAR(2), NRegistro INTEGER, NProtocollo INTEGER, CodCF VARCHAR(10)," &
        " SNC BIT, IntraUE BIT, NTESTATAAF INTEGER, NTestataUE INTEGER, Autofattura BIT, ReverseCharge BIT, CodiceIVA VARCHAR(5), Imponibile DOUBLE, Imposta DOUBLE, DataDoc DATETIME, DataOperazione DATETIME, NDoc VARCHAR(10));" &
        "INSERT INTO MovIVA VALUES ('AZ1','2015','2015',1,1,'VE',1,1,'C1',0,0,0,0,0,0,'22',1000,220,'2015-03-10','2015-03-10','A1')," &
        " ('AZ1','2015','2015',1,2,'VE',1,1,'C1',0,0,0,0,0,0,'ES',50,0,'2015-03-10','2015-03-10','A1')," &
        " ('AZ1','2015','2015',2,1,'VE',1,2,'E1',0,0,0,0,0,0,'22',2000,0,'2015-04-01','2015-04-01','A2')," &
        " ('AZ1','2015','2015',3,1,'VE',1,3,'C1',1,0,0,0,0,0,'22',100,22,'2015-05-01','2015-05-01','NC1')," &
        " ('AZ1','2015','2015',4,1,'AQ',1,1,'F1',0,0,0,0,0,0,'22',500,110,'2015-02-01','2015-02-05','F77')," &
        " ('AZ1','2015','2015',5,1,'AQ',1,2,'E1',0,0,0,0,0,0,'22',300,0,'2015-06-01','2015-06-03','X9')," &
        " ('AZ1','2015','2015',6,1,'VE',1,4,'N1',0,0,0,0,0,0,'22',10,2,'2015-07-01','2015-07-01','A3');"

    ' ZallaFen Gestionale (invoicing) and Parcellazione keep the same tables.
    Private Const ZallaFen As String =
        "CREATE TABLE Aziende (CodiceAna INTEGER, CodiceFiscale VARCHAR(16), RagioneSociale VARCHAR(60), PartitaIVA VARCHAR(11), Email VARCHAR(50), Telefono1 VARCHAR(12), Fax VARCHAR(12));" &
        "INSERT INTO Aziende VALUES (7,'02468135799','Beta srl','02468135799',NULL,NULL,NULL);" &
        "CREATE TABLE CLIENTI (CodiceAna INTEGER, PartitaIVA VARCHAR(11), CodiceFiscale VARCHAR(16), CODICESTERO VARCHAR(3), RagioneSociale VARCHAR(60), Comune VARCHAR(40), Indirizzo VARCHAR(40), NumeroCivico VARCHAR(10));" &
        "INSERT INTO CLIENTI VALUES (1,'01234567897','','','CLIENTE SPA','BOLOGNA','VIA ROMA','1'), (2,'','','5','ACME SA','LUGANO','VIA CENTRALE','1');" &
        "CREATE TABLE FORNITORI AS SELECT * FROM CLIENTI WHERE 0; INSERT INTO FORNITORI VALUES (1,'09876543217','','','FORNITORE SRL','MODENA','VIA PO','2'), (2,'','','5','ACME SA','LUGANO','VIA CENTRALE','1');" &
        "CREATE TABLE StatiEsteri (ID INTEGER, BL BIT, IntraUE BIT, CodiceStato VARCHAR(3)); INSERT INTO StatiEsteri VALUES (5,0,0,'071');" &
        "CREATE TABLE CodiciIVA (CodiceIVA VARCHAR(5), Tipo VARCHAR(20)); INSERT INTO CodiciIVA VALUES ('22','Imponibile'), ('ES','Escluso');" &
        "CREATE TABLE TESTATEDOCACQ (CODICEAZ INTEGER, TIPODOC VARCHAR(1), CODICEANA INTEGER, RAGIONESOCIALE VARCHAR(60), NTESTATA INTEGER, NUMEROFATTURA VARCHAR(10), DATAFATTURA DATETIME, DATAOPERAZIONE DATETIME," &
        " CodIVA1 VARCHAR(5), Imponibile1 DOUBLE, Imposta1 DOUBLE, CodIVA2 VARCHAR(5), Imponibile2 DOUBLE, Imposta2 DOUBLE, CodIVA3 VARCHAR(5), Imponibile3 DOUBLE, Imposta3 DOUBLE," &
        " CodIVA4 VARCHAR(5), Imponibile4 DOUBLE, Imposta4 DOUBLE, CodIVA5 VARCHAR(5), Imponibile5 DOUBLE, Imposta5 DOUBLE);" &
        "INSERT INTO TESTATEDOCACQ (CODICEAZ,TIPODOC,CODICEANA,RAGIONESOCIALE,NTESTATA,NUMEROFATTURA,DATAFATTURA,DATAOPERAZIONE,CodIVA1,Imponibile1,Imposta1) VALUES" &
        " (7,'A',1,'FORNITORE SRL',4,'F77','2015-02-01','2015-02-05','22',500,110), (7,'N',2,'ACME SA',5,'X9','2015-06-01','2015-06-03','22',300,0), (7,'N',1,'FORNITORE SRL',6,'NC5','2015-07-01','2015-07-02','22',40,8);" &
        "CREATE TABLE TESTATEDOC AS SELECT * FROM TESTATEDOCACQ WHERE 0;" &
        "INSERT INTO TESTATEDOC (CODICEAZ,TIPODOC,CODICEANA,RAGIONESOCIALE,NTESTATA,NUMEROFATTURA,DATAFATTURA,CodIVA1,Imponibile1,Imposta1,CodIVA2,Imponibile2,Imposta2) VALUES" &
        " (7,'1',1,'CLIENTE SPA',1,'1','2015-03-10','22',1000,220,'ES',50,0), (7,'1',2,'ACME SA',2,'2','2015-04-01','22',2000,0,NULL,NULL,NULL), (7,'2',1,'CLIENTE SPA',3,'3','2015-05-01','22',100,22,NULL,NULL,NULL);"

    ''' <summary>
    ''' The settings the imports read (the three source databases, none at first; the Abaco program
    ''' folder) and the desktop where they write their log, pointed into the test's folder; Dispose
    ''' puts them back.
    ''' </summary>
    Private Class Origini
        Implements IDisposable
        ''' <summary>
        ''' Holds the test's folder, taken from p; the source databases and the log go there.
        ''' </summary>
        Private ReadOnly Cartella As String
        ''' <summary>
        ''' Each entry holds the program, the setting name and its old value, in the order changed;
        ''' Dispose writes them back.
        ''' </summary>
        Private ReadOnly Vecchie As New List(Of String())
        ''' <summary>
        ''' A field initializer runs before the constructor body, so this keeps the desktop value
        ''' from before the constructor points the variable at the test folder.
        ''' </summary>
        Private ReadOnly Desktop As String = Environment.GetEnvironmentVariable("XDG_DESKTOP_DIR")

        Public Sub New(ByVal p As Programma)
            Cartella = p.Cartella
            ' The three source settings start empty, so that only the databases a test makes with
            ' Archivio are set.
            For Each Nome As String In {"DatabaseJalvevio", "DatabaseMondoJalvevioFatturazione", "DatabaseMondoJalvevioParcellazione"}
                Imposta("Spesometro2016", Nome, "")
            Next
            ' The program-folder setting of the other program also points at the test folder.
            Imposta("AbaAziendale", "CartellaProgramma", Cartella)
            ' The import writes its log to the desktop, so the log lands in the test folder, where
            ' the tests read abacospesometro2016.txt.
            Environment.SetEnvironmentVariable("XDG_DESKTOP_DIR", Cartella)
        End Sub

        ''' <summary>The source database of that setting, made from the script; its file name.</summary>
        Public Function Archivio(ByVal Impostazione As String, ByVal Script As String) As String
            ' The file is named after the setting, so each source has its own file in the test
            ' folder.
            Dim File As String = IO.Path.Combine(Cartella, Impostazione & ".db")
            Dim Db As New ADODB.Connection
            Db.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & File)
            ' The whole script, with several statements separated by ";", goes in one Execute.
            Db.Execute(Script)
            Db.Close()
            ' The setting is written directly rather than through Imposta; its old value was
            ' already recorded when the constructor emptied it.
            SaveSetting("Spesometro2016", "Costanti", Impostazione, File)
            Return File
        End Function

        Private Sub Imposta(ByVal Programma As String, ByVal Nome As String, ByVal Valore As String)
            ' The old value is recorded before the overwrite, and a missing setting is recorded as
            ' empty text.
            Vecchie.Add({Programma, Nome, GetSetting(Programma, "Costanti", Nome, "")})
            SaveSetting(Programma, "Costanti", Nome, Valore)
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            For Each v As String() In Vecchie
                SaveSetting(v(0), "Costanti", v(1), v(2))
            Next
            ' Desktop may be Nothing; in that case SetEnvironmentVariable removes the variable, as
            ' it was before.
            Environment.SetEnvironmentVariable("XDG_DESKTOP_DIR", Desktop)
        End Sub
    End Class

    ''' <summary>
    ''' From the company list: "Importa aziende", tick the company with that code, import it; then
    ''' open it, give the activity code and open a new return of that data type (A or D).
    ''' </summary>
    Private Shared Function NuovoModello(ByVal p As Programma, ByVal Codice As String, ByVal Tipo As String) As Spesometro2016.frmModello
        Dim Lista As Spesometro2016.frmInputAzienda = MyProject.Forms.frmInputAzienda
        Lista.Show()
        ' The handler runs on the import dialog: column 3 holds the source code, so only that
        ' company is ticked, and cmdCreaNuova creates it.
        p.Quando(Of Spesometro2016.frmImportAziendaJalvevio)(Sub(f)
                                                                 For i As Integer = 0 To f.rptcListaAziende.RowCount - 1
                                                                     If CStr(f.rptcListaAziende.GetRow(i).Cells(3).Value) = Codice Then f.rptcListaAziende.GetRow(i).CheckState = RowCheckState.Checked
                                                                 Next
                                                                 f.cmdCreaNuova.PerformClick()
                                                             End Sub)
        Lista.cmdImportaAziende.PerformClick()
        ' Column 0 of the list holds the company code; the matching row becomes the current row
        ' before the company is opened.
        For i As Integer = 0 To Lista.rptcListaAziende.RowCount - 1
            If CStr(Lista.rptcListaAziende.GetRow(i).Cells(0).Value) = Codice Then Lista.rptcListaAziende.Row = i
        Next
        Lista.cmdApriAzienda.PerformClick()
        Dim Azienda As Spesometro2016.frmGestioneModello = MyProject.Forms.frmGestioneModello
        Programma.Attendi(Function() Azienda.Visible)
        ' The activity code is required by the company form's checks, and the imported company
        ' lacks it.
        Azienda.txtCODATTIVITA.Text = "620100"
        ' Tipo "A" selects aggregated data, and any other value selects analytical data.
        If Tipo = "A" Then Azienda.optDATIAGGREGATI.Checked = True Else Azienda.optDATIANALITICI.Checked = True
        Azienda.cmdSpesometro.PerformClick()
        Dim Modello As Spesometro2016.frmModello = MyProject.Forms.frmModello
        Programma.Attendi(Function() Modello.Visible)
        Return Modello
    End Function

    ''' <summary>The given cells of each row of the grid as text, cells joined by ";", rows by "|".</summary>
    Private Shared Function Righe(ByVal Griglia As GridEX, ByVal ParamArray Colonne() As Integer) As String
        Dim Testo As New List(Of String)
        For i As Integer = 0 To Griglia.RowCount - 1
            Dim r As GridEXRow = Griglia.GetRow(i)
            ' Convert.ToString turns Nothing and DBNull into empty text, so an empty cell shows as
            ' nothing between separators; for example, ";1;0" is a row with no VAT number.
            Testo.Add(String.Join(";", Colonne.Select(Function(c) Convert.ToString(r.Cells(c).Value))))
        Next
        Return String.Join("|", Testo)
    End Function

    ''' <summary>Saves the return (no formal check); its DF and FN marks and counts as stored.</summary>
    Private Shared Function SalvaDFFN(ByVal p As Programma, ByVal Modello As Spesometro2016.frmModello) As String
        ' The No answers the formal-check question of the save.
        p.Risposta(DialogResult.No)
        Programma.Comando(Modello, "cmdSalva")
        ' There is no WHERE clause, so these tests rely on AB_FRONTESPIZIO holding only the return
        ' just saved.
        Dim rs As ADODB.Recordset = Programma.Leggi("SELECT DF, DF008, FN, FN009 FROM AB_FRONTESPIZIO")
        ' The fields are joined as objects, so the Boolean marks come out as True or False.
        SalvaDFFN = String.Join(";", {rs.Fields("DF").Value, rs.Fields("DF008").Value, rs.Fields("FN").Value, rs.Fields("FN009").Value})
        rs.Close()
    End Function

    <Fact>
    Public Sub Abaco_A_DallOffertaSulNuovoModello_RigheFASABL()
        ' o is built on p's folder; Using disposes them in reverse order, so the settings are
        ' restored before p ends.
        Using p As New Programma, o As New Origini(p)
            o.Archivio("DatabaseJalvevio", Abaco)
            ' Import the sections? Yes. Anomalies found: see them? No.
            p.Risposta(DialogResult.Yes, DialogResult.No)
            Dim Modello As Spesometro2016.frmModello = NuovoModello(p, "AZ1", "A")
            ' VAT code ES is "Escluso": its line is left out. N1 has neither VAT number nor tax code.
            Assert.Equal("01234567897;1;1;1000;220;0;0;0;100;22|09876543217;0;1;0;0;500;110;0;0;0|;1;0;10;2;0;0;0;0;0", Righe(Modello.rptcFA, 1, 4, 5, 7, 8, 12, 13, 14, 15, 16))
            ' Column 0 differs on each of the three rows.
            Assert.Equal(3, Righe(Modello.rptcFA, 0).Split("|"c).Distinct().Count())
            ' The FA count label shows the three rows.
            Assert.Equal("3", Modello.lblFA001.Text)
            ' The two receipts share one tax code, and only the 4000 receipt appears.
            Assert.Equal("BNCLRD70A01F205X;1;4000", Righe(Modello.rptcSA, 1, 2, 3))
            ' E1, with state 5 shown as code 071, goes to BL with its address joined to the street
            ' number, its 2000 sale and its 300 purchase.
            Assert.Equal("ACME SA;LUGANO;071;VIA CENTRALE 1;X;X;2000;300", Righe(Modello.rptcBL, 7, 8, 9, 10, 13, 14, 15, 21))
            Assert.Equal(3, p.Messaggi.Count)
            ' The second message is the anomaly question, answered No.
            Assert.Contains("Riscontrate anomalie", p.Messaggi(1))
            ' N1's anomaly is written to the log on the desktop, which is the test folder.
            Assert.Contains("codice anagrafico N1 non ha", IO.File.ReadAllText(IO.Path.Combine(p.Cartella, "abacospesometro2016.txt")))
        End Using
    End Sub

    <Fact>
    Public Sub Abaco_D_DalComando_RigheFEFRNEDFFNSE_ArchivioMancanteSegnalato()
        Using p As New Programma, o As New Origini(p)
            Dim File As String = o.Archivio("DatabaseJalvevio", Abaco)
            ' Import the sections on the new return? No: the command "Importa dati da Abaco Enterprise" does it.
            p.Risposta(DialogResult.No)
            Dim Modello As Spesometro2016.frmModello = NuovoModello(p, "AZ1", "D")
            Assert.Equal(1, p.Messaggi.Count)

            ' The source database has gone: said, nothing imported, the program goes on.
            IO.File.Move(File, File & ".via")
            ' The second message names the missing file, and no row is added.
            Programma.Comando(Modello, "cmdImportDaAbaco")
            Assert.Contains("Impossibile aprire l'archivio " & File, p.Messaggi(1))
            Assert.Equal(0, Modello.rptcFE.RowCount)

            IO.File.Move(File & ".via", File)
            ' Anomalies: see them? Yes; nothing on this desktop opens them: said, the import goes on.
            p.Risposta(DialogResult.Yes)
            Programma.Comando(Modello, "cmdImportDaAbaco")
            ' In D, C1's sale and N1's sale go to FE; the excluded line is dropped, and the SNC
            ' document goes to NE instead.
            Assert.Equal("01234567897;;1000;220|;;10;2", Righe(Modello.rptcFE, 1, 2, 10, 11))
            Assert.Equal("09876543217;500;110", Righe(Modello.rptcFR, 1, 8, 9))
            Assert.Equal("01234567897;100;22", Righe(Modello.rptcNE, 1, 6, 7))
            ' This script has no received credit note, so NR stays empty.
            Assert.Equal(0, Modello.rptcNR.RowCount)
            ' The receipts go to DF, still only the 4000 one.
            Assert.Equal("BNCLRD70A01F205X;4000", Righe(Modello.rptcDF, 1, 3))
            ' E1's sale goes to FN with its document A2, and its purchase goes to SE as X9.
            Assert.Equal("ACME SA;071;VIA CENTRALE 1;A2;2000", Righe(Modello.rptcFN, 7, 9, 10, 13, 15))
            Assert.Equal("ACME SA;071;X9;300", Righe(Modello.rptcSE, 7, 9, 14, 15))
            ' The second-to-last message says the log could not be opened, and the import still
            ' fills the grids.
            Assert.Matches("^Impossibile aprire .*abacospesometro2016.txt", p.Messaggi(p.Messaggi.Count - 2))
            ' After the save, DF and FN are both marked, with 1 in DF008 and 1 in FN009.
            Assert.Equal("True;1;True;1", SalvaDFFN(p, Modello))
        End Using
    End Sub

    <Fact>
    Public Sub Gestionale_D_DallOffertaSulNuovoModello_RigheFEFRNENRFNSE()
        Using p As New Programma, o As New Origini(p)
            o.Archivio("DatabaseMondoJalvevioFatturazione", ZallaFen)
            ' Code 7 is the one company in the invoicing script.
            Dim Modello As Spesometro2016.frmModello = NuovoModello(p, "7", "D")
            ' The offer on the new return names the source program.
            Assert.Contains("ZallaFen Gestionale", p.Messaggi(0))
            ' Document 1's ES line of 50 is left out, and only 1000/220 remains.
            Assert.Equal("01234567897;1000;220", Righe(Modello.rptcFE, 1, 10, 11))
            Assert.Equal("09876543217;500;110", Righe(Modello.rptcFR, 1, 8, 9))
            Assert.Equal("01234567897;100;22", Righe(Modello.rptcNE, 1, 6, 7))
            ' NC5, a purchase header of type N from supplier 1, becomes the received credit note
            ' 40/8.
            Assert.Equal("09876543217;40;8", Righe(Modello.rptcNR, 1, 4, 5))
            ' ACME's sale, document 2 with 2000, goes to FN; its purchase X9 goes to SE.
            Assert.Equal("ACME SA;071;VIA CENTRALE 1;2;2000", Righe(Modello.rptcFN, 7, 9, 10, 13, 15))
            Assert.Equal("ACME SA;071;X9;300", Righe(Modello.rptcSE, 7, 9, 14, 15))
            Assert.Equal("Importazione terminata.", p.Messaggi(1))
            ' This script has no receipts, and DF is stored False with 0.
            Assert.Equal("False;0;True;1", SalvaDFFN(p, Modello))
        End Using
    End Sub

    <Fact>
    Public Sub Parcellazione_D_DallOffertaSulNuovoModello_RigheFEFRNENRFNSE()
        Using p As New Programma, o As New Origini(p)
            ' The same script is used under the other setting, so the results must match the
            ' invoicing test.
            o.Archivio("DatabaseMondoJalvevioParcellazione", ZallaFen)
            Dim Modello As Spesometro2016.frmModello = NuovoModello(p, "7", "D")
            Assert.Contains("ZallaFen Parcellazione", p.Messaggi(0))
            Assert.Equal("01234567897;1000;220", Righe(Modello.rptcFE, 1, 10, 11))
            Assert.Equal("09876543217;500;110", Righe(Modello.rptcFR, 1, 8, 9))
            Assert.Equal("01234567897;100;22", Righe(Modello.rptcNE, 1, 6, 7))
            Assert.Equal("09876543217;40;8", Righe(Modello.rptcNR, 1, 4, 5))
            Assert.Equal("ACME SA;071;VIA CENTRALE 1;2;2000", Righe(Modello.rptcFN, 7, 9, 10, 13, 15))
            Assert.Equal("ACME SA;071;X9;300", Righe(Modello.rptcSE, 7, 9, 14, 15))
            Assert.Equal("Importazione terminata.", p.Messaggi(1))
            Assert.Equal("False;0;True;1", SalvaDFFN(p, Modello))
        End Using
    End Sub

    <Fact>
    Public Sub ImportaAziende_DaiTreProgrammi_ConIlLoroFlag()
        Using p As New Programma, o As New Origini(p)
            o.Archivio("DatabaseJalvevio", Abaco)
            o.Archivio("DatabaseMondoJalvevioFatturazione", ZallaFen)
            ' The third database takes the same script with its company turned into 8, Gamma srl,
            ' so the three sources list three different companies.
            o.Archivio("DatabaseMondoJalvevioParcellazione", ZallaFen & "UPDATE Aziende SET CodiceAna=8, RagioneSociale='Gamma srl';")
            Dim Lista As Spesometro2016.frmInputAzienda = MyProject.Forms.frmInputAzienda
            Lista.Show()
            Dim Elenco As String = ""
            p.Quando(Of Spesometro2016.frmImportAziendaJalvevio)(Sub(f)
                                                                     ' Columns 4 to 6 put an X under the program each
                                                                     ' company comes from.
                                                                     Elenco = Righe(f.rptcListaAziende, 3, 4, 5, 6)
                                                                     ' Rows 0 and 2, AZ1 and 8, are ticked; company 7 is
                                                                     ' left out.
                                                                     f.rptcListaAziende.GetRow(0).CheckState = RowCheckState.Checked
                                                                     f.rptcListaAziende.GetRow(2).CheckState = RowCheckState.Checked
                                                                     f.cmdCreaNuova.PerformClick()
                                                                 End Sub)
            Lista.cmdImportaAziende.PerformClick()
            Assert.Equal("AZ1;X;;|7;;X;|8;;;X", Elenco)
            ' The list shows the names in capitals, and only the two ticked companies appear.
            Assert.Equal("AZ1;ALFA SRL|8;GAMMA SRL", Righe(Lista.rptcListaAziende, 0, 1))
            ' ORDER BY on the text code puts "8" before "AZ1".
            Dim rs As ADODB.Recordset = Programma.Leggi("SELECT * FROM AB_AZIENDE ORDER BY CodiceAna")
            ' Each company keeps the flag of its own source program, and only that one.
            Assert.Equal({"8", "02468135799", False, False, True}, {rs.Fields("CodiceAna").Value, rs.Fields("PARTITAIVA").Value, rs.Fields("ABACO").Value, rs.Fields("GESTIONALE").Value, rs.Fields("PARCELLAZIONE").Value})
            rs.MoveNext()
            Assert.Equal({"AZ1", "12345678903", True, False, False}, {rs.Fields("CodiceAna").Value, rs.Fields("PARTITAIVA").Value, rs.Fields("ABACO").Value, rs.Fields("GESTIONALE").Value, rs.Fields("PARCELLAZIONE").Value})
            rs.Close()
        End Using
    End Sub
End Class
