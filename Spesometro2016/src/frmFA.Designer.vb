<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFA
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
        Me.components = New System.ComponentModel.Container()
        Dim UIComboBoxItem1 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UIComboBoxItem2 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UIComboBoxItem3 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UIComboBoxItem4 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UIComboBoxItem5 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UIComboBoxItem6 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Me.cmdCancel = New Janus.Windows.EditControls.UIButton()
        Me.cmdOK = New Janus.Windows.EditControls.UIButton()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtPARTITA_IVA = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtCODICE_FISCALE = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.chkDOC_RIEPILOGATIVO = New Janus.Windows.EditControls.UICheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtN_ATTIVE = New Janus.Windows.GridEX.EditControls.NumericEditBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtN_PASSIVE = New Janus.Windows.GridEX.EditControls.NumericEditBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.cmbNOLEGGIO = New Janus.Windows.EditControls.UIComboBox()
        Me.UiGroupBox2 = New Janus.Windows.EditControls.UIGroupBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txtA_IMPONIBILE = New Janus.Windows.GridEX.EditControls.NumericEditBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.txtA_IMPOSTA = New Janus.Windows.GridEX.EditControls.NumericEditBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.txtA_IVA_NO_ESPOSTA = New Janus.Windows.GridEX.EditControls.NumericEditBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.txtA_NC = New Janus.Windows.GridEX.EditControls.NumericEditBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.txtA_IMPOSTA_NC = New Janus.Windows.GridEX.EditControls.NumericEditBox()
        Me.UiGroupBox8 = New Janus.Windows.EditControls.UIGroupBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.txtP_IMPONIBILE = New Janus.Windows.GridEX.EditControls.NumericEditBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.txtP_IMPOSTA = New Janus.Windows.GridEX.EditControls.NumericEditBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.txtP_IVA_NO_ESPOSTA = New Janus.Windows.GridEX.EditControls.NumericEditBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.txtP_NC = New Janus.Windows.GridEX.EditControls.NumericEditBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.txtP_IMPOSTA_NC = New Janus.Windows.GridEX.EditControls.NumericEditBox()
        Me.OfficeFormAdorner1 = New Janus.Windows.Ribbon.OfficeFormAdorner(Me.components)
        CType(Me.UiGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox2.SuspendLayout()
        CType(Me.UiGroupBox8, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox8.SuspendLayout()
        CType(Me.OfficeFormAdorner1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(109, 317)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(91, 21)
        Me.cmdCancel.TabIndex = 14
        Me.cmdCancel.Text = "&Annulla"
        Me.cmdCancel.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(12, 317)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(91, 21)
        Me.cmdOK.TabIndex = 13
        Me.cmdOK.Text = "&Ok"
        Me.cmdOK.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.White
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(12, 9)
        Me.Label3.Name = "Label3"
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "1 - Partita IVA:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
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
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.White
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(102, 9)
        Me.Label12.Name = "Label12"
        Me.Label12.TabIndex = 2
        Me.Label12.Text = "2 - Codice fiscale"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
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
        'chkDOC_RIEPILOGATIVO
        '
        Me.chkDOC_RIEPILOGATIVO.Location = New System.Drawing.Point(276, 21)
        Me.chkDOC_RIEPILOGATIVO.Name = "chkDOC_RIEPILOGATIVO"
        Me.chkDOC_RIEPILOGATIVO.Size = New System.Drawing.Size(160, 27)
        Me.chkDOC_RIEPILOGATIVO.TabIndex = 4
        Me.chkDOC_RIEPILOGATIVO.Text = "3 - Docum. Riepilog."
        Me.chkDOC_RIEPILOGATIVO.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.White
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 54)
        Me.Label1.Name = "Label1"
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "4 - N. Op. Attive"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtN_ATTIVE
        '
        Me.txtN_ATTIVE.DecimalDigits = 0
        Me.txtN_ATTIVE.Location = New System.Drawing.Point(12, 70)
        Me.txtN_ATTIVE.Name = "txtN_ATTIVE"
        Me.txtN_ATTIVE.Size = New System.Drawing.Size(87, 20)
        Me.txtN_ATTIVE.TabIndex = 6
        Me.txtN_ATTIVE.Text = "0"
        Me.txtN_ATTIVE.Value = 0
        Me.txtN_ATTIVE.ValueType = Janus.Windows.GridEX.NumericEditValueType.Int32
        Me.txtN_ATTIVE.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.White
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(102, 54)
        Me.Label2.Name = "Label2"
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "5 - N. Op. Passive"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtN_PASSIVE
        '
        Me.txtN_PASSIVE.DecimalDigits = 0
        Me.txtN_PASSIVE.Location = New System.Drawing.Point(105, 70)
        Me.txtN_PASSIVE.Name = "txtN_PASSIVE"
        Me.txtN_PASSIVE.Size = New System.Drawing.Size(87, 20)
        Me.txtN_PASSIVE.TabIndex = 8
        Me.txtN_PASSIVE.Text = "0"
        Me.txtN_PASSIVE.Value = 0
        Me.txtN_PASSIVE.ValueType = Janus.Windows.GridEX.NumericEditValueType.Int32
        Me.txtN_PASSIVE.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.White
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(204, 54)
        Me.Label11.Name = "Label11"
        Me.Label11.TabIndex = 9
        Me.Label11.Text = "6 - Noleggio Leasing"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbNOLEGGIO
        '
        Me.cmbNOLEGGIO.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        UIComboBoxItem1.FormatStyle.Alpha = 0
        UIComboBoxItem1.IsSeparator = False
        UIComboBoxItem1.Text = ""
        UIComboBoxItem1.Value = ""
        UIComboBoxItem2.FormatStyle.Alpha = 0
        UIComboBoxItem2.IsSeparator = False
        UIComboBoxItem2.Text = "A=AUTO"
        UIComboBoxItem2.Value = "A"
        UIComboBoxItem3.FormatStyle.Alpha = 0
        UIComboBoxItem3.IsSeparator = False
        UIComboBoxItem3.Text = "B=CARAVAN"
        UIComboBoxItem3.Value = "B"
        UIComboBoxItem4.FormatStyle.Alpha = 0
        UIComboBoxItem4.IsSeparator = False
        UIComboBoxItem4.Text = "C=ALTRI"
        UIComboBoxItem4.Value = "C"
        UIComboBoxItem5.FormatStyle.Alpha = 0
        UIComboBoxItem5.IsSeparator = False
        UIComboBoxItem5.Text = "D=UNITA' DIPORTO"
        UIComboBoxItem5.Value = "D"
        UIComboBoxItem6.FormatStyle.Alpha = 0
        UIComboBoxItem6.IsSeparator = False
        UIComboBoxItem6.Text = "E=AEROBOBILI"
        UIComboBoxItem6.Value = "E"
        Me.cmbNOLEGGIO.Items.AddRange(New Janus.Windows.EditControls.UIComboBoxItem() {UIComboBoxItem1, UIComboBoxItem2, UIComboBoxItem3, UIComboBoxItem4, UIComboBoxItem5, UIComboBoxItem6})
        Me.cmbNOLEGGIO.Location = New System.Drawing.Point(207, 70)
        Me.cmbNOLEGGIO.Name = "cmbNOLEGGIO"
        Me.cmbNOLEGGIO.Size = New System.Drawing.Size(117, 20)
        Me.cmbNOLEGGIO.TabIndex = 10
        Me.cmbNOLEGGIO.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
        '
        'UiGroupBox2
        '
        Me.UiGroupBox2.Controls.Add(Me.txtA_IMPONIBILE)
        Me.UiGroupBox2.Controls.Add(Me.Label20)
        Me.UiGroupBox2.Controls.Add(Me.txtA_IMPOSTA)
        Me.UiGroupBox2.Controls.Add(Me.Label21)
        Me.UiGroupBox2.Controls.Add(Me.txtA_IVA_NO_ESPOSTA)
        Me.UiGroupBox2.Controls.Add(Me.Label22)
        Me.UiGroupBox2.Controls.Add(Me.txtA_NC)
        Me.UiGroupBox2.Controls.Add(Me.Label23)
        Me.UiGroupBox2.Controls.Add(Me.txtA_IMPOSTA_NC)
        Me.UiGroupBox2.Controls.Add(Me.Label24)
        Me.UiGroupBox2.Location = New System.Drawing.Point(12, 100)
        Me.UiGroupBox2.Name = "UiGroupBox2"
        Me.UiGroupBox2.Size = New System.Drawing.Size(606, 101)
        Me.UiGroupBox2.TabIndex = 11
        Me.UiGroupBox2.Text = "OPERAZIONI ATTIVE"
        Me.UiGroupBox2.TextAlignment = Janus.Windows.EditControls.TextAlignment.Far
        Me.UiGroupBox2.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2007
        '
        'txtA_IMPONIBILE
        '
        Me.txtA_IMPONIBILE.DecimalDigits = 0
        Me.txtA_IMPONIBILE.Location = New System.Drawing.Point(200, 19)
        Me.txtA_IMPONIBILE.Name = "txtA_IMPONIBILE"
        Me.txtA_IMPONIBILE.Size = New System.Drawing.Size(104, 20)
        Me.txtA_IMPONIBILE.TabIndex = 1
        Me.txtA_IMPONIBILE.Text = "0"
        Me.txtA_IMPONIBILE.Value = CType(0, Long)
        Me.txtA_IMPONIBILE.ValueType = Janus.Windows.GridEX.NumericEditValueType.LongInteger
        Me.txtA_IMPONIBILE.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.BackColor = System.Drawing.Color.White
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(6, 23)
        Me.Label20.Name = "Label20"
        Me.Label20.TabIndex = 0
        Me.Label20.Text = "7 - Imponibile, non imp., esenti"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtA_IMPOSTA
        '
        Me.txtA_IMPOSTA.DecimalDigits = 0
        Me.txtA_IMPOSTA.Location = New System.Drawing.Point(494, 19)
        Me.txtA_IMPOSTA.Name = "txtA_IMPOSTA"
        Me.txtA_IMPOSTA.Size = New System.Drawing.Size(104, 20)
        Me.txtA_IMPOSTA.TabIndex = 3
        Me.txtA_IMPOSTA.Text = "0"
        Me.txtA_IMPOSTA.Value = CType(0, Long)
        Me.txtA_IMPOSTA.ValueType = Janus.Windows.GridEX.NumericEditValueType.LongInteger
        Me.txtA_IMPOSTA.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.BackColor = System.Drawing.Color.White
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(318, 23)
        Me.Label21.Name = "Label21"
        Me.Label21.TabIndex = 2
        Me.Label21.Text = "8 - Imposta"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtA_IVA_NO_ESPOSTA
        '
        Me.txtA_IVA_NO_ESPOSTA.DecimalDigits = 0
        Me.txtA_IVA_NO_ESPOSTA.Location = New System.Drawing.Point(200, 45)
        Me.txtA_IVA_NO_ESPOSTA.Name = "txtA_IVA_NO_ESPOSTA"
        Me.txtA_IVA_NO_ESPOSTA.Size = New System.Drawing.Size(104, 20)
        Me.txtA_IVA_NO_ESPOSTA.TabIndex = 5
        Me.txtA_IVA_NO_ESPOSTA.Text = "0"
        Me.txtA_IVA_NO_ESPOSTA.Value = CType(0, Long)
        Me.txtA_IVA_NO_ESPOSTA.ValueType = Janus.Windows.GridEX.NumericEditValueType.LongInteger
        Me.txtA_IVA_NO_ESPOSTA.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.BackColor = System.Drawing.Color.White
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(6, 49)
        Me.Label22.Name = "Label22"
        Me.Label22.TabIndex = 4
        Me.Label22.Text = "9 - Oper. con IVA non esposta"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtA_NC
        '
        Me.txtA_NC.DecimalDigits = 0
        Me.txtA_NC.Location = New System.Drawing.Point(200, 71)
        Me.txtA_NC.Name = "txtA_NC"
        Me.txtA_NC.Size = New System.Drawing.Size(104, 20)
        Me.txtA_NC.TabIndex = 7
        Me.txtA_NC.Text = "0"
        Me.txtA_NC.Value = CType(0, Long)
        Me.txtA_NC.ValueType = Janus.Windows.GridEX.NumericEditValueType.LongInteger
        Me.txtA_NC.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.BackColor = System.Drawing.Color.White
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(6, 75)
        Me.Label23.Name = "Label23"
        Me.Label23.TabIndex = 6
        Me.Label23.Text = "10 - Note di variazione"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtA_IMPOSTA_NC
        '
        Me.txtA_IMPOSTA_NC.DecimalDigits = 0
        Me.txtA_IMPOSTA_NC.Location = New System.Drawing.Point(494, 71)
        Me.txtA_IMPOSTA_NC.Name = "txtA_IMPOSTA_NC"
        Me.txtA_IMPOSTA_NC.Size = New System.Drawing.Size(104, 20)
        Me.txtA_IMPOSTA_NC.TabIndex = 9
        Me.txtA_IMPOSTA_NC.Text = "0"
        Me.txtA_IMPOSTA_NC.Value = CType(0, Long)
        Me.txtA_IMPOSTA_NC.ValueType = Janus.Windows.GridEX.NumericEditValueType.LongInteger
        Me.txtA_IMPOSTA_NC.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.BackColor = System.Drawing.Color.White
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(318, 75)
        Me.Label24.Name = "Label24"
        Me.Label24.TabIndex = 8
        Me.Label24.Text = "11 - Imposta note di variazione"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'UiGroupBox8
        '
        Me.UiGroupBox8.Controls.Add(Me.txtP_IMPONIBILE)
        Me.UiGroupBox8.Controls.Add(Me.Label25)
        Me.UiGroupBox8.Controls.Add(Me.txtP_IMPOSTA)
        Me.UiGroupBox8.Controls.Add(Me.Label26)
        Me.UiGroupBox8.Controls.Add(Me.txtP_IVA_NO_ESPOSTA)
        Me.UiGroupBox8.Controls.Add(Me.Label27)
        Me.UiGroupBox8.Controls.Add(Me.txtP_NC)
        Me.UiGroupBox8.Controls.Add(Me.Label28)
        Me.UiGroupBox8.Controls.Add(Me.txtP_IMPOSTA_NC)
        Me.UiGroupBox8.Controls.Add(Me.Label29)
        Me.UiGroupBox8.Location = New System.Drawing.Point(12, 207)
        Me.UiGroupBox8.Name = "UiGroupBox8"
        Me.UiGroupBox8.Size = New System.Drawing.Size(606, 101)
        Me.UiGroupBox8.TabIndex = 12
        Me.UiGroupBox8.Text = "OPERAZIONI PASSIVE"
        Me.UiGroupBox8.TextAlignment = Janus.Windows.EditControls.TextAlignment.Far
        Me.UiGroupBox8.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2007
        '
        'txtP_IMPONIBILE
        '
        Me.txtP_IMPONIBILE.DecimalDigits = 0
        Me.txtP_IMPONIBILE.Location = New System.Drawing.Point(200, 19)
        Me.txtP_IMPONIBILE.Name = "txtP_IMPONIBILE"
        Me.txtP_IMPONIBILE.Size = New System.Drawing.Size(104, 20)
        Me.txtP_IMPONIBILE.TabIndex = 1
        Me.txtP_IMPONIBILE.Text = "0"
        Me.txtP_IMPONIBILE.Value = CType(0, Long)
        Me.txtP_IMPONIBILE.ValueType = Janus.Windows.GridEX.NumericEditValueType.LongInteger
        Me.txtP_IMPONIBILE.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.BackColor = System.Drawing.Color.White
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(6, 23)
        Me.Label25.Name = "Label25"
        Me.Label25.TabIndex = 0
        Me.Label25.Text = "12 - Imponibile, non imp., esenti"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtP_IMPOSTA
        '
        Me.txtP_IMPOSTA.DecimalDigits = 0
        Me.txtP_IMPOSTA.Location = New System.Drawing.Point(494, 19)
        Me.txtP_IMPOSTA.Name = "txtP_IMPOSTA"
        Me.txtP_IMPOSTA.Size = New System.Drawing.Size(104, 20)
        Me.txtP_IMPOSTA.TabIndex = 3
        Me.txtP_IMPOSTA.Text = "0"
        Me.txtP_IMPOSTA.Value = CType(0, Long)
        Me.txtP_IMPOSTA.ValueType = Janus.Windows.GridEX.NumericEditValueType.LongInteger
        Me.txtP_IMPOSTA.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.BackColor = System.Drawing.Color.White
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(318, 23)
        Me.Label26.Name = "Label26"
        Me.Label26.TabIndex = 2
        Me.Label26.Text = "13 - Imposta"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtP_IVA_NO_ESPOSTA
        '
        Me.txtP_IVA_NO_ESPOSTA.DecimalDigits = 0
        Me.txtP_IVA_NO_ESPOSTA.Location = New System.Drawing.Point(200, 45)
        Me.txtP_IVA_NO_ESPOSTA.Name = "txtP_IVA_NO_ESPOSTA"
        Me.txtP_IVA_NO_ESPOSTA.Size = New System.Drawing.Size(104, 20)
        Me.txtP_IVA_NO_ESPOSTA.TabIndex = 5
        Me.txtP_IVA_NO_ESPOSTA.Text = "0"
        Me.txtP_IVA_NO_ESPOSTA.Value = CType(0, Long)
        Me.txtP_IVA_NO_ESPOSTA.ValueType = Janus.Windows.GridEX.NumericEditValueType.LongInteger
        Me.txtP_IVA_NO_ESPOSTA.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.BackColor = System.Drawing.Color.White
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(6, 49)
        Me.Label27.Name = "Label27"
        Me.Label27.TabIndex = 4
        Me.Label27.Text = "14 - Oper. con IVA non esposta"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtP_NC
        '
        Me.txtP_NC.DecimalDigits = 0
        Me.txtP_NC.Location = New System.Drawing.Point(200, 71)
        Me.txtP_NC.Name = "txtP_NC"
        Me.txtP_NC.Size = New System.Drawing.Size(104, 20)
        Me.txtP_NC.TabIndex = 7
        Me.txtP_NC.Text = "0"
        Me.txtP_NC.Value = CType(0, Long)
        Me.txtP_NC.ValueType = Janus.Windows.GridEX.NumericEditValueType.LongInteger
        Me.txtP_NC.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.BackColor = System.Drawing.Color.White
        Me.Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(6, 75)
        Me.Label28.Name = "Label28"
        Me.Label28.TabIndex = 6
        Me.Label28.Text = "15 - Note di variazione"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtP_IMPOSTA_NC
        '
        Me.txtP_IMPOSTA_NC.DecimalDigits = 0
        Me.txtP_IMPOSTA_NC.Location = New System.Drawing.Point(494, 71)
        Me.txtP_IMPOSTA_NC.Name = "txtP_IMPOSTA_NC"
        Me.txtP_IMPOSTA_NC.Size = New System.Drawing.Size(104, 20)
        Me.txtP_IMPOSTA_NC.TabIndex = 9
        Me.txtP_IMPOSTA_NC.Text = "0"
        Me.txtP_IMPOSTA_NC.Value = CType(0, Long)
        Me.txtP_IMPOSTA_NC.ValueType = Janus.Windows.GridEX.NumericEditValueType.LongInteger
        Me.txtP_IMPOSTA_NC.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.BackColor = System.Drawing.Color.White
        Me.Label29.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.Location = New System.Drawing.Point(318, 75)
        Me.Label29.Name = "Label29"
        Me.Label29.TabIndex = 8
        Me.Label29.Text = "16 - Imposta note di variazione"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'OfficeFormAdorner1
        '
        Me.OfficeFormAdorner1.Form = Me
        Me.OfficeFormAdorner1.VisualStyle = Janus.Windows.Ribbon.VisualStyle.Office2007
        '
        'frmFA
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(630, 350)
        Me.ControlBox = False
        Me.Controls.Add(Me.UiGroupBox8)
        Me.Controls.Add(Me.UiGroupBox2)
        Me.Controls.Add(Me.cmbNOLEGGIO)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.txtN_PASSIVE)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtN_ATTIVE)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.chkDOC_RIEPILOGATIVO)
        Me.Controls.Add(Me.txtCODICE_FISCALE)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.txtPARTITA_IVA)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmFA"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "FA - Operazioni documentate da fattura esposte in forma aggregata"
        CType(Me.UiGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox2.ResumeLayout(False)
        Me.UiGroupBox2.PerformLayout()
        CType(Me.UiGroupBox8, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox8.ResumeLayout(False)
        Me.UiGroupBox8.PerformLayout()
        CType(Me.OfficeFormAdorner1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdCancel As Janus.Windows.EditControls.UIButton
    Friend WithEvents cmdOK As Janus.Windows.EditControls.UIButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtPARTITA_IVA As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtCODICE_FISCALE As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents chkDOC_RIEPILOGATIVO As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtN_ATTIVE As Janus.Windows.GridEX.EditControls.NumericEditBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtN_PASSIVE As Janus.Windows.GridEX.EditControls.NumericEditBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents cmbNOLEGGIO As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents UiGroupBox2 As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents txtA_IMPONIBILE As Janus.Windows.GridEX.EditControls.NumericEditBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents txtA_IMPOSTA As Janus.Windows.GridEX.EditControls.NumericEditBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents txtA_IVA_NO_ESPOSTA As Janus.Windows.GridEX.EditControls.NumericEditBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents txtA_NC As Janus.Windows.GridEX.EditControls.NumericEditBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents txtA_IMPOSTA_NC As Janus.Windows.GridEX.EditControls.NumericEditBox
    Friend WithEvents UiGroupBox8 As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents txtP_IMPONIBILE As Janus.Windows.GridEX.EditControls.NumericEditBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents txtP_IMPOSTA As Janus.Windows.GridEX.EditControls.NumericEditBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents txtP_IVA_NO_ESPOSTA As Janus.Windows.GridEX.EditControls.NumericEditBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents txtP_NC As Janus.Windows.GridEX.EditControls.NumericEditBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents txtP_IMPOSTA_NC As Janus.Windows.GridEX.EditControls.NumericEditBox
    Friend WithEvents OfficeFormAdorner1 As Janus.Windows.Ribbon.OfficeFormAdorner
End Class
