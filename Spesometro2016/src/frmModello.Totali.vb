' Keeps the form's summary labels and command bar in step with its grids and tabs. CalcolaTotali
' picks a grid by its Name and updates that grid's count label and marker label, so it needs
' calling after that grid's rows change. The tab change handler calls AbilitaControlli with one
' argument pair when the first tab is selected and another for every other tab.
Imports Janus.Windows.GridEX
Imports Janus.Windows.UI.Tab

Partial Public Class frmModello
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The wait cursor covers the update. A grid whose name matches no case leaves every label
    ''' untouched, and only the cursor is reset.
    ''' </summary>
    Public Sub CalcolaTotali(Griglia As GridEX)
        Me.Cursor = Cursors.WaitCursor
        Select Case Griglia.Name
            Case Is = "rptcFA"
                ' Example: rptcFA with 4 rows sets lblFA001 to "4" and lblFA to "X"; with 0 rows
                ' it sets "0" and an empty marker.
                Me.lblFA001.Text = CStr(Griglia.RowCount)
                If Griglia.RowCount > 0 Then

                    Me.lblFA.Text = "X"
                Else
                    Me.lblFA.Text = ""
                End If
            Case Is = "rptcSA"
                Me.lblSA002.Text = CStr(Griglia.RowCount)
                If Griglia.RowCount > 0 Then

                    Me.lblSA.Text = "X"
                Else
                    Me.lblSA.Text = ""
                End If
            Case Is = "rptcBL"
                ' This case, like rptcFE and rptcFR, writes no count label here and calls its own
                ' counting routine instead, while the marker still follows this grid's RowCount.
                Me.ContaBL()
                If Griglia.RowCount > 0 Then

                    Me.lblBL.Text = "X"
                Else
                    Me.lblBL.Text = ""
                End If
            Case Is = "rptcFE"
                Me.ContaFE()
                If Griglia.RowCount > 0 Then

                    Me.lblFE.Text = "X"
                Else
                    Me.lblFE.Text = ""
                End If
            Case Is = "rptcNE"
                Me.lblNE006.Text = CStr(Griglia.RowCount)
                If Griglia.RowCount > 0 Then

                    Me.lblNE.Text = "X"
                Else
                    Me.lblNE.Text = ""
                End If
            Case Is = "rptcDF"
                Me.lblDF008.Text = CStr(Griglia.RowCount)
                If Griglia.RowCount > 0 Then

                    Me.lblDF.Text = "X"
                Else
                    Me.lblDF.Text = ""
                End If
            Case Is = "rptcFR"
                Me.ContaFR()
                If Griglia.RowCount > 0 Then

                    Me.lblFR.Text = "X"
                Else
                    Me.lblFR.Text = ""
                End If
            Case Is = "rptcNR"
                Me.lblNR007.Text = CStr(Griglia.RowCount)
                If Griglia.RowCount > 0 Then

                    Me.lblNR.Text = "X"
                Else
                    Me.lblNR.Text = ""
                End If
            Case Is = "rptcFN"
                Me.lblFN009.Text = CStr(Griglia.RowCount)
                If Griglia.RowCount > 0 Then

                    Me.lblFN.Text = "X"
                Else
                    Me.lblFN.Text = ""
                End If
            Case Is = "rptcTU"
                Me.lblTU011.Text = CStr(Griglia.RowCount)
                If Griglia.RowCount > 0 Then

                    Me.lblTU.Text = "X"
                Else
                    Me.lblTU.Text = ""
                End If
            Case Is = "rptcSE"
                Me.lblSE010.Text = CStr(Griglia.RowCount)
                If Griglia.RowCount > 0 Then

                    Me.lblSE.Text = "X"
                Else
                    Me.lblSE.Text = ""
                End If
        End Select
        ' Runs after the Select whichever case matched, so the cursor is restored on every normal
        ' exit.
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub AbilitaControlli(ByVal Frontespizio_1V_2F As Integer, _
                              ByVal Righe_1V_2F As Integer)
        ' gestione command bar
        uiCommandManagerStandard.Commands("cmdInserisci").Enabled = Righe_1V_2F
        uiCommandManagerStandard.Commands("cmdModifica").Enabled = Righe_1V_2F
        uiCommandManagerStandard.Commands("cmdElimina").Enabled = Righe_1V_2F
        uiCommandManagerStandard.Commands("cmdStampaLista").Enabled = Righe_1V_2F
        uiCommandManagerStandard.Commands("cmdExportCSV").Enabled = Righe_1V_2F
        uiCommandManagerStandard.Commands("cmdEliminaQuadro").Enabled = Righe_1V_2F
    End Sub
    Private Sub tabModello_SelectedTabChanged(ByVal sender As Object, ByVal e As TabEventArgs) Handles tabModello.SelectedTabChanged
        ' Index 0 is the first tab; every other tab index takes the else branch with the two
        ' arguments swapped.
        If tabModello.SelectedIndex = 0 Then
            Me.AbilitaControlli(1, 2)
        Else
            Me.AbilitaControlli(2, 1)
        End If
    End Sub
End Class
