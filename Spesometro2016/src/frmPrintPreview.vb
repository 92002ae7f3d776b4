''' <summary>
''' Print preview of a document (the return editor's grid list), with a button that prints it.
''' </summary>
Public Class frmPrintPreview

    Public Overloads Sub Show(ByVal Documento As System.Drawing.Printing.PrintDocument, ByVal owner As System.Windows.Forms.IWin32Window, ByVal Titolo As String)
        Me.Text = Titolo
        ppcAnteprima.Document = Documento
        MyBase.Show(owner)
    End Sub

    Private Sub cmdStampa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStampa.Click
        Dim dlgStampa As New PrintDialog
        dlgStampa.Document = ppcAnteprima.Document
        If dlgStampa.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
            ' The preview may leave its own controller on the document (Mono does), which would
            ' only draw the pages again on screen.
            ppcAnteprima.Document.PrintController = New PrintControllerWithStatusDialog(New System.Drawing.Printing.StandardPrintController)
            ppcAnteprima.Document.Print()
        End If
    End Sub

    Private Sub cmdChiudi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdChiudi.Click
        Me.Close()
    End Sub

End Class
