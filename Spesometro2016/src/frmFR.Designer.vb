<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFR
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFR))
        Me.cmdCancel = New Janus.Windows.EditControls.UIButton
        Me.cmdOK = New Janus.Windows.EditControls.UIButton
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.chkAUTOFATTURA = New Janus.Windows.EditControls.UICheckBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtIMPORTO = New Janus.Windows.GridEX.EditControls.NumericEditBox
        Me.txtIMPOSTA = New Janus.Windows.GridEX.EditControls.NumericEditBox
        Me.txtPARTITA_IVA = New Janus.Windows.GridEX.EditControls.EditBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.chkDOC_RIEPILOGATIVO = New Janus.Windows.EditControls.UICheckBox
        Me.chkIVA_NON_ESPOSTA = New Janus.Windows.EditControls.UICheckBox
        Me.chkOP_REV_CHARGE = New Janus.Windows.EditControls.UICheckBox
        Me.txtDATA_REG = New Janus.Windows.GridEX.EditControls.MaskedEditBox
        Me.txtDATA_DOC = New Janus.Windows.GridEX.EditControls.MaskedEditBox
        Me.OfficeFormAdorner1 = New Janus.Windows.Ribbon.OfficeFormAdorner(Me.components)
        CType(Me.OfficeFormAdorner1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(109, 107)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(91, 21)
        Me.cmdCancel.TabIndex = 15
        Me.cmdCancel.Text = "&Annulla"
        Me.cmdCancel.VisualStyle = Janus.Windows.UI.VisualStyle.Office2003
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(12, 107)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(91, 21)
        Me.cmdOK.TabIndex = 14
        Me.cmdOK.Text = "&Ok"
        Me.cmdOK.VisualStyle = Janus.Windows.UI.VisualStyle.Office2003
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.White
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(238, 9)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(118, 13)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "3 - Data del documento"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.White
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(368, 9)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(118, 13)
        Me.Label8.TabIndex = 5
        Me.Label8.Text = "4 - Data di registrazione"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.White
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(382, 53)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(59, 13)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "9 - Imposta"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkAUTOFATTURA
        '
        Me.chkAUTOFATTURA.Location = New System.Drawing.Point(207, 62)
        Me.chkAUTOFATTURA.Name = "chkAUTOFATTURA"
        Me.chkAUTOFATTURA.Size = New System.Drawing.Size(62, 27)
        Me.chkAUTOFATTURA.TabIndex = 9
        Me.chkAUTOFATTURA.Text = "7 - Auto fattura"
        Me.chkAUTOFATTURA.VisualStyle = Janus.Windows.UI.VisualStyle.Office2003
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.White
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(275, 53)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(57, 13)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "8 - Importo"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtIMPORTO
        '
        Me.txtIMPORTO.DecimalDigits = 0
        Me.txtIMPORTO.Location = New System.Drawing.Point(275, 72)
        Me.txtIMPORTO.Name = "txtIMPORTO"
        Me.txtIMPORTO.Size = New System.Drawing.Size(104, 20)
        Me.txtIMPORTO.TabIndex = 11
        Me.txtIMPORTO.Text = "0"
        Me.txtIMPORTO.Value = 0
        Me.txtIMPORTO.ValueType = Janus.Windows.GridEX.NumericEditValueType.Int32
        Me.txtIMPORTO.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'txtIMPOSTA
        '
        Me.txtIMPOSTA.DecimalDigits = 0
        Me.txtIMPOSTA.Location = New System.Drawing.Point(385, 72)
        Me.txtIMPOSTA.Name = "txtIMPOSTA"
        Me.txtIMPOSTA.Size = New System.Drawing.Size(104, 20)
        Me.txtIMPOSTA.TabIndex = 13
        Me.txtIMPOSTA.Text = "0"
        Me.txtIMPOSTA.Value = 0
        Me.txtIMPOSTA.ValueType = Janus.Windows.GridEX.NumericEditValueType.Int32
        Me.txtIMPOSTA.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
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
        Me.Label3.BackColor = System.Drawing.Color.White
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(12, 9)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(75, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "1 - Partita IVA:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkDOC_RIEPILOGATIVO
        '
        Me.chkDOC_RIEPILOGATIVO.Location = New System.Drawing.Point(109, 21)
        Me.chkDOC_RIEPILOGATIVO.Name = "chkDOC_RIEPILOGATIVO"
        Me.chkDOC_RIEPILOGATIVO.Size = New System.Drawing.Size(123, 27)
        Me.chkDOC_RIEPILOGATIVO.TabIndex = 2
        Me.chkDOC_RIEPILOGATIVO.Text = "2 - Docum. Riepilog."
        Me.chkDOC_RIEPILOGATIVO.VisualStyle = Janus.Windows.UI.VisualStyle.Office2003
        '
        'chkIVA_NON_ESPOSTA
        '
        Me.chkIVA_NON_ESPOSTA.Location = New System.Drawing.Point(15, 62)
        Me.chkIVA_NON_ESPOSTA.Name = "chkIVA_NON_ESPOSTA"
        Me.chkIVA_NON_ESPOSTA.Size = New System.Drawing.Size(98, 27)
        Me.chkIVA_NON_ESPOSTA.TabIndex = 7
        Me.chkIVA_NON_ESPOSTA.Text = "5 - Iva non esposta in fattura"
        Me.chkIVA_NON_ESPOSTA.VisualStyle = Janus.Windows.UI.VisualStyle.Office2003
        '
        'chkOP_REV_CHARGE
        '
        Me.chkOP_REV_CHARGE.Location = New System.Drawing.Point(119, 55)
        Me.chkOP_REV_CHARGE.Name = "chkOP_REV_CHARGE"
        Me.chkOP_REV_CHARGE.Size = New System.Drawing.Size(82, 46)
        Me.chkOP_REV_CHARGE.TabIndex = 8
        Me.chkOP_REV_CHARGE.Text = "6 - Oper. in Reverse charge"
        Me.chkOP_REV_CHARGE.VisualStyle = Janus.Windows.UI.VisualStyle.Office2003
        '
        'txtDATA_REG
        '
        Me.txtDATA_REG.Location = New System.Drawing.Point(365, 25)
        Me.txtDATA_REG.Mask = "00/00/0000"
        Me.txtDATA_REG.MaxLength = 10
        Me.txtDATA_REG.Name = "txtDATA_REG"
        Me.txtDATA_REG.Numeric = True
        Me.txtDATA_REG.Size = New System.Drawing.Size(121, 20)
        Me.txtDATA_REG.TabIndex = 6
        Me.txtDATA_REG.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtDATA_REG.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'txtDATA_DOC
        '
        Me.txtDATA_DOC.Location = New System.Drawing.Point(241, 25)
        Me.txtDATA_DOC.Mask = "00/00/0000"
        Me.txtDATA_DOC.MaxLength = 10
        Me.txtDATA_DOC.Name = "txtDATA_DOC"
        Me.txtDATA_DOC.Numeric = True
        Me.txtDATA_DOC.Size = New System.Drawing.Size(115, 20)
        Me.txtDATA_DOC.TabIndex = 4
        Me.txtDATA_DOC.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtDATA_DOC.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'OfficeFormAdorner1
        '
        Me.OfficeFormAdorner1.Form = Me
        Me.OfficeFormAdorner1.VisualStyle = Janus.Windows.Ribbon.VisualStyle.Office2007
        '
        'frmFR
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(521, 145)
        Me.ControlBox = False
        Me.Controls.Add(Me.txtDATA_REG)
        Me.Controls.Add(Me.txtDATA_DOC)
        Me.Controls.Add(Me.chkOP_REV_CHARGE)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.chkIVA_NON_ESPOSTA)
        Me.Controls.Add(Me.chkDOC_RIEPILOGATIVO)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.chkAUTOFATTURA)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtIMPORTO)
        Me.Controls.Add(Me.txtIMPOSTA)
        Me.Controls.Add(Me.txtPARTITA_IVA)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmFR"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "FR - Fatture ricevute Documenti riepilogativi"
        CType(Me.OfficeFormAdorner1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdCancel As Janus.Windows.EditControls.UIButton
    Friend WithEvents cmdOK As Janus.Windows.EditControls.UIButton
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkAUTOFATTURA As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtIMPORTO As Janus.Windows.GridEX.EditControls.NumericEditBox
    Friend WithEvents txtIMPOSTA As Janus.Windows.GridEX.EditControls.NumericEditBox
    Friend WithEvents txtPARTITA_IVA As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents chkDOC_RIEPILOGATIVO As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents chkIVA_NON_ESPOSTA As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents chkOP_REV_CHARGE As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents txtDATA_REG As Janus.Windows.GridEX.EditControls.MaskedEditBox
    Friend WithEvents txtDATA_DOC As Janus.Windows.GridEX.EditControls.MaskedEditBox
    Friend WithEvents OfficeFormAdorner1 As Janus.Windows.Ribbon.OfficeFormAdorner
End Class
