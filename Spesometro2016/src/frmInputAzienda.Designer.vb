<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInputAzienda
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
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

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.UiGroupBox1 = New Janus.Windows.EditControls.UIGroupBox()
        Me.rptcListaAziende = New Janus.Windows.GridEX.GridEX()
        Me.cmdApriAzienda = New Janus.Windows.EditControls.UIButton()
        Me.cmdNuovaAzienda = New Janus.Windows.EditControls.UIButton()
        Me.cmdImportaFile = New Janus.Windows.EditControls.UIButton()
        Me.cmdImportaAziende = New Janus.Windows.EditControls.UIButton()
        CType(Me.UiGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox1.SuspendLayout()
        CType(Me.rptcListaAziende, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UiGroupBox1
        '
        Me.UiGroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.UiGroupBox1.Controls.Add(Me.rptcListaAziende)
        Me.UiGroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.UiGroupBox1.Name = "UiGroupBox1"
        Me.UiGroupBox1.Size = New System.Drawing.Size(677, 329)
        Me.UiGroupBox1.TabIndex = 0
        Me.UiGroupBox1.Text = "Elenco Aziende"
        Me.UiGroupBox1.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2007
        '
        'rptcListaAziende
        '
        Me.rptcListaAziende.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.rptcListaAziende.AlternatingColors = True
        Me.rptcListaAziende.BoundMode = Janus.Windows.GridEX.BoundMode.Unbound
        Me.rptcListaAziende.ColumnAutoResize = True
        Me.rptcListaAziende.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rptcListaAziende.GroupByBoxVisible = False
        Me.rptcListaAziende.Location = New System.Drawing.Point(3, 16)
        Me.rptcListaAziende.Name = "rptcListaAziende"
        Me.rptcListaAziende.Size = New System.Drawing.Size(671, 310)
        Me.rptcListaAziende.TabIndex = 0
        '
        'cmdApriAzienda
        '
        Me.cmdApriAzienda.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdApriAzienda.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdApriAzienda.Location = New System.Drawing.Point(15, 347)
        Me.cmdApriAzienda.Name = "cmdApriAzienda"
        Me.cmdApriAzienda.Size = New System.Drawing.Size(160, 36)
        Me.cmdApriAzienda.TabIndex = 1
        Me.cmdApriAzienda.Text = "Apri azienda"
        Me.cmdApriAzienda.ToolTipText = "Apri l'azienda selezionata"
        Me.cmdApriAzienda.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
        '
        'cmdNuovaAzienda
        '
        Me.cmdNuovaAzienda.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdNuovaAzienda.Location = New System.Drawing.Point(181, 347)
        Me.cmdNuovaAzienda.Name = "cmdNuovaAzienda"
        Me.cmdNuovaAzienda.Size = New System.Drawing.Size(160, 36)
        Me.cmdNuovaAzienda.TabIndex = 2
        Me.cmdNuovaAzienda.Text = "Nuova azienda"
        Me.cmdNuovaAzienda.ToolTipText = "Nuova azienda"
        Me.cmdNuovaAzienda.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
        '
        'cmdImportaFile
        '
        Me.cmdImportaFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdImportaFile.Location = New System.Drawing.Point(347, 347)
        Me.cmdImportaFile.Name = "cmdImportaFile"
        Me.cmdImportaFile.Size = New System.Drawing.Size(160, 36)
        Me.cmdImportaFile.TabIndex = 3
        Me.cmdImportaFile.Text = "Importa file telematico"
        Me.cmdImportaFile.ToolTipText = "Importa modello da file telematico"
        Me.cmdImportaFile.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
        '
        'cmdImportaAziende
        '
        Me.cmdImportaAziende.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdImportaAziende.Location = New System.Drawing.Point(513, 347)
        Me.cmdImportaAziende.Name = "cmdImportaAziende"
        Me.cmdImportaAziende.Size = New System.Drawing.Size(173, 36)
        Me.cmdImportaAziende.TabIndex = 4
        Me.cmdImportaAziende.Text = "Importa aziende"
        Me.cmdImportaAziende.ToolTipText = "Importa aziende dai programmi di contabilità"
        Me.cmdImportaAziende.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
        '
        'frmInputAzienda
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(701, 395)
        Me.Controls.Add(Me.cmdImportaAziende)
        Me.Controls.Add(Me.cmdImportaFile)
        Me.Controls.Add(Me.cmdNuovaAzienda)
        Me.Controls.Add(Me.cmdApriAzienda)
        Me.Controls.Add(Me.UiGroupBox1)
        Me.Name = "frmInputAzienda"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Spesometro 2016 - Elenco Aziende"
        CType(Me.UiGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox1.ResumeLayout(False)
        CType(Me.rptcListaAziende, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UiGroupBox1 As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents rptcListaAziende As Janus.Windows.GridEX.GridEX
    Friend WithEvents cmdApriAzienda As Janus.Windows.EditControls.UIButton
    Friend WithEvents cmdNuovaAzienda As Janus.Windows.EditControls.UIButton
    Friend WithEvents cmdImportaFile As Janus.Windows.EditControls.UIButton
    Friend WithEvents cmdImportaAziende As Janus.Windows.EditControls.UIButton
End Class
