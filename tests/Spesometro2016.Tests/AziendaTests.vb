' The company form (frmGestioneModello): the checks before a save, the activity-code lookup, the
' choice of the return (data type; ordinary, replacement, cancellation; SE through its dialogs).
Public Class AziendaTests

    Private Shared Function Azienda() As Spesometro2016.frmGestioneModello
        ' Tests set basModulo.CodAnaAzienda before this call: empty for a new company, or through
        ' SalvaAB_AZIENDE for a saved one; the form then shows that company.
        Dim f As Spesometro2016.frmGestioneModello = Spesometro2016.My.MyProject.Forms.frmGestioneModello
        f.Show()
        Programma.Attendi(Function() f.Visible)
        Return f
    End Function

    Private Shared Function Modello() As Spesometro2016.frmModello
        ' Nothing is shown here: this waits for the return form that a click on cmdSpesometro
        ' opens.
        Dim f As Spesometro2016.frmModello = Spesometro2016.My.MyProject.Forms.frmModello
        Programma.Attendi(Function() f.Visible)
        Return f
    End Function

    ' Saves the return shown (no formal check) and goes back to the company form.
    Private Shared Sub SalvaEChiudi(ByVal p As Programma, ByVal m As Spesometro2016.frmModello)
        ' The first No answers the question the save asks about the formal check.
        p.Risposta(DialogResult.No)
        Programma.Comando(m, "cmdSalva")
        ' The second No answers the question cmdCambiaModello asks on leaving, so the return stays
        ' as just saved.
        p.Risposta(DialogResult.No)
        Programma.Comando(m, "cmdCambiaModello")
        ' Waiting for disposal keeps the next frmModello from being the instance that is closing.
        Programma.Attendi(Function() m.IsDisposed)
    End Sub

    Private Shared Function Conta(ByVal Sql As String) As Integer
        Dim rs As ADODB.Recordset = Programma.Leggi(Sql)
        ' Only the first field of the first row is read, so the query must return one row; it
        ' serves for COUNT(*) and once for an ID.
        Conta = CInt(rs.Fields(0).Value)
        rs.Close()
    End Function

    ' Each check refuses the data with its message and opens no return; the form's close asks for a
    ' new company's save and keeps the form open while a check fails. Then the activity code comes
    ' from the lookup and the company is saved with an intermediary.
    <Fact>
    Public Sub Controlli_RifiutanoIDati_PoiSalvataggio()
        Using p As New Programma
            ' An empty code makes the form a new company, so nothing may reach AB_AZIENDE until
            ' every check passes.
            Spesometro2016.basModulo.CodAnaAzienda = ""
            Dim f As Spesometro2016.frmGestioneModello = Azienda()
            ' Each case pairs the expected message with the change that clears the previous
            ' failure, and the cases run in list order. Each change therefore leaves exactly the
            ' next check failing. For example, the first case empties the tax code, and the second
            ' case fills it, so the still-empty VAT number fails next.
            Dim Casi As New List(Of KeyValuePair(Of String, Action)) From {
                New KeyValuePair(Of String, Action)("Campo codice fiscale obbligatorio.", Sub() f.txtCF.Text = ""),
                New KeyValuePair(Of String, Action)("Campo partita iva obbligatorio.", Sub() f.txtCF.Text = "RSSMRA80A01H501U"),
                New KeyValuePair(Of String, Action)("Campo 'Partita IVA' formalmente errato. Forzatura?", Sub() f.txtPARTITAIVA.Text = "01234567890"),
                New KeyValuePair(Of String, Action)("Campo codice attività obbligatorio.", Sub() f.txtPARTITAIVA.Text = "01234567897"),
                New KeyValuePair(Of String, Action)("Campo cognome obbligatorio.", Sub() f.txtCODATTIVITA.Text = "620100"),
                New KeyValuePair(Of String, Action)("Campo Denominazione/Ragione Sociale obbligatorio.", Sub() f.optPersona2.Checked = True),
                New KeyValuePair(Of String, Action)("Campo 'codice fiscale del delegato' formalmente errato. Forzatura?", Sub()
                    ' Choosing a legal entity in the previous case made the denomination required,
                    ' and this fills it; the intermediary's code ending in K fails its check, and
                    ' the next case's code ending in P passes.
                    f.txtRS.Text = "ROSSI SRL"
                    f.txtINTERMEDIARIOCF.Text = "VRDGNN75C03L219K"
                End Sub),
                New KeyValuePair(Of String, Action)("Campo 'N. Iscrizione all'albo di C.A.F.' obbligatorio. Inserire 00000 in caso di assenza di iscrizione.", Sub() f.txtINTERMEDIARIOCF.Text = "VRDGNN75C03L219P"),
                New KeyValuePair(Of String, Action)("Campo protocollo telematico non corretto. Previsti 17 caratteri.", Sub()
                    ' 00000 is the value the message itself asks for when there is no
                    ' registration.
                    f.txtINTERMEDIARIONCAF.Text = "00000"
                    ' Replacement (TipoInvio 1) requires the protocol of 17 characters, which is
                    ' still empty.
                    f.optTipoInvio_1.Checked = True
                End Sub),
                New KeyValuePair(Of String, Action)("Campo protocollo non corretto.", Sub() f.txtPROTOCOLLO_SOST_ANN.Text = "12345678901234567")}
            ' The final case's protocol is still refused, so the form stays with that one check
            ' failing for the closing test below.
            For Each Caso As KeyValuePair(Of String, Action) In Casi
                Caso.Value.Invoke()
                ' The No answers the click's question, and it also refuses forcing where the
                ' message asks about it.
                p.Risposta(DialogResult.No)
                f.cmdSpesometro.PerformClick()
                Programma.Attendi(Function() p.Messaggi.Count > 0)
                ' Single also proves each click records exactly one message.
                Assert.Equal(Caso.Key, p.Messaggi.Single())
                p.Messaggi.Clear()
            Next
            Assert.True(f.Visible)
            ' No company row may exist after all the refusals.
            Assert.Equal(0, Conta("SELECT COUNT(*) FROM AB_AZIENDE"))

            ' Closing: Yes to the save, refused by the same check: the form stays.
            p.Risposta(DialogResult.Yes, DialogResult.OK)
            ' This takes two answers: Yes to saving on close, then OK to the refusal, which is
            ' recorded as the second message.
            f.cmdCambioAzienda.PerformClick()
            Programma.Attendi(Function() p.Messaggi.Count = 2)
            Assert.Equal("Campo protocollo non corretto.", p.Messaggi(1))
            Assert.False(f.IsDisposed)

            ' Going back to ordinary removes the protocol check; emptying the activity code lets
            ' the lookup fill it.
            f.optTipoInvio_0.Checked = True
            f.txtCODATTIVITA.Text = ""
            p.Quando(Of Spesometro2016.frmRicerca)(Sub(r)
                ' The assertion after the click shows that row 10 of the lookup grid carries
                ' 620100.
                r.rptcRicerca.Row = 10
                r.cmdOK.PerformClick()
            End Sub)
            f.cmdHelp3.PerformClick()
            Assert.Equal("620100", f.txtCODATTIVITA.Text)
            ' Every check now passes, so Yes to the save closes the form and brings back the
            ' company list.
            p.Risposta(DialogResult.Yes)
            f.cmdCambioAzienda.PerformClick()
            Programma.Attendi(Function() f.IsDisposed)
            Assert.True(Spesometro2016.My.MyProject.Forms.frmInputAzienda.Visible)
            Dim rs As ADODB.Recordset = Programma.Leggi("SELECT * FROM AB_AZIENDE")
            Assert.Equal("ROSSI SRL", rs.Fields("RS").Value)
            ' With optPersona2 checked, Persona is stored False and COGNOME empty, since no
            ' surname was typed.
            Assert.False(CBool(rs.Fields("Persona").Value))
            Assert.Equal("", rs.Fields("COGNOME").Value)
            Assert.Equal("620100", rs.Fields("CODATTIVITA").Value)
            Assert.Equal("VRDGNN75C03L219P", rs.Fields("INTERMEDIARIOCF").Value)
            Assert.Equal("00000", rs.Fields("INTERMEDIARIONCAF").Value)
            rs.Close()
            ' Opened again, the form shows what was saved.
            f = Azienda()
            Assert.Equal({"ROSSI SRL", "620100", "VRDGNN75C03L219P"}, {f.txtRS.Text, f.txtCODATTIVITA.Text, f.txtINTERMEDIARIOCF.Text})
            Assert.True(f.optPersona2.Checked)
        End Using
    End Sub

    ' An ordinary D return with one row; its replacement opens that row as a new return, saved
    ' under a new ID with the protocols; the saved replacement opens again as itself; a
    ' cancellation is saved with no rows.
    <Fact>
    Public Sub Sostitutiva_RighiDellOrdinaria_PoiAnnullamento()
        Using p As New Programma
            Spesometro2016.basModulo.CodAnaAzienda = ""
            ' Saving the company straight through SalvaAB_AZIENDE sets CodAnaAzienda to its new
            ' code, which the next line reads.
            Spesometro2016.basModulo.SalvaAB_AZIENDE("RSSMRA80A01H501U", "01234567897", "620100", "", "", "", True, "ROSSI", "MARIO", "M", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", False, "", False, False)
            Dim Codice As String = Spesometro2016.basModulo.CodAnaAzienda
            ' Writes an ordinary D return (TIPOINVIO 0) for 2015 and one FE row under ID 1, which
            ' the replacement must carry over.
            Spesometro2016.basModulo.Base.Execute("INSERT INTO AB_FRONTESPIZIO (CodiceAna, ANNO, MESE, TIPOINVIO, TIPO_DATI, TIPO_IMPEGNO) VALUES ('" & Codice & "', '2015', '', '0', 'D', '1')")
            Spesometro2016.basModulo.Base.Execute("INSERT INTO FE (ID, CodiceAna, PROGRESSIVO, PARTITA_IVA, DOC_RIEPILOGATIVO, N_DOC, IMPORTO, IMPOSTA) VALUES (1, '" & Codice & "', 1, '09876543217', '', 'FT1', 1000, 220)")

            Dim f As Spesometro2016.frmGestioneModello = Azienda()
            ' The stored return fixes the data type: D is checked and A cannot be chosen.
            Assert.True(f.optDATIANALITICI.Checked)
            Assert.False(f.optDATIAGGREGATI.Enabled)
            f.optTipoInvio_1.Checked = True
            f.txtPROTOCOLLO_SOST_ANN.Text = "12345678901234567"
            f.txtPROTOCOLLO.Text = "12"
            f.cmdSpesometro.PerformClick()
            Dim m As Spesometro2016.frmModello = Modello()
            ' An empty ID shows the replacement is a new, unsaved return, even though it already
            ' holds the ordinary's FT1 row in column 9.
            Assert.Equal("", m.lblID.Text)
            Assert.Equal("X", m.lblTIPOINVIO_1.Text)
            Assert.Equal("FT1", m.rptcFE.GetRow(0).Cells(9).Value)
            SalvaEChiudi(p, m)
            Dim rs As ADODB.Recordset = Programma.Leggi("SELECT * FROM AB_FRONTESPIZIO WHERE TIPOINVIO='1'")
            Dim Id As Integer = CInt(rs.Fields("ID").Value)
            Assert.Equal("12345678901234567", rs.Fields("PROTOCOLLO_SOST_ANN").Value)
            ' FE004_1 holds 1 after saving the replacement with its single row.
            Assert.Equal(1, CInt(rs.Fields("FE004_1").Value))
            rs.Close()
            ' The ordinary's row under ID 1 is untouched, and a copy exists under the
            ' replacement's new ID.
            Assert.Equal(1, Conta("SELECT COUNT(*) FROM FE WHERE ID=1"))
            Assert.Equal(1, Conta("SELECT COUNT(*) FROM FE WHERE ID=" & Id & " AND N_DOC='FT1'"))

            ' The saved replacement: the choice fills its protocols and opens it.
            f = Azienda()
            ' Choosing replacement again now finds the saved one: its protocol fills the field and
            ' the click opens it by its ID rather than copying the ordinary.
            f.optTipoInvio_1.Checked = True
            Assert.Equal("12345678901234567", f.txtPROTOCOLLO_SOST_ANN.Text)
            f.cmdSpesometro.PerformClick()
            m = Modello()
            Assert.Equal(CStr(Id), m.lblID.Text)
            Assert.Equal(1, m.rptcFE.RowCount)
            ' Nothing was changed, so only the question on leaving is answered.
            p.Risposta(DialogResult.No)
            Programma.Comando(m, "cmdCambiaModello")
            Programma.Attendi(Function() m.IsDisposed)

            f = Azienda()
            f.optTipoInvio_2.Checked = True
            f.txtPROTOCOLLO_SOST_ANN.Text = "76543210987654321"
            f.txtPROTOCOLLO.Text = "5"
            f.cmdSpesometro.PerformClick()
            m = Modello()
            Assert.Equal("X", m.lblTIPOINVIO_2.Text)
            ' A cancellation opens with no rows, although the ordinary return has one.
            Assert.Equal(0, m.rptcFE.RowCount)
            SalvaEChiudi(p, m)
            rs = Programma.Leggi("SELECT * FROM AB_FRONTESPIZIO WHERE TIPOINVIO='2'")
            Assert.Equal("76543210987654321", rs.Fields("PROTOCOLLO_SOST_ANN").Value)
            Id = CInt(rs.Fields("ID").Value)
            rs.Close()
            Assert.Equal(0, Conta("SELECT COUNT(*) FROM FE WHERE ID=" & Id))
            ' No message containing Errore may have appeared during the whole run.
            Assert.Equal(0, p.Messaggi.Where(Function(t) t.Contains("Errore")).Count())
        End Using
    End Sub

    ' BL opens only its section; SE goes through frmSceltaModello: a new one first, then the saved
    ' one chosen in frmRicerca("Modelli"), which reopens with its own month or quarter.
    <Fact>
    Public Sub BL_E_SE_NuovoPoiEsistente()
        Using p As New Programma
            Spesometro2016.basModulo.CodAnaAzienda = ""
            Spesometro2016.basModulo.SalvaAB_AZIENDE("RSSMRA80A01H501U", "01234567897", "620100", "", "", "", True, "ROSSI", "MARIO", "M", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", False, "", False, False)
            Dim f As Spesometro2016.frmGestioneModello = Azienda()
            f.optBL.Checked = True
            f.cmdSpesometro.PerformClick()
            Dim m As Spesometro2016.frmModello = Modello()
            ' Only the BL section's tab is enabled.
            Assert.True(m.tabModello.TabPages("UiTabPageBL").Enabled)
            Assert.False(m.tabModello.TabPages("UiTabPageFA").Enabled)
            p.Risposta(DialogResult.No)
            Programma.Comando(m, "cmdCambiaModello")
            Programma.Attendi(Function() m.IsDisposed)

            f = Azienda()
            f.optSE.Checked = True
            ' Starting at True lets the assertion prove the handler ran and found the option
            ' disabled.
            Dim Esistente As Boolean = True
            p.Quando(Of Spesometro2016.frmSceltaModello)(Sub(s)
                Esistente = s.optEsistente.Enabled
                s.cmdOK.PerformClick()
            End Sub)
            f.cmdSpesometro.PerformClick()
            m = Modello()
            ' No SE return exists yet, so the existing-return option is disabled and OK opens a
            ' new return, on year 2016.
            Assert.False(Esistente)
            Assert.Equal("2016", m.lblANNO.Text)
            ' Tab 11 is the SE section, so cmdInserisci opens frmSE, which the handler fills.
            m.tabModello.SelectedIndex = 11
            p.Quando(Of Spesometro2016.frmSE)(Sub(s)
                s.txtDENOMINAZIONE.Text = "TITANO SRL"
                s.txtCITTA_SEDE_LEGALE.Text = "SAN MARINO"
                s.txtINDIRIZZO_SEDE_LEGALE.Text = "VIA 1"
                s.cmbSTATO_ESTERO_SEDE_LEGALE.SelectedValue = "037"
                s.txtCODICE_IVA.Text = "SM12345"
                s.txtN_DOC.Text = "S1"
                s.txtDATA_REG.Text = "10/01/2016"
                s.txtIMPORTO.Value = 200
                s.cmdOK.PerformClick()
            End Sub)
            Programma.Comando(m, "cmdInserisci")
            Assert.Equal(1, m.rptcSE.RowCount)
            ' Month 03 is saved with the return; the reopening must bring it back.
            m.udMese.Text = "03"
            SalvaEChiudi(p, m)

            ' The saved return reopens with its own period: the month, or "T" and the quarter.
            Dim Modelli As Integer = 0
            ' Reopens through the company form: SE must still be chosen, frmSceltaModello picks an
            ' existing return, and frmRicerca records its row count in Modelli before confirming
            ' its current row.
            Dim Riapri As Func(Of Spesometro2016.frmModello) = Function()
                f = Azienda()
                Assert.True(f.optSE.Checked)
                p.Quando(Of Spesometro2016.frmSceltaModello)(Sub(s)
                    s.optEsistente.Checked = True
                    s.cmdOK.PerformClick()
                End Sub)
                p.Quando(Of Spesometro2016.frmRicerca)(Sub(r)
                    Modelli = r.rptcRicerca.RowCount
                    r.cmdOK.PerformClick()
                End Sub)
                f.cmdSpesometro.PerformClick()
                Return Modello()
            End Function
            m = Riapri()
            Assert.Equal(1, Modelli)
            ' Conta returns the first field, here the ID of the single SE return, which must match
            ' the ID label.
            Assert.Equal(Conta("SELECT ID FROM AB_FRONTESPIZIO WHERE TIPO_DATI='SE'").ToString(), m.lblID.Text)
            ' Column 14 of the SE grid holds the document number.
            Assert.Equal("S1", m.rptcSE.GetRow(0).Cells(14).Value)
            Assert.True(m.optPeriodo1.Checked)
            Assert.Equal("03", m.udMese.Text)
            SalvaEChiudi(p, m)
            Dim rs As ADODB.Recordset = Programma.Leggi("SELECT MESE FROM AB_FRONTESPIZIO WHERE TIPO_DATI='SE'")
            Assert.Equal("03", rs.Fields("MESE").Value)
            rs.Close()
            ' Writing T2 straight to the table sets a quarter as "T" followed by its number, which
            ' reopens as optPeriodo2 with quarter 2.
            Spesometro2016.basModulo.Base.Execute("UPDATE AB_FRONTESPIZIO SET MESE='T2' WHERE TIPO_DATI='SE'")
            m = Riapri()
            Assert.True(m.optPeriodo2.Checked)
            Assert.Equal("2", m.udTrimestre.Text)
            Assert.Equal(0, p.Messaggi.Where(Function(t) t.Contains("Errore")).Count())
        End Using
    End Sub

End Class
