''' <summary>
''' Before a return of data type TipoArchivio is opened: a new one, or one of the company's saved
''' returns of that data type. OK sets ModelloNuovo; Annulla gives DialogResult.Cancel.
''' </summary>
Public Class frmSceltaModello

    Public Sub SceltaModello(ByVal TipoInvio As String, ByVal TipoArchivio As String)
        On Error GoTo Errore

        optNuovo.Checked = True
        optEsistente.Checked = False

        ' Only a new return can be chosen while the company has none of this data type.
        Dim cmd As New ADODB.Command
        cmd.ActiveConnection = Base
        cmd.CommandText = "SELECT ID FROM [AB_FRONTESPIZIO] WHERE CodiceAna=? AND TIPO_DATI=?"
        cmd.Parameters.Append(cmd.CreateParameter("CodiceAna", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 255, CodAnaAzienda))
        cmd.Parameters.Append(cmd.CreateParameter("TIPO_DATI", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 255, TipoArchivio))
        Dim rs As ADODB.Recordset = cmd.Execute()
        optEsistente.Enabled = Not rs.EOF
        rs.Close()

        Exit Sub
Errore:
        GestioneERRORE(Err.Number, Err.Description, Me.Text & " SceltaModello", False)
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ModelloNuovo = optNuovo.Checked
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

End Class
