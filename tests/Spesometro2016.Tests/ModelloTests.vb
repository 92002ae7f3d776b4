' The return editor (frmModello): rows through the section dialogs, their edit (command and
' double-click), delete and clear with the counters, save and reopen, delete the return, the formal
' check and its log.
Public Class ModelloTests

    ' The company (saved as the company form saves it, when none is current) and its form: the
    ' data type chosen, then "Modello".
    Private Shared Function Apri(ByVal Tipo As String) As Spesometro2016.frmModello
        ' A company is saved only when none is current, so a test that has just stored its own
        ' company, as the second half of RigoInOgniQuadro does, keeps it.
        If Spesometro2016.basModulo.CodAnaAzienda = "" Then
            Spesometro2016.basModulo.SalvaAB_AZIENDE("RSSMRA80A01H501U", "01234567897", "620100", "", "", "", True, "ROSSI", "MARIO", "M", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", False, "", False, False)
        End If
        Dim Azienda As Spesometro2016.frmGestioneModello = Spesometro2016.My.MyProject.Forms.frmGestioneModello
        Azienda.Show()
        ' Any type other than "A" selects the analytic data option.
        If Tipo = "A" Then Azienda.optDATIAGGREGATI.Checked = True Else Azienda.optDATIANALITICI.Checked = True
        Azienda.cmdSpesometro.PerformClick()
        Dim Modello As Spesometro2016.frmModello = Spesometro2016.My.MyProject.Forms.frmModello
        ' Waits until frmModello is shown before handing it back, so callers can use its grids and
        ' commands at once.
        Programma.Attendi(Function() Modello.Visible)
        Return Modello
    End Function

    ' "Nuovo Rigo" on the section of tab Scheda: its dialog filled by Riempi, then OK.
    Private Shared Sub Inserisci(Of T As Form)(ByVal p As Programma, ByVal Modello As Spesometro2016.frmModello, ByVal Scheda As Integer, ByVal Riempi As Action(Of T))
        ' The selected tab decides which section cmdInserisci acts on; tabs 1 to 11 follow the
        ' order of Griglie, so tab n uses Griglie(m)(n - 1).
        Modello.tabModello.SelectedIndex = Scheda
        ' Registered before the command because the command opens the dialog; AcceptButton is used
        ' so each dialog's own OK button is pressed, whatever its name.
        p.Quando(Of T)(Sub(f)
            Riempi(f)
            f.AcceptButton.PerformClick()
        End Sub)
        Programma.Comando(Modello, "cmdInserisci")
    End Sub

    Private Shared Sub DoppioClic(ByVal Griglia As Janus.Windows.GridEX.GridEX, ByVal Riga As Integer)
        ' GridEX is handled here as a DataGridView: the protected OnCellDoubleClick is reached by
        ' reflection and called for column 1 of the given row, raising the same double-click
        ' handling a user would.
        GetType(DataGridView).GetMethod("OnCellDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Griglia, New Object() {New DataGridViewCellEventArgs(1, Riga)})
    End Sub

    ' The values of a row after the progressive number, as the grid holds them.
    Private Shared Function Valori(ByVal Griglia As Janus.Windows.GridEX.GridEX, ByVal Riga As Integer) As String()
        ' Columns 1 to Count - 1 are read, so with four columns Range(1, 3) gives columns 1, 2 and
        ' 3; Convert.ToString turns an empty cell into an empty string, which keeps the arrays
        ' comparable.
        Return Enumerable.Range(1, Griglia.RootTable.Columns.Count - 1).Select(Function(c) Convert.ToString(Griglia.GetRow(Riga).Cells(c).Value)).ToArray()
    End Function

    Private Shared Function Griglie(ByVal m As Spesometro2016.frmModello) As Janus.Windows.GridEX.GridEX()
        ' Ordered as tabs 1 to 11, so index = tab - 1: FA, SA, BL, FE, NE, DF, FR, NR, FN, TU, SE.
        Return {m.rptcFA, m.rptcSA, m.rptcBL, m.rptcFE, m.rptcNE, m.rptcDF, m.rptcFR, m.rptcNR, m.rptcFN, m.rptcTU, m.rptcSE}
    End Function

    Private Shared Function Contatori(ByVal m As Spesometro2016.frmModello) As String()
        ' The counter labels' texts in a fixed order, so two snapshots compare element by element.
        Return {m.lblFA001, m.lblSA002, m.lblBL003_1, m.lblBL003_2, m.lblBL003_3, m.lblFE004_1, m.lblFE004_2, m.lblFR005_1, m.lblFR005_2, m.lblNE006, m.lblNR007, m.lblDF008, m.lblFN009, m.lblSE010, m.lblTU011}.Select(Function(l) l.Text).ToArray()
    End Function

    Private Shared Function Conta(ByVal Sql As String) As Integer
        Dim rs As ADODB.Recordset = Programma.Leggi(Sql)
        ' Returns the first field of the first row, which serves both for COUNT queries and for
        ' reading an ID.
        Conta = CInt(rs.Fields(0).Value)
        rs.Close()
    End Function

    ' Every section's row, edited with the command and with a double-click (its dialog shows it and
    ' OK gives it back unchanged), passes the formal check, is saved and found again on reopening,
    ' counters included.
    Private Shared Sub ModificaSalvaRiapri(ByVal p As Programma, ByVal Modello As Spesometro2016.frmModello, ByVal Tipo As String, ByVal PrimaScheda As Integer)
        Dim Schede As New List(Of Integer)
        Dim Righe As New List(Of String())
        Dim Aperti As Integer = 0
        ' For "A" starting at tab 1 this covers tabs 1 to 3. For "D" starting at 4 it covers 4 to
        ' 11, with tab 4 skipped next, leaving seven sections.
        For Scheda As Integer = PrimaScheda To PrimaScheda + If(Tipo = "A", 2, 7)
            ' Tab 4 (FE) is skipped because the analytic run of RigoInOgniQuadro adds no FE row,
            ' and Valori needs row 0 to exist.
            If Scheda = 4 Then Continue For
            Dim Griglia As Janus.Windows.GridEX.GridEX = Griglie(Modello)(Scheda - 1)
            ' The dialog's name comes from the grid's: "rptcNE".Substring(4) gives "NE", so the
            ' dialog is "frmNE".
            Dim Dialogo As String = "frm" & Griglia.Name.Substring(4)
            ' Snapshot taken before any edit; both the command and the double-click must give it
            ' back unchanged.
            Dim Prima() As String = Valori(Griglia, 0)
            Modello.tabModello.SelectedIndex = Scheda
            p.Quando(Dialogo, Sub(f)
                Aperti += 1
                f.AcceptButton.PerformClick()
            End Sub)
            Programma.Comando(Modello, "cmdModifica")
            Assert.Equal(Prima, Valori(Griglia, 0))
            p.Quando(Dialogo, Sub(f)
                Aperti += 1
                f.AcceptButton.PerformClick()
            End Sub)
            DoppioClic(Griglia, 0)
            Assert.Equal(Prima, Valori(Griglia, 0))
            Schede.Add(Scheda)
            Righe.Add(Prima)
        Next
        ' Each section's dialog must have opened twice, once per way of editing, so the seven
        ' analytic sections give 14.
        Assert.Equal(2 * Schede.Count, Aperti)
        ' Counters and the message count are captured before saving. Only this save's messages are
        ' then compared, and the reopened form's counters are checked against these.
        Dim Conteggi() As String = Contatori(Modello)
        Dim Messaggi As Integer = p.Messaggi.Count
        ' Answers are used in the order the messages appear: Yes to running the formal check, OK
        ' to its result, No to the question about saving changes.
        p.Risposta(DialogResult.Yes, DialogResult.OK, DialogResult.No)
        Programma.Comando(Modello, "cmdSalva")
        Programma.Comando(Modello, "cmdCambiaModello")
        ' Waits for the form to be disposed, so that Apri, through My.Forms, gets a new frmModello
        ' loaded from the database instead of the old one.
        Programma.Attendi(Function() Modello.IsDisposed)
        Assert.Equal({"Vuoi eseguire il controllo formale dei quadri?", "Controllo formale terminato, nessuna anomalia riscontrata.", "Salvo le modifiche?"}, p.Messaggi.Skip(Messaggi))
        Modello = Apri(Tipo)
        For i As Integer = 0 To Schede.Count - 1
            Dim Griglia As Janus.Windows.GridEX.GridEX = Griglie(Modello)(Schede(i) - 1)
            ' Exactly one row per edited section must come back, matching the row saved.
            Assert.Equal(1, Griglia.RowCount)
            Assert.Equal(Righe(i), Valori(Griglia, 0))
        Next
        Assert.Equal(Conteggi, Contatori(Modello))
        ' No to saving changes on closing, since nothing was changed after reopening.
        p.Risposta(DialogResult.No)
        Programma.Comando(Modello, "cmdCambiaModello")
        Programma.Attendi(Function() Modello.IsDisposed)
    End Sub

    <Fact>
    Public Sub RigoInOgniQuadro_ModificatoSalvatoERiaperto()
        Using p As New Programma
            Spesometro2016.basModulo.CodAnaAzienda = ""
            Dim Modello As Spesometro2016.frmModello = Apri("A")
            Inserisci(Of Spesometro2016.frmFA)(p, Modello, 1, Sub(f)
                f.txtPARTITA_IVA.Text = "09876543217"
                f.txtN_ATTIVE.Value = 2
                f.txtA_IMPONIBILE.Value = 1000
                f.txtA_IMPOSTA.Value = 220
            End Sub)
            Inserisci(Of Spesometro2016.frmSA)(p, Modello, 2, Sub(f)
                f.txtCF.Text = "VRDGNN75C03L219P"
                f.txtN_OPERAZIONI.Value = 3
                f.txtIMPORTO.Value = 5000
            End Sub)
            Inserisci(Of Spesometro2016.frmBL)(p, Modello, 3, Sub(f)
                f.txtDENOMINAZIONE.Text = "ACME LTD"
                f.txtCITTA_SEDE_LEGALE.Text = "LONDRA"
                f.txtINDIRIZZO_SEDE_LEGALE.Text = "1 HIGH ST"
                f.cmbSTATO_ESTERO_SEDE_LEGALE.SelectedValue = "031"
                f.txtA_IMPONIBILE.Value = 700
            End Sub)
            ' After the first three rows, the FA row counter and its section mark, the SA counter
            ' and the second BL counter each show one row.
            Assert.Equal({"1", "X", "1", "1"}, {Modello.lblFA001.Text, Modello.lblFA.Text, Modello.lblSA002.Text, Modello.lblBL003_2.Text})
            ' The counterparty went to _ANA_CLI_FOR; a second row finds it there through "?".
            Assert.Equal(1, Conta("SELECT COUNT(*) FROM _ANA_CLI_FOR WHERE DENOMINAZIONE='ACME LTD' AND STATO_ESTERO_SEDE_LEGALE='031'"))
            ' Registered before the search is opened from inside the BL dialog; OK accepts the
            ' record the search offers, which is the counterparty stored by the previous row.
            p.Quando(Of Spesometro2016.frmRicerca)(Sub(f) f.cmdOK.PerformClick())
            Inserisci(Of Spesometro2016.frmBL)(p, Modello, 3, Sub(f)
                f.cmdHelpAna.PerformClick()
                f.txtA_IMPONIBILE.Value = 300
            End Sub)
            ' The second BL row copies the counterparty: its first eleven values and its last one
            ' match the first row. The columns in between hold the different amount (700 against
            ' 300) and are not compared.
            Assert.Equal(Valori(Modello.rptcBL, 0).Take(11), Valori(Modello.rptcBL, 1).Take(11))
            Assert.Equal(Valori(Modello.rptcBL, 0).Last(), Valori(Modello.rptcBL, 1).Last())
            Assert.Equal("2", Modello.lblBL003_2.Text)
            ' The copied row is deleted so every section holds one row, which ModificaSalvaRiapri
            ' requires after reopening.
            Modello.rptcBL.Row = 1
            Programma.Comando(Modello, "cmdElimina")
            ModificaSalvaRiapri(p, Modello, "A", 1)

            ' A D return, on a second company (the first has an A return, so no D).
            Spesometro2016.basModulo.CodAnaAzienda = ""
            Spesometro2016.basModulo.SalvaAB_AZIENDE("VRDGNN75C03L219P", "09876543217", "620100", "", "", "", True, "VERDI", "GIANNI", "M", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", False, "", False, False)
            Modello = Apri("D")
            Inserisci(Of Spesometro2016.frmNE)(p, Modello, 5, Sub(f)
                f.txtPARTITA_IVA.Text = "09876543217"
                f.txtDATA_DOC.Text = "10/03/2015"
                f.txtDATA_REG.Text = "12/03/2015"
                f.txtN_DOC.Text = "NC1"
                ' Note rows are entered with a negative amount and tax.
                f.txtIMPORTO.Value = -100
                f.txtIMPOSTA.Value = -22
            End Sub)
            Inserisci(Of Spesometro2016.frmDF)(p, Modello, 6, Sub(f)
                f.txtCF.Text = "VRDGNN75C03L219P"
                f.txtDATA_DOC.Text = "05/04/2015"
                f.txtIMPORTO.Value = 4000
                f.cmbNOLEGGIO.SelectedValue = "A"
            End Sub)
            Inserisci(Of Spesometro2016.frmFR)(p, Modello, 7, Sub(f)
                f.txtPARTITA_IVA.Text = "01111111116"
                f.txtDATA_DOC.Text = "01/02/2015"
                f.txtDATA_REG.Text = "03/02/2015"
                f.chkIVA_NON_ESPOSTA.Checked = True
                f.txtIMPORTO.Value = 500
                f.txtIMPOSTA.Value = 110
            End Sub)
            Inserisci(Of Spesometro2016.frmNR)(p, Modello, 8, Sub(f)
                f.txtPARTITA_IVA.Text = "01111111116"
                f.txtDATA_REG.Text = "04/02/2015"
                f.txtIMPORTO.Value = -50
                f.txtIMPOSTA.Value = -11
            End Sub)
            ' An amount and a tax that cancel out are not both zero: the row goes in (then out).
            p.Quando(Of Spesometro2016.frmNR)(Sub(f)
                f.txtPARTITA_IVA.Text = "01111111116"
                f.txtIMPORTO.Value = 11
                f.txtIMPOSTA.Value = -11
                f.cmdOK.PerformClick()
                ' If OK leaves the dialog open, hiding it ends the modal dialog, so cmdInserisci
                ' returns and the refusal shows as one row instead of two.
                If f.Visible Then f.Hide()
            End Sub)
            Programma.Comando(Modello, "cmdInserisci")
            Assert.Equal(2, Modello.rptcNR.RowCount)
            ' Removes the row that cancels out, leaving one NR row for ModificaSalvaRiapri.
            Modello.rptcNR.Row = 1
            Programma.Comando(Modello, "cmdElimina")
            Inserisci(Of Spesometro2016.frmFN)(p, Modello, 9, Sub(f)
                f.txtCOGNOME.Text = "SMITH"
                f.txtNOME.Text = "JOHN"
                f.txtDATA_NASCITA.Text = "01/01/1970"
                f.txtCOMUNE_NASCITA.Text = "LONDRA"
                f.cmbPROVINCIA_NASCITA.SelectedValue = "EE"
                f.cmbSTATO_ESTERO_DOMICILIO.SelectedValue = "031"
                f.txtN_DOC.Text = "7"
                f.txtIMPORTO.Value = 300
                f.txtIMPOSTA.Value = 66
            End Sub)
            Inserisci(Of Spesometro2016.frmTU)(p, Modello, 10, Sub(f)
                f.txtCOGNOME.Text = "MULLER"
                f.txtNOME.Text = "HANS"
                f.txtDATA_NASCITA.Text = "02/02/1960"
                f.txtCITTA_ESTERO_RESIDENZA.Text = "BERLINO"
                f.cmbSTATO_ESTERO_RESIDENZA.SelectedValue = "094"
                f.txtINDIRIZZO_RESIDENZA.Text = "UNTER DEN LINDEN 1"
                f.txtDATA_DOC.Text = "06/06/2015"
                f.txtN_DOC.Text = "R9"
                f.txtIMPORTO.Value = 4000
                f.txtIMPOSTA.Value = 880
            End Sub)
            Inserisci(Of Spesometro2016.frmSE)(p, Modello, 11, Sub(f)
                f.txtDENOMINAZIONE.Text = "TITANO SRL"
                f.txtCITTA_SEDE_LEGALE.Text = "SAN MARINO"
                f.txtINDIRIZZO_SEDE_LEGALE.Text = "VIA 1"
                f.cmbSTATO_ESTERO_SEDE_LEGALE.SelectedValue = "037"
                f.txtCODICE_IVA.Text = "SM12345"
                f.txtN_DOC.Text = "S1"
                f.txtIMPORTO.Value = 200
            End Sub)
            ' Each of the seven analytic sections now counts one row.
            Assert.Equal({"1", "1", "1", "1", "1", "1", "1"}, {Modello.lblNE006.Text, Modello.lblDF008.Text, Modello.lblFR005_1.Text, Modello.lblNR007.Text, Modello.lblFN009.Text, Modello.lblTU011.Text, Modello.lblSE010.Text})
            ' The last column of an SE row holds the ID of its counterparty in _ANA_CLI_FOR, read
            ' here through Conta as the first field.
            Assert.Equal(Conta("SELECT ID FROM _ANA_CLI_FOR WHERE DENOMINAZIONE='TITANO SRL'").ToString(), Valori(Modello.rptcSE, 0).Last())
            ModificaSalvaRiapri(p, Modello, "D", 4)
            ' No message shown during the whole test may mention an error.
            Assert.Empty(p.Messaggi.Where(Function(t) t.Contains("Errore")))
        End Using
    End Sub

    ' FE rows: a double-click changes one into a summary document, the command changes an amount;
    ' the counters follow; a row is deleted, then the section is cleared (after a No), and saved so.
    <Fact>
    Public Sub ModificaEliminaSvuota_ContatoriFE()
        Using p As New Programma
            Spesometro2016.basModulo.CodAnaAzienda = ""
            Dim Modello As Spesometro2016.frmModello = Apri("D")
            ' Adds two ordinary rows: FT1 with 1000 and 220, and FT2 with 2000 and 440.
            For Each k As Integer In {1, 2}
                Dim n As Integer = k
                Inserisci(Of Spesometro2016.frmFE)(p, Modello, 4, Sub(f)
                    f.txtPARTITA_IVA.Text = "09876543217"
                    f.txtN_DOC.Text = "FT" & n
                    f.txtIMPORTO.Value = 1000 * n
                    f.txtIMPOSTA.Value = 220 * n
                End Sub)
            Next
            ' Two ordinary rows give FE004_1 = 2 and FE004_2 = 0, with the section marked.
            Assert.Equal({"2", "0", "X"}, {Modello.lblFE004_1.Text, Modello.lblFE004_2.Text, Modello.lblFE.Text})
            p.Quando(Of Spesometro2016.frmFE)(Sub(f)
                f.chkDOC_RIEPILOGATIVO.Checked = True
                f.cmdOK.PerformClick()
            End Sub)
            ' Marking the second row as a summary document leaves its first value empty, puts X in
            ' the third and keeps its number FT2. The counters move to 1 ordinary and 1 summary.
            DoppioClic(Modello.rptcFE, 1)
            Assert.Equal({"", "X", "FT2"}, {Valori(Modello.rptcFE, 1)(0), Valori(Modello.rptcFE, 1)(2), Valori(Modello.rptcFE, 1)(8)})
            Assert.Equal({"1", "1"}, {Modello.lblFE004_1.Text, Modello.lblFE004_2.Text})
            Modello.rptcFE.Row = 0
            p.Quando(Of Spesometro2016.frmFE)(Sub(f)
                f.txtIMPORTO.Value = 1500
                f.txtIMPOSTA.Value = 330
                f.cmdOK.PerformClick()
            End Sub)
            Programma.Comando(Modello, "cmdModifica")
            ' From index 9 on, the values are the amount and the tax, now 1500 and 330.
            Assert.Equal({"1500", "330"}, Valori(Modello.rptcFE, 0).Skip(9).ToArray())
            ' Deletes row 0, the ordinary one, so the counters become 0 and 1.
            Programma.Comando(Modello, "cmdElimina")
            Assert.Equal(1, Modello.rptcFE.RowCount)
            Assert.Equal({"0", "1"}, {Modello.lblFE004_1.Text, Modello.lblFE004_2.Text})
            ' Saved; then a save stopped midway (the table refuses the row): while it asks what to do,
            ' the file still holds the stored row, so ending the program there loses nothing.
            p.Risposta(DialogResult.No)
            Programma.Comando(Modello, "cmdSalva")
            ' A SQLite trigger aborts every insert into FE with the message "disco pieno", so the
            ' next save fails when writing its row.
            Spesometro2016.basModulo.Base.Execute("CREATE TRIGGER Rifiuta BEFORE INSERT ON FE BEGIN SELECT RAISE(ABORT, 'disco pieno'); END")
            Dim Altra As New ADODB.Connection
            ' A second connection sees only what is committed in the file, not the first
            ' connection's pending work.
            Altra.Open(Spesometro2016.basModulo.Base.ConnectionString)
            Dim Rimasti As New List(Of Long)
            ' Each time a message mentioning the abort is shown, the FE count seen by the other
            ' connection is recorded.
            p.AlMessaggio = Sub(t) If t.Contains("disco pieno") Then Rimasti.Add(CLng(Altra.Execute("SELECT COUNT(*) FROM FE").Fields(0).Value))
            p.Risposta(DialogResult.Yes, DialogResult.No)
            Programma.Comando(Modello, "cmdSalva")
            Altra.Close()
            Spesometro2016.basModulo.Base.Execute("DROP TRIGGER Rifiuta")
            ' The failure message appeared once, and at that moment the file still held its one FE
            ' row.
            Assert.Equal({1L}, Rimasti)
            p.Risposta(DialogResult.No)
            ' With No the clear is cancelled and the row stays.
            Programma.Comando(Modello, "cmdEliminaQuadro")
            Assert.Equal(1, Modello.rptcFE.RowCount)
            p.Risposta(DialogResult.Yes)
            Programma.Comando(Modello, "cmdEliminaQuadro")
            Assert.Equal(0, Modello.rptcFE.RowCount)
            ' Clearing sets both counters to zero and removes the section mark.
            Assert.Equal({"0", "0", ""}, {Modello.lblFE004_1.Text, Modello.lblFE004_2.Text, Modello.lblFE.Text})
            Assert.Equal("Verranno cancellati tutti i righi del quadro FE. Continuare?", p.Messaggi.Last())
            p.Risposta(DialogResult.No)
            Programma.Comando(Modello, "cmdSalva")
            ' After saving the cleared section, FE is empty and the header's summary counter is
            ' stored as zero.
            Assert.Equal(0, Conta("SELECT COUNT(*) FROM FE"))
            Assert.Equal(0, Conta("SELECT FE004_2 FROM AB_FRONTESPIZIO"))
        End Using
    End Sub

    ' "Elimina modello": No keeps it; Yes deletes the header and its rows and goes back to the
    ' company form.
    <Fact>
    Public Sub EliminaModello_TestataERighi()
        Using p As New Programma
            Spesometro2016.basModulo.CodAnaAzienda = ""
            Dim Modello As Spesometro2016.frmModello = Apri("D")
            Inserisci(Of Spesometro2016.frmDF)(p, Modello, 6, Sub(f)
                f.txtCF.Text = "VRDGNN75C03L219P"
                f.txtDATA_DOC.Text = "05/04/2015"
                f.txtIMPORTO.Value = 4000
            End Sub)
            ' No to the formal check, so the save only stores the DF row and its header.
            p.Risposta(DialogResult.No)
            Programma.Comando(Modello, "cmdSalva")
            p.Risposta(DialogResult.No)
            ' No to the deletion confirmation keeps the header and leaves the return open.
            Programma.Comando(Modello, "cmdEliminaModello")
            Assert.Equal(1, Conta("SELECT COUNT(*) FROM AB_FRONTESPIZIO"))
            Assert.True(Modello.Visible)
            p.Risposta(DialogResult.Yes)
            Programma.Comando(Modello, "cmdEliminaModello")
            ' Yes disposes the return editor, and the test waits for that before checking the
            ' tables.
            Programma.Attendi(Function() Modello.IsDisposed)
            Assert.Equal(0, Conta("SELECT COUNT(*) FROM AB_FRONTESPIZIO"))
            Assert.Equal(0, Conta("SELECT COUNT(*) FROM DF"))
            Assert.True(Spesometro2016.My.MyProject.Forms.frmGestioneModello.Visible)
            ' The confirmation was asked once per command.
            Assert.Equal(2, p.Messaggi.Where(Function(t) t = "Confermi eliminazione modello corrente?").Count())
        End Using
    End Sub

    ' The formal check after a save: a row with a wrong VAT number (forced in its dialog) is logged
    ' on the desktop, and the log handed to the desktop's opener (none here: a message, and the
    ' return stays usable); the corrected row gives "no anomalies" and no log.
    <Fact>
    Public Sub ControlloFormale_LogOppureNessunaAnomalia()
        Using p As New Programma
            ' Pointing the desktop variable at the test folder makes DesktopDirectory resolve
            ' there, so the log on the next line is written inside it.
            Environment.SetEnvironmentVariable("XDG_DESKTOP_DIR", p.Cartella)
            Try
                Dim Log As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory), "Logspesometro2016.txt")
                Spesometro2016.basModulo.CodAnaAzienda = ""
                Dim Modello As Spesometro2016.frmModello = Apri("D")
                ' This Yes is used during the insert, where the dialog asks before accepting the
                ' wrong VAT number.
                p.Risposta(DialogResult.Yes)
                Inserisci(Of Spesometro2016.frmFE)(p, Modello, 4, Sub(f)
                    f.txtPARTITA_IVA.Text = "09876543210"
                    f.txtN_DOC.Text = "FT1"
                    f.txtIMPORTO.Value = 1000
                    f.txtIMPOSTA.Value = 220
                End Sub)
                ' Clearing fixes the indexes: 0 is the check question, 1 the anomalies notice, 2
                ' the failure to open the desktop.
                p.Messaggi.Clear()
                p.Risposta(DialogResult.Yes)
                Programma.Comando(Modello, "cmdSalva")
                ' The log holds exactly one line, naming section FE, record 1 and the field.
                Assert.Equal("FE record 1 - Campo 'Partita IVA' formalmente errato." & Environment.NewLine, IO.File.ReadAllText(Log))
                Assert.Equal("Riscontrate anomalie nei quadri. Verrà visualizzato un elenco delle anomalie", p.Messaggi(1))
                Assert.StartsWith("Impossibile aprire " & IO.Path.GetDirectoryName(Log), p.Messaggi(2))
                ' The failed opening leaves the return editor enabled.
                Assert.True(Modello.Enabled)

                p.Quando(Of Spesometro2016.frmFE)(Sub(f)
                    f.txtPARTITA_IVA.Text = "09876543217"
                    f.cmdOK.PerformClick()
                End Sub)
                Programma.Comando(Modello, "cmdModifica")
                p.Messaggi.Clear()
                p.Risposta(DialogResult.Yes)
                Programma.Comando(Modello, "cmdSalva")
                Assert.Equal({"Vuoi eseguire il controllo formale dei quadri?", "Controllo formale terminato, nessuna anomalia riscontrata."}, p.Messaggi)
                ' The earlier log existed, so the check with no anomalies removes it.
                Assert.False(IO.File.Exists(Log))
            Finally
                ' Reset in Finally so later tests resolve the usual desktop.
                Environment.SetEnvironmentVariable("XDG_DESKTOP_DIR", Nothing)
            End Try
        End Using
    End Sub

End Class
