' Partial form class that holds three Boolean flags and eleven pairs of data adapters and datasets
' as per-instance state, builds its designer controls in the constructor, and releases the
' designer components on disposal.
Partial Public Class frmModello
    Inherits System.Windows.Forms.Form

    Dim ControllaUscita As Boolean = True
    Dim InviaFile As Boolean = False
    Dim ControlloFormaleScrittoLog As Boolean = False

    ''' <summary>
    ''' Each adapter is paired with the dataset that follows it, and all of them are created during
    ''' field initialization, before the constructor body runs.
    ''' </summary>
    Private daBL As New ADODB.OleDbDataAdapter
    Private dsBL As New DataSet
    Private daDF As New ADODB.OleDbDataAdapter
    Private dsDF As New DataSet
    Private daFA As New ADODB.OleDbDataAdapter
    Private dsFA As New DataSet
    Private daFE As New ADODB.OleDbDataAdapter
    Private dsFE As New DataSet
    Private daFN As New ADODB.OleDbDataAdapter
    Private dsFN As New DataSet
    Private daFR As New ADODB.OleDbDataAdapter
    Private dsFR As New DataSet
    Private daNE As New ADODB.OleDbDataAdapter
    Private dsNE As New DataSet
    Private daNR As New ADODB.OleDbDataAdapter
    Private dsNR As New DataSet
    Private daSA As New ADODB.OleDbDataAdapter
    Private dsSA As New DataSet
    Private daSE As New ADODB.OleDbDataAdapter
    Private dsSE As New DataSet
    Private daTU As New ADODB.OleDbDataAdapter
    Private dsTU As New DataSet

    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block lets base disposal run even when components.Dispose throws.
        Try
            ' When disposing is False, the designer components are skipped and only base disposal
            ' runs.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
