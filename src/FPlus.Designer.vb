<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FPlus
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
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

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.BtnClose = New System.Windows.Forms.Button()
        Me.btnWrite12 = New System.Windows.Forms.Button()
        Me.btnRead12 = New System.Windows.Forms.Button()
        Me.LblNumber = New System.Windows.Forms.Label()
        Me.GrpThres1 = New System.Windows.Forms.GroupBox()
        Me.NudTarget1Apport = New System.Windows.Forms.NumericUpDown()
        Me.lblApport1 = New System.Windows.Forms.Label()
        Me.LabelTime1Unit = New System.Windows.Forms.Label()
        Me.TxtValue1 = New System.Windows.Forms.TextBox()
        Me.NudTime1 = New System.Windows.Forms.NumericUpDown()
        Me.LabelTime1 = New System.Windows.Forms.Label()
        Me.LblValue1 = New System.Windows.Forms.Label()
        Me.CmbTarget1 = New System.Windows.Forms.ComboBox()
        Me.LblTarget1 = New System.Windows.Forms.Label()
        Me.GrpThres2 = New System.Windows.Forms.GroupBox()
        Me.NudTarget2Apport = New System.Windows.Forms.NumericUpDown()
        Me.lblApport2 = New System.Windows.Forms.Label()
        Me.LabelTime2Unit = New System.Windows.Forms.Label()
        Me.TxtValue2 = New System.Windows.Forms.TextBox()
        Me.NudTime2 = New System.Windows.Forms.NumericUpDown()
        Me.LabelTime2 = New System.Windows.Forms.Label()
        Me.LblValue2 = New System.Windows.Forms.Label()
        Me.CmbTarget2 = New System.Windows.Forms.ComboBox()
        Me.LblTarget2 = New System.Windows.Forms.Label()
        Me.LblMSec = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.NudLogging = New System.Windows.Forms.NumericUpDown()
        Me.LblLogging = New System.Windows.Forms.Label()
        Me.CmbLpf = New System.Windows.Forms.ComboBox()
        Me.LblLpf = New System.Windows.Forms.Label()
        Me.NudApportion = New System.Windows.Forms.NumericUpDown()
        Me.LblApport = New System.Windows.Forms.Label()
        Me.LblTxinterval = New System.Windows.Forms.Label()
        Me.CmbInterval = New System.Windows.Forms.ComboBox()
        Me.LblCountsMode = New System.Windows.Forms.Label()
        Me.CmbCounts = New System.Windows.Forms.ComboBox()
        Me.CmbHpf = New System.Windows.Forms.ComboBox()
        Me.LblHpf = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.NudThreshold = New System.Windows.Forms.NumericUpDown()
        Me.LblThreshold = New System.Windows.Forms.Label()
        Me.LblGain = New System.Windows.Forms.Label()
        Me.CmbGain = New System.Windows.Forms.ComboBox()
        Me.CmbNumber = New System.Windows.Forms.ComboBox()
        Me.LblAxies = New System.Windows.Forms.Label()
        Me.CmbAxis = New System.Windows.Forms.ComboBox()
        Me.grpTouch = New System.Windows.Forms.GroupBox()
        Me.LabelTouchThresUnit = New System.Windows.Forms.Label()
        Me.LabelTouchEngThresUnit = New System.Windows.Forms.Label()
        Me.NudTouchEngThres = New System.Windows.Forms.NumericUpDown()
        Me.LabelTouchEngThres = New System.Windows.Forms.Label()
        Me.LabelTouchOutUnit = New System.Windows.Forms.Label()
        Me.NudTouchOut = New System.Windows.Forms.NumericUpDown()
        Me.NudTouchCount = New System.Windows.Forms.NumericUpDown()
        Me.LabelTouchCount = New System.Windows.Forms.Label()
        Me.NudTouchThres = New System.Windows.Forms.NumericUpDown()
        Me.LabelTouchOut = New System.Windows.Forms.Label()
        Me.LabelTouchThres = New System.Windows.Forms.Label()
        Me.pnlMeasure = New System.Windows.Forms.Panel()
        Me.cmbLoggingMode = New System.Windows.Forms.ComboBox()
        Me.LblLoggingMode = New System.Windows.Forms.Label()
        Me.grpProduct = New System.Windows.Forms.GroupBox()
        Me.grpMeasurementTrigger = New System.Windows.Forms.GroupBox()
        Me.rbTriggerPc = New System.Windows.Forms.RadioButton()
        Me.rbTriggerPio = New System.Windows.Forms.RadioButton()
        Me.grpSd = New System.Windows.Forms.GroupBox()
        Me.chkUseSd = New System.Windows.Forms.CheckBox()
        Me.lblOverwTitle = New System.Windows.Forms.Label()
        Me.rbOverwDisable = New System.Windows.Forms.RadioButton()
        Me.rbOverwEnable = New System.Windows.Forms.RadioButton()
        Me.btnWrite3 = New System.Windows.Forms.Button()
        Me.btnRead3 = New System.Windows.Forms.Button()
        Me.gbxPlus3 = New System.Windows.Forms.GroupBox()
        Me.picHelpTouchEngThres = New System.Windows.Forms.PictureBox()
        Me.tipTouch = New System.Windows.Forms.ToolTip(Me.components)
        Me.GrpThres1.SuspendLayout()
        CType(Me.NudTarget1Apport, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NudTime1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpThres2.SuspendLayout()
        CType(Me.NudTarget2Apport, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NudTime2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NudLogging, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NudApportion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NudThreshold, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpTouch.SuspendLayout()
        CType(Me.NudTouchEngThres, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NudTouchOut, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NudTouchCount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NudTouchThres, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlMeasure.SuspendLayout()
        Me.grpProduct.SuspendLayout()
        Me.grpMeasurementTrigger.SuspendLayout()
        Me.grpSd.SuspendLayout()
        Me.gbxPlus3.SuspendLayout()
        CType(Me.picHelpTouchEngThres, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BtnClose
        '
        Me.BtnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnClose.Location = New System.Drawing.Point(419, 554)
        Me.BtnClose.Margin = New System.Windows.Forms.Padding(2)
        Me.BtnClose.Name = "BtnClose"
        Me.BtnClose.Size = New System.Drawing.Size(102, 32)
        Me.BtnClose.TabIndex = 31
        Me.BtnClose.Text = "Close dialog(&C)"
        Me.BtnClose.UseVisualStyleBackColor = True
        '
        'btnWrite12
        '
        Me.btnWrite12.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnWrite12.Location = New System.Drawing.Point(266, 532)
        Me.btnWrite12.Margin = New System.Windows.Forms.Padding(2)
        Me.btnWrite12.Name = "btnWrite12"
        Me.btnWrite12.Size = New System.Drawing.Size(84, 24)
        Me.btnWrite12.TabIndex = 30
        Me.btnWrite12.Text = "Writing"
        Me.btnWrite12.UseVisualStyleBackColor = True
        '
        'btnRead12
        '
        Me.btnRead12.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRead12.Location = New System.Drawing.Point(138, 532)
        Me.btnRead12.Margin = New System.Windows.Forms.Padding(2)
        Me.btnRead12.Name = "btnRead12"
        Me.btnRead12.Size = New System.Drawing.Size(84, 24)
        Me.btnRead12.TabIndex = 29
        Me.btnRead12.Text = "Confirm"
        Me.btnRead12.UseVisualStyleBackColor = True
        '
        'LblNumber
        '
        Me.LblNumber.Location = New System.Drawing.Point(6, 15)
        Me.LblNumber.Name = "LblNumber"
        Me.LblNumber.Size = New System.Drawing.Size(120, 12)
        Me.LblNumber.TabIndex = 0
        Me.LblNumber.Text = "Setting number"
        Me.LblNumber.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GrpThres1
        '
        Me.GrpThres1.Controls.Add(Me.NudTarget1Apport)
        Me.GrpThres1.Controls.Add(Me.lblApport1)
        Me.GrpThres1.Controls.Add(Me.LabelTime1Unit)
        Me.GrpThres1.Controls.Add(Me.TxtValue1)
        Me.GrpThres1.Controls.Add(Me.NudTime1)
        Me.GrpThres1.Controls.Add(Me.LabelTime1)
        Me.GrpThres1.Controls.Add(Me.LblValue1)
        Me.GrpThres1.Controls.Add(Me.CmbTarget1)
        Me.GrpThres1.Controls.Add(Me.LblTarget1)
        Me.GrpThres1.Location = New System.Drawing.Point(23, 172)
        Me.GrpThres1.Name = "GrpThres1"
        Me.GrpThres1.Size = New System.Drawing.Size(463, 70)
        Me.GrpThres1.TabIndex = 2
        Me.GrpThres1.TabStop = False
        Me.GrpThres1.Text = "Threshold1 setting"
        '
        'NudTarget1Apport
        '
        Me.NudTarget1Apport.Location = New System.Drawing.Point(103, 43)
        Me.NudTarget1Apport.Maximum = New Decimal(New Integer() {9, 0, 0, 0})
        Me.NudTarget1Apport.Name = "NudTarget1Apport"
        Me.NudTarget1Apport.Size = New System.Drawing.Size(101, 19)
        Me.NudTarget1Apport.TabIndex = 36
        Me.NudTarget1Apport.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblApport1
        '
        Me.lblApport1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblApport1.Location = New System.Drawing.Point(16, 45)
        Me.lblApport1.Name = "lblApport1"
        Me.lblApport1.Size = New System.Drawing.Size(81, 12)
        Me.lblApport1.TabIndex = 35
        Me.lblApport1.Text = "Apportionment"
        Me.lblApport1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelTime1Unit
        '
        Me.LabelTime1Unit.AutoSize = True
        Me.LabelTime1Unit.Location = New System.Drawing.Point(396, 45)
        Me.LabelTime1Unit.Name = "LabelTime1Unit"
        Me.LabelTime1Unit.Size = New System.Drawing.Size(38, 12)
        Me.LabelTime1Unit.TabIndex = 34
        Me.LabelTime1Unit.Text = "x10ms"
        '
        'TxtValue1
        '
        Me.TxtValue1.Location = New System.Drawing.Point(332, 18)
        Me.TxtValue1.MaxLength = 8
        Me.TxtValue1.Name = "TxtValue1"
        Me.TxtValue1.Size = New System.Drawing.Size(113, 19)
        Me.TxtValue1.TabIndex = 3
        Me.TxtValue1.Text = "99999999"
        Me.TxtValue1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'NudTime1
        '
        Me.NudTime1.Location = New System.Drawing.Point(332, 43)
        Me.NudTime1.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.NudTime1.Name = "NudTime1"
        Me.NudTime1.Size = New System.Drawing.Size(58, 19)
        Me.NudTime1.TabIndex = 33
        Me.NudTime1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LabelTime1
        '
        Me.LabelTime1.Location = New System.Drawing.Point(206, 45)
        Me.LabelTime1.Name = "LabelTime1"
        Me.LabelTime1.Size = New System.Drawing.Size(120, 12)
        Me.LabelTime1.TabIndex = 32
        Me.LabelTime1.Text = "Signal output time"
        Me.LabelTime1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LblValue1
        '
        Me.LblValue1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LblValue1.Location = New System.Drawing.Point(210, 21)
        Me.LblValue1.Name = "LblValue1"
        Me.LblValue1.Size = New System.Drawing.Size(116, 12)
        Me.LblValue1.TabIndex = 2
        Me.LblValue1.Text = "Threshold value"
        Me.LblValue1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CmbTarget1
        '
        Me.CmbTarget1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbTarget1.FormattingEnabled = True
        Me.CmbTarget1.Items.AddRange(New Object() {"Amplitude", "Energy", "総和Energy"})
        Me.CmbTarget1.Location = New System.Drawing.Point(103, 18)
        Me.CmbTarget1.Name = "CmbTarget1"
        Me.CmbTarget1.Size = New System.Drawing.Size(101, 20)
        Me.CmbTarget1.TabIndex = 1
        '
        'LblTarget1
        '
        Me.LblTarget1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LblTarget1.Location = New System.Drawing.Point(16, 21)
        Me.LblTarget1.Name = "LblTarget1"
        Me.LblTarget1.Size = New System.Drawing.Size(81, 12)
        Me.LblTarget1.TabIndex = 0
        Me.LblTarget1.Text = "Target data"
        Me.LblTarget1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GrpThres2
        '
        Me.GrpThres2.Controls.Add(Me.NudTarget2Apport)
        Me.GrpThres2.Controls.Add(Me.lblApport2)
        Me.GrpThres2.Controls.Add(Me.LabelTime2Unit)
        Me.GrpThres2.Controls.Add(Me.TxtValue2)
        Me.GrpThres2.Controls.Add(Me.NudTime2)
        Me.GrpThres2.Controls.Add(Me.LabelTime2)
        Me.GrpThres2.Controls.Add(Me.LblValue2)
        Me.GrpThres2.Controls.Add(Me.CmbTarget2)
        Me.GrpThres2.Controls.Add(Me.LblTarget2)
        Me.GrpThres2.Location = New System.Drawing.Point(23, 248)
        Me.GrpThres2.Name = "GrpThres2"
        Me.GrpThres2.Size = New System.Drawing.Size(463, 70)
        Me.GrpThres2.TabIndex = 3
        Me.GrpThres2.TabStop = False
        Me.GrpThres2.Text = "Threshold2 setting"
        '
        'NudTarget2Apport
        '
        Me.NudTarget2Apport.Location = New System.Drawing.Point(103, 43)
        Me.NudTarget2Apport.Maximum = New Decimal(New Integer() {9, 0, 0, 0})
        Me.NudTarget2Apport.Name = "NudTarget2Apport"
        Me.NudTarget2Apport.Size = New System.Drawing.Size(101, 19)
        Me.NudTarget2Apport.TabIndex = 39
        Me.NudTarget2Apport.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblApport2
        '
        Me.lblApport2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblApport2.Location = New System.Drawing.Point(16, 45)
        Me.lblApport2.Name = "lblApport2"
        Me.lblApport2.Size = New System.Drawing.Size(81, 12)
        Me.lblApport2.TabIndex = 38
        Me.lblApport2.Text = "Apportionment"
        Me.lblApport2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelTime2Unit
        '
        Me.LabelTime2Unit.AutoSize = True
        Me.LabelTime2Unit.Location = New System.Drawing.Point(396, 45)
        Me.LabelTime2Unit.Name = "LabelTime2Unit"
        Me.LabelTime2Unit.Size = New System.Drawing.Size(38, 12)
        Me.LabelTime2Unit.TabIndex = 37
        Me.LabelTime2Unit.Text = "x10ms"
        '
        'TxtValue2
        '
        Me.TxtValue2.Location = New System.Drawing.Point(332, 18)
        Me.TxtValue2.MaxLength = 8
        Me.TxtValue2.Name = "TxtValue2"
        Me.TxtValue2.Size = New System.Drawing.Size(113, 19)
        Me.TxtValue2.TabIndex = 3
        Me.TxtValue2.Text = "99999999"
        Me.TxtValue2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'NudTime2
        '
        Me.NudTime2.Location = New System.Drawing.Point(332, 43)
        Me.NudTime2.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.NudTime2.Name = "NudTime2"
        Me.NudTime2.Size = New System.Drawing.Size(58, 19)
        Me.NudTime2.TabIndex = 36
        Me.NudTime2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LabelTime2
        '
        Me.LabelTime2.Location = New System.Drawing.Point(206, 45)
        Me.LabelTime2.Name = "LabelTime2"
        Me.LabelTime2.Size = New System.Drawing.Size(120, 12)
        Me.LabelTime2.TabIndex = 35
        Me.LabelTime2.Text = "Signal output time"
        Me.LabelTime2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LblValue2
        '
        Me.LblValue2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LblValue2.Location = New System.Drawing.Point(210, 21)
        Me.LblValue2.Name = "LblValue2"
        Me.LblValue2.Size = New System.Drawing.Size(116, 12)
        Me.LblValue2.TabIndex = 2
        Me.LblValue2.Text = "Threshold value"
        Me.LblValue2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CmbTarget2
        '
        Me.CmbTarget2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbTarget2.FormattingEnabled = True
        Me.CmbTarget2.Items.AddRange(New Object() {"Amplitude", "Energy", "総和Energy"})
        Me.CmbTarget2.Location = New System.Drawing.Point(103, 18)
        Me.CmbTarget2.Name = "CmbTarget2"
        Me.CmbTarget2.Size = New System.Drawing.Size(101, 20)
        Me.CmbTarget2.TabIndex = 1
        '
        'LblTarget2
        '
        Me.LblTarget2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LblTarget2.Location = New System.Drawing.Point(16, 21)
        Me.LblTarget2.Name = "LblTarget2"
        Me.LblTarget2.Size = New System.Drawing.Size(81, 12)
        Me.LblTarget2.TabIndex = 0
        Me.LblTarget2.Text = "Target data"
        Me.LblTarget2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LblMSec
        '
        Me.LblMSec.AutoSize = True
        Me.LblMSec.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LblMSec.Location = New System.Drawing.Point(383, 6)
        Me.LblMSec.Name = "LblMSec"
        Me.LblMSec.Size = New System.Drawing.Size(20, 12)
        Me.LblMSec.TabIndex = 9
        Me.LblMSec.Text = "ms"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label1.Location = New System.Drawing.Point(383, 32)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(24, 12)
        Me.Label1.TabIndex = 15
        Me.Label1.Text = "kHz"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label3.Location = New System.Drawing.Point(154, 32)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(24, 12)
        Me.Label3.TabIndex = 12
        Me.Label3.Text = "kHz"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("MS UI Gothic", 8.25!)
        Me.Label14.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label14.Location = New System.Drawing.Point(380, 110)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(35, 11)
        Me.Label14.TabIndex = 25
        Me.Label14.Text = "×0.1s"
        '
        'NudLogging
        '
        Me.NudLogging.Location = New System.Drawing.Point(320, 107)
        Me.NudLogging.Maximum = New Decimal(New Integer() {200, 0, 0, 0})
        Me.NudLogging.Minimum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.NudLogging.Name = "NudLogging"
        Me.NudLogging.Size = New System.Drawing.Size(54, 19)
        Me.NudLogging.TabIndex = 24
        Me.NudLogging.Tag = "0"
        Me.NudLogging.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NudLogging.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'LblLogging
        '
        Me.LblLogging.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LblLogging.Location = New System.Drawing.Point(233, 109)
        Me.LblLogging.Name = "LblLogging"
        Me.LblLogging.Size = New System.Drawing.Size(81, 12)
        Me.LblLogging.TabIndex = 23
        Me.LblLogging.Text = "Logging time"
        Me.LblLogging.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CmbLpf
        '
        Me.CmbLpf.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbLpf.FormattingEnabled = True
        Me.CmbLpf.Items.AddRange(New Object() {" 80 kHz", "100 kHz", "180 kHz", "200 kHz", "360 kHz", "400 kHz", "600 kHz", "1000 kHz"})
        Me.CmbLpf.Location = New System.Drawing.Point(320, 29)
        Me.CmbLpf.Name = "CmbLpf"
        Me.CmbLpf.Size = New System.Drawing.Size(57, 20)
        Me.CmbLpf.TabIndex = 14
        '
        'LblLpf
        '
        Me.LblLpf.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LblLpf.Location = New System.Drawing.Point(233, 32)
        Me.LblLpf.Name = "LblLpf"
        Me.LblLpf.Size = New System.Drawing.Size(81, 12)
        Me.LblLpf.TabIndex = 13
        Me.LblLpf.Text = "LPF selection"
        Me.LblLpf.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'NudApportion
        '
        Me.NudApportion.Location = New System.Drawing.Point(91, 81)
        Me.NudApportion.Maximum = New Decimal(New Integer() {9, 0, 0, 0})
        Me.NudApportion.Name = "NudApportion"
        Me.NudApportion.Size = New System.Drawing.Size(82, 19)
        Me.NudApportion.TabIndex = 22
        Me.NudApportion.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LblApport
        '
        Me.LblApport.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LblApport.Location = New System.Drawing.Point(4, 83)
        Me.LblApport.Name = "LblApport"
        Me.LblApport.Size = New System.Drawing.Size(81, 12)
        Me.LblApport.TabIndex = 21
        Me.LblApport.Text = "Apportionment"
        Me.LblApport.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LblTxinterval
        '
        Me.LblTxinterval.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LblTxinterval.Location = New System.Drawing.Point(233, 6)
        Me.LblTxinterval.Name = "LblTxinterval"
        Me.LblTxinterval.Size = New System.Drawing.Size(81, 12)
        Me.LblTxinterval.TabIndex = 7
        Me.LblTxinterval.Text = "Tran. interval"
        Me.LblTxinterval.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CmbInterval
        '
        Me.CmbInterval.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbInterval.FormattingEnabled = True
        Me.CmbInterval.Items.AddRange(New Object() {"1 msec", "10 msec", "20 msec", "50 msec", "100 msec", "500 msec", "1000 msec", "2000 msec", "5000 msec", "10000 msec", "15000 msec", "20000 msec"})
        Me.CmbInterval.Location = New System.Drawing.Point(320, 3)
        Me.CmbInterval.Name = "CmbInterval"
        Me.CmbInterval.Size = New System.Drawing.Size(57, 20)
        Me.CmbInterval.TabIndex = 8
        '
        'LblCountsMode
        '
        Me.LblCountsMode.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LblCountsMode.Location = New System.Drawing.Point(4, 58)
        Me.LblCountsMode.Name = "LblCountsMode"
        Me.LblCountsMode.Size = New System.Drawing.Size(81, 12)
        Me.LblCountsMode.TabIndex = 16
        Me.LblCountsMode.Text = "Counts mode"
        Me.LblCountsMode.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CmbCounts
        '
        Me.CmbCounts.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbCounts.FormattingEnabled = True
        Me.CmbCounts.Items.AddRange(New Object() {"0V交点", "しきい値"})
        Me.CmbCounts.Location = New System.Drawing.Point(91, 55)
        Me.CmbCounts.Name = "CmbCounts"
        Me.CmbCounts.Size = New System.Drawing.Size(82, 20)
        Me.CmbCounts.TabIndex = 17
        '
        'CmbHpf
        '
        Me.CmbHpf.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbHpf.FormattingEnabled = True
        Me.CmbHpf.Items.AddRange(New Object() {" 20 kHz", " 30 kHz", " 40 kHz", " 80 kHz", "100 kHz", "120 kHz", "200 kHz", "240 kHz"})
        Me.CmbHpf.Location = New System.Drawing.Point(91, 29)
        Me.CmbHpf.Name = "CmbHpf"
        Me.CmbHpf.Size = New System.Drawing.Size(57, 20)
        Me.CmbHpf.TabIndex = 11
        '
        'LblHpf
        '
        Me.LblHpf.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LblHpf.Location = New System.Drawing.Point(4, 32)
        Me.LblHpf.Name = "LblHpf"
        Me.LblHpf.Size = New System.Drawing.Size(81, 12)
        Me.LblHpf.TabIndex = 10
        Me.LblHpf.Text = "HPF selection"
        Me.LblHpf.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label6.Location = New System.Drawing.Point(154, 6)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(19, 12)
        Me.Label6.TabIndex = 6
        Me.Label6.Text = "dB"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label5.Location = New System.Drawing.Point(391, 58)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(11, 12)
        Me.Label5.TabIndex = 20
        Me.Label5.Text = "%"
        '
        'NudThreshold
        '
        Me.NudThreshold.Location = New System.Drawing.Point(320, 56)
        Me.NudThreshold.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.NudThreshold.Name = "NudThreshold"
        Me.NudThreshold.Size = New System.Drawing.Size(65, 19)
        Me.NudThreshold.TabIndex = 19
        Me.NudThreshold.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LblThreshold
        '
        Me.LblThreshold.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LblThreshold.Location = New System.Drawing.Point(233, 58)
        Me.LblThreshold.Name = "LblThreshold"
        Me.LblThreshold.Size = New System.Drawing.Size(81, 12)
        Me.LblThreshold.TabIndex = 18
        Me.LblThreshold.Text = "Amp. threshold"
        Me.LblThreshold.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LblGain
        '
        Me.LblGain.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LblGain.Location = New System.Drawing.Point(4, 6)
        Me.LblGain.Name = "LblGain"
        Me.LblGain.Size = New System.Drawing.Size(81, 12)
        Me.LblGain.TabIndex = 4
        Me.LblGain.Text = "Gain"
        Me.LblGain.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CmbGain
        '
        Me.CmbGain.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbGain.FormattingEnabled = True
        Me.CmbGain.Items.AddRange(New Object() {"0", "10", "20", "30", "40", "50"})
        Me.CmbGain.Location = New System.Drawing.Point(91, 3)
        Me.CmbGain.Name = "CmbGain"
        Me.CmbGain.Size = New System.Drawing.Size(57, 20)
        Me.CmbGain.TabIndex = 5
        '
        'CmbNumber
        '
        Me.CmbNumber.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbNumber.FormattingEnabled = True
        Me.CmbNumber.Location = New System.Drawing.Point(132, 12)
        Me.CmbNumber.Name = "CmbNumber"
        Me.CmbNumber.Size = New System.Drawing.Size(44, 20)
        Me.CmbNumber.TabIndex = 1
        '
        'LblAxies
        '
        Me.LblAxies.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LblAxies.Location = New System.Drawing.Point(4, 109)
        Me.LblAxies.Name = "LblAxies"
        Me.LblAxies.Size = New System.Drawing.Size(81, 12)
        Me.LblAxies.TabIndex = 26
        Me.LblAxies.Text = "Axis number"
        Me.LblAxies.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LblAxies.Visible = False
        '
        'CmbAxis
        '
        Me.CmbAxis.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbAxis.FormattingEnabled = True
        Me.CmbAxis.Items.AddRange(New Object() {"1", "2", "3", "4"})
        Me.CmbAxis.Location = New System.Drawing.Point(91, 106)
        Me.CmbAxis.Name = "CmbAxis"
        Me.CmbAxis.Size = New System.Drawing.Size(82, 20)
        Me.CmbAxis.TabIndex = 27
        Me.CmbAxis.Visible = False
        '
        'grpTouch
        '
        Me.grpTouch.Controls.Add(Me.picHelpTouchEngThres)
        Me.grpTouch.Controls.Add(Me.LabelTouchThresUnit)
        Me.grpTouch.Controls.Add(Me.LabelTouchEngThresUnit)
        Me.grpTouch.Controls.Add(Me.NudTouchEngThres)
        Me.grpTouch.Controls.Add(Me.LabelTouchEngThres)
        Me.grpTouch.Controls.Add(Me.LabelTouchOutUnit)
        Me.grpTouch.Controls.Add(Me.NudTouchOut)
        Me.grpTouch.Controls.Add(Me.NudTouchCount)
        Me.grpTouch.Controls.Add(Me.LabelTouchCount)
        Me.grpTouch.Controls.Add(Me.NudTouchThres)
        Me.grpTouch.Controls.Add(Me.LabelTouchOut)
        Me.grpTouch.Controls.Add(Me.LabelTouchThres)
        Me.grpTouch.Location = New System.Drawing.Point(23, 324)
        Me.grpTouch.Name = "grpTouch"
        Me.grpTouch.Size = New System.Drawing.Size(463, 70)
        Me.grpTouch.TabIndex = 32
        Me.grpTouch.TabStop = False
        Me.grpTouch.Text = "Touch sensor setting"
        '
        'LabelTouchThresUnit
        '
        Me.LabelTouchThresUnit.AutoSize = True
        Me.LabelTouchThresUnit.Location = New System.Drawing.Point(210, 47)
        Me.LabelTouchThresUnit.Name = "LabelTouchThresUnit"
        Me.LabelTouchThresUnit.Size = New System.Drawing.Size(22, 12)
        Me.LabelTouchThresUnit.TabIndex = 24
        Me.LabelTouchThresUnit.Text = "mV"
        '
        'LabelTouchEngThresUnit
        '
        Me.LabelTouchEngThresUnit.AutoSize = True
        Me.LabelTouchEngThresUnit.Location = New System.Drawing.Point(210, 20)
        Me.LabelTouchEngThresUnit.Name = "LabelTouchEngThresUnit"
        Me.LabelTouchEngThresUnit.Size = New System.Drawing.Size(11, 12)
        Me.LabelTouchEngThresUnit.TabIndex = 23
        Me.LabelTouchEngThresUnit.Text = "%"
        '
        'NudTouchEngThres
        '
        Me.NudTouchEngThres.DecimalPlaces = 1
        Me.NudTouchEngThres.Location = New System.Drawing.Point(146, 18)
        Me.NudTouchEngThres.Name = "NudTouchEngThres"
        Me.NudTouchEngThres.Size = New System.Drawing.Size(58, 19)
        Me.NudTouchEngThres.TabIndex = 22
        Me.NudTouchEngThres.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NudTouchEngThres.Value = New Decimal(New Integer() {40, 0, 0, 65536})
        '
        'LabelTouchEngThres
        '
        Me.LabelTouchEngThres.Location = New System.Drawing.Point(20, 20)
        Me.LabelTouchEngThres.Name = "LabelTouchEngThres"
        Me.LabelTouchEngThres.Size = New System.Drawing.Size(120, 12)
        Me.LabelTouchEngThres.TabIndex = 21
        Me.LabelTouchEngThres.Text = "Energy threshold"
        Me.LabelTouchEngThres.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelTouchOutUnit
        '
        Me.LabelTouchOutUnit.AutoSize = True
        Me.LabelTouchOutUnit.Location = New System.Drawing.Point(422, 20)
        Me.LabelTouchOutUnit.Name = "LabelTouchOutUnit"
        Me.LabelTouchOutUnit.Size = New System.Drawing.Size(38, 12)
        Me.LabelTouchOutUnit.TabIndex = 20
        Me.LabelTouchOutUnit.Text = "x10ms"
        '
        'NudTouchOut
        '
        Me.NudTouchOut.Location = New System.Drawing.Point(358, 18)
        Me.NudTouchOut.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.NudTouchOut.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NudTouchOut.Name = "NudTouchOut"
        Me.NudTouchOut.Size = New System.Drawing.Size(58, 19)
        Me.NudTouchOut.TabIndex = 19
        Me.NudTouchOut.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NudTouchOut.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'NudTouchCount
        '
        Me.NudTouchCount.BackColor = System.Drawing.SystemColors.Control
        Me.NudTouchCount.Location = New System.Drawing.Point(358, 44)
        Me.NudTouchCount.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.NudTouchCount.Name = "NudTouchCount"
        Me.NudTouchCount.Size = New System.Drawing.Size(58, 19)
        Me.NudTouchCount.TabIndex = 15
        Me.NudTouchCount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LabelTouchCount
        '
        Me.LabelTouchCount.Location = New System.Drawing.Point(232, 46)
        Me.LabelTouchCount.Name = "LabelTouchCount"
        Me.LabelTouchCount.Size = New System.Drawing.Size(120, 12)
        Me.LabelTouchCount.TabIndex = 14
        Me.LabelTouchCount.Text = "Number of detections"
        Me.LabelTouchCount.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'NudTouchThres
        '
        Me.NudTouchThres.Location = New System.Drawing.Point(146, 44)
        Me.NudTouchThres.Maximum = New Decimal(New Integer() {5000, 0, 0, 0})
        Me.NudTouchThres.Name = "NudTouchThres"
        Me.NudTouchThres.Size = New System.Drawing.Size(58, 19)
        Me.NudTouchThres.TabIndex = 17
        Me.NudTouchThres.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NudTouchThres.Value = New Decimal(New Integer() {150, 0, 0, 0})
        '
        'LabelTouchOut
        '
        Me.LabelTouchOut.Location = New System.Drawing.Point(253, 18)
        Me.LabelTouchOut.Name = "LabelTouchOut"
        Me.LabelTouchOut.Size = New System.Drawing.Size(99, 19)
        Me.LabelTouchOut.TabIndex = 18
        Me.LabelTouchOut.Text = "Signal output time"
        Me.LabelTouchOut.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelTouchThres
        '
        Me.LabelTouchThres.Location = New System.Drawing.Point(26, 44)
        Me.LabelTouchThres.Name = "LabelTouchThres"
        Me.LabelTouchThres.Size = New System.Drawing.Size(114, 19)
        Me.LabelTouchThres.TabIndex = 16
        Me.LabelTouchThres.Text = "Threshold"
        Me.LabelTouchThres.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'pnlMeasure
        '
        Me.pnlMeasure.Controls.Add(Me.cmbLoggingMode)
        Me.pnlMeasure.Controls.Add(Me.LblLoggingMode)
        Me.pnlMeasure.Controls.Add(Me.LblGain)
        Me.pnlMeasure.Controls.Add(Me.CmbGain)
        Me.pnlMeasure.Controls.Add(Me.LblAxies)
        Me.pnlMeasure.Controls.Add(Me.LblThreshold)
        Me.pnlMeasure.Controls.Add(Me.CmbAxis)
        Me.pnlMeasure.Controls.Add(Me.NudThreshold)
        Me.pnlMeasure.Controls.Add(Me.Label5)
        Me.pnlMeasure.Controls.Add(Me.LblMSec)
        Me.pnlMeasure.Controls.Add(Me.Label6)
        Me.pnlMeasure.Controls.Add(Me.Label1)
        Me.pnlMeasure.Controls.Add(Me.LblHpf)
        Me.pnlMeasure.Controls.Add(Me.Label3)
        Me.pnlMeasure.Controls.Add(Me.CmbHpf)
        Me.pnlMeasure.Controls.Add(Me.Label14)
        Me.pnlMeasure.Controls.Add(Me.CmbCounts)
        Me.pnlMeasure.Controls.Add(Me.NudLogging)
        Me.pnlMeasure.Controls.Add(Me.LblCountsMode)
        Me.pnlMeasure.Controls.Add(Me.LblLogging)
        Me.pnlMeasure.Controls.Add(Me.CmbInterval)
        Me.pnlMeasure.Controls.Add(Me.CmbLpf)
        Me.pnlMeasure.Controls.Add(Me.LblTxinterval)
        Me.pnlMeasure.Controls.Add(Me.LblLpf)
        Me.pnlMeasure.Controls.Add(Me.LblApport)
        Me.pnlMeasure.Controls.Add(Me.NudApportion)
        Me.pnlMeasure.Location = New System.Drawing.Point(23, 38)
        Me.pnlMeasure.Name = "pnlMeasure"
        Me.pnlMeasure.Size = New System.Drawing.Size(463, 128)
        Me.pnlMeasure.TabIndex = 33
        '
        'cmbLoggingMode
        '
        Me.cmbLoggingMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLoggingMode.FormattingEnabled = True
        Me.cmbLoggingMode.Items.AddRange(New Object() {" 80 kHz", "100 kHz", "180 kHz", "200 kHz", "360 kHz", "400 kHz", "600 kHz", "1000 kHz"})
        Me.cmbLoggingMode.Location = New System.Drawing.Point(320, 80)
        Me.cmbLoggingMode.Name = "cmbLoggingMode"
        Me.cmbLoggingMode.Size = New System.Drawing.Size(96, 20)
        Me.cmbLoggingMode.TabIndex = 29
        '
        'LblLoggingMode
        '
        Me.LblLoggingMode.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LblLoggingMode.Location = New System.Drawing.Point(233, 83)
        Me.LblLoggingMode.Name = "LblLoggingMode"
        Me.LblLoggingMode.Size = New System.Drawing.Size(81, 12)
        Me.LblLoggingMode.TabIndex = 28
        Me.LblLoggingMode.Text = "Logging mode"
        Me.LblLoggingMode.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'grpProduct
        '
        Me.grpProduct.Controls.Add(Me.LblNumber)
        Me.grpProduct.Controls.Add(Me.pnlMeasure)
        Me.grpProduct.Controls.Add(Me.GrpThres1)
        Me.grpProduct.Controls.Add(Me.grpTouch)
        Me.grpProduct.Controls.Add(Me.GrpThres2)
        Me.grpProduct.Controls.Add(Me.CmbNumber)
        Me.grpProduct.Location = New System.Drawing.Point(12, 116)
        Me.grpProduct.Name = "grpProduct"
        Me.grpProduct.Size = New System.Drawing.Size(509, 411)
        Me.grpProduct.TabIndex = 34
        Me.grpProduct.TabStop = False
        '
        'grpMeasurementTrigger
        '
        Me.grpMeasurementTrigger.Controls.Add(Me.rbTriggerPc)
        Me.grpMeasurementTrigger.Controls.Add(Me.rbTriggerPio)
        Me.grpMeasurementTrigger.Location = New System.Drawing.Point(6, 13)
        Me.grpMeasurementTrigger.Name = "grpMeasurementTrigger"
        Me.grpMeasurementTrigger.Size = New System.Drawing.Size(137, 41)
        Me.grpMeasurementTrigger.TabIndex = 35
        Me.grpMeasurementTrigger.TabStop = False
        Me.grpMeasurementTrigger.Text = "Measurement trigger"
        '
        'rbTriggerPc
        '
        Me.rbTriggerPc.AutoSize = True
        Me.rbTriggerPc.Location = New System.Drawing.Point(65, 18)
        Me.rbTriggerPc.Name = "rbTriggerPc"
        Me.rbTriggerPc.Size = New System.Drawing.Size(38, 16)
        Me.rbTriggerPc.TabIndex = 1
        Me.rbTriggerPc.TabStop = True
        Me.rbTriggerPc.Text = "PC"
        Me.rbTriggerPc.UseVisualStyleBackColor = True
        '
        'rbTriggerPio
        '
        Me.rbTriggerPio.AutoSize = True
        Me.rbTriggerPio.Location = New System.Drawing.Point(8, 18)
        Me.rbTriggerPio.Name = "rbTriggerPio"
        Me.rbTriggerPio.Size = New System.Drawing.Size(41, 16)
        Me.rbTriggerPio.TabIndex = 0
        Me.rbTriggerPio.TabStop = True
        Me.rbTriggerPio.Text = "PIO"
        Me.rbTriggerPio.UseVisualStyleBackColor = True
        '
        'grpSd
        '
        Me.grpSd.Controls.Add(Me.chkUseSd)
        Me.grpSd.Controls.Add(Me.lblOverwTitle)
        Me.grpSd.Controls.Add(Me.rbOverwDisable)
        Me.grpSd.Controls.Add(Me.rbOverwEnable)
        Me.grpSd.Location = New System.Drawing.Point(149, 13)
        Me.grpSd.Name = "grpSd"
        Me.grpSd.Size = New System.Drawing.Size(354, 41)
        Me.grpSd.TabIndex = 36
        Me.grpSd.TabStop = False
        Me.grpSd.Text = "SD"
        '
        'chkUseSd
        '
        Me.chkUseSd.AutoSize = True
        Me.chkUseSd.Location = New System.Drawing.Point(21, 19)
        Me.chkUseSd.Name = "chkUseSd"
        Me.chkUseSd.Size = New System.Drawing.Size(89, 16)
        Me.chkUseSd.TabIndex = 3
        Me.chkUseSd.Text = "Use SD card"
        Me.chkUseSd.UseVisualStyleBackColor = True
        '
        'lblOverwTitle
        '
        Me.lblOverwTitle.AutoSize = True
        Me.lblOverwTitle.Location = New System.Drawing.Point(164, 20)
        Me.lblOverwTitle.Name = "lblOverwTitle"
        Me.lblOverwTitle.Size = New System.Drawing.Size(54, 12)
        Me.lblOverwTitle.TabIndex = 2
        Me.lblOverwTitle.Text = "Overwrite"
        '
        'rbOverwDisable
        '
        Me.rbOverwDisable.AutoSize = True
        Me.rbOverwDisable.Location = New System.Drawing.Point(287, 18)
        Me.rbOverwDisable.Name = "rbOverwDisable"
        Me.rbOverwDisable.Size = New System.Drawing.Size(61, 16)
        Me.rbOverwDisable.TabIndex = 1
        Me.rbOverwDisable.TabStop = True
        Me.rbOverwDisable.Text = "Disable"
        Me.rbOverwDisable.UseVisualStyleBackColor = True
        '
        'rbOverwEnable
        '
        Me.rbOverwEnable.AutoSize = True
        Me.rbOverwEnable.Location = New System.Drawing.Point(224, 18)
        Me.rbOverwEnable.Name = "rbOverwEnable"
        Me.rbOverwEnable.Size = New System.Drawing.Size(57, 16)
        Me.rbOverwEnable.TabIndex = 0
        Me.rbOverwEnable.TabStop = True
        Me.rbOverwEnable.Text = "Enable"
        Me.rbOverwEnable.UseVisualStyleBackColor = True
        '
        'btnWrite3
        '
        Me.btnWrite3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnWrite3.Location = New System.Drawing.Point(266, 76)
        Me.btnWrite3.Margin = New System.Windows.Forms.Padding(2)
        Me.btnWrite3.Name = "btnWrite3"
        Me.btnWrite3.Size = New System.Drawing.Size(84, 24)
        Me.btnWrite3.TabIndex = 38
        Me.btnWrite3.Text = "Writing"
        Me.btnWrite3.UseVisualStyleBackColor = True
        '
        'btnRead3
        '
        Me.btnRead3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRead3.Location = New System.Drawing.Point(135, 76)
        Me.btnRead3.Margin = New System.Windows.Forms.Padding(2)
        Me.btnRead3.Name = "btnRead3"
        Me.btnRead3.Size = New System.Drawing.Size(84, 24)
        Me.btnRead3.TabIndex = 37
        Me.btnRead3.Text = "Confirm"
        Me.btnRead3.UseVisualStyleBackColor = True
        '
        'gbxPlus3
        '
        Me.gbxPlus3.Controls.Add(Me.grpMeasurementTrigger)
        Me.gbxPlus3.Controls.Add(Me.grpSd)
        Me.gbxPlus3.Location = New System.Drawing.Point(12, 12)
        Me.gbxPlus3.Name = "gbxPlus3"
        Me.gbxPlus3.Size = New System.Drawing.Size(509, 59)
        Me.gbxPlus3.TabIndex = 39
        Me.gbxPlus3.TabStop = False
        '
        'picHelpTouchEngThres
        '
        Me.picHelpTouchEngThres.BackColor = System.Drawing.SystemColors.ControlDark
        Me.picHelpTouchEngThres.Location = New System.Drawing.Point(441, 47)
        Me.picHelpTouchEngThres.Name = "picHelpTouchEngThres"
        Me.picHelpTouchEngThres.Size = New System.Drawing.Size(16, 16)
        Me.picHelpTouchEngThres.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picHelpTouchEngThres.TabIndex = 40
        Me.picHelpTouchEngThres.TabStop = False
        Me.tipTouch.SetToolTip(Me.picHelpTouchEngThres, "あいうえお")
        '
        'tipTouch
        '
        Me.tipTouch.IsBalloon = True
        '
        'FPlus
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(552, 609)
        Me.Controls.Add(Me.gbxPlus3)
        Me.Controls.Add(Me.btnWrite3)
        Me.Controls.Add(Me.btnRead3)
        Me.Controls.Add(Me.grpProduct)
        Me.Controls.Add(Me.btnWrite12)
        Me.Controls.Add(Me.btnRead12)
        Me.Controls.Add(Me.BtnClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FPlus"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Pegasus Plus setting"
        Me.GrpThres1.ResumeLayout(False)
        Me.GrpThres1.PerformLayout()
        CType(Me.NudTarget1Apport, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NudTime1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpThres2.ResumeLayout(False)
        Me.GrpThres2.PerformLayout()
        CType(Me.NudTarget2Apport, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NudTime2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NudLogging, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NudApportion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NudThreshold, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpTouch.ResumeLayout(False)
        Me.grpTouch.PerformLayout()
        CType(Me.NudTouchEngThres, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NudTouchOut, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NudTouchCount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NudTouchThres, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlMeasure.ResumeLayout(False)
        Me.pnlMeasure.PerformLayout()
        Me.grpProduct.ResumeLayout(False)
        Me.grpMeasurementTrigger.ResumeLayout(False)
        Me.grpMeasurementTrigger.PerformLayout()
        Me.grpSd.ResumeLayout(False)
        Me.grpSd.PerformLayout()
        Me.gbxPlus3.ResumeLayout(False)
        CType(Me.picHelpTouchEngThres, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BtnClose As System.Windows.Forms.Button
    Friend WithEvents btnWrite12 As System.Windows.Forms.Button
    Friend WithEvents btnRead12 As System.Windows.Forms.Button
    Friend WithEvents LblNumber As System.Windows.Forms.Label
    Friend WithEvents GrpThres1 As System.Windows.Forms.GroupBox
    Friend WithEvents CmbTarget1 As System.Windows.Forms.ComboBox
    Friend WithEvents LblTarget1 As System.Windows.Forms.Label
    Friend WithEvents LblValue1 As System.Windows.Forms.Label
    Friend WithEvents TxtValue1 As System.Windows.Forms.TextBox
    Friend WithEvents GrpThres2 As System.Windows.Forms.GroupBox
    Friend WithEvents TxtValue2 As System.Windows.Forms.TextBox
    Friend WithEvents LblValue2 As System.Windows.Forms.Label
    Friend WithEvents CmbTarget2 As System.Windows.Forms.ComboBox
    Friend WithEvents LblTarget2 As System.Windows.Forms.Label
    Friend WithEvents LblMSec As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents NudLogging As System.Windows.Forms.NumericUpDown
    Friend WithEvents LblLogging As System.Windows.Forms.Label
    Friend WithEvents CmbLpf As System.Windows.Forms.ComboBox
    Friend WithEvents LblLpf As System.Windows.Forms.Label
    Friend WithEvents NudApportion As System.Windows.Forms.NumericUpDown
    Friend WithEvents LblApport As System.Windows.Forms.Label
    Friend WithEvents LblTxinterval As System.Windows.Forms.Label
    Friend WithEvents CmbInterval As System.Windows.Forms.ComboBox
    Friend WithEvents LblCountsMode As System.Windows.Forms.Label
    Friend WithEvents CmbCounts As System.Windows.Forms.ComboBox
    Friend WithEvents CmbHpf As System.Windows.Forms.ComboBox
    Friend WithEvents LblHpf As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents NudThreshold As System.Windows.Forms.NumericUpDown
    Friend WithEvents LblThreshold As System.Windows.Forms.Label
    Friend WithEvents LblGain As System.Windows.Forms.Label
    Friend WithEvents CmbGain As System.Windows.Forms.ComboBox
    Friend WithEvents CmbNumber As System.Windows.Forms.ComboBox
    Friend WithEvents LblAxies As System.Windows.Forms.Label
    Friend WithEvents CmbAxis As System.Windows.Forms.ComboBox
    Friend WithEvents LabelTime1Unit As System.Windows.Forms.Label
    Friend WithEvents NudTime1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents LabelTime1 As System.Windows.Forms.Label
    Friend WithEvents LabelTime2Unit As System.Windows.Forms.Label
    Friend WithEvents NudTime2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents LabelTime2 As System.Windows.Forms.Label
    Friend WithEvents grpTouch As System.Windows.Forms.GroupBox
    Friend WithEvents pnlMeasure As System.Windows.Forms.Panel
    Friend WithEvents LabelTouchThresUnit As System.Windows.Forms.Label
    Friend WithEvents LabelTouchEngThresUnit As System.Windows.Forms.Label
    Friend WithEvents NudTouchEngThres As System.Windows.Forms.NumericUpDown
    Friend WithEvents LabelTouchEngThres As System.Windows.Forms.Label
    Friend WithEvents LabelTouchOutUnit As System.Windows.Forms.Label
    Friend WithEvents NudTouchOut As System.Windows.Forms.NumericUpDown
    Friend WithEvents NudTouchThres As System.Windows.Forms.NumericUpDown
    Friend WithEvents NudTouchCount As System.Windows.Forms.NumericUpDown
    Friend WithEvents LabelTouchOut As System.Windows.Forms.Label
    Friend WithEvents LabelTouchThres As System.Windows.Forms.Label
    Friend WithEvents LabelTouchCount As System.Windows.Forms.Label
    Friend WithEvents NudTarget1Apport As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblApport1 As System.Windows.Forms.Label
    Friend WithEvents NudTarget2Apport As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblApport2 As System.Windows.Forms.Label
    Friend WithEvents grpProduct As System.Windows.Forms.GroupBox
    Friend WithEvents grpMeasurementTrigger As System.Windows.Forms.GroupBox
    Friend WithEvents rbTriggerPc As System.Windows.Forms.RadioButton
    Friend WithEvents rbTriggerPio As System.Windows.Forms.RadioButton
    Friend WithEvents cmbLoggingMode As System.Windows.Forms.ComboBox
    Friend WithEvents LblLoggingMode As System.Windows.Forms.Label
    Friend WithEvents grpSd As System.Windows.Forms.GroupBox
    Friend WithEvents rbOverwDisable As System.Windows.Forms.RadioButton
    Friend WithEvents rbOverwEnable As System.Windows.Forms.RadioButton
    Friend WithEvents chkUseSd As System.Windows.Forms.CheckBox
    Friend WithEvents lblOverwTitle As System.Windows.Forms.Label
    Friend WithEvents btnWrite3 As System.Windows.Forms.Button
    Friend WithEvents btnRead3 As System.Windows.Forms.Button
    Friend WithEvents gbxPlus3 As System.Windows.Forms.GroupBox
    Friend WithEvents picHelpTouchEngThres As System.Windows.Forms.PictureBox
    Friend WithEvents tipTouch As System.Windows.Forms.ToolTip
End Class
