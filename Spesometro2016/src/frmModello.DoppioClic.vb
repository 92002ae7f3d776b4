Imports Spesometro2016.ZallaFen2005.FunzioniASP
Imports Spesometro2016.ZallaFen2005.FunzioniGenerali


Partial Public Class frmModello
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' One handler serves all eleven grids. The edit dialog is chosen by the grid's Name string, so
    ''' renaming a grid control changes which dialog opens.
    ''' </summary>
    Private Sub rptcLista_RowDoubleClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowActionEventArgs) Handles rptcFE.RowDoubleClick, rptcFA.RowDoubleClick, rptcSA.RowDoubleClick, rptcBL.RowDoubleClick, rptcNE.RowDoubleClick, rptcDF.RowDoubleClick, rptcFR.RowDoubleClick, rptcNR.RowDoubleClick, rptcFN.RowDoubleClick, rptcTU.RowDoubleClick, rptcSE.RowDoubleClick
        Dim rpt As Janus.Windows.GridEX.GridEX = sender, NomeTabella As String

        ' An empty grid has no clicked row to load, so nothing happens.
        If rpt.RowCount <> 0 Then
            '** Carico tutti i dati della riga cliccata in memoria
            Call RiempiDati(rpt)
            ' If a grid's Name matches no Case below, no dialog opens, but the row is still
            ' rewritten from memory.
            NomeTabella = rpt.Name
            '** controllo quale griglia è stata cliccata e eseguo il relativo form di modifica passandogli le informazioni
            '** che ci sono in memoria
            Select Case NomeTabella
                Case "rptcFA"
                    Call frmFA.Rigo(True)
                    Call frmFA.ShowDialog()
                Case "rptcSA"
                    Call frmSA.Rigo(True)
                    Call frmSA.ShowDialog()
                Case "rptcBL"
                    ' BL and SE are the only dialogs that also receive TipoDati_A_D_BL_SE.
                    Call frmBL.Rigo(True, TipoDati_A_D_BL_SE)
                    Call frmBL.ShowDialog()
                Case "rptcFE"
                    Call frmFE.Rigo(True) '*passo true dice che arriva da voce di modello
                    Call frmFE.ShowDialog()
                Case "rptcNE"
                    Call frmNE.Rigo(True) '*passo true dice che arriva da voce di modello
                    Call frmNE.ShowDialog()
                Case "rptcDF"
                    Call frmDF.Rigo(True)
                    Call frmDF.ShowDialog()
                Case "rptcFR"
                    Call frmFR.Rigo(True)
                    Call frmFR.ShowDialog()
                Case "rptcNR"
                    Call frmNR.Rigo(True) '*passo true dice che arriva da voce di modello
                    Call frmNR.ShowDialog()
                Case "rptcFN"
                    Call frmFN.Rigo(True) '*passo true dice che arriva da voce di modello
                    Call frmFN.ShowDialog()
                Case "rptcTU"
                    Call frmTU.Rigo(True)
                    Call frmTU.ShowDialog()
                Case "rptcSE"
                    Call frmSE.Rigo(True, TipoDati_A_D_BL_SE)
                    Call frmSE.ShowDialog()
            End Select

            ' ShowDialog is modal, so this runs only after the dialog closes, whatever its result.
            ' It rewrites the row with Dato(1) to Dato(25) as the dialog left them.
            Call AggiungiRiga(rpt, True, Dato(1), Dato(2), Dato(3), Dato(4), Dato(5), Dato(6), Dato(7), Dato(8), Dato(9), Dato(10), Dato(11), Dato(12), Dato(13), Dato(14), Dato(15), Dato(16), Dato(17), Dato(18), Dato(19), Dato(20), Dato(21), Dato(22), Dato(23), Dato(24), Dato(25))
        End If

    End Sub

End Class
