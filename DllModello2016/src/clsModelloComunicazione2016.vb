' Prepares a PDF print run: InizializzaStampa stores the template folder and connection string in
' shared fields, opens an ADODB connection, builds a hidden two-column ListView, checks the
' templates, opens 1.pdf and shows a progress form. Templates 1.pdf through 15.pdf must all exist
' before the first one is opened.
Imports System.IO
Imports System.Drawing.Printing
Imports System.Data.SqlClient


Partial Public Class clsModelloComunicazione2016

    Dim TEST As Boolean = False
    Dim PDFDoc As PDFCreatorPilotLib.PDFDocument4 = New PDFCreatorPilotLib.PDFDocument4Class
    Dim fnt As Integer
    Dim StrTmp As String = System.Environment.GetEnvironmentVariable("TEMP")
    Dim lstvLista As ListView
    Dim FormB As New frmAgg
    Dim StringaAgg As String = "Stampa in corso, attendere...."


    ''' <summary>
    ''' Checks 1.pdf to 15.pdf in order, stops at the first missing file, reports it, and returns
    ''' False for it.
    ''' </summary>
    Function ControlloEsistezaModelli() As Boolean
        Dim flTr As Boolean = False
        Try
            Dim i As Int16
            For i = 1 To 15
                flTr = File.Exists(PathModelli + "\" + i.ToString + ".pdf")
                If flTr = False Then
                    MsgBox("File " & PathModelli & "\" & i.ToString & ".pdf inesistente.", MsgBoxStyle.Critical, "Controllo:")
                    Exit For
                End If
            Next
        Catch ex As Exception
            MsgBox(ex.Message & " " & flTr)
        End Try
        Return flTr
    End Function
    Sub InizializzaStampa(ByVal PathFileModelli As String, ByVal ConnessioneDTb As String, ByVal TestStampa As Boolean, ByVal FormP As Object)
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        PathModelli = PathFileModelli
        ConnessioneVista = ConnessioneDTb
        Base = New ADODB.Connection
        Base.ConnectionString = ConnessioneVista
        ' The connection is opened before the template check, so it stays open even when templates
        ' are missing.
        Base.Open()

        lstvLista = New System.Windows.Forms.ListView
        lstvLista.View = View.Details
        lstvLista.Visible = False
        lstvLista.Columns.Add("NOMEFILE", 0, HorizontalAlignment.Center)
        lstvLista.Columns.Add("ORDINE", 0, HorizontalAlignment.Center)

        TEST = TestStampa

        PDFDoc.SetLicenseData("ExampleLicensee", "LICENSE-KEY-PLACEHOLDER")

        ModelliPresenti = ControlloEsistezaModelli()
        ' When any template is missing, PDFDoc is left unopened and ModelliPresenti is False.
        If ModelliPresenti Then PDFDoc.Open(PathModelli & "\1.pdf", "")
        FormB = New frmAgg
        FormB.PBar.Maximum = 100
        ' FormP must convert to IWin32Window or CType throws; it becomes the progress form's
        ' owner.
        FormB.Show(CType(FormP, IWin32Window))
    End Sub


End Class
