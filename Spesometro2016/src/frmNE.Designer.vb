<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNE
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmNE))
        Me.cmdCancel = New Janus.Windows.EditControls.UIButton()
        Me.cmdOK = New Janus.Windows.EditControls.UIButton()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtIMPORTO = New Janus.Windows.GridEX.EditControls.NumericEditBox()
        Me.txtIMPOSTA = New Janus.Windows.GridEX.EditControls.NumericEditBox()
        Me.txtCODICE_FISCALE = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.txtPARTITA_IVA = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtN_DOC = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtDATA_REG = New Janus.Windows.GridEX.EditControls.MaskedEditBox()
        Me.txtDATA_DOC = New Janus.Windows.GridEX.EditControls.MaskedEditBox()
        Me.OfficeFormAdorner1 = New Janus.Windows.Ribbon.OfficeFormAdorner(Me.components)
        CType(Me.OfficeFormAdorner1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(109, 129)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(91, 21)
        Me.cmdCancel.TabIndex = 15
        Me.cmdCancel.Text = "&Annulla"
        Me.cmdCancel.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(12, 129)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(91, 21)
        Me.cmdOK.TabIndex = 14
        Me.cmdOK.Text = "&Ok"
        Me.cmdOK.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.White
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(12, 48)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(112, 13)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "3 - Data di emiss. nota"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.White
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(136, 48)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(118, 13)
        Me.Label8.TabIndex = 6
        Me.Label8.Text = "4 - Data di registrazione"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.White
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(122, 87)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(59, 13)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "7 - Imposta"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.White
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(12, 87)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(57, 13)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "6 - Importo"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtIMPORTO
        '
        Me.txtIMPORTO.DecimalDigits = 0
        Me.txtIMPORTO.Location = New System.Drawing.Point(12, 103)
        Me.txtIMPORTO.Name = "txtIMPORTO"
        Me.txtIMPORTO.Size = New System.Drawing.Size(104, 20)
        Me.txtIMPORTO.TabIndex = 11
        Me.txtIMPORTO.Text = "0"
        Me.txtIMPORTO.Value = 0
        Me.txtIMPORTO.ValueType = Janus.Windows.GridEX.NumericEditValueType.Integer
        Me.txtIMPORTO.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'txtIMPOSTA
        '
        Me.txtIMPOSTA.DecimalDigits = 0
        Me.txtIMPOSTA.Location = New System.Drawing.Point(125, 103)
        Me.txtIMPOSTA.Name = "txtIMPOSTA"
        Me.txtIMPOSTA.Size = New System.Drawing.Size(104, 20)
        Me.txtIMPOSTA.TabIndex = 13
        Me.txtIMPOSTA.Text = "0"
        Me.txtIMPOSTA.Value = 0
        Me.txtIMPOSTA.ValueType = Janus.Windows.GridEX.NumericEditValueType.Integer
        Me.txtIMPOSTA.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'txtCODICE_FISCALE
        '
        Me.txtCODICE_FISCALE.Location = New System.Drawing.Point(105, 25)
        Me.txtCODICE_FISCALE.MaxLength = 16
        Me.txtCODICE_FISCALE.Name = "txtCODICE_FISCALE"
        Me.txtCODICE_FISCALE.Size = New System.Drawing.Size(159, 20)
        Me.txtCODICE_FISCALE.TabIndex = 3
        Me.txtCODICE_FISCALE.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'txtPARTITA_IVA
        '
        Me.txtPARTITA_IVA.Location = New System.Drawing.Point(12, 25)
        Me.txtPARTITA_IVA.MaxLength = 11
        Me.txtPARTITA_IVA.Name = "txtPARTITA_IVA"
        Me.txtPARTITA_IVA.Size = New System.Drawing.Size(87, 20)
        Me.txtPARTITA_IVA.TabIndex = 1
        Me.txtPARTITA_IVA.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.White
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(12, 9)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(75, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "1 - Partita IVA:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.White
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(102, 9)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(88, 13)
        Me.Label12.TabIndex = 2
        Me.Label12.Text = "2 - Codice fiscale"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtN_DOC
        '
        Me.txtN_DOC.Location = New System.Drawing.Point(266, 64)
        Me.txtN_DOC.MaxLength = 16
        Me.txtN_DOC.Name = "txtN_DOC"
        Me.txtN_DOC.Size = New System.Drawing.Size(100, 20)
        Me.txtN_DOC.TabIndex = 9
        Me.txtN_DOC.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.White
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(263, 48)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(83, 13)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "5 - Numero nota"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDATA_REG
        '
        Me.txtDATA_REG.Location = New System.Drawing.Point(139, 64)
        Me.txtDATA_REG.Mask = "00/00/0000"
        Me.txtDATA_REG.MaxLength = 10
        Me.txtDATA_REG.Name = "txtDATA_REG"
        Me.txtDATA_REG.Numeric = True
        Me.txtDATA_REG.Size = New System.Drawing.Size(112, 20)
        Me.txtDATA_REG.TabIndex = 7
        Me.txtDATA_REG.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtDATA_REG.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'txtDATA_DOC
        '
        Me.txtDATA_DOC.Location = New System.Drawing.Point(12, 64)
        Me.txtDATA_DOC.Mask = "00/00/0000"
        Me.txtDATA_DOC.MaxLength = 10
        Me.txtDATA_DOC.Name = "txtDATA_DOC"
        Me.txtDATA_DOC.Numeric = True
        Me.txtDATA_DOC.Size = New System.Drawing.Size(112, 20)
        Me.txtDATA_DOC.TabIndex = 5
        Me.txtDATA_DOC.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtDATA_DOC.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'OfficeFormAdorner1
        '
        Me.OfficeFormAdorner1.Form = Me
        Me.OfficeFormAdorner1.VisualStyle = Janus.Windows.Ribbon.VisualStyle.Office2007
        '
        'frmNE
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(390, 164)
        Me.ControlBox = False
        Me.Controls.Add(Me.txtDATA_REG)
        Me.Controls.Add(Me.txtDATA_DOC)
        Me.Controls.Add(Me.txtN_DOC)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtIMPORTO)
        Me.Controls.Add(Me.txtIMPOSTA)
        Me.Controls.Add(Me.txtCODICE_FISCALE)
        Me.Controls.Add(Me.txtPARTITA_IVA)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmNE"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "NE - Note variazione emesse"
        CType(Me.OfficeFormAdorner1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdCancel As Janus.Windows.EditControls.UIButton
    Friend WithEvents cmdOK As Janus.Windows.EditControls.UIButton
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtIMPORTO As Janus.Windows.GridEX.EditControls.NumericEditBox
    Friend WithEvents txtIMPOSTA As Janus.Windows.GridEX.EditControls.NumericEditBox
    Friend WithEvents txtCODICE_FISCALE As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents txtPARTITA_IVA As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtN_DOC As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtDATA_REG As Janus.Windows.GridEX.EditControls.MaskedEditBox
    Friend WithEvents txtDATA_DOC As Janus.Windows.GridEX.EditControls.MaskedEditBox
    Friend WithEvents OfficeFormAdorner1 As Janus.Windows.Ribbon.OfficeFormAdorner
End Class
