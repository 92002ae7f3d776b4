<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAgg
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
        Me.PBar = New Janus.Windows.EditControls.UIProgressBar()
        Me.lblAgg = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'PBar
        '
        Me.PBar.Location = New System.Drawing.Point(11, 23)
        Me.PBar.Name = "PBar"
        Me.PBar.Size = New System.Drawing.Size(337, 21)
        Me.PBar.TabIndex = 0
        Me.PBar.VisualStyle = CType(7, Janus.Windows.UI.VisualStyle)
        '
        'lblAgg
        '
        Me.lblAgg.AutoSize = True
        Me.lblAgg.Location = New System.Drawing.Point(8, 7)
        Me.lblAgg.Name = "lblAgg"
        Me.lblAgg.Size = New System.Drawing.Size(146, 13)
        Me.lblAgg.TabIndex = 1
        Me.lblAgg.Text = "Stampa in corso, attendere...."
        '
        'frmAgg
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(360, 51)
        Me.Controls.Add(Me.lblAgg)
        Me.Controls.Add(Me.PBar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmAgg"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Stampa in corso attendere..."
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PBar As Janus.Windows.EditControls.UIProgressBar
    Friend WithEvents lblAgg As System.Windows.Forms.Label
End Class
