Partial Class FMain
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FMain))
        Me.PicGraphHi = New System.Windows.Forms.PictureBox()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolReadSetting = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolSaveSetting = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStorageSetting = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SettingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DownloadToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UploadToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.CommunicationCToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TimeTToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SensorSignalCheckSToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AutomaticAdjustmentAToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TouchSensorMToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PegasusPlusPToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VersionVToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpHToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VersionVToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.lblUpXMax = New System.Windows.Forms.Label()
        Me.lblUpXMin = New System.Windows.Forms.Label()
        Me.lblUpXTitle = New System.Windows.Forms.Label()
        Me.GrpInfo = New System.Windows.Forms.GroupBox()
        Me.LblElapsed = New System.Windows.Forms.Label()
        Me.lblElapsedTime = New System.Windows.Forms.Label()
        Me.lblStatusAcquire = New System.Windows.Forms.Label()
        Me.GrpMeasure = New System.Windows.Forms.GroupBox()
        Me.LblString = New System.Windows.Forms.Label()
        Me.TxtHeader = New System.Windows.Forms.TextBox()
        Me.ChkHeader = New System.Windows.Forms.CheckBox()
        Me.btnStart = New System.Windows.Forms.Button()
        Me.chkDataSave = New System.Windows.Forms.CheckBox()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.grpMenu = New System.Windows.Forms.GroupBox()
        Me.cmbSensorFreq = New System.Windows.Forms.ComboBox()
        Me.LblSensorFreq = New System.Windows.Forms.Label()
        Me.cmbSettingNo = New System.Windows.Forms.ComboBox()
        Me.LblSettingNo = New System.Windows.Forms.Label()
        Me.LblLoggingMode = New System.Windows.Forms.Label()
        Me.cmbLoggingMode = New System.Windows.Forms.ComboBox()
        Me.LblMSec = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LblLoggingUnit = New System.Windows.Forms.Label()
        Me.NudMainLogging = New System.Windows.Forms.NumericUpDown()
        Me.LblLogging = New System.Windows.Forms.Label()
        Me.cmbMainLpf = New System.Windows.Forms.ComboBox()
        Me.LblLpf = New System.Windows.Forms.Label()
        Me.nudMainApportion = New System.Windows.Forms.NumericUpDown()
        Me.LblApport = New System.Windows.Forms.Label()
        Me.LblTxinterval = New System.Windows.Forms.Label()
        Me.cmbMainInterval = New System.Windows.Forms.ComboBox()
        Me.LblCountsMode = New System.Windows.Forms.Label()
        Me.cmbMainCounts = New System.Windows.Forms.ComboBox()
        Me.cmbMainHpf = New System.Windows.Forms.ComboBox()
        Me.LblHpf = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.nudMainThreshold = New System.Windows.Forms.NumericUpDown()
        Me.LblThreshold = New System.Windows.Forms.Label()
        Me.LblGain = New System.Windows.Forms.Label()
        Me.cmbMainGain = New System.Windows.Forms.ComboBox()
        Me.lblAxies = New System.Windows.Forms.Label()
        Me.cmbMainAxis = New System.Windows.Forms.ComboBox()
        Me.lblDebug = New System.Windows.Forms.Label()
        Me.grpAmplitude = New System.Windows.Forms.GroupBox()
        Me.ChkAmpDrawLo = New System.Windows.Forms.CheckBox()
        Me.BtnAmpColor = New System.Windows.Forms.Button()
        Me.LblAmpMax = New System.Windows.Forms.Label()
        Me.TxtAmpMax = New System.Windows.Forms.TextBox()
        Me.ChkAmpDrawHi = New System.Windows.Forms.CheckBox()
        Me.grpEnergy = New System.Windows.Forms.GroupBox()
        Me.ChkEngDrawLo = New System.Windows.Forms.CheckBox()
        Me.BtnEngColor = New System.Windows.Forms.Button()
        Me.LblEngMax = New System.Windows.Forms.Label()
        Me.TxtEngMax = New System.Windows.Forms.TextBox()
        Me.ChkEngDrawHi = New System.Windows.Forms.CheckBox()
        Me.grpRms = New System.Windows.Forms.GroupBox()
        Me.ChkRmsDrawLo = New System.Windows.Forms.CheckBox()
        Me.BtnRmsColor = New System.Windows.Forms.Button()
        Me.LblRmsMax = New System.Windows.Forms.Label()
        Me.TxtRmsMax = New System.Windows.Forms.TextBox()
        Me.ChkRmsDrawHi = New System.Windows.Forms.CheckBox()
        Me.GrpdB = New System.Windows.Forms.GroupBox()
        Me.ChkdBDrawLo = New System.Windows.Forms.CheckBox()
        Me.BtndBColor = New System.Windows.Forms.Button()
        Me.LbldBMax = New System.Windows.Forms.Label()
        Me.TxtdBMax = New System.Windows.Forms.TextBox()
        Me.ChkdBDrawHi = New System.Windows.Forms.CheckBox()
        Me.GrpCounts = New System.Windows.Forms.GroupBox()
        Me.ChkCtDrawLo = New System.Windows.Forms.CheckBox()
        Me.BtnCtColor = New System.Windows.Forms.Button()
        Me.LblCtMax = New System.Windows.Forms.Label()
        Me.TxtCtMax = New System.Windows.Forms.TextBox()
        Me.ChkCtDrawHi = New System.Windows.Forms.CheckBox()
        Me.GrpDrawingType = New System.Windows.Forms.GroupBox()
        Me.RbDrawDot = New System.Windows.Forms.RadioButton()
        Me.RbDrawLine = New System.Windows.Forms.RadioButton()
        Me.GrpBackground = New System.Windows.Forms.GroupBox()
        Me.BtnScaleColor = New System.Windows.Forms.Button()
        Me.BtnBackColor = New System.Windows.Forms.Button()
        Me.TxtMaxTime = New System.Windows.Forms.TextBox()
        Me.GrpScreen = New System.Windows.Forms.GroupBox()
        Me.RbScreen2 = New System.Windows.Forms.RadioButton()
        Me.RbScreen1 = New System.Windows.Forms.RadioButton()
        Me.PicGraphLo = New System.Windows.Forms.PictureBox()
        Me.pnlPlus = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.lblPlusOut7 = New System.Windows.Forms.Label()
        Me.lblPlusOutTitle = New System.Windows.Forms.Label()
        Me.lblPlusOut6 = New System.Windows.Forms.Label()
        Me.lblPlusOut0 = New System.Windows.Forms.Label()
        Me.lblPlusOut5 = New System.Windows.Forms.Label()
        Me.lblPlusOut1 = New System.Windows.Forms.Label()
        Me.lblPlusOut4 = New System.Windows.Forms.Label()
        Me.lblPlusOut3 = New System.Windows.Forms.Label()
        Me.lblPlusOut2 = New System.Windows.Forms.Label()
        Me.tlpPin = New System.Windows.Forms.TableLayoutPanel()
        Me.lblPlusIn7 = New System.Windows.Forms.Label()
        Me.lblPlusIn6 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.lblPlusIn5 = New System.Windows.Forms.Label()
        Me.lblPlusInTitle = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.lblPlusIn4 = New System.Windows.Forms.Label()
        Me.lblPlusIn3 = New System.Windows.Forms.Label()
        Me.lblPlusIn2 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblPlusIn1 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.lblPlusIn0 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lblSdTitle = New System.Windows.Forms.Label()
        Me.lblSdUsed = New System.Windows.Forms.Label()
        Me.lblSdMode = New System.Windows.Forms.Label()
        Me.lblTrigger = New System.Windows.Forms.Label()
        Me.lblErrorInformation = New System.Windows.Forms.Label()
        Me.pnlGraph = New System.Windows.Forms.Panel()
        Me.tmrState = New System.Windows.Forms.Timer(Me.components)
        Me.tmrLoggingStart = New System.Windows.Forms.Timer(Me.components)
        Me.lblFwVersion = New System.Windows.Forms.Label()
        CType(Me.PicGraphHi, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip1.SuspendLayout()
        Me.GrpInfo.SuspendLayout()
        Me.GrpMeasure.SuspendLayout()
        Me.grpMenu.SuspendLayout()
        CType(Me.NudMainLogging, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudMainApportion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudMainThreshold, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpAmplitude.SuspendLayout()
        Me.grpEnergy.SuspendLayout()
        Me.grpRms.SuspendLayout()
        Me.GrpdB.SuspendLayout()
        Me.GrpCounts.SuspendLayout()
        Me.GrpDrawingType.SuspendLayout()
        Me.GrpBackground.SuspendLayout()
        Me.GrpScreen.SuspendLayout()
        CType(Me.PicGraphLo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlPlus.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.tlpPin.SuspendLayout()
        Me.pnlGraph.SuspendLayout()
        Me.SuspendLayout()
        '
        'PicGraphHi
        '
        Me.PicGraphHi.BackColor = System.Drawing.Color.White
        Me.PicGraphHi.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.PicGraphHi, "PicGraphHi")
        Me.PicGraphHi.Name = "PicGraphHi"
        Me.PicGraphHi.TabStop = False
        '
        'MenuStrip1
        '
        resources.ApplyResources(Me.MenuStrip1, "MenuStrip1")
        Me.MenuStrip1.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.MenuStrip1.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.SettingToolStripMenuItem, Me.VersionVToolStripMenuItem})
        Me.MenuStrip1.Name = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolReadSetting, Me.ToolSaveSetting, Me.ToolStripSeparator1, Me.ToolStorageSetting, Me.ToolStripSeparator2, Me.ExitToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        resources.ApplyResources(Me.FileToolStripMenuItem, "FileToolStripMenuItem")
        '
        'ToolReadSetting
        '
        Me.ToolReadSetting.Name = "ToolReadSetting"
        resources.ApplyResources(Me.ToolReadSetting, "ToolReadSetting")
        '
        'ToolSaveSetting
        '
        Me.ToolSaveSetting.Name = "ToolSaveSetting"
        resources.ApplyResources(Me.ToolSaveSetting, "ToolSaveSetting")
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        '
        'ToolStorageSetting
        '
        Me.ToolStorageSetting.Name = "ToolStorageSetting"
        resources.ApplyResources(Me.ToolStorageSetting, "ToolStorageSetting")
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        resources.ApplyResources(Me.ToolStripSeparator2, "ToolStripSeparator2")
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        resources.ApplyResources(Me.ExitToolStripMenuItem, "ExitToolStripMenuItem")
        '
        'SettingToolStripMenuItem
        '
        Me.SettingToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DownloadToolStripMenuItem, Me.UploadToolStripMenuItem, Me.ToolStripSeparator3, Me.CommunicationCToolStripMenuItem, Me.TimeTToolStripMenuItem, Me.SensorSignalCheckSToolStripMenuItem, Me.AutomaticAdjustmentAToolStripMenuItem, Me.TouchSensorMToolStripMenuItem, Me.PegasusPlusPToolStripMenuItem})
        Me.SettingToolStripMenuItem.Name = "SettingToolStripMenuItem"
        resources.ApplyResources(Me.SettingToolStripMenuItem, "SettingToolStripMenuItem")
        '
        'DownloadToolStripMenuItem
        '
        Me.DownloadToolStripMenuItem.Name = "DownloadToolStripMenuItem"
        resources.ApplyResources(Me.DownloadToolStripMenuItem, "DownloadToolStripMenuItem")
        '
        'UploadToolStripMenuItem
        '
        Me.UploadToolStripMenuItem.Name = "UploadToolStripMenuItem"
        resources.ApplyResources(Me.UploadToolStripMenuItem, "UploadToolStripMenuItem")
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        resources.ApplyResources(Me.ToolStripSeparator3, "ToolStripSeparator3")
        '
        'CommunicationCToolStripMenuItem
        '
        Me.CommunicationCToolStripMenuItem.Name = "CommunicationCToolStripMenuItem"
        resources.ApplyResources(Me.CommunicationCToolStripMenuItem, "CommunicationCToolStripMenuItem")
        '
        'TimeTToolStripMenuItem
        '
        Me.TimeTToolStripMenuItem.Name = "TimeTToolStripMenuItem"
        resources.ApplyResources(Me.TimeTToolStripMenuItem, "TimeTToolStripMenuItem")
        '
        'SensorSignalCheckSToolStripMenuItem
        '
        Me.SensorSignalCheckSToolStripMenuItem.Name = "SensorSignalCheckSToolStripMenuItem"
        resources.ApplyResources(Me.SensorSignalCheckSToolStripMenuItem, "SensorSignalCheckSToolStripMenuItem")
        '
        'AutomaticAdjustmentAToolStripMenuItem
        '
        Me.AutomaticAdjustmentAToolStripMenuItem.Name = "AutomaticAdjustmentAToolStripMenuItem"
        resources.ApplyResources(Me.AutomaticAdjustmentAToolStripMenuItem, "AutomaticAdjustmentAToolStripMenuItem")
        '
        'TouchSensorMToolStripMenuItem
        '
        Me.TouchSensorMToolStripMenuItem.Name = "TouchSensorMToolStripMenuItem"
        resources.ApplyResources(Me.TouchSensorMToolStripMenuItem, "TouchSensorMToolStripMenuItem")
        '
        'PegasusPlusPToolStripMenuItem
        '
        Me.PegasusPlusPToolStripMenuItem.Name = "PegasusPlusPToolStripMenuItem"
        resources.ApplyResources(Me.PegasusPlusPToolStripMenuItem, "PegasusPlusPToolStripMenuItem")
        '
        'VersionVToolStripMenuItem
        '
        Me.VersionVToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HelpHToolStripMenuItem, Me.VersionVToolStripMenuItem1})
        Me.VersionVToolStripMenuItem.Name = "VersionVToolStripMenuItem"
        resources.ApplyResources(Me.VersionVToolStripMenuItem, "VersionVToolStripMenuItem")
        '
        'HelpHToolStripMenuItem
        '
        Me.HelpHToolStripMenuItem.Name = "HelpHToolStripMenuItem"
        resources.ApplyResources(Me.HelpHToolStripMenuItem, "HelpHToolStripMenuItem")
        '
        'VersionVToolStripMenuItem1
        '
        Me.VersionVToolStripMenuItem1.Name = "VersionVToolStripMenuItem1"
        resources.ApplyResources(Me.VersionVToolStripMenuItem1, "VersionVToolStripMenuItem1")
        '
        'lblUpXMax
        '
        resources.ApplyResources(Me.lblUpXMax, "lblUpXMax")
        Me.lblUpXMax.Name = "lblUpXMax"
        '
        'lblUpXMin
        '
        resources.ApplyResources(Me.lblUpXMin, "lblUpXMin")
        Me.lblUpXMin.Name = "lblUpXMin"
        '
        'lblUpXTitle
        '
        resources.ApplyResources(Me.lblUpXTitle, "lblUpXTitle")
        Me.lblUpXTitle.Name = "lblUpXTitle"
        '
        'GrpInfo
        '
        resources.ApplyResources(Me.GrpInfo, "GrpInfo")
        Me.GrpInfo.Controls.Add(Me.LblElapsed)
        Me.GrpInfo.Controls.Add(Me.lblElapsedTime)
        Me.GrpInfo.Controls.Add(Me.lblStatusAcquire)
        Me.GrpInfo.Name = "GrpInfo"
        Me.GrpInfo.TabStop = False
        '
        'LblElapsed
        '
        resources.ApplyResources(Me.LblElapsed, "LblElapsed")
        Me.LblElapsed.Name = "LblElapsed"
        '
        'lblElapsedTime
        '
        Me.lblElapsedTime.BackColor = System.Drawing.SystemColors.Window
        Me.lblElapsedTime.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblElapsedTime.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.lblElapsedTime, "lblElapsedTime")
        Me.lblElapsedTime.Name = "lblElapsedTime"
        '
        'lblStatusAcquire
        '
        Me.lblStatusAcquire.BackColor = System.Drawing.SystemColors.Window
        Me.lblStatusAcquire.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblStatusAcquire, "lblStatusAcquire")
        Me.lblStatusAcquire.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblStatusAcquire.Name = "lblStatusAcquire"
        '
        'GrpMeasure
        '
        resources.ApplyResources(Me.GrpMeasure, "GrpMeasure")
        Me.GrpMeasure.Controls.Add(Me.LblString)
        Me.GrpMeasure.Controls.Add(Me.TxtHeader)
        Me.GrpMeasure.Controls.Add(Me.ChkHeader)
        Me.GrpMeasure.Controls.Add(Me.btnStart)
        Me.GrpMeasure.Controls.Add(Me.chkDataSave)
        Me.GrpMeasure.Name = "GrpMeasure"
        Me.GrpMeasure.TabStop = False
        '
        'LblString
        '
        resources.ApplyResources(Me.LblString, "LblString")
        Me.LblString.Name = "LblString"
        '
        'TxtHeader
        '
        resources.ApplyResources(Me.TxtHeader, "TxtHeader")
        Me.TxtHeader.Name = "TxtHeader"
        '
        'ChkHeader
        '
        resources.ApplyResources(Me.ChkHeader, "ChkHeader")
        Me.ChkHeader.Name = "ChkHeader"
        Me.ChkHeader.UseVisualStyleBackColor = True
        '
        'btnStart
        '
        resources.ApplyResources(Me.btnStart, "btnStart")
        Me.btnStart.Name = "btnStart"
        Me.btnStart.UseVisualStyleBackColor = True
        '
        'chkDataSave
        '
        resources.ApplyResources(Me.chkDataSave, "chkDataSave")
        Me.chkDataSave.Name = "chkDataSave"
        Me.chkDataSave.UseVisualStyleBackColor = True
        '
        'Timer1
        '
        '
        'grpMenu
        '
        resources.ApplyResources(Me.grpMenu, "grpMenu")
        Me.grpMenu.Controls.Add(Me.cmbSensorFreq)
        Me.grpMenu.Controls.Add(Me.LblSensorFreq)
        Me.grpMenu.Controls.Add(Me.cmbSettingNo)
        Me.grpMenu.Controls.Add(Me.LblSettingNo)
        Me.grpMenu.Controls.Add(Me.LblLoggingMode)
        Me.grpMenu.Controls.Add(Me.cmbLoggingMode)
        Me.grpMenu.Controls.Add(Me.LblMSec)
        Me.grpMenu.Controls.Add(Me.Label2)
        Me.grpMenu.Controls.Add(Me.Label1)
        Me.grpMenu.Controls.Add(Me.LblLoggingUnit)
        Me.grpMenu.Controls.Add(Me.NudMainLogging)
        Me.grpMenu.Controls.Add(Me.LblLogging)
        Me.grpMenu.Controls.Add(Me.cmbMainLpf)
        Me.grpMenu.Controls.Add(Me.LblLpf)
        Me.grpMenu.Controls.Add(Me.nudMainApportion)
        Me.grpMenu.Controls.Add(Me.LblApport)
        Me.grpMenu.Controls.Add(Me.LblTxinterval)
        Me.grpMenu.Controls.Add(Me.cmbMainInterval)
        Me.grpMenu.Controls.Add(Me.LblCountsMode)
        Me.grpMenu.Controls.Add(Me.cmbMainCounts)
        Me.grpMenu.Controls.Add(Me.cmbMainHpf)
        Me.grpMenu.Controls.Add(Me.LblHpf)
        Me.grpMenu.Controls.Add(Me.Label6)
        Me.grpMenu.Controls.Add(Me.Label5)
        Me.grpMenu.Controls.Add(Me.nudMainThreshold)
        Me.grpMenu.Controls.Add(Me.LblThreshold)
        Me.grpMenu.Controls.Add(Me.LblGain)
        Me.grpMenu.Controls.Add(Me.cmbMainGain)
        Me.grpMenu.Name = "grpMenu"
        Me.grpMenu.TabStop = False
        '
        'cmbSensorFreq
        '
        Me.cmbSensorFreq.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSensorFreq.FormattingEnabled = True
        Me.cmbSensorFreq.Items.AddRange(New Object() {resources.GetString("cmbSensorFreq.Items"), resources.GetString("cmbSensorFreq.Items1"), resources.GetString("cmbSensorFreq.Items2")})
        resources.ApplyResources(Me.cmbSensorFreq, "cmbSensorFreq")
        Me.cmbSensorFreq.Name = "cmbSensorFreq"
        '
        'LblSensorFreq
        '
        resources.ApplyResources(Me.LblSensorFreq, "LblSensorFreq")
        Me.LblSensorFreq.Name = "LblSensorFreq"
        '
        'cmbSettingNo
        '
        Me.cmbSettingNo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSettingNo.FormattingEnabled = True
        Me.cmbSettingNo.Items.AddRange(New Object() {resources.GetString("cmbSettingNo.Items"), resources.GetString("cmbSettingNo.Items1"), resources.GetString("cmbSettingNo.Items2"), resources.GetString("cmbSettingNo.Items3"), resources.GetString("cmbSettingNo.Items4"), resources.GetString("cmbSettingNo.Items5"), resources.GetString("cmbSettingNo.Items6"), resources.GetString("cmbSettingNo.Items7"), resources.GetString("cmbSettingNo.Items8")})
        resources.ApplyResources(Me.cmbSettingNo, "cmbSettingNo")
        Me.cmbSettingNo.Name = "cmbSettingNo"
        '
        'LblSettingNo
        '
        resources.ApplyResources(Me.LblSettingNo, "LblSettingNo")
        Me.LblSettingNo.Name = "LblSettingNo"
        '
        'LblLoggingMode
        '
        resources.ApplyResources(Me.LblLoggingMode, "LblLoggingMode")
        Me.LblLoggingMode.Name = "LblLoggingMode"
        '
        'cmbLoggingMode
        '
        Me.cmbLoggingMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLoggingMode.FormattingEnabled = True
        Me.cmbLoggingMode.Items.AddRange(New Object() {resources.GetString("cmbLoggingMode.Items"), resources.GetString("cmbLoggingMode.Items1")})
        resources.ApplyResources(Me.cmbLoggingMode, "cmbLoggingMode")
        Me.cmbLoggingMode.Name = "cmbLoggingMode"
        '
        'LblMSec
        '
        resources.ApplyResources(Me.LblMSec, "LblMSec")
        Me.LblMSec.Name = "LblMSec"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'LblLoggingUnit
        '
        resources.ApplyResources(Me.LblLoggingUnit, "LblLoggingUnit")
        Me.LblLoggingUnit.Name = "LblLoggingUnit"
        '
        'NudMainLogging
        '
        resources.ApplyResources(Me.NudMainLogging, "NudMainLogging")
        Me.NudMainLogging.Maximum = New Decimal(New Integer() {200, 0, 0, 0})
        Me.NudMainLogging.Minimum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.NudMainLogging.Name = "NudMainLogging"
        Me.NudMainLogging.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'LblLogging
        '
        resources.ApplyResources(Me.LblLogging, "LblLogging")
        Me.LblLogging.Name = "LblLogging"
        '
        'cmbMainLpf
        '
        Me.cmbMainLpf.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMainLpf.FormattingEnabled = True
        Me.cmbMainLpf.Items.AddRange(New Object() {resources.GetString("cmbMainLpf.Items"), resources.GetString("cmbMainLpf.Items1"), resources.GetString("cmbMainLpf.Items2"), resources.GetString("cmbMainLpf.Items3"), resources.GetString("cmbMainLpf.Items4"), resources.GetString("cmbMainLpf.Items5"), resources.GetString("cmbMainLpf.Items6"), resources.GetString("cmbMainLpf.Items7")})
        resources.ApplyResources(Me.cmbMainLpf, "cmbMainLpf")
        Me.cmbMainLpf.Name = "cmbMainLpf"
        '
        'LblLpf
        '
        resources.ApplyResources(Me.LblLpf, "LblLpf")
        Me.LblLpf.Name = "LblLpf"
        '
        'nudMainApportion
        '
        resources.ApplyResources(Me.nudMainApportion, "nudMainApportion")
        Me.nudMainApportion.Maximum = New Decimal(New Integer() {9, 0, 0, 0})
        Me.nudMainApportion.Name = "nudMainApportion"
        '
        'LblApport
        '
        resources.ApplyResources(Me.LblApport, "LblApport")
        Me.LblApport.Name = "LblApport"
        '
        'LblTxinterval
        '
        resources.ApplyResources(Me.LblTxinterval, "LblTxinterval")
        Me.LblTxinterval.Name = "LblTxinterval"
        '
        'cmbMainInterval
        '
        Me.cmbMainInterval.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMainInterval.FormattingEnabled = True
        Me.cmbMainInterval.Items.AddRange(New Object() {resources.GetString("cmbMainInterval.Items"), resources.GetString("cmbMainInterval.Items1"), resources.GetString("cmbMainInterval.Items2"), resources.GetString("cmbMainInterval.Items3"), resources.GetString("cmbMainInterval.Items4"), resources.GetString("cmbMainInterval.Items5"), resources.GetString("cmbMainInterval.Items6"), resources.GetString("cmbMainInterval.Items7"), resources.GetString("cmbMainInterval.Items8"), resources.GetString("cmbMainInterval.Items9"), resources.GetString("cmbMainInterval.Items10"), resources.GetString("cmbMainInterval.Items11")})
        resources.ApplyResources(Me.cmbMainInterval, "cmbMainInterval")
        Me.cmbMainInterval.Name = "cmbMainInterval"
        '
        'LblCountsMode
        '
        resources.ApplyResources(Me.LblCountsMode, "LblCountsMode")
        Me.LblCountsMode.Name = "LblCountsMode"
        '
        'cmbMainCounts
        '
        Me.cmbMainCounts.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMainCounts.FormattingEnabled = True
        Me.cmbMainCounts.Items.AddRange(New Object() {resources.GetString("cmbMainCounts.Items"), resources.GetString("cmbMainCounts.Items1")})
        resources.ApplyResources(Me.cmbMainCounts, "cmbMainCounts")
        Me.cmbMainCounts.Name = "cmbMainCounts"
        '
        'cmbMainHpf
        '
        Me.cmbMainHpf.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMainHpf.FormattingEnabled = True
        Me.cmbMainHpf.Items.AddRange(New Object() {resources.GetString("cmbMainHpf.Items"), resources.GetString("cmbMainHpf.Items1"), resources.GetString("cmbMainHpf.Items2"), resources.GetString("cmbMainHpf.Items3"), resources.GetString("cmbMainHpf.Items4"), resources.GetString("cmbMainHpf.Items5"), resources.GetString("cmbMainHpf.Items6"), resources.GetString("cmbMainHpf.Items7")})
        resources.ApplyResources(Me.cmbMainHpf, "cmbMainHpf")
        Me.cmbMainHpf.Name = "cmbMainHpf"
        '
        'LblHpf
        '
        resources.ApplyResources(Me.LblHpf, "LblHpf")
        Me.LblHpf.Name = "LblHpf"
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'nudMainThreshold
        '
        resources.ApplyResources(Me.nudMainThreshold, "nudMainThreshold")
        Me.nudMainThreshold.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.nudMainThreshold.Name = "nudMainThreshold"
        '
        'LblThreshold
        '
        resources.ApplyResources(Me.LblThreshold, "LblThreshold")
        Me.LblThreshold.Name = "LblThreshold"
        '
        'LblGain
        '
        resources.ApplyResources(Me.LblGain, "LblGain")
        Me.LblGain.Name = "LblGain"
        '
        'cmbMainGain
        '
        Me.cmbMainGain.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMainGain.FormattingEnabled = True
        Me.cmbMainGain.Items.AddRange(New Object() {resources.GetString("cmbMainGain.Items"), resources.GetString("cmbMainGain.Items1"), resources.GetString("cmbMainGain.Items2"), resources.GetString("cmbMainGain.Items3"), resources.GetString("cmbMainGain.Items4"), resources.GetString("cmbMainGain.Items5")})
        resources.ApplyResources(Me.cmbMainGain, "cmbMainGain")
        Me.cmbMainGain.Name = "cmbMainGain"
        '
        'lblAxies
        '
        resources.ApplyResources(Me.lblAxies, "lblAxies")
        Me.lblAxies.Name = "lblAxies"
        '
        'cmbMainAxis
        '
        Me.cmbMainAxis.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMainAxis.FormattingEnabled = True
        Me.cmbMainAxis.Items.AddRange(New Object() {resources.GetString("cmbMainAxis.Items"), resources.GetString("cmbMainAxis.Items1"), resources.GetString("cmbMainAxis.Items2"), resources.GetString("cmbMainAxis.Items3")})
        resources.ApplyResources(Me.cmbMainAxis, "cmbMainAxis")
        Me.cmbMainAxis.Name = "cmbMainAxis"
        '
        'lblDebug
        '
        resources.ApplyResources(Me.lblDebug, "lblDebug")
        Me.lblDebug.BackColor = System.Drawing.SystemColors.Info
        Me.lblDebug.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDebug.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblDebug.Name = "lblDebug"
        '
        'grpAmplitude
        '
        Me.grpAmplitude.Controls.Add(Me.ChkAmpDrawLo)
        Me.grpAmplitude.Controls.Add(Me.BtnAmpColor)
        Me.grpAmplitude.Controls.Add(Me.LblAmpMax)
        Me.grpAmplitude.Controls.Add(Me.TxtAmpMax)
        Me.grpAmplitude.Controls.Add(Me.ChkAmpDrawHi)
        resources.ApplyResources(Me.grpAmplitude, "grpAmplitude")
        Me.grpAmplitude.Name = "grpAmplitude"
        Me.grpAmplitude.TabStop = False
        '
        'ChkAmpDrawLo
        '
        resources.ApplyResources(Me.ChkAmpDrawLo, "ChkAmpDrawLo")
        Me.ChkAmpDrawLo.Checked = True
        Me.ChkAmpDrawLo.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkAmpDrawLo.Name = "ChkAmpDrawLo"
        Me.ChkAmpDrawLo.UseVisualStyleBackColor = True
        '
        'BtnAmpColor
        '
        Me.BtnAmpColor.BackColor = System.Drawing.SystemColors.ControlLight
        resources.ApplyResources(Me.BtnAmpColor, "BtnAmpColor")
        Me.BtnAmpColor.Name = "BtnAmpColor"
        Me.BtnAmpColor.UseVisualStyleBackColor = False
        '
        'LblAmpMax
        '
        resources.ApplyResources(Me.LblAmpMax, "LblAmpMax")
        Me.LblAmpMax.Name = "LblAmpMax"
        '
        'TxtAmpMax
        '
        resources.ApplyResources(Me.TxtAmpMax, "TxtAmpMax")
        Me.TxtAmpMax.Name = "TxtAmpMax"
        '
        'ChkAmpDrawHi
        '
        resources.ApplyResources(Me.ChkAmpDrawHi, "ChkAmpDrawHi")
        Me.ChkAmpDrawHi.Checked = True
        Me.ChkAmpDrawHi.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkAmpDrawHi.Name = "ChkAmpDrawHi"
        Me.ChkAmpDrawHi.UseVisualStyleBackColor = True
        '
        'grpEnergy
        '
        Me.grpEnergy.Controls.Add(Me.ChkEngDrawLo)
        Me.grpEnergy.Controls.Add(Me.BtnEngColor)
        Me.grpEnergy.Controls.Add(Me.LblEngMax)
        Me.grpEnergy.Controls.Add(Me.TxtEngMax)
        Me.grpEnergy.Controls.Add(Me.ChkEngDrawHi)
        resources.ApplyResources(Me.grpEnergy, "grpEnergy")
        Me.grpEnergy.Name = "grpEnergy"
        Me.grpEnergy.TabStop = False
        '
        'ChkEngDrawLo
        '
        resources.ApplyResources(Me.ChkEngDrawLo, "ChkEngDrawLo")
        Me.ChkEngDrawLo.Checked = True
        Me.ChkEngDrawLo.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkEngDrawLo.Name = "ChkEngDrawLo"
        Me.ChkEngDrawLo.UseVisualStyleBackColor = True
        '
        'BtnEngColor
        '
        resources.ApplyResources(Me.BtnEngColor, "BtnEngColor")
        Me.BtnEngColor.Name = "BtnEngColor"
        Me.BtnEngColor.UseVisualStyleBackColor = True
        '
        'LblEngMax
        '
        resources.ApplyResources(Me.LblEngMax, "LblEngMax")
        Me.LblEngMax.Name = "LblEngMax"
        '
        'TxtEngMax
        '
        resources.ApplyResources(Me.TxtEngMax, "TxtEngMax")
        Me.TxtEngMax.Name = "TxtEngMax"
        '
        'ChkEngDrawHi
        '
        resources.ApplyResources(Me.ChkEngDrawHi, "ChkEngDrawHi")
        Me.ChkEngDrawHi.Checked = True
        Me.ChkEngDrawHi.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkEngDrawHi.Name = "ChkEngDrawHi"
        Me.ChkEngDrawHi.UseVisualStyleBackColor = True
        '
        'grpRms
        '
        Me.grpRms.Controls.Add(Me.ChkRmsDrawLo)
        Me.grpRms.Controls.Add(Me.BtnRmsColor)
        Me.grpRms.Controls.Add(Me.LblRmsMax)
        Me.grpRms.Controls.Add(Me.TxtRmsMax)
        Me.grpRms.Controls.Add(Me.ChkRmsDrawHi)
        resources.ApplyResources(Me.grpRms, "grpRms")
        Me.grpRms.Name = "grpRms"
        Me.grpRms.TabStop = False
        '
        'ChkRmsDrawLo
        '
        resources.ApplyResources(Me.ChkRmsDrawLo, "ChkRmsDrawLo")
        Me.ChkRmsDrawLo.Name = "ChkRmsDrawLo"
        Me.ChkRmsDrawLo.UseVisualStyleBackColor = True
        '
        'BtnRmsColor
        '
        resources.ApplyResources(Me.BtnRmsColor, "BtnRmsColor")
        Me.BtnRmsColor.Name = "BtnRmsColor"
        Me.BtnRmsColor.UseVisualStyleBackColor = True
        '
        'LblRmsMax
        '
        resources.ApplyResources(Me.LblRmsMax, "LblRmsMax")
        Me.LblRmsMax.Name = "LblRmsMax"
        '
        'TxtRmsMax
        '
        resources.ApplyResources(Me.TxtRmsMax, "TxtRmsMax")
        Me.TxtRmsMax.Name = "TxtRmsMax"
        '
        'ChkRmsDrawHi
        '
        resources.ApplyResources(Me.ChkRmsDrawHi, "ChkRmsDrawHi")
        Me.ChkRmsDrawHi.Name = "ChkRmsDrawHi"
        Me.ChkRmsDrawHi.UseVisualStyleBackColor = True
        '
        'GrpdB
        '
        Me.GrpdB.Controls.Add(Me.ChkdBDrawLo)
        Me.GrpdB.Controls.Add(Me.BtndBColor)
        Me.GrpdB.Controls.Add(Me.LbldBMax)
        Me.GrpdB.Controls.Add(Me.TxtdBMax)
        Me.GrpdB.Controls.Add(Me.ChkdBDrawHi)
        resources.ApplyResources(Me.GrpdB, "GrpdB")
        Me.GrpdB.Name = "GrpdB"
        Me.GrpdB.TabStop = False
        '
        'ChkdBDrawLo
        '
        resources.ApplyResources(Me.ChkdBDrawLo, "ChkdBDrawLo")
        Me.ChkdBDrawLo.Name = "ChkdBDrawLo"
        Me.ChkdBDrawLo.UseVisualStyleBackColor = True
        '
        'BtndBColor
        '
        resources.ApplyResources(Me.BtndBColor, "BtndBColor")
        Me.BtndBColor.Name = "BtndBColor"
        Me.BtndBColor.UseVisualStyleBackColor = True
        '
        'LbldBMax
        '
        resources.ApplyResources(Me.LbldBMax, "LbldBMax")
        Me.LbldBMax.Name = "LbldBMax"
        '
        'TxtdBMax
        '
        resources.ApplyResources(Me.TxtdBMax, "TxtdBMax")
        Me.TxtdBMax.Name = "TxtdBMax"
        '
        'ChkdBDrawHi
        '
        resources.ApplyResources(Me.ChkdBDrawHi, "ChkdBDrawHi")
        Me.ChkdBDrawHi.Name = "ChkdBDrawHi"
        Me.ChkdBDrawHi.UseVisualStyleBackColor = True
        '
        'GrpCounts
        '
        Me.GrpCounts.Controls.Add(Me.ChkCtDrawLo)
        Me.GrpCounts.Controls.Add(Me.BtnCtColor)
        Me.GrpCounts.Controls.Add(Me.LblCtMax)
        Me.GrpCounts.Controls.Add(Me.TxtCtMax)
        Me.GrpCounts.Controls.Add(Me.ChkCtDrawHi)
        resources.ApplyResources(Me.GrpCounts, "GrpCounts")
        Me.GrpCounts.Name = "GrpCounts"
        Me.GrpCounts.TabStop = False
        '
        'ChkCtDrawLo
        '
        resources.ApplyResources(Me.ChkCtDrawLo, "ChkCtDrawLo")
        Me.ChkCtDrawLo.Name = "ChkCtDrawLo"
        Me.ChkCtDrawLo.UseVisualStyleBackColor = True
        '
        'BtnCtColor
        '
        resources.ApplyResources(Me.BtnCtColor, "BtnCtColor")
        Me.BtnCtColor.Name = "BtnCtColor"
        Me.BtnCtColor.UseVisualStyleBackColor = True
        '
        'LblCtMax
        '
        resources.ApplyResources(Me.LblCtMax, "LblCtMax")
        Me.LblCtMax.Name = "LblCtMax"
        '
        'TxtCtMax
        '
        resources.ApplyResources(Me.TxtCtMax, "TxtCtMax")
        Me.TxtCtMax.Name = "TxtCtMax"
        '
        'ChkCtDrawHi
        '
        resources.ApplyResources(Me.ChkCtDrawHi, "ChkCtDrawHi")
        Me.ChkCtDrawHi.Name = "ChkCtDrawHi"
        Me.ChkCtDrawHi.UseVisualStyleBackColor = True
        '
        'GrpDrawingType
        '
        Me.GrpDrawingType.Controls.Add(Me.RbDrawDot)
        Me.GrpDrawingType.Controls.Add(Me.RbDrawLine)
        resources.ApplyResources(Me.GrpDrawingType, "GrpDrawingType")
        Me.GrpDrawingType.Name = "GrpDrawingType"
        Me.GrpDrawingType.TabStop = False
        '
        'RbDrawDot
        '
        resources.ApplyResources(Me.RbDrawDot, "RbDrawDot")
        Me.RbDrawDot.Name = "RbDrawDot"
        Me.RbDrawDot.UseVisualStyleBackColor = True
        '
        'RbDrawLine
        '
        resources.ApplyResources(Me.RbDrawLine, "RbDrawLine")
        Me.RbDrawLine.Checked = True
        Me.RbDrawLine.Name = "RbDrawLine"
        Me.RbDrawLine.TabStop = True
        Me.RbDrawLine.UseVisualStyleBackColor = True
        '
        'GrpBackground
        '
        Me.GrpBackground.Controls.Add(Me.BtnScaleColor)
        Me.GrpBackground.Controls.Add(Me.BtnBackColor)
        resources.ApplyResources(Me.GrpBackground, "GrpBackground")
        Me.GrpBackground.Name = "GrpBackground"
        Me.GrpBackground.TabStop = False
        '
        'BtnScaleColor
        '
        resources.ApplyResources(Me.BtnScaleColor, "BtnScaleColor")
        Me.BtnScaleColor.Name = "BtnScaleColor"
        Me.BtnScaleColor.UseVisualStyleBackColor = True
        '
        'BtnBackColor
        '
        resources.ApplyResources(Me.BtnBackColor, "BtnBackColor")
        Me.BtnBackColor.Name = "BtnBackColor"
        Me.BtnBackColor.UseVisualStyleBackColor = True
        '
        'TxtMaxTime
        '
        resources.ApplyResources(Me.TxtMaxTime, "TxtMaxTime")
        Me.TxtMaxTime.Name = "TxtMaxTime"
        '
        'GrpScreen
        '
        Me.GrpScreen.Controls.Add(Me.RbScreen2)
        Me.GrpScreen.Controls.Add(Me.RbScreen1)
        resources.ApplyResources(Me.GrpScreen, "GrpScreen")
        Me.GrpScreen.Name = "GrpScreen"
        Me.GrpScreen.TabStop = False
        '
        'RbScreen2
        '
        resources.ApplyResources(Me.RbScreen2, "RbScreen2")
        Me.RbScreen2.Name = "RbScreen2"
        Me.RbScreen2.UseVisualStyleBackColor = True
        '
        'RbScreen1
        '
        resources.ApplyResources(Me.RbScreen1, "RbScreen1")
        Me.RbScreen1.Name = "RbScreen1"
        Me.RbScreen1.UseVisualStyleBackColor = True
        '
        'PicGraphLo
        '
        Me.PicGraphLo.BackColor = System.Drawing.Color.White
        Me.PicGraphLo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.PicGraphLo, "PicGraphLo")
        Me.PicGraphLo.Name = "PicGraphLo"
        Me.PicGraphLo.TabStop = False
        '
        'pnlPlus
        '
        resources.ApplyResources(Me.pnlPlus, "pnlPlus")
        Me.pnlPlus.Controls.Add(Me.TableLayoutPanel1)
        Me.pnlPlus.Controls.Add(Me.tlpPin)
        Me.pnlPlus.Controls.Add(Me.lblSdTitle)
        Me.pnlPlus.Controls.Add(Me.lblSdUsed)
        Me.pnlPlus.Controls.Add(Me.lblSdMode)
        Me.pnlPlus.Controls.Add(Me.lblTrigger)
        Me.pnlPlus.Name = "pnlPlus"
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.Label16, 8, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label19, 7, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label32, 6, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label33, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label35, 5, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label37, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label38, 4, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label39, 3, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lblPlusOut7, 8, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lblPlusOutTitle, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lblPlusOut6, 7, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lblPlusOut0, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lblPlusOut5, 6, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lblPlusOut1, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lblPlusOut4, 5, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lblPlusOut3, 4, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lblPlusOut2, 3, 1)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'Label16
        '
        resources.ApplyResources(Me.Label16, "Label16")
        Me.Label16.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label16.Name = "Label16"
        '
        'Label19
        '
        resources.ApplyResources(Me.Label19, "Label19")
        Me.Label19.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label19.Name = "Label19"
        '
        'Label32
        '
        resources.ApplyResources(Me.Label32, "Label32")
        Me.Label32.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label32.Name = "Label32"
        '
        'Label33
        '
        resources.ApplyResources(Me.Label33, "Label33")
        Me.Label33.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label33.Name = "Label33"
        '
        'Label35
        '
        resources.ApplyResources(Me.Label35, "Label35")
        Me.Label35.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label35.Name = "Label35"
        '
        'Label37
        '
        resources.ApplyResources(Me.Label37, "Label37")
        Me.Label37.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label37.Name = "Label37"
        '
        'Label38
        '
        resources.ApplyResources(Me.Label38, "Label38")
        Me.Label38.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label38.Name = "Label38"
        '
        'Label39
        '
        resources.ApplyResources(Me.Label39, "Label39")
        Me.Label39.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label39.Name = "Label39"
        '
        'lblPlusOut7
        '
        resources.ApplyResources(Me.lblPlusOut7, "lblPlusOut7")
        Me.lblPlusOut7.ForeColor = System.Drawing.Color.DimGray
        Me.lblPlusOut7.Name = "lblPlusOut7"
        '
        'lblPlusOutTitle
        '
        resources.ApplyResources(Me.lblPlusOutTitle, "lblPlusOutTitle")
        Me.lblPlusOutTitle.Name = "lblPlusOutTitle"
        '
        'lblPlusOut6
        '
        resources.ApplyResources(Me.lblPlusOut6, "lblPlusOut6")
        Me.lblPlusOut6.ForeColor = System.Drawing.Color.DimGray
        Me.lblPlusOut6.Name = "lblPlusOut6"
        '
        'lblPlusOut0
        '
        resources.ApplyResources(Me.lblPlusOut0, "lblPlusOut0")
        Me.lblPlusOut0.ForeColor = System.Drawing.Color.DimGray
        Me.lblPlusOut0.Name = "lblPlusOut0"
        '
        'lblPlusOut5
        '
        resources.ApplyResources(Me.lblPlusOut5, "lblPlusOut5")
        Me.lblPlusOut5.ForeColor = System.Drawing.Color.DimGray
        Me.lblPlusOut5.Name = "lblPlusOut5"
        '
        'lblPlusOut1
        '
        resources.ApplyResources(Me.lblPlusOut1, "lblPlusOut1")
        Me.lblPlusOut1.ForeColor = System.Drawing.Color.DimGray
        Me.lblPlusOut1.Name = "lblPlusOut1"
        '
        'lblPlusOut4
        '
        resources.ApplyResources(Me.lblPlusOut4, "lblPlusOut4")
        Me.lblPlusOut4.ForeColor = System.Drawing.Color.DimGray
        Me.lblPlusOut4.Name = "lblPlusOut4"
        '
        'lblPlusOut3
        '
        resources.ApplyResources(Me.lblPlusOut3, "lblPlusOut3")
        Me.lblPlusOut3.ForeColor = System.Drawing.Color.DimGray
        Me.lblPlusOut3.Name = "lblPlusOut3"
        '
        'lblPlusOut2
        '
        resources.ApplyResources(Me.lblPlusOut2, "lblPlusOut2")
        Me.lblPlusOut2.ForeColor = System.Drawing.Color.DimGray
        Me.lblPlusOut2.Name = "lblPlusOut2"
        '
        'tlpPin
        '
        resources.ApplyResources(Me.tlpPin, "tlpPin")
        Me.tlpPin.Controls.Add(Me.lblPlusIn7, 8, 1)
        Me.tlpPin.Controls.Add(Me.lblPlusIn6, 7, 1)
        Me.tlpPin.Controls.Add(Me.Label12, 8, 0)
        Me.tlpPin.Controls.Add(Me.lblPlusIn5, 6, 1)
        Me.tlpPin.Controls.Add(Me.lblPlusInTitle, 0, 1)
        Me.tlpPin.Controls.Add(Me.Label11, 7, 0)
        Me.tlpPin.Controls.Add(Me.lblPlusIn4, 5, 1)
        Me.tlpPin.Controls.Add(Me.lblPlusIn3, 4, 1)
        Me.tlpPin.Controls.Add(Me.lblPlusIn2, 3, 1)
        Me.tlpPin.Controls.Add(Me.Label10, 6, 0)
        Me.tlpPin.Controls.Add(Me.Label3, 1, 0)
        Me.tlpPin.Controls.Add(Me.lblPlusIn1, 2, 1)
        Me.tlpPin.Controls.Add(Me.Label9, 5, 0)
        Me.tlpPin.Controls.Add(Me.lblPlusIn0, 1, 1)
        Me.tlpPin.Controls.Add(Me.Label4, 2, 0)
        Me.tlpPin.Controls.Add(Me.Label8, 4, 0)
        Me.tlpPin.Controls.Add(Me.Label7, 3, 0)
        Me.tlpPin.Name = "tlpPin"
        '
        'lblPlusIn7
        '
        resources.ApplyResources(Me.lblPlusIn7, "lblPlusIn7")
        Me.lblPlusIn7.ForeColor = System.Drawing.Color.DimGray
        Me.lblPlusIn7.Name = "lblPlusIn7"
        '
        'lblPlusIn6
        '
        resources.ApplyResources(Me.lblPlusIn6, "lblPlusIn6")
        Me.lblPlusIn6.ForeColor = System.Drawing.Color.DimGray
        Me.lblPlusIn6.Name = "lblPlusIn6"
        '
        'Label12
        '
        resources.ApplyResources(Me.Label12, "Label12")
        Me.Label12.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label12.Name = "Label12"
        '
        'lblPlusIn5
        '
        resources.ApplyResources(Me.lblPlusIn5, "lblPlusIn5")
        Me.lblPlusIn5.ForeColor = System.Drawing.Color.DimGray
        Me.lblPlusIn5.Name = "lblPlusIn5"
        '
        'lblPlusInTitle
        '
        resources.ApplyResources(Me.lblPlusInTitle, "lblPlusInTitle")
        Me.lblPlusInTitle.Name = "lblPlusInTitle"
        '
        'Label11
        '
        resources.ApplyResources(Me.Label11, "Label11")
        Me.Label11.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label11.Name = "Label11"
        '
        'lblPlusIn4
        '
        resources.ApplyResources(Me.lblPlusIn4, "lblPlusIn4")
        Me.lblPlusIn4.ForeColor = System.Drawing.Color.DimGray
        Me.lblPlusIn4.Name = "lblPlusIn4"
        '
        'lblPlusIn3
        '
        resources.ApplyResources(Me.lblPlusIn3, "lblPlusIn3")
        Me.lblPlusIn3.ForeColor = System.Drawing.Color.DimGray
        Me.lblPlusIn3.Name = "lblPlusIn3"
        '
        'lblPlusIn2
        '
        resources.ApplyResources(Me.lblPlusIn2, "lblPlusIn2")
        Me.lblPlusIn2.ForeColor = System.Drawing.Color.DimGray
        Me.lblPlusIn2.Name = "lblPlusIn2"
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label10.Name = "Label10"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label3.Name = "Label3"
        '
        'lblPlusIn1
        '
        resources.ApplyResources(Me.lblPlusIn1, "lblPlusIn1")
        Me.lblPlusIn1.ForeColor = System.Drawing.Color.DimGray
        Me.lblPlusIn1.Name = "lblPlusIn1"
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label9.Name = "Label9"
        '
        'lblPlusIn0
        '
        resources.ApplyResources(Me.lblPlusIn0, "lblPlusIn0")
        Me.lblPlusIn0.ForeColor = System.Drawing.Color.DimGray
        Me.lblPlusIn0.Name = "lblPlusIn0"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label4.Name = "Label4"
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label8.Name = "Label8"
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label7.Name = "Label7"
        '
        'lblSdTitle
        '
        resources.ApplyResources(Me.lblSdTitle, "lblSdTitle")
        Me.lblSdTitle.Name = "lblSdTitle"
        '
        'lblSdUsed
        '
        resources.ApplyResources(Me.lblSdUsed, "lblSdUsed")
        Me.lblSdUsed.BackColor = System.Drawing.SystemColors.ControlLight
        Me.lblSdUsed.Name = "lblSdUsed"
        '
        'lblSdMode
        '
        resources.ApplyResources(Me.lblSdMode, "lblSdMode")
        Me.lblSdMode.BackColor = System.Drawing.SystemColors.ControlLight
        Me.lblSdMode.Name = "lblSdMode"
        '
        'lblTrigger
        '
        resources.ApplyResources(Me.lblTrigger, "lblTrigger")
        Me.lblTrigger.Name = "lblTrigger"
        '
        'lblErrorInformation
        '
        resources.ApplyResources(Me.lblErrorInformation, "lblErrorInformation")
        Me.lblErrorInformation.BackColor = System.Drawing.Color.White
        Me.lblErrorInformation.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblErrorInformation.Name = "lblErrorInformation"
        '
        'pnlGraph
        '
        resources.ApplyResources(Me.pnlGraph, "pnlGraph")
        Me.pnlGraph.Controls.Add(Me.PicGraphHi)
        Me.pnlGraph.Controls.Add(Me.PicGraphLo)
        Me.pnlGraph.Name = "pnlGraph"
        '
        'tmrState
        '
        '
        'tmrLoggingStart
        '
        Me.tmrLoggingStart.Interval = 600
        '
        'lblFwVersion
        '
        resources.ApplyResources(Me.lblFwVersion, "lblFwVersion")
        Me.lblFwVersion.Name = "lblFwVersion"
        '
        'FMain
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlLight
        Me.Controls.Add(Me.lblFwVersion)
        Me.Controls.Add(Me.pnlGraph)
        Me.Controls.Add(Me.pnlPlus)
        Me.Controls.Add(Me.GrpCounts)
        Me.Controls.Add(Me.GrpScreen)
        Me.Controls.Add(Me.lblErrorInformation)
        Me.Controls.Add(Me.GrpMeasure)
        Me.Controls.Add(Me.TxtMaxTime)
        Me.Controls.Add(Me.GrpBackground)
        Me.Controls.Add(Me.lblDebug)
        Me.Controls.Add(Me.GrpDrawingType)
        Me.Controls.Add(Me.grpRms)
        Me.Controls.Add(Me.lblAxies)
        Me.Controls.Add(Me.cmbMainAxis)
        Me.Controls.Add(Me.grpEnergy)
        Me.Controls.Add(Me.grpAmplitude)
        Me.Controls.Add(Me.grpMenu)
        Me.Controls.Add(Me.GrpInfo)
        Me.Controls.Add(Me.lblUpXTitle)
        Me.Controls.Add(Me.lblUpXMin)
        Me.Controls.Add(Me.lblUpXMax)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.GrpdB)
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "FMain"
        CType(Me.PicGraphHi, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.GrpInfo.ResumeLayout(False)
        Me.GrpInfo.PerformLayout()
        Me.GrpMeasure.ResumeLayout(False)
        Me.GrpMeasure.PerformLayout()
        Me.grpMenu.ResumeLayout(False)
        Me.grpMenu.PerformLayout()
        CType(Me.NudMainLogging, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudMainApportion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudMainThreshold, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpAmplitude.ResumeLayout(False)
        Me.grpAmplitude.PerformLayout()
        Me.grpEnergy.ResumeLayout(False)
        Me.grpEnergy.PerformLayout()
        Me.grpRms.ResumeLayout(False)
        Me.grpRms.PerformLayout()
        Me.GrpdB.ResumeLayout(False)
        Me.GrpdB.PerformLayout()
        Me.GrpCounts.ResumeLayout(False)
        Me.GrpCounts.PerformLayout()
        Me.GrpDrawingType.ResumeLayout(False)
        Me.GrpDrawingType.PerformLayout()
        Me.GrpBackground.ResumeLayout(False)
        Me.GrpScreen.ResumeLayout(False)
        Me.GrpScreen.PerformLayout()
        CType(Me.PicGraphLo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlPlus.ResumeLayout(False)
        Me.pnlPlus.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.tlpPin.ResumeLayout(False)
        Me.tlpPin.PerformLayout()
        Me.pnlGraph.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
