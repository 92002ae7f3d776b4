<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTabelle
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
        Me.rptcTabella = New Janus.Windows.GridEX.GridEX()
        CType(Me.rptcTabella, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'rptcTabella
        '
        Me.rptcTabella.AllowColumnDrag = False
        Me.rptcTabella.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.rptcTabella.AlternatingColors = True
        Me.rptcTabella.BoundMode = Janus.Windows.GridEX.BoundMode.Unbound
        Me.rptcTabella.ColumnAutoResize = True
        Me.rptcTabella.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rptcTabella.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.rptcTabella.GroupByBoxVisible = False
        Me.rptcTabella.Location = New System.Drawing.Point(0, 0)
        Me.rptcTabella.Name = "rptcTabella"
        Me.rptcTabella.Size = New System.Drawing.Size(560, 420)
        Me.rptcTabella.TabIndex = 0
        Me.rptcTabella.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'frmTabelle
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(560, 420)
        Me.Controls.Add(Me.rptcTabella)
        Me.MaximizeBox = False
        Me.Name = "frmTabelle"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Tabella"
        CType(Me.rptcTabella, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents rptcTabella As Janus.Windows.GridEX.GridEX
End Class
