Imports Spesometro2016.My

' The start and the way through the program: company list, company form, return editor.
Public Class AvvioTests

    <Fact>
    Public Sub NuovaAzienda_ModelloD_RigaFE_SalvataERiaperta()
        ' The Using block limits p to this test; every form and database read below goes through
        ' it.
        Using p As New Programma
            Dim Lista As Spesometro2016.frmInputAzienda = MyProject.Forms.frmInputAzienda
            Lista.Show()
            Lista.cmdNuovaAzienda.PerformClick()
            Dim Azienda As Spesometro2016.frmGestioneModello = MyProject.Forms.frmGestioneModello
            ' The new-company button shows the company form; the fields below are filled only once
            ' it is visible.
            Programma.Attendi(Function() Azienda.Visible)
            ' This tax code ends in A, a check character that does not fit, so the first click
            ' must be refused; the VAT number 01234567897 is one the check-digit tests accept.
            Azienda.txtCF.Text = "RSSMRA80A01H501A"
            Azienda.txtPARTITAIVA.Text = "01234567897"
            Azienda.txtCODATTIVITA.Text = "620100"
            Azienda.txtCOGNOME.Text = "ROSSI"
            Azienda.txtNOME.Text = "MARIO"
            ' Analytical data is the D return, whose FE section is filled below.
            Azienda.optDATIANALITICI.Checked = True
            ' A wrong check character is refused unless forced.
            p.Risposta(DialogResult.No)
            Azienda.cmdSpesometro.PerformClick()
            ' Exactly one message is expected, the refusal; it was answered No, so no return form
            ' may open.
            Programma.Attendi(Function() p.Messaggi.Count = 1)
            Assert.Contains("formalmente errato", p.Messaggi(0))
            ' The backing field m_frmModello is read instead of frmModello because reading the
            ' My.Forms property would create the form.
            Assert.False(MyProject.Forms.m_frmModello IsNot Nothing AndAlso MyProject.Forms.m_frmModello.Visible)

            ' The same code with U as check character passes, so this click saves the company and
            ' opens the return.
            Azienda.txtCF.Text = "RSSMRA80A01H501U"
            Azienda.cmdSpesometro.PerformClick()
            Dim Modello As Spesometro2016.frmModello = MyProject.Forms.frmModello
            Programma.Attendi(Function() Modello.Visible)
            Dim rs As ADODB.Recordset = Programma.Leggi("SELECT * FROM AB_AZIENDE")
            Assert.Equal("ROSSI", rs.Fields("COGNOME").Value)
            ' The generated company code is kept to check the owner of the saved FE row at the
            ' end.
            Dim Codice As String = rs.Fields("CodiceAna").Value
            rs.Close()

            ' Tab 4 is the FE section, so cmdInserisci opens frmFE, and the handler registered
            ' with Quando fills and confirms it.
            Modello.tabModello.SelectedIndex = 4
            p.Quando(Of Spesometro2016.frmFE)(Sub(f)
                                                 f.txtPARTITA_IVA.Text = "09876543213"
                                                 f.txtN_DOC.Text = "FT1"
                                                 f.txtIMPORTO.Value = 1000
                                                 f.txtIMPOSTA.Value = 220
                                                 f.cmdOK.PerformClick()
                                             End Sub)
            Programma.Comando(Modello, "cmdInserisci")
            Assert.Equal(1, Modello.rptcFE.RowCount)
            ' Save, no formal check; then back to the company form.
            p.Risposta(DialogResult.No)
            Programma.Comando(Modello, "cmdSalva")
            Programma.Comando(Modello, "cmdCambiaModello")
            Azienda = MyProject.Forms.frmGestioneModello
            ' Waiting for the old return to be disposed makes the next frmModello a new instance,
            ' so its row must come from the database.
            Programma.Attendi(Function() Azienda.Visible AndAlso Modello.IsDisposed)

            Azienda.optDATIANALITICI.Checked = True
            Azienda.cmdSpesometro.PerformClick()
            Modello = MyProject.Forms.frmModello
            Programma.Attendi(Function() Modello.Visible)
            Assert.Equal(1, Modello.rptcFE.RowCount)
            ' Column 1 of the FE grid holds the VAT number.
            Assert.Equal("09876543213", Modello.rptcFE.GetRow(0).Cells(1).Value)
            rs = Programma.Leggi("SELECT * FROM FE")
            Assert.Equal(Codice, rs.Fields("CodiceAna").Value)
            rs.Close()
        End Using
    End Sub

    <Fact>
    Public Sub Conversioni_ScriveLaRelease()
        Using p As New Programma
            ' The setting is read before and written back in Finally, so whatever Conversioni does
            ' to it does not outlast the test.
            Dim Prima As String = GetSetting("Spesometro2016", "Costanti", "Conversione2015", "No")
            Try
                Spesometro2016.basConversioni.Conversioni()
            Finally
                SaveSetting("Spesometro2016", "Costanti", "Conversione2015", Prima)
            End Try
            ' After the conversions, _RELEASE must hold the major and minor version of the running
            ' program.
            Dim rs As ADODB.Recordset = Programma.Leggi("SELECT * FROM _RELEASE")
            Dim Versione As Version = MyProject.Application.Info.Version
            Assert.Equal(Versione.Major, CInt(rs.Fields("Major").Value))
            Assert.Equal(Versione.Minor, CInt(rs.Fields("Minor").Value))
            rs.Close()
        End Using
    End Sub
End Class
