<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrintPreview
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.pnlComandi = New System.Windows.Forms.Panel()
        Me.cmdStampa = New Janus.Windows.EditControls.UIButton()
        Me.cmdChiudi = New Janus.Windows.EditControls.UIButton()
        Me.ppcAnteprima = New System.Windows.Forms.PrintPreviewControl()
        Me.pnlComandi.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlComandi
        '
        Me.pnlComandi.BackColor = System.Drawing.Color.White
        Me.pnlComandi.Controls.Add(Me.cmdChiudi)
        Me.pnlComandi.Controls.Add(Me.cmdStampa)
        Me.pnlComandi.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlComandi.Location = New System.Drawing.Point(0, 0)
        Me.pnlComandi.Name = "pnlComandi"
        Me.pnlComandi.Size = New System.Drawing.Size(800, 33)
        Me.pnlComandi.TabIndex = 0
        '
        'cmdStampa
        '
        Me.cmdStampa.Location = New System.Drawing.Point(6, 6)
        Me.cmdStampa.Name = "cmdStampa"
        Me.cmdStampa.Size = New System.Drawing.Size(91, 21)
        Me.cmdStampa.TabIndex = 0
        Me.cmdStampa.Text = "&Stampa..."
        Me.cmdStampa.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
        '
        'cmdChiudi
        '
        Me.cmdChiudi.Location = New System.Drawing.Point(103, 6)
        Me.cmdChiudi.Name = "cmdChiudi"
        Me.cmdChiudi.Size = New System.Drawing.Size(91, 21)
        Me.cmdChiudi.TabIndex = 1
        Me.cmdChiudi.Text = "&Chiudi"
        Me.cmdChiudi.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
        '
        'ppcAnteprima
        '
        Me.ppcAnteprima.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ppcAnteprima.Location = New System.Drawing.Point(0, 33)
        Me.ppcAnteprima.Name = "ppcAnteprima"
        Me.ppcAnteprima.Size = New System.Drawing.Size(800, 567)
        Me.ppcAnteprima.TabIndex = 1
        '
        'frmPrintPreview
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(800, 600)
        Me.Controls.Add(Me.ppcAnteprima)
        Me.Controls.Add(Me.pnlComandi)
        Me.Name = "frmPrintPreview"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Anteprima di stampa"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.pnlComandi.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlComandi As System.Windows.Forms.Panel
    Friend WithEvents cmdStampa As Janus.Windows.EditControls.UIButton
    Friend WithEvents cmdChiudi As Janus.Windows.EditControls.UIButton
    Friend WithEvents ppcAnteprima As System.Windows.Forms.PrintPreviewControl
End Class
