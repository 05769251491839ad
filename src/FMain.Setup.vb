' Sets up and tears down the main window. On load it picks the UI language, lets FSelect choose
' the device type, initializes the application, opens both LAN and USB connections, sends a
' setting-mode command and starts the timers. The shared settings object mApp.pSys is the store
' behind the controls: ItemLoad and ItemLoad_meas copy it into them, and ItemStore with
' GetShowColor copy them back, so a file read calls ItemLoad after loading and a file save calls
' ItemStore before writing. SetLanguage must run before ItemLoad, because it fills the combo lists
' whose indexes ItemLoad sets. ControlEnable locks the menus and inputs, and FormClosing refuses
' to close while the File menu is locked.
Imports System.Runtime.InteropServices
Imports System.IO

Partial Public Class FMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Read in FMain_Load: if it is already True there, the culture check is skipped and English is
    ''' used; otherwise it is recomputed from the culture and the Ctrl key.
    ''' </summary>
    Public LANG_ENGLISH As Boolean = False ' True:English False:Japanese

    Public Sub New()
        InitializeComponent()
    End Sub

#Region "フォーム全体"
    ''' <summary>
    ''' Interval in milliseconds given to Timer1 in FMain_Load.
    ''' </summary>
    Dim REFRESH_INTERVAL As Integer = 10
    Public messflag As Boolean = False
    Private dtLastRequest As DateTime = DateTime.MinValue
    Private ColOn As Color = Color.LimeGreen
    Private ColOff As Color = Color.DimGray

    ''' <summary>
    ''' Sets every caption, combo list and message string for the chosen language, passing
    ''' GetCulcString the English text and a key. Each list is cleared before it is filled, so
    ''' calling this again does not duplicate entries. ItemLoad assigns SelectedIndex on these
    ''' combos, and an index past the last item throws, so this must run first.
    ''' </summary>
    Private Sub SetLanguage()
        ' In a menu caption, & marks the letter that becomes the Alt access key.
        FileToolStripMenuItem.Text = mApp.GetCulcString("File", "jpn_ファイル") + " (&F)"
        ToolReadSetting.Text = mApp.GetCulcString("Read settings", "jpn_設定内容読込") + " (&R)"
        ToolSaveSetting.Text = mApp.GetCulcString("Save settings", "jpn_設定内容保存") + " (&S)"
        ToolStorageSetting.Text = mApp.GetCulcString("Storage settings", "jpn_保存フォルダ設定") + " (&F)"
        ExitToolStripMenuItem.Text = mApp.GetCulcString("Exit", "jpn_終了") + " (&X)"

        SettingToolStripMenuItem.Text = mApp.GetCulcString("Settings", "jpn_設定") + " (&S)"
        DownloadToolStripMenuItem.Text = mApp.GetCulcString("Download", "jpn_ダウンロード") + "(Pegasus->PC) (&D)"
        UploadToolStripMenuItem.Text = mApp.GetCulcString("Upload", "jpn_アップロード") + "(PC->Pegasus) (&U)"
        CommunicationCToolStripMenuItem.Text = mApp.GetCulcString("Communication", "jpn_通信設定") + " (&C)"
        TimeTToolStripMenuItem.Text = mApp.GetCulcString("Time", "jpn_時刻設定") + " (&T)"
        SensorSignalCheckSToolStripMenuItem.Text = mApp.GetCulcString("Sensor signal check", "jpn_センサ信号チェック") + " (&S)"
        AutomaticAdjustmentAToolStripMenuItem.Text = mApp.GetCulcString("Automatic tuning", "jpn_自動調整") + " (&A)"
        TouchSensorMToolStripMenuItem.Text = mApp.GetCulcString("Touch sensor", "jpn_タッチセンサ設定") + " (&M)"
        PegasusPlusPToolStripMenuItem.Text = mApp.GetCulcString("Pegasus Plus", "jpn_PegasusPlus設定") + " (&P)"

        VersionVToolStripMenuItem.Text = mApp.GetCulcString("Help", "jpn_ヘルプ") + " (&H)"
        HelpHToolStripMenuItem.Text = mApp.GetCulcString("Manual", "jpn_マニュアル") + " (&U)"
        VersionVToolStripMenuItem1.Text = mApp.GetCulcString("Version", "jpn_バージョン") + " (&V)"

        '計測ステータス　GrpInfo
        GrpInfo.Text = mApp.GetCulcString("Measurement information", "jpn_計測ステータス")
        lblStatusAcquire.Text = mApp.GetCulcString("During measurement", "jpn_計測中")
        LblElapsed.Text = mApp.GetCulcString("Elapsed time", "jpn_経過時間")
        '計測設定　grpMenu
        grpMenu.Text = mApp.GetCulcString("Measurement settings", "jpn_計測設定")
        LblSettingNo.Text = mApp.GetCulcString("Setting number", "jpn_設定番号")     'cmbSettingNo
        ' Index 0 is the custom entry and 1 to 8 are numbered settings, matching ItemLoad_meas,
        ' which reads pSys for 0 and mApp.sPlus(no) for 1 to 8.
        cmbSettingNo.Items.Clear()
        cmbSettingNo.Items.Add(mApp.GetCulcString("Custom", "jpn_カスタム"))
        For i As Integer = 1 To 8
            cmbSettingNo.Items.Add(i.ToString) '追加
        Next

        LblGain.Text = mApp.GetCulcString("Gain", "jpn_ゲイン値")     'cmbMainGain
        cmbMainGain.Items.Clear()
        Dim wstr As String
        ' The gain, filter and interval lists come from mApp tables, so the stored Gain, Hpf, Lpf
        ' and TxInterval values are positions in those tables.
        For Each wstr In mApp.TABLEGAIN
            cmbMainGain.Items.Add(wstr)
        Next
        LblHpf.Text = mApp.GetCulcString("HPF selection", "jpn_HPF選択")       'cmbMainHpf
        cmbMainHpf.Items.Clear()
        For Each wstr In mApp.TABLEHPF
            cmbMainHpf.Items.Add(wstr)
        Next
        LblLpf.Text = mApp.GetCulcString("LPF selection", "jpn_LPF選択")       'cmbMainLpf
        cmbMainLpf.Items.Clear()
        For Each wstr In mApp.TABLELPF
            cmbMainLpf.Items.Add(wstr)
        Next
        LblCountsMode.Text = mApp.GetCulcString("Counts mode", "jpn_Countsモード")   'cmbMainCounts
        cmbMainCounts.Items.Clear()
        ' Index 0 is the zero-volt crossing and 1 the threshold; that index is what ItemStore
        ' saves in pSys.Cross.
        cmbMainCounts.Items.Add(mApp.GetCulcString("0V intrsec.", "jpn_0V交点"))
        cmbMainCounts.Items.Add(mApp.GetCulcString("Threshold", "jpn_しきい値"))
        LblThreshold.Text = mApp.GetCulcString("Amp. threshold", "jpn_Amp_しきい値")
        LblTxinterval.Text = mApp.GetCulcString("Tran. interval", "jpn_送信間隔") 'cmbMainInterval
        cmbMainInterval.Items.Clear()
        For Each wstr In mApp.TABLETIME
            cmbMainInterval.Items.Add(wstr)
        Next
        LblSensorFreq.Text = mApp.GetCulcString("Sensor Type", "jpn_センサ種別") 'cmbSensorFreq
        lblAxies.Text = mApp.GetCulcString("Axis number", "jpn_軸番号") ' cmbMainAxis
        LblApport.Text = mApp.GetCulcString("Apportionment", "jpn_按分値")
        LblLoggingMode.Text = mApp.GetCulcString("Continuous", "jpn_ロギング種別") 'cmbLoggingMode
        cmbLoggingMode.Items.Clear()
        ' Index 0 is continuous and 1 timer; ItemLoad_meas sets this from LoggingMode.
        cmbLoggingMode.Items.Add(mApp.GetCulcString("Continuous", "jpn_連続"))
        cmbLoggingMode.Items.Add(mApp.GetCulcString("Timer", "jpn_タイマ"))
        LblLogging.Text = mApp.GetCulcString("Logging time", "jpn_ロギングタイマ")
        lblUpXTitle.Text = mApp.GetCulcString("Time(second)", "jpn_時間_秒")
        lblUpXMax.Text = String.Format(String.Format("({0})", mApp.GetCulcString("sec", "jpn_秒")))


        GrpBackground.Text = mApp.GetCulcString("Graph background", "jpn_グラフ背景色設定")
        BtnBackColor.Text = mApp.GetCulcString("Background color", "jpn_背景色")
        BtnScaleColor.Text = mApp.GetCulcString("Scale line color", "jpn_目盛り線色")
        GrpDrawingType.Text = mApp.GetCulcString("Drawing type", "jpn_描画種類")
        RbDrawLine.Text = mApp.GetCulcString("Line", "jpn_線")
        RbDrawDot.Text = mApp.GetCulcString("Dot", "jpn_点")
        '表示設定
        grpAmplitude.Text = mApp.GetCulcString("Amplitude settings", "jpn_Amplitude設定")
        grpEnergy.Text = mApp.GetCulcString("Energy settings", "jpn_Energy設定")
        grpRms.Text = mApp.GetCulcString("RMS settings", "jpn_RMS設定")
        GrpdB.Text = mApp.GetCulcString("Amplitude(dB) settings", "jpn_Amplitude_dB_設定")
        GrpCounts.Text = mApp.GetCulcString("Counts settings", "jpn_Counts設定")
        ChkAmpDrawHi.Text = mApp.GetCulcString("Drawing(Upper)", "jpn_描画Hi")
        ChkEngDrawHi.Text = mApp.GetCulcString("Drawing(Upper)", "jpn_描画Hi")
        ChkRmsDrawHi.Text = mApp.GetCulcString("Drawing(Upper)", "jpn_描画Hi")
        ChkdBDrawHi.Text = mApp.GetCulcString("Drawing(Upper)", "jpn_描画Hi")
        ChkCtDrawHi.Text = mApp.GetCulcString("Drawing(Upper)", "jpn_描画Hi")
        ChkAmpDrawLo.Text = mApp.GetCulcString("Drawing(Lower)", "jpn_描画Lo")
        ChkEngDrawLo.Text = mApp.GetCulcString("Drawing(Lower)", "jpn_描画Lo")
        ChkRmsDrawLo.Text = mApp.GetCulcString("Drawing(Lower)", "jpn_描画Lo")
        ChkdBDrawLo.Text = mApp.GetCulcString("Drawing(Lower)", "jpn_描画Lo")
        ChkCtDrawLo.Text = mApp.GetCulcString("Drawing(Lower)", "jpn_描画Lo")
        BtnAmpColor.Text = mApp.GetCulcString("Color", "jpn_表示色")
        BtnEngColor.Text = mApp.GetCulcString("Color", "jpn_表示色")
        BtnRmsColor.Text = mApp.GetCulcString("Color", "jpn_表示色")
        BtndBColor.Text = mApp.GetCulcString("Color", "jpn_表示色")
        BtnCtColor.Text = mApp.GetCulcString("Color", "jpn_表示色")
        LblAmpMax.Text = mApp.GetCulcString("Maximum value", "jpn_最大値")
        LblEngMax.Text = mApp.GetCulcString("Maximum value", "jpn_最大値")
        LblRmsMax.Text = mApp.GetCulcString("Maximum value", "jpn_最大値")
        LbldBMax.Text = mApp.GetCulcString("Maximum value", "jpn_最大値")
        LblCtMax.Text = mApp.GetCulcString("Maximum value", "jpn_最大値")
        '表示系
        GrpScreen.Text = mApp.GetCulcString("Number of screens", "jpn_画面数")
        GrpMeasure.Text = mApp.GetCulcString("Measurement", "jpn_計測")
        chkDataSave.Text = mApp.GetCulcString("Save measurement data", "jpn_計測データ保存")
        ChkHeader.Text = mApp.GetCulcString("Add header", "jpn_ヘッダ付加")
        LblString.Text = mApp.GetCulcString("Header string", "jpn_ヘッダ文字列")

        ' The start and stop captions are kept in fields so the start button can switch between
        ' them. The button starts in the start state with IsMeasuring False.
        sAcquireButton = mApp.GetCulcString("Start measurement", "jpn_計測開始") + " (&A)"
        btnStart.Text = sAcquireButton
        IsMeasuring = False

        sStopButton = mApp.GetCulcString("Stop measurement", "jpn_計測停止") + " (&A)"

        ' The message strings are rebuilt here so they follow the same language as the captions.
        mApp.ERR_001 = mApp.GetCulcString("[Port] This port cannot be used. (E001)", "err_001")
        mApp.ERR_002 = mApp.GetCulcString("[Port] Failed to open the port. (E002)", "err_002")
        mApp.ERR_014 = mApp.GetCulcString("[Measure] Failed to send the command. (E014)", "err_014")
        mApp.ERR_101 = mApp.GetCulcString("[File] Unable to open the PDF file. (E101)", "err_101")
        mApp.INF_001 = mApp.GetCulcString("No data is saved.", "inf_001")

    End Sub

    ''' <summary>
    ''' Fills the settings controls from mApp.pSys. no goes to ItemLoad_meas and only chooses the
    ''' source of the measurement settings. Everything else always comes from pSys: GLine 0 selects
    ''' line drawing and any other value dots, and any nonzero Hi/Lo flag counts as checked. The
    ''' setting number always ends at index 0. A call with no argument, as after reading a file,
    ''' shows pSys.
    ''' </summary>
    Private Sub ItemLoad(Optional no As Integer = 0)
        ItemLoad_meas(no)
        ' Draw Line or Dot
        If mApp.pSys.GLine = 0 Then
            RbDrawLine.Checked = True
        Else
            RbDrawDot.Checked = True
        End If
        'Draw Hi,Lo
        ChkAmpDrawHi.Checked = IIf(mApp.pSys.GDispHi(mApp.EGRAPH.AMPLITUDE) <> 0, True, False)
        ChkEngDrawHi.Checked = IIf(mApp.pSys.GDispHi(mApp.EGRAPH.ENERGY) <> 0, True, False)
        ChkRmsDrawHi.Checked = IIf(mApp.pSys.GDispHi(mApp.EGRAPH.RMS) <> 0, True, False)
        ChkdBDrawHi.Checked = IIf(mApp.pSys.GDispHi(mApp.EGRAPH.DB) <> 0, True, False)
        ChkCtDrawHi.Checked = IIf(mApp.pSys.GDispHi(mApp.EGRAPH.COUNTS) <> 0, True, False)
        ChkAmpDrawLo.Checked = IIf(mApp.pSys.GDispLo(mApp.EGRAPH.AMPLITUDE) <> 0, True, False)
        ChkEngDrawLo.Checked = IIf(mApp.pSys.GDispLo(mApp.EGRAPH.ENERGY) <> 0, True, False)
        ChkRmsDrawLo.Checked = IIf(mApp.pSys.GDispLo(mApp.EGRAPH.RMS) <> 0, True, False)
        ChkdBDrawLo.Checked = IIf(mApp.pSys.GDispLo(mApp.EGRAPH.DB) <> 0, True, False)
        ChkCtDrawLo.Checked = IIf(mApp.pSys.GDispLo(mApp.EGRAPH.COUNTS) <> 0, True, False)
        'File Color
        Dim col As Color = mApp.pSys.GColor(mApp.EGRAPH.AMPLITUDE)
        ' Each graph has one color, applied to both its check boxes and its color button.
        ' GetShowColor later reads it back only from the Hi check box.
        ChkAmpDrawHi.ForeColor = col
        ChkAmpDrawLo.ForeColor = col
        BtnAmpColor.ForeColor = col
        col = mApp.pSys.GColor(mApp.EGRAPH.ENERGY)
        ChkEngDrawHi.ForeColor = col
        ChkEngDrawLo.ForeColor = col
        BtnEngColor.ForeColor = col
        col = mApp.pSys.GColor(mApp.EGRAPH.RMS)
        ChkRmsDrawHi.ForeColor = col
        ChkRmsDrawLo.ForeColor = col
        BtnRmsColor.ForeColor = col
        col = mApp.pSys.GColor(mApp.EGRAPH.DB)
        ChkdBDrawHi.ForeColor = col
        ChkdBDrawLo.ForeColor = col
        BtndBColor.ForeColor = col
        col = mApp.pSys.GColor(mApp.EGRAPH.COUNTS)
        ChkCtDrawHi.ForeColor = col
        ChkCtDrawLo.ForeColor = col
        BtnCtColor.ForeColor = col
        ' back and scale color
        BtnBackColor.ForeColor = mApp.pSys.BackColor
        BtnScaleColor.ForeColor = mApp.pSys.ScaleColor
        ' max
        TxtAmpMax.Text = mApp.pSys.MAXVALUE(mApp.EGRAPH.AMPLITUDE)
        ' The energy and counts maxima are not taken from the stored value. They are looked up in
        ' MAXENERGY and MAXCOUNTS at the TxInterval index and written back into pSys, so the
        ' transmit interval decides these limits.
        mApp.pSys.MAXVALUE(mApp.EGRAPH.ENERGY) = mApp.pSys.MAXENERGY(mApp.pSys.TxInterval)
        TxtEngMax.Text = mApp.pSys.MAXVALUE(mApp.EGRAPH.ENERGY)
        TxtRmsMax.Text = mApp.pSys.MAXVALUE(mApp.EGRAPH.RMS)
        TxtdBMax.Text = mApp.pSys.MAXVALUE(mApp.EGRAPH.DB)
        mApp.pSys.MAXVALUE(mApp.EGRAPH.COUNTS) = mApp.pSys.MAXCOUNTS(mApp.pSys.TxInterval)
        TxtCtMax.Text = mApp.pSys.MAXVALUE(mApp.EGRAPH.COUNTS)
        TxtMaxTime.Text = mApp.pSys.MAXVALUE(mApp.EGRAPH.TIME)
        ChkHeader.Checked = IIf(mApp.pSys.HeaderAdd <> 0, True, False)
        TxtHeader.Text = mApp.pSys.HeaderString
        cmbSensorFreq.SelectedIndex = mApp.pSys.SensorFreq

        ' Both radio buttons are cleared first. Then Screen nonzero selects two screens and 0
        ' selects one.
        RbScreen2.Checked = False
        RbScreen1.Checked = False
        If mApp.pSys.Screen <> 0 Then
            RbScreen2.Checked = True
        Else
            RbScreen1.Checked = True
        End If

        ' This resets the setting number to Custom even when no was 1 to 8.
        cmbSettingNo.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Copies measurement settings into the controls: from pSys when no is 0, or from
    ''' mApp.sPlus(no) when no is 1 to 8. Any other no leaves the controls unchanged. The stored
    ''' indexes must fit the filled combo lists, and Threshold and Apportion must lie within their
    ''' numeric controls' ranges, because only Logging is clamped.
    ''' </summary>
    Private Sub ItemLoad_meas(no As Integer)
        If no = 0 Then
            '計測設定
            cmbSettingNo.SelectedIndex = no
            cmbMainGain.SelectedIndex = mApp.pSys.Gain
            nudMainThreshold.Value = mApp.pSys.Threshold
            cmbMainHpf.SelectedIndex = mApp.pSys.Hpf
            cmbMainLpf.SelectedIndex = mApp.pSys.Lpf
            cmbMainCounts.SelectedIndex = mApp.pSys.Cross
            cmbMainInterval.SelectedIndex = mApp.pSys.TxInterval
            cmbMainAxis.SelectedIndex = mApp.pSys.AxisSel
            cmbMainAxis.Enabled = True
            nudMainApportion.Value = mApp.pSys.Apportion
            cmbLoggingMode.SelectedIndex = mApp.pSys.LoggingMode

            ' NumericUpDown.Value throws outside Minimum..Maximum, so Logging is clamped first. If
            ' the range were 1 to 3600, a stored 0 would become 1 and 5000 would become 3600. In
            ' this branch the clamped value is also written back into pSys.
            mApp.pSys.Logging = Math.Max(mApp.pSys.Logging, NudMainLogging.Minimum)
            mApp.pSys.Logging = Math.Min(mApp.pSys.Logging, NudMainLogging.Maximum)
            NudMainLogging.Value = mApp.pSys.Logging

        ElseIf no >= 1 AndAlso no <= 8 Then
            '計測設定
            Dim spl As mApp.StPLUS = mApp.sPlus(no)
            cmbMainGain.SelectedIndex = spl.Gain
            nudMainThreshold.Value = spl.Threshold
            cmbMainHpf.SelectedIndex = spl.Hpf
            cmbMainLpf.SelectedIndex = spl.Lpf
            cmbMainCounts.SelectedIndex = spl.Cross
            cmbMainInterval.SelectedIndex = spl.TxInterval
            cmbMainAxis.SelectedIndex = spl.AxisSel
            cmbMainAxis.Enabled = True
            nudMainApportion.Value = spl.Apportion
            cmbLoggingMode.SelectedIndex = spl.LoggingMode

            ' The same clamping is applied to the entry taken from mApp.sPlus before it reaches
            ' the control.
            spl.Logging = Math.Max(spl.Logging, NudMainLogging.Minimum)
            spl.Logging = Math.Min(spl.Logging, NudMainLogging.Maximum)
            NudMainLogging.Value = spl.Logging

        End If

    End Sub
    ''' <summary>
    ''' Writes the display choices back into pSys. Each graph's color comes from its Hi check box,
    ''' and each Hi and Lo flag is stored as 1 or 0. The drawing type and screen count are stored as
    ''' 0 or 1, the values ItemLoad tests.
    ''' </summary>
    Private Sub GetShowColor()
        mApp.pSys.GColor(mApp.EGRAPH.AMPLITUDE) = ChkAmpDrawHi.ForeColor
        mApp.pSys.GColor(mApp.EGRAPH.ENERGY) = ChkEngDrawHi.ForeColor
        mApp.pSys.GColor(mApp.EGRAPH.RMS) = ChkRmsDrawHi.ForeColor
        mApp.pSys.GColor(mApp.EGRAPH.DB) = ChkdBDrawHi.ForeColor
        mApp.pSys.GColor(mApp.EGRAPH.COUNTS) = ChkCtDrawHi.ForeColor
        mApp.pSys.GDispHi(mApp.EGRAPH.AMPLITUDE) = IIf(ChkAmpDrawHi.Checked, 1, 0)
        mApp.pSys.GDispHi(mApp.EGRAPH.ENERGY) = IIf(ChkEngDrawHi.Checked, 1, 0)
        mApp.pSys.GDispHi(mApp.EGRAPH.RMS) = IIf(ChkRmsDrawHi.Checked, 1, 0)
        mApp.pSys.GDispHi(mApp.EGRAPH.DB) = IIf(ChkdBDrawHi.Checked, 1, 0)
        mApp.pSys.GDispHi(mApp.EGRAPH.COUNTS) = IIf(ChkCtDrawHi.Checked, 1, 0)
        mApp.pSys.GDispLo(mApp.EGRAPH.AMPLITUDE) = IIf(ChkAmpDrawLo.Checked, 1, 0)
        mApp.pSys.GDispLo(mApp.EGRAPH.ENERGY) = IIf(ChkEngDrawLo.Checked, 1, 0)
        mApp.pSys.GDispLo(mApp.EGRAPH.RMS) = IIf(ChkRmsDrawLo.Checked, 1, 0)
        mApp.pSys.GDispLo(mApp.EGRAPH.DB) = IIf(ChkdBDrawLo.Checked, 1, 0)
        mApp.pSys.GDispLo(mApp.EGRAPH.COUNTS) = IIf(ChkCtDrawLo.Checked, 1, 0)

        If RbDrawLine.Checked Then
            mApp.pSys.GLine = 0
        Else
            mApp.pSys.GLine = 1
        End If
        ' Screen 0 means one screen and 1 means two, matching the nonzero test in ItemLoad.
        If RbScreen1.Checked Then
            mApp.pSys.Screen = 0
        Else
            mApp.pSys.Screen = 1
        End If
    End Sub
    ''' <summary>
    ''' The reverse of ItemLoad for pSys. It copies the controls into pSys so that a save writes
    ''' what the user sees. Only pSys is written; the entries in mApp.sPlus are left as they are.
    ''' </summary>
    Private Sub ItemStore()
        mApp.pSys.Gain = cmbMainGain.SelectedIndex
        mApp.pSys.Hpf = cmbMainHpf.SelectedIndex
        mApp.pSys.Lpf = cmbMainLpf.SelectedIndex
        mApp.pSys.Threshold = nudMainThreshold.Value
        mApp.pSys.Cross = cmbMainCounts.SelectedIndex
        mApp.pSys.TxInterval = cmbMainInterval.SelectedIndex
        ' For TypePEGASUS, FMain_Load hides the axis combo, so the stored AxisSel is kept
        ' unchanged.
        If mApp.TypeEO = mApp.TypePEGASUS Then
        Else
            mApp.pSys.AxisSel = cmbMainAxis.SelectedIndex
        End If

        mApp.pSys.Apportion = nudMainApportion.Value
        mApp.pSys.Logging = NudMainLogging.Value

        GetShowColor()
        mApp.pSys.BackColor = BtnBackColor.ForeColor
        mApp.pSys.ScaleColor = BtnScaleColor.ForeColor
        ' Val reads the leading number and ignores what follows. So "12.5abc" gives 12.5, and
        ' empty or non-numeric text gives 0 instead of an error.
        mApp.pSys.MAXVALUE(mApp.EGRAPH.AMPLITUDE) = Val(TxtAmpMax.Text)
        mApp.pSys.MAXVALUE(mApp.EGRAPH.ENERGY) = Val(TxtEngMax.Text)
        mApp.pSys.MAXVALUE(mApp.EGRAPH.RMS) = Val(TxtRmsMax.Text)
        mApp.pSys.MAXVALUE(mApp.EGRAPH.DB) = Val(TxtdBMax.Text)
        mApp.pSys.MAXVALUE(mApp.EGRAPH.COUNTS) = Val(TxtCtMax.Text)
        mApp.pSys.MAXVALUE(mApp.EGRAPH.TIME) = Val(TxtMaxTime.Text)
        mApp.pSys.HeaderAdd = IIf(ChkHeader.Checked, 1, 0)
        mApp.pSys.HeaderString = TxtHeader.Text

    End Sub

    ''' <summary>
    ''' Lays out the graph boxes inside pnlGraph and passes the drawing size to mDisplay. For one
    ''' screen, PicGraphHi fills the panel less one pixel. For two, the height less a 4-pixel gap is
    ''' halved. Example: a 401 x 305 panel gives sz 400 x 304, so each box is 400 x 150 and
    ''' PicGraphLo starts at y 154.
    ''' </summary>
    Private Sub ResizeGraph()
        Dim sz As Size = New Size(pnlGraph.Width - 1, pnlGraph.Height - 1)

        If mApp.OneScreen Then
            PicGraphHi.Location = New System.Drawing.Point(0, 0)
            PicGraphHi.Size = sz
        Else
            PicGraphHi.Location = New System.Drawing.Point(0, 0)
            ' The / gives a Double, which is converted to Integer with round-half-to-even. An odd
            ' value such as 297 / 2 = 148.5 becomes 148.
            PicGraphHi.Size = New Size(sz.Width, (sz.Height - 4) / 2)
            PicGraphLo.Location = New System.Drawing.Point(0, PicGraphHi.Bottom + 4)
            PicGraphLo.Size = PicGraphHi.Size
        End If

        ' mDisplay gets only the Hi box size. In two-screen mode the Lo box is given the same
        ' size.
        mDisplay.xmax = PicGraphHi.Width
        mDisplay.ymax = PicGraphHi.Height

    End Sub

    ''' <summary>
    ''' Enables or disables, together, the menus and every input that changes settings. FormClosing
    ''' treats a disabled File menu as a lock and cancels the close, so after passing False, code
    ''' must pass True again before the window can close.
    ''' </summary>
    Private Sub ControlEnable(sel As Boolean)

        FileToolStripMenuItem.Enabled = sel
        SettingToolStripMenuItem.Enabled = sel
        VersionVToolStripMenuItem.Enabled = sel
        GrpScreen.Enabled = sel
        grpMenu.Enabled = sel
        TxtMaxTime.Enabled = sel
        chkDataSave.Enabled = sel
        ChkHeader.Enabled = sel
        TxtHeader.Enabled = sel
        TxtAmpMax.Enabled = sel
        TxtEngMax.Enabled = sel
        TxtRmsMax.Enabled = sel
        TxtdBMax.Enabled = sel
        TxtCtMax.Enabled = sel

    End Sub

    ''' <summary>
    ''' Startup order matters. SetLanguage fills the lists before anything is shown. FSelect sets
    ''' TypeEO before the device-specific layout. AppInitial runs before the connections, which read
    ''' the IP, ports and COM name from pSys. The setting-mode command is sent once the connections
    ''' exist. ItemLoad runs after AppInitial so the loaded settings are displayed.
    ''' </summary>
    Private Sub FMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Sets the Windows timer resolution to 1 ms. It runs before any early exit, so the
        ' timeEndPeriod(1) in FormClosing always has a matching call.
        timeBeginPeriod(1)
        mApp.AppCulture = System.Globalization.CultureInfo.CurrentCulture


        ' Example: on a ja-JP system, English is chosen only when Ctrl is held during loading. On
        ' any other culture, English is always chosen.
        If LANG_ENGLISH Then
        Else
            If mApp.AppCulture.Name <> "ja-JP" Then
                LANG_ENGLISH = True
            Else
                If (Control.ModifierKeys And Keys.Control) = Keys.Control Then
                    LANG_ENGLISH = True
                Else
                    LANG_ENGLISH = False
                End If
            End If
        End If

        If LANG_ENGLISH Then
            mApp.AppCulture = System.Globalization.CultureInfo.GetCultureInfo("en-US")
        Else
            mApp.AppCulture = System.Globalization.CultureInfo.GetCultureInfo("ja-JP")
        End If

        ' Only the UI culture is switched. CurrentCulture, which governs number and date
        ' formatting, stays as the system set it.
        Threading.Thread.CurrentThread.CurrentUICulture = mApp.AppCulture
        Console.WriteLine(String.Format("AppCulture is {0}.", mApp.AppCulture.Name))
        Console.WriteLine(String.Format("CurrentCulture is {0}.", System.Globalization.CultureInfo.CurrentCulture.Name))
        Console.WriteLine(String.Format("CurrentUICulture is {0}.", System.Globalization.CultureInfo.CurrentUICulture.Name))

        SetLanguage()

        ' Defaults to 0 before FSelect runs. The dialog may change it, and a negative value after
        ' it ends closes the form and ends the load there.
        mApp.TypeEO = mApp.TypePEGASUS
        'Select TypeEO
        Dim selectdlg = New FSelect
        selectdlg.ShowDialog()
        selectdlg.Dispose()

        ' Close here still runs FormClosing, before this method has created the connections. The
        ' ?. on them in FormClosing lets that path pass.
        If mApp.TypeEO < 0 Then
            Close()
            Exit Sub
        End If

        ' Both device types show the logging controls and hide the axis controls. They differ only
        ' in which menu item is hidden and whether the setting number controls are hidden.
        If mApp.TypeEO = mApp.TypePEGASUS Then
            PegasusPlusPToolStripMenuItem.Visible = False
            LblSettingNo.Visible = False
            cmbSettingNo.Visible = False
            LblLoggingMode.Visible = True
            cmbLoggingMode.Visible = True
            LblLogging.Visible = True
            NudMainLogging.Visible = True
            LblLoggingUnit.Visible = True
            lblAxies.Visible = False
            cmbMainAxis.Visible = False
        Else
            TouchSensorMToolStripMenuItem.Visible = False
            LblLoggingMode.Visible = True
            cmbLoggingMode.Visible = True
            LblLogging.Visible = True
            NudMainLogging.Visible = True
            LblLoggingUnit.Visible = True
            lblAxies.Visible = False
            cmbMainAxis.Visible = False
        End If
        AutomaticAdjustmentAToolStripMenuItem.Visible = False

        cmbSettingNo.SelectedIndex = 0
        lblFwVersion.Text = ""

        Console.WriteLine(DateTime.Today.ToString("yyyy/MM/dd HH:mm:ss.fff"))

        'Setting PicGraph
        PicGraphHi.SizeMode = PictureBoxSizeMode.Normal
        PicGraphLo.SizeMode = PictureBoxSizeMode.Normal

        ' Initialize
        mApp.AppInitial()
        Text = mApp.sTitleName
        SetMeasState(MeasState.Idle)
        btnStart.Text = sAcquireButton
        IsMeasuring = False

        ' Connect LAN
        mApp.mConnLan = New ConnLan With {
            .Type = ConnType.LAN,
            .IpAddr = mApp.pSys.ConnectIp,
            .SendPort = mApp.pSys.ConnectPort,
            .RecvPort = mApp.pSys.ConnectMyPort
        }
        mApp.mConnLan.Connect()

        ' Connect USB
        mApp.mConnUsb = New ConnUsb With {
            .Type = ConnType.USB,
            .PortName = mApp.pSys.ConnectCom
        }
        mApp.mConnUsb.Connect()

        ' Both LAN and USB are created and connected whatever type is configured. mConn points at
        ' the one pSys.ConnectType names, and the other stays connected until FormClosing. IIf
        ' evaluates both arguments, which is harmless because both objects exist.
        mApp.mConn = IIf(mApp.pSys.ConnectType = ConnType.USB, mApp.mConnUsb, mApp.mConnLan)

        mApp.melVer = 0

        ' switch to Setting mode
        Dim fDat(mApp.pSys.TXLENGTH) As Byte
        ' VB sizes an array by its upper bound, so fDat has TXLENGTH + 1 bytes. Only the first
        ' byte is set, to EC_TIME with the high bit &H80 added; the rest stay 0.
        fDat(0) = CByte(mApp.pSys.EC_TIME Or &H80)
        mFpga.SendCommand(fDat)

        btnStart.Text = sAcquireButton
        IsMeasuring = False

        Me.ControlEnable(True)

        ' ES_CONTINUOUS Or ES_SYSTEM_REQUIRED
        SetThreadExecutionState(&H80000001)

        ' The controls show the loaded settings in pSys, with the setting number at Custom.
        ItemLoad(0)
        mDisplay.DrawScaleLine()

        ' Timer1 ticks every REFRESH_INTERVAL milliseconds. tmrState keeps the interval it already
        ' has.
        Timer1.Interval = REFRESH_INTERVAL
        Timer1.Start()
        tmrState.Start()

        RequestState(True)

        If mApp.TypeEO = mApp.TypePLUS Then
            pnlPlus.Visible = True
        Else
            pnlPlus.Visible = False
        End If

        ' The size reached after layout becomes the minimum. The window can be enlarged but not
        ' shrunk below its startup size.
        Me.MinimumSize = Me.Size

    End Sub

    ''' <summary>
    ''' Cancels the close while ControlEnable(False) has disabled the File menu. Otherwise it stops
    ''' the timers, sets bAppClose, saves appsettings.ini in DEFFOLDER, restores the execution
    ''' state, disconnects both links and restores the timer resolution.
    ''' </summary>
    Private Sub FMain_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        If Not FileToolStripMenuItem.Enabled Then
            e.Cancel = True
            Exit Sub
        End If

        ' The timers stop first, so no tick runs while the connections are being closed below.
        Timer1.Stop()
        tmrState.Stop()

        mApp.bAppClose = True
        COMPASS.AppSettings.AppSettings.Save(mApp.DEFFOLDER + "\appsettings.ini")

        ' ES_CONTINUOUS
        SetThreadExecutionState(&H80000000)
        '--------------------------------
        ' close connection
        mApp.mConnLan?.Disconnect()
        ' ?. skips a connection that was never created, as when FSelect ends the load early.
        mApp.mConnUsb?.Disconnect()
        '--------------------------------
        ' Initialize timer resolution
        timeEndPeriod(1)
    End Sub

    ''' <summary>
    ''' Loads a CSV settings file through AccessDefaultFile with False. ItemLoad() then redisplays
    ''' pSys and resets the setting number to Custom. Cancelling the dialog changes nothing.
    ''' </summary>
    Private Sub ToolReadSetting_Click(sender As Object, e As EventArgs) Handles ToolReadSetting.Click
        Using dlg As OpenFileDialog = New OpenFileDialog
            dlg.Filter = mApp.GetCulcString("CSV file|*.csv", "jpn_csvファイル")
            dlg.DefaultExt = "csv"
            dlg.InitialDirectory = mApp.DEFFOLDER
            dlg.FileName = mApp.DEFFILE

            If System.Windows.Forms.DialogResult.OK = dlg.ShowDialog Then
                mApp.AccessDefaultFile(dlg.FileName, False)
                ItemLoad()
            End If
        End Using
    End Sub

    ''' <summary>
    ''' ItemStore runs before the dialog, so pSys holds the control values when AccessDefaultFile is
    ''' called with True. pSys is updated even if the dialog is cancelled.
    ''' </summary>
    Private Sub ToolSaveSetting_Click(sender As Object, e As EventArgs) Handles ToolSaveSetting.Click
        ItemStore()
        Using dlg As SaveFileDialog = New SaveFileDialog
            dlg.Filter = mApp.GetCulcString("CSV file|*.csv", "jpn_csvファイル")
            dlg.DefaultExt = "csv"
            dlg.InitialDirectory = mApp.DEFFOLDER
            dlg.FileName = mApp.DEFFILE

            If System.Windows.Forms.DialogResult.OK = dlg.ShowDialog Then
                mApp.AccessDefaultFile(dlg.FileName, True)
            End If
        End Using
    End Sub

    ''' <summary>
    ''' pSys.FOLDER changes only on OK. The dialog opens at the current folder and is owned by this
    ''' form.
    ''' </summary>
    Private Sub ToolStorageSetting_Click(sender As Object, e As EventArgs) Handles ToolStorageSetting.Click

        Using f As New FolderBrowserDialog
            f.SelectedPath = mApp.pSys.FOLDER
            If f.ShowDialog(Me) = DialogResult.OK Then
                mApp.pSys.FOLDER = f.SelectedPath
            End If
        End Using
    End Sub


    ''' <summary>
    ''' Goes through FormClosing, so it does nothing while the File menu is disabled.
    ''' </summary>
    Private Sub ExitToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExitToolStripMenuItem.Click
        Close()
    End Sub

#End Region

End Class
