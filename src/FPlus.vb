' Edits eight numbered "Plus" setting sets held in mApp.sPlus, plus the trigger and SD options in
' mApp.pSys, and exchanges them with the device through mFpga command byte arrays. Control
' handlers write each edit straight into mApp.sPlus(PlusNumber). The Write buttons pack those
' fields into commands, and the Read buttons send the same command codes with bit 7 set as
' requests. A 250 ms timer polls mApp.mConn for replies to the three codes, decodes them back into
' mApp.sPlus or mApp.pSys, and refreshes the controls when a reply concerns the displayed set.
' swResponse times each exchange, and iniFlag mutes the handlers while controls are being filled.
Imports System.Drawing.Drawing2D
Public Class FPlus
    ''' <summary>
    ''' Created with the form, wired and started at the end of Setting_Load with a 250 ms interval,
    ''' and disposed in FPlus_FormClosed.
    ''' </summary>
    Private MonTimer As New Timer
    ''' <summary>
    ''' Restarted after every send and Reset by every decoded reply, so IsRunning is true only while
    ''' a reply is awaited; MonTimer_Tick reports an error once it passes 1000 ms.
    ''' </summary>
    Private swResponse As New Stopwatch
    Private IsRequest As Boolean = False
    ''' <summary>
    ''' Starts True so change events raised during Load and SetLanguage are ignored; DisplayItem
    ''' raises it again while it fills controls, so SetCmb/SetNud-triggered handlers do not write
    ''' values back into mApp.sPlus.
    ''' </summary>
    Private iniFlag As Boolean = True
    ''' <summary>
    ''' One-based number of the set on screen (1..8, matching CmbNumber); it indexes mApp.sPlus and
    ''' is sent in byte 3 of the PLUS1/PLUS2 commands.
    ''' </summary>
    Dim PlusNumber As Integer = 1

#Region "初期表示"
    ''' <summary>
    ''' Fills captions and combo lists; each list is cleared first, so calling this again does not
    ''' duplicate items. Item order matters because the handlers store SelectedIndex itself as the
    ''' setting value.
    ''' </summary>
    Private Sub SetLanguage()
        Me.Text = mApp.GetCulcString(
            "Pegasus Plus setting",
            "jpn_PegasusPlus設定")

        ' 設定番号
        CmbNumber.Items.Clear()
        ' Item n sits at index n-1, which is why CmbNumber_SelectedIndexChanged adds 1 to get
        ' PlusNumber.
        For n = 1 To 8
            CmbNumber.Items.Add(n)
        Next

        ' 計測トリガ
        grpMeasurementTrigger.Text = mApp.GetCulcString(
                    "Measurement trigger",
                    "jpn_計測トリガ")

        ' SD
        grpSd.Text = "SD"

        chkUseSd.Text = mApp.GetCulcString(
                    "Use SD card",
                    "jpn_SD情報_使用する")

        lblOverwTitle.Text = mApp.GetCulcString(
                    "overwrite",
                    "jpn_SD情報_上書き")

        rbOverwEnable.Text = mApp.GetCulcString(
                    "overwrite",
                    "jpn_SD情報_上書き許可")

        rbOverwDisable.Text = mApp.GetCulcString(
                    "overwrite",
                    "jpn_SD情報_上書き禁止")

        LblNumber.Text = mApp.GetCulcString(
                    "Setting number",
                    "jpn_設定番号")

        '====== しきい値1
        GrpThres1.Text = mApp.GetCulcString(
            "Threshold1 setting",
            "jpn_しきい値1設定")
        '対象データ
        LblTarget1.Text = mApp.GetCulcString(
            "Target data",
            "jpn_対象データ")
        'しきい値
        LblValue1.Text = mApp.GetCulcString(
            "Threshold value",
            "jpn_しきい値")
        '按分値
        lblApport1.Text = mApp.GetCulcString(
            "Threshold1 setting",
            "jpn_按分値")
        '信号出力時間
        LabelTime1.Text = mApp.GetCulcString(
            "Signal output time",
            "jpn_信号出力時間")
        '対象データコンボ
        CmbTarget1.Items.Clear()
        ' The English and Japanese tables fill the same list, and the stored Thres1Data is the
        ' index, so both tables need the same order.
        If FMain.LANG_ENGLISH Then
            For Each str As String In mApp.TABLEPLUSE
                CmbTarget1.Items.Add(str)
            Next
        Else
            For Each str As String In mApp.TABLEPLUSJ
                CmbTarget1.Items.Add(str)
            Next
        End If
        '====== しきい値1

        '====== しきい値2
        GrpThres2.Text = mApp.GetCulcString(
            "Threshold2 setting",
            "jpn_しきい値2設定")
        '対象データ
        LblTarget2.Text = mApp.GetCulcString(
            "Target data",
            "jpn_対象データ")
        'しきい値
        LblValue2.Text = mApp.GetCulcString(
            "Threshold value",
            "jpn_しきい値")
        '按分値
        lblApport2.Text = mApp.GetCulcString(
            "Threshold1 setting",
            "jpn_按分値")
        '信号出力時間
        LabelTime2.Text = mApp.GetCulcString(
            "Signal output time",
            "jpn_信号出力時間")

        ' Same table choice as CmbTarget1; the stored Thres2Data is likewise the index into this
        ' list.
        CmbTarget2.Items.Clear()
        '対象データコンボ
        If FMain.LANG_ENGLISH Then
            For Each str As String In mApp.TABLEPLUSE
                CmbTarget2.Items.Add(str)
            Next
        Else
            For Each str As String In mApp.TABLEPLUSJ
                CmbTarget2.Items.Add(str)
            Next
        End If
        '====== しきい値2

        '=== タッチセンサ設定
        grpTouch.Text = mApp.GetCulcString(
            "Touch sensor settings",
            "jpn_タッチセンサ設定")
        'Amp検出回数
        LabelTouchCount.Text = mApp.GetCulcString(
            "Number of detections",
            "jpn_Amp検出回数")
        'Ampしきい値
        LabelTouchThres.Text = mApp.GetCulcString(
            "Amp. Threshold",
            "jpn_Ampしきい値")
        'エネルギーしきい値
        LabelTouchEngThres.Text = mApp.GetCulcString(
            "Energy threshold",
            "jpn_エネルギーしきい値")
        '信号出力時間
        LabelTouchOut.Text = mApp.GetCulcString(
            "Signal output time",
            "jpn_信号出力時間")

        ' Reuses the group caption, so it must come after grpTouch.Text is set above.
        tipTouch.ToolTipTitle = grpTouch.Text

        ' ゲイン値
        LblGain.Text = mApp.GetCulcString(
            "Gain",
            "jpn_ゲイン値")

        CmbGain.Items.Clear()
        For Each str As String In mApp.TABLEGAIN
            CmbGain.Items.Add(str)
        Next

        '=== HPF選択
        LblHpf.Text = mApp.GetCulcString(
            "HPF selection",
            "jpn_HPF選択")
        CmbHpf.Items.Clear()
        For Each str As String In mApp.TABLEHPF
            CmbHpf.Items.Add(str)
        Next


        '=== LPF選択
        LblLpf.Text = mApp.GetCulcString(
            "LPF selection",
            "jpn_LPF選択")

        CmbLpf.Items.Clear()
        For Each str As String In mApp.TABLELPF
            CmbLpf.Items.Add(str)
        Next

        ' Countsモード
        LblCountsMode.Text = mApp.GetCulcString(
                    "Counts mode",
                    "jpn_Countsモード")

        CmbCounts.Items.Clear()
        ' Index 0 and 1 are stored directly as Cross and compared with mApp.CROSS_MODE.ZERO when
        ' writing, so this item order must follow that enumeration.
        CmbCounts.Items.Add(
            mApp.GetCulcString(
            "0V intrsec.",
            "jpn_0V交点")
                 )
        CmbCounts.Items.Add(
            mApp.GetCulcString(
            "Threshold",
            "jpn_しきい値")
                 )

        ' Amp_閾値レベル
        LblThreshold.Text = mApp.GetCulcString(
            "Amp. threshold",
            "jpn_Amp_しきい値")

        ' 送信間隔
        LblTxinterval.Text = mApp.GetCulcString(
                    "Tran. interval",
                    "jpn_送信間隔")

        CmbInterval.Items.Clear()
        For Each str As String In mApp.TABLETIME
            CmbInterval.Items.Add(str)
        Next

        ' 按分値
        LblApport.Text = mApp.GetCulcString(
            "Apportionment",
            "jpn_按分値")

        ' ロギング種別
        LblLoggingMode.Text = mApp.GetCulcString(
            "Logging mode",
            "jpn_ロギング種別")

        cmbLoggingMode.Items.Clear()
        ' The index is stored as LoggingMode and compared with mApp.LOGGING_MODE.TIMER when
        ' writing, so the order must follow that enumeration.
        cmbLoggingMode.Items.Add(mApp.GetCulcString(
                                 "Continuous",
                                 "jpn_連続"))
        cmbLoggingMode.Items.Add(mApp.GetCulcString(
                                 "Timer",
                                 "jpn_タイマ"))
        ' ロギングタイマ
        LblLogging.Text = mApp.GetCulcString(
            "Logging time",
            "jpn_ロギングタイマ")

        ' 軸番号
        LblAxies.Text = mApp.GetCulcString(
            "Axis number",
            "jpn_軸番号")

        ' ボタン
        btnRead12.Text = mApp.GetCulcString(
            "Confirm",
            "jpn_読出し")
        btnWrite12.Text = mApp.GetCulcString(
            "Write",
            "jpn_書込み")
        btnRead3.Text = mApp.GetCulcString(
            "Confirm",
            "jpn_読出し")
        btnWrite3.Text = mApp.GetCulcString(
            "Write",
            "jpn_書込み")
        ' The "&C" suffix makes Alt+C the access key for closing.
        BtnClose.Text = mApp.GetCulcString(
            "Close dialog",
            "jpn_閉じる") & " (&C)"

    End Sub
    ''' <summary>
    ''' Copies set PlusNumber from mApp.sPlus into the controls. num only gates the call; the values
    ''' always come from PlusNumber, so callers pass the displayed number.
    ''' </summary>
    Private Sub DisplayItem(num As Integer)
        iniFlag = True
        ' Zero or negative leaves the controls untouched and unmutes the handlers.
        If num < 1 Then
            iniFlag = False
            Return
        End If

        '=== しきい値1
        mApp.SetCmb(CmbTarget1, mApp.sPlus(PlusNumber).Thres1Data)
        ' The threshold text is only parsed back in TxtValue1_Leave, so setting it here stores
        ' nothing.
        TxtValue1.Text = mApp.sPlus(PlusNumber).Thres1Value.ToString
        mApp.SetNud(NudTarget1Apport, mApp.sPlus(PlusNumber).Thres1Appr)
        mApp.SetNud(NudTime1, mApp.sPlus(PlusNumber).Thres1Time)
        '=== しきい値2
        mApp.SetCmb(CmbTarget2, mApp.sPlus(PlusNumber).Thres2Data)
        TxtValue2.Text = mApp.sPlus(PlusNumber).Thres2Value.ToString
        mApp.SetNud(NudTarget2Apport, mApp.sPlus(PlusNumber).Thres2Appr)
        mApp.SetNud(NudTime2, mApp.sPlus(PlusNumber).Thres2Time)

        mApp.SetCmb(CmbGain, mApp.sPlus(PlusNumber).Gain)
        mApp.SetCmb(cmbLoggingMode, mApp.sPlus(PlusNumber).LoggingMode)
        mApp.SetNud(NudLogging, mApp.sPlus(PlusNumber).Logging)
        mApp.SetCmb(CmbInterval, mApp.sPlus(PlusNumber).TxInterval)
        mApp.SetCmb(CmbHpf, mApp.sPlus(PlusNumber).Hpf)
        mApp.SetNud(NudApportion, mApp.sPlus(PlusNumber).Apportion)
        mApp.SetCmb(CmbLpf, mApp.sPlus(PlusNumber).Lpf)
        mApp.SetNud(NudThreshold, mApp.sPlus(PlusNumber).Threshold)
        mApp.SetCmb(CmbCounts, mApp.sPlus(PlusNumber).Cross)

        '=== タッチセンサ設定
        mApp.SetNud(NudTouchCount, mApp.sPlus(PlusNumber).TouchCount)
        ' The touch thresholds are kept in device units and converted to display units here;
        ' converting back in the handlers is what EncTouchThres and EncTouchEngThres do.
        mApp.SetNud(NudTouchThres, DecTouchThres(mApp.sPlus(PlusNumber).TouchThres))
        mApp.SetNud(NudTouchEngThres, DecTouchEngThres(mApp.sPlus(PlusNumber).TouchEngThres))
        mApp.SetNud(NudTouchOut, mApp.sPlus(PlusNumber).TouchOut)
        mApp.SetCmb(CmbAxis, mApp.sPlus(PlusNumber).AxisSel)

        ' Lowered only after every control is set, so the handlers fired along the way have all
        ' returned early.
        iniFlag = False
    End Sub
    ''' <summary>
    ''' Reflects pSys trigger and SD flags into the radio buttons; values other than the two trigger
    ''' kinds or 0/1 leave the buttons as they were.
    ''' </summary>
    Private Sub DisplayState()
        ' 計測トリガ
        If mApp.pSys.MeasurementTrigger = MeasTrigger.PIO Then rbTriggerPio.Checked = True
        If mApp.pSys.MeasurementTrigger = MeasTrigger.PC Then rbTriggerPc.Checked = True

        ' SD
        chkUseSd.Checked = (mApp.pSys.UseSd <> 0)

        ' Overwrite choices are usable only while SD is in use, the same rule
        ' chkUseSd_CheckedChanged applies on user clicks.
        rbOverwDisable.Enabled = (mApp.pSys.UseSd <> 0)
        rbOverwEnable.Enabled = (mApp.pSys.UseSd <> 0)

        If mApp.pSys.SdOverw = 0 Then rbOverwDisable.Checked = True
        If mApp.pSys.SdOverw = 1 Then rbOverwEnable.Checked = True

    End Sub
    ''' <summary>
    ''' Order matters: SetLanguage fills the combos before DisplayItem selects in them; the
    ''' CmbNumber selection is made while iniFlag is still True, so its handler returns early; and
    ''' the timer starts last, after controls hold data.
    ''' </summary>
    Private Sub Setting_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        '-- タッチのEng閾値欄にヘルプアイコンを表示
        Dim iconSize As Size = SystemInformation.SmallIconSize
        ' Builds a small-icon-sized bitmap holding the system Question icon scaled with bicubic
        ' interpolation, used as the help marker beside the touch energy threshold.
        Dim iconImage As New Bitmap(iconSize.Width, iconSize.Height)

        ' Both the Graphics and the temporary question bitmap are disposed here; iconImage is kept
        ' because the picture box keeps showing it.
        Using graph As Graphics = Graphics.FromImage(iconImage), question As Bitmap = SystemIcons.Question.ToBitmap()
            graph.InterpolationMode = InterpolationMode.HighQualityBicubic
            graph.DrawImage(question,
              New Rectangle(Point.Empty, iconSize))
        End Using

        ' Matching the form colour keeps the picture box from showing a different background
        ' around the icon.
        picHelpTouchEngThres.BackColor = Me.BackColor
        picHelpTouchEngThres.Image = iconImage

        SetLanguage()

        DisplayState()
        CmbNumber.SelectedIndex = PlusNumber - 1
        DisplayItem(PlusNumber)

        AddHandler MonTimer.Tick, AddressOf MonTimer_Tick
        MonTimer.Interval = 250
        MonTimer.Enabled = True

    End Sub
    Private Sub BtnCANCEL_Click(sender As Object, e As EventArgs) Handles BtnClose.Click
        ' The timer is stopped before closing so no tick runs while the form is torn down.
        MonTimer.Enabled = False
        Me.Close()
    End Sub
    ' However the dialog is closed, its timer ends with it.
    Private Sub FPlus_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        MonTimer.Dispose()
    End Sub
    Private Sub btnRead12_Click(sender As Object, e As EventArgs) Handles btnRead12.Click
        ' VB array bounds are inclusive, so the buffer holds TXLENGTH+1 zeroed bytes.
        Dim lSend(mApp.pSys.TXLENGTH) As Byte
        ' Bit 7 on the command code marks a read request; byte 3 names which set is wanted.
        lSend(0) = mApp.pSys.EC_PLUS1 Or &H80
        lSend(3) = PlusNumber
        IsRequest = True
        mFpga.SendCommand(lSend)

        ' Clears the first request so the second starts from all zero bytes.
        Array.Clear(lSend, 0, lSend.Length)
        lSend(0) = mApp.pSys.EC_PLUS2 Or &H80
        lSend(3) = PlusNumber
        mFpga.SendCommand(lSend)

        ' Restarted once after both requests, so a reply to either one resets the timeout.
        swResponse.Restart()
    End Sub
    Private Sub btnRead3_Click(sender As Object, e As EventArgs) Handles btnRead3.Click
        Dim lSend(mApp.pSys.TXLENGTH) As Byte
        ' The system request carries no set number; only the command code is set.
        lSend(0) = mApp.pSys.EC_PLUS3 Or &H80

        mFpga.SendCommand(lSend)
        swResponse.Restart()
    End Sub
    ''' <summary>
    ''' PLUS1 layout: byte 3 set number, 4 target index, 5 zero, 6 apportion, 7-10 threshold
    ''' big-endian, 11-12 output time big-endian, then the same for threshold 2 at 13-21. For
    ''' example a threshold of 100000 (&amp;H186A0) goes out as 00 01 86 A0.
    ''' </summary>
    Private Sub btnWrite12_Click(sender As Object, e As EventArgs) Handles btnWrite12.Click
        Dim lSend(mApp.pSys.TXLENGTH) As Byte

        '   「しきい値1」のしきい値1設定コマンド
        lSend(0) = mApp.pSys.EC_PLUS1
        lSend(3) = PlusNumber

        '   対象データ
        lSend(4) = mApp.sPlus(PlusNumber).Thres1Data
        lSend(5) = 0

        '   按分値
        lSend(6) = mApp.sPlus(PlusNumber).Thres1Appr

        '   しきい値
        lSend(7) = (mApp.sPlus(PlusNumber).Thres1Value >> 24) And &HFF
        lSend(8) = (mApp.sPlus(PlusNumber).Thres1Value >> 16) And &HFF
        lSend(9) = (mApp.sPlus(PlusNumber).Thres1Value >> 8) And &HFF
        lSend(10) = (mApp.sPlus(PlusNumber).Thres1Value >> 0) And &HFF

        '   信号出力時間
        lSend(11) = (mApp.sPlus(PlusNumber).Thres1Time >> 8) And &HFF
        lSend(12) = (mApp.sPlus(PlusNumber).Thres1Time >> 0) And &HFF

        '   しきい値2
        lSend(13) = mApp.sPlus(PlusNumber).Thres2Data
        lSend(14) = 0

        lSend(15) = mApp.sPlus(PlusNumber).Thres2Appr

        lSend(16) = (mApp.sPlus(PlusNumber).Thres2Value >> 24) And &HFF
        lSend(17) = (mApp.sPlus(PlusNumber).Thres2Value >> 16) And &HFF
        lSend(18) = (mApp.sPlus(PlusNumber).Thres2Value >> 8) And &HFF
        lSend(19) = (mApp.sPlus(PlusNumber).Thres2Value >> 0) And &HFF

        lSend(20) = (mApp.sPlus(PlusNumber).Thres2Time >> 8) And &HFF
        lSend(21) = (mApp.sPlus(PlusNumber).Thres2Time >> 0) And &HFF

        mFpga.SendCommand(lSend)

        ' Blocks the UI thread for 400 ms between the PLUS1 and PLUS2 commands.
        Threading.Thread.Sleep(400)
        Array.Clear(lSend, 0, lSend.Length)

        '   「しきい値1」のしきい値2設定コマンド
        lSend(0) = mApp.pSys.EC_PLUS2
        lSend(3) = PlusNumber

        ' Sends the logging time only in timer mode, else 0; the reply decoder reads any nonzero
        ' byte 4 as timer mode, so 0 stands for continuous.
        lSend(4) = CType(IIf(mApp.sPlus(PlusNumber).LoggingMode = mApp.LOGGING_MODE.TIMER, CByte(mApp.sPlus(PlusNumber).Logging), 0), Byte)
        lSend(5) = mApp.sPlus(PlusNumber).TxInterval
        lSend(6) = mApp.sPlus(PlusNumber).Apportion
        lSend(7) = mApp.sPlus(PlusNumber).Lpf

        ' HPF goes in the upper nibble and gain in the lower: Hpf 2 and Gain 3 give &H23, which
        ' the decoder splits the same way.
        lSend(8) = mApp.sPlus(PlusNumber).Hpf * &H10 + mApp.sPlus(PlusNumber).Gain
        ' Scales 0..99 onto 0..127 and sets bit 7; for example 50 gives 50*127/99 = 64.1, rounded
        ' to 64, then &H40 Or &H80 = &HC0.
        lSend(9) = CType(mApp.sPlus(PlusNumber).Threshold * &H7F / 99, Byte) Or &H80

        ' Axis goes in the upper nibble, low bits are 1 for zero crossing and 3 otherwise; AxisSel
        ' 2 with threshold counting gives &H23.
        lSend(10) = (mApp.sPlus(PlusNumber).AxisSel * &H10 +
                IIf(mApp.sPlus(PlusNumber).Cross = mApp.CROSS_MODE.ZERO, 1, 3))

        '=== タッチセンサ設定
        lSend(11) = (mApp.sPlus(PlusNumber).TouchCount >> 8) And &HFF
        lSend(12) = (mApp.sPlus(PlusNumber).TouchCount >> 0) And &HFF
        lSend(13) = (mApp.sPlus(PlusNumber).TouchThres >> 8) And &HFF
        lSend(14) = (mApp.sPlus(PlusNumber).TouchThres >> 0) And &HFF
        lSend(15) = (mApp.sPlus(PlusNumber).TouchEngThres >> 8) And &HFF
        lSend(16) = (mApp.sPlus(PlusNumber).TouchEngThres >> 0) And &HFF

        lSend(17) = (mApp.sPlus(PlusNumber).TouchOut >> 8) And &HFF
        lSend(18) = (mApp.sPlus(PlusNumber).TouchOut >> 0) And &HFF

        mFpga.SendCommand(lSend)
        IsRequest = False
        swResponse.Restart()

    End Sub
    Private Sub btnWrite3_Click(sender As Object, e As EventArgs) Handles btnWrite3.Click
        Dim lSend(mApp.pSys.TXLENGTH) As Byte
        ' Values come from the controls, not from pSys, which is updated only when a PLUS3 reply
        ' is decoded.
        Dim trigger As Byte = CByte(IIf(rbTriggerPio.Checked, 0, 1))
        Dim useSd As Byte = CByte(IIf(chkUseSd.Checked, 1, 0))
        Dim overw As Byte = CByte(IIf(rbOverwDisable.Checked, 0, 1))

        Array.Clear(lSend, 0, lSend.Length)

        lSend(0) = mApp.pSys.EC_PLUS3
        ' Byte 3 low nibble is the trigger (0 PIO, 1 PC); byte 4 has SD use in the upper nibble
        ' and overwrite in the lower. PC trigger, SD on, overwrite enabled gives 1 and &H11.
        lSend(3) = (trigger << 0) And &HF
        lSend(4) = ((useSd << 4) And &HF0) Or ((overw << 0) And &HF)

        mFpga.SendCommand(lSend)
        IsRequest = False
        swResponse.Restart()
    End Sub
#End Region


    Private Sub MonTimer_Tick(sender As Object, e As EventArgs)

        ' A pending exchange older than one second is stopped and reported once; stopping it keeps
        ' the error from repeating on later ticks.
        If swResponse.IsRunning AndAlso swResponse.ElapsedMilliseconds > 1000 Then
            swResponse.Stop()
            mApp.ShowCommError()
        End If

        ' Replies are decoded only while the start button shows FMain.sAcquireButton as its
        ' caption; otherwise the tick returns before polling.
        If FMain.btnStart.Text <> FMain.sAcquireButton Then Exit Sub

        Dim Gain As Integer
        Dim temp As Integer
        Dim value As Double

        '-- PLUS1 された領域を編集する --
        Dim response As Byte() = Nothing
        ' GetResponse returns True and fills response when a reply for that command code is
        ' available; byte 31 of a PLUS1 reply is kept as melVer.
        If mApp.mConn.GetResponse(mApp.pSys.EC_PLUS1, response) Then
            mApp.melVer = response(31)
            Dim u As UInt64
            Dim n As Integer = response(3)
            ' Replies naming a set outside 1..8 are dropped and do not reset the stopwatch.
            If 1 <= n AndAlso n <= 8 Then
                u = response(4)
                u = Math.Max(u, 0)
                ' Caps the target index at the last combo item so DisplayItem always selects an
                ' existing entry; a byte of 200 with 10 items becomes 9.
                u = Math.Min(u, CmbTarget1.Items.Count - 1)
                mApp.sPlus(n).Thres1Data = CInt(u)

                mApp.sPlus(n).Thres1Appr = response(6)

                ' Rebuilds the big-endian value sent by btnWrite12: bytes 00 01 86 A0 give
                ' ((0*256+1)*256+&H86)*256+&HA0 = 100000.
                u = response(7)
                u = u * 256 + response(8)
                u = u * 256 + response(9)
                u = u * 256 + response(10)
                mApp.sPlus(n).Thres1Value = CInt(u)

                u = response(11)
                u = u * 256 + response(12)
                mApp.sPlus(n).Thres1Time = CInt(u)

                u = response(13)
                u = Math.Max(u, 0)
                u = Math.Min(u, CmbTarget2.Items.Count - 1)
                mApp.sPlus(n).Thres2Data = CInt(u)

                mApp.sPlus(n).Thres2Appr = response(15)

                u = response(16)
                u = u * 256 + response(17)
                u = u * 256 + response(18)
                u = u * 256 + response(19)
                mApp.sPlus(n).Thres2Value = u.ToString

                u = response(20)
                u = u * 256 + response(21)
                mApp.sPlus(n).Thres2Time = CInt(u)

                ' The controls are refreshed only when the reply is for the set on screen; other
                ' sets are updated silently in mApp.sPlus.
                If PlusNumber = n Then DisplayItem(n)

                swResponse.Reset()
            End If
        End If

        '-- PLUS2 された領域を編集する --
        If mApp.mConn.GetResponse(mApp.pSys.EC_PLUS2, response) Then

            temp = response(3)
            If 1 <= temp AndAlso temp <= 8 Then

                ' ロギング・タイマー除く
                If response(4) <> 0 Then
                    mApp.sPlus(temp).LoggingMode = mApp.LOGGING_MODE.TIMER
                    mApp.sPlus(temp).Logging = Math.Min(Math.Max(CInt(response(4)), 10), 200)
                Else
                    mApp.sPlus(temp).LoggingMode = mApp.LOGGING_MODE.CONT
                End If

                mApp.sPlus(temp).TxInterval = response(5)
                mApp.sPlus(temp).Apportion = response(6)

                ' Lpf is the low nibble of byte 7; byte 8 splits into Hpf (upper) and gain
                ' (lower), with gain clamped to 0..5.
                mApp.sPlus(temp).Lpf = (response(7) And 15)
                mApp.sPlus(temp).Hpf = (response(8) >> 4) And 15
                Gain = (response(8) And 15)
                Gain = Math.Min(Math.Max(Gain, 0), 5)
                mApp.sPlus(temp).Gain = Gain

                ' Maps the raw byte back with 99/127 after dropping bit 7, which the write sets. For
                ' example, &HC0 gives 64*99/127 = 49.9, which becomes 50. The result is clamped to
                ' the 0..99 range of NudThreshold.
                Gain = (response(9) And &H7F) * 99 / 127
                Gain = Math.Min(Math.Max(Gain, 0), 99)
                mApp.sPlus(temp).Threshold = Gain

                ' Only the low two bits are checked: 1 means zero crossing, any other value
                ' threshold counting.
                mApp.sPlus(temp).Cross = IIf(
                        (response(10) And 3) = 1,
                        mApp.CROSS_MODE.ZERO,
                        mApp.CROSS_MODE.THRES)

                '=== タッチセンサ設定
                mApp.sPlus(temp).TouchCount = response(11) * 256 + response(12)
                mApp.sPlus(temp).TouchThres = response(13) * 256 + response(14)
                mApp.sPlus(temp).TouchEngThres = response(15) * 256 + response(16)

                ' A zero output time is raised to 1.
                value = response(17) * 256 + response(18)
                value = Math.Max(value, 1)
                mApp.sPlus(temp).TouchOut = CInt(value)

                If PlusNumber = temp Then DisplayItem(temp)
                swResponse.Reset()
            End If

        End If

        '-- PLUS3 された領域を編集する --
        If mApp.mConn.GetResponse(mApp.pSys.EC_PLUS3, response) Then

            ' PLUS3 replies carry no set number, so they are always applied to pSys and shown.
            mApp.pSys.MeasurementTrigger = (response(3) >> 0) And 15
            mApp.pSys.UseSd = (response(4) >> 4) And 15
            mApp.pSys.SdOverw = (response(4) >> 0) And 15
            DisplayState()
            swResponse.Reset()

        End If

    End Sub


#Region "コンボチェンジイベント"
    Private Sub CmbNumber_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbNumber.SelectedIndexChanged
        If iniFlag Then Exit Sub
        ' SelectedIndex 0..7 maps to set 1..8; ignored while iniFlag is set, so the selection made
        ' in Setting_Load does not redisplay.
        PlusNumber = DirectCast(sender, ComboBox).SelectedIndex + 1
        Console.WriteLine(String.Format("Number={0}", PlusNumber))
        DisplayItem(PlusNumber)
    End Sub

    '--- しきい値1
    Private Sub CmbTarget1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbTarget1.SelectedIndexChanged
        If iniFlag Then Exit Sub
        Dim lData As Integer
        lData = Val(DirectCast(sender, ComboBox).SelectedIndex)
        mApp.sPlus(PlusNumber).Thres1Data = lData
    End Sub
    ''' <summary>
    ''' Parsed only when focus leaves the box. Val reads the leading number, so "12abc" gives 12 and
    ''' text with no number gives 0; the result is clamped to 0..99999999 and written back as the
    ''' shown text.
    ''' </summary>
    Private Sub TxtValue1_Leave(sender As Object, e As EventArgs) Handles TxtValue1.Leave
        If iniFlag Then Exit Sub
        Dim value As Long
        value = Val(DirectCast(sender, TextBox).Text)

        If 99999999 < value Then value = 99999999
        If value < 0 Then value = 0

        mApp.sPlus(PlusNumber).Thres1Value = CInt(value)
        DirectCast(sender, TextBox).Text = value.ToString
    End Sub

    '--- しきい値2
    Private Sub CmbTarget2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbTarget2.SelectedIndexChanged
        If iniFlag Then Exit Sub
        Dim lData As Integer
        lData = Val(DirectCast(sender, ComboBox).SelectedIndex)
        mApp.sPlus(PlusNumber).Thres2Data = lData
    End Sub
    Private Sub TxtValue2_Leave(sender As Object, e As EventArgs) Handles TxtValue2.Leave
        If iniFlag Then Exit Sub
        Dim value As Long
        value = Val(DirectCast(sender, TextBox).Text)

        If 99999999 < value Then value = 99999999
        If value < 0 Then value = 0

        mApp.sPlus(PlusNumber).Thres2Value = CInt(value)
        DirectCast(sender, TextBox).Text = value.ToString
    End Sub

    '--- 按分値1
    Private Sub NudTarget1Apport_ValueChanged(sender As Object, e As EventArgs) Handles NudTarget1Apport.ValueChanged
        ' Stores the control value directly as the apportion value for threshold 1.
        Dim value As Integer = Val(DirectCast(sender, NumericUpDown).Value)
        mApp.sPlus(PlusNumber).Thres1Appr = value
    End Sub
    '--- 按分値2
    Private Sub NudTarget2Apport_ValueChanged(sender As Object, e As EventArgs) Handles NudTarget2Apport.ValueChanged
        Dim value As Integer = Val(DirectCast(sender, NumericUpDown).Value)
        mApp.sPlus(PlusNumber).Thres2Appr = value
    End Sub


    'ゲイン
    Private Sub CmbGain_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbGain.SelectedIndexChanged
        If iniFlag Then Exit Sub
        mApp.sPlus(PlusNumber).Gain = DirectCast(sender, ComboBox).SelectedIndex
    End Sub

    '送信間隔
    Private Sub CmbInterval_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbInterval.SelectedIndexChanged
        If iniFlag Then Exit Sub
        mApp.sPlus(PlusNumber).TxInterval = DirectCast(sender, ComboBox).SelectedIndex
    End Sub

    'HPF選択
    Private Sub CmbHpf_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbHpf.SelectedIndexChanged
        If iniFlag Then Exit Sub
        mApp.sPlus(PlusNumber).Hpf = DirectCast(sender, ComboBox).SelectedIndex
    End Sub

    'LPF選択
    Private Sub CmbLpf_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbLpf.SelectedIndexChanged
        If iniFlag Then Exit Sub
        mApp.sPlus(PlusNumber).Lpf = DirectCast(sender, ComboBox).SelectedIndex
    End Sub

    '0V交点_しきい値
    Private Sub CmbCounts_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbCounts.SelectedIndexChanged
        If iniFlag Then Exit Sub
        mApp.sPlus(PlusNumber).Cross = DirectCast(sender, ComboBox).SelectedIndex
    End Sub

    ''' <summary>
    ''' Runs on both Leave and ValueChanged; the value is rounded to an integer, stored, and pushed
    ''' back into Value and Text so the control shows exactly what was stored.
    ''' </summary>
    Private Sub NudThreshold_ValueChanged(sender As Object, e As EventArgs) Handles NudThreshold.Leave, NudThreshold.ValueChanged
        If iniFlag Then Exit Sub
        mApp.sPlus(PlusNumber).Threshold = Convert.ToInt32(DirectCast(sender, NumericUpDown).Value)
        DirectCast(sender, NumericUpDown).Value = mApp.sPlus(PlusNumber).Threshold
        DirectCast(sender, NumericUpDown).Text = DirectCast(sender, NumericUpDown).Value.ToString
    End Sub

    ''' <summary>
    ''' Same store-and-echo pattern as NudThreshold for the apportion value.
    ''' </summary>
    Private Sub NudApportion_ValueChanged(sender As Object, e As EventArgs) Handles NudApportion.Leave, NudApportion.ValueChanged
        If iniFlag Then Exit Sub
        mApp.sPlus(PlusNumber).Apportion = Convert.ToInt32(DirectCast(sender, NumericUpDown).Value)
        DirectCast(sender, NumericUpDown).Value = mApp.sPlus(PlusNumber).Apportion.ToString
        DirectCast(sender, NumericUpDown).Text = DirectCast(sender, NumericUpDown).Value.ToString
    End Sub

    'ロギングモード
    Private Sub cmbLoggingMode_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbLoggingMode.SelectedIndexChanged
        If iniFlag Then Exit Sub
        Dim x As Integer = DirectCast(sender, ComboBox).SelectedIndex
        mApp.sPlus(PlusNumber).LoggingMode = x
    End Sub

    ' ロギングタイマ_無し
    Private Sub NudLogging_ValueChanged(sender As Object, e As EventArgs) Handles NudLogging.Leave, NudLogging.ValueChanged
        If iniFlag Then Exit Sub
        Dim x As Integer = Convert.ToInt32(DirectCast(sender, NumericUpDown).Value)
        mApp.sPlus(PlusNumber).Logging = x
        DirectCast(sender, NumericUpDown).Value = mApp.sPlus(PlusNumber).Logging.ToString
        DirectCast(sender, NumericUpDown).Text = DirectCast(sender, NumericUpDown).Value.ToString
    End Sub

    ' 軸番号
    Private Sub CmbAxis_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbAxis.SelectedIndexChanged
        If iniFlag Then Exit Sub
        mApp.sPlus(PlusNumber).AxisSel = DirectCast(sender, ComboBox).SelectedIndex
    End Sub

    Private Sub NudTime1_ValueChanged(sender As Object, e As EventArgs) Handles NudTime1.ValueChanged
        If iniFlag Then Exit Sub
        mApp.sPlus(PlusNumber).Thres1Time = Convert.ToInt32(DirectCast(sender, NumericUpDown).Value)
    End Sub
    Private Sub NudTime2_ValueChanged(sender As Object, e As EventArgs) Handles NudTime2.ValueChanged
        If iniFlag Then Exit Sub
        mApp.sPlus(PlusNumber).Thres2Time = Convert.ToInt32(DirectCast(sender, NumericUpDown).Value)
    End Sub
    '=== タッチセンサ設定
    Private Sub NudTouchCount_ValueChanged(sender As Object, e As EventArgs) Handles NudTouchCount.ValueChanged
        If iniFlag Then Exit Sub
        mApp.sPlus(PlusNumber).TouchCount = Convert.ToInt32(DirectCast(sender, NumericUpDown).Value)
        ' A nonzero detection count shows the count and Amp threshold boxes in the window colour;
        ' zero greys them with the control colour.
        If mApp.sPlus(PlusNumber).TouchCount <> 0 Then
            NudTouchThres.BackColor = SystemColors.Window
            NudTouchCount.BackColor = SystemColors.Window
        Else
            NudTouchThres.BackColor = SystemColors.Control
            NudTouchCount.BackColor = SystemColors.Control
        End If
    End Sub

    Private Sub NudTouchThres_ValueChanged(sender As Object, e As EventArgs) Handles NudTouchThres.ValueChanged
        If iniFlag Then Exit Sub
        Dim value As Double
        ' The display value is converted to device units before storing, so DisplayItem shows it
        ' back after DecTouchThres rounding.
        value = EncTouchThres(Convert.ToDouble(DirectCast(sender, NumericUpDown).Value))
        mApp.sPlus(PlusNumber).TouchThres = CInt(value)
    End Sub

    Private Sub NudTouchEngThres_ValueChanged(sender As Object, e As EventArgs) Handles NudTouchEngThres.ValueChanged
        If iniFlag Then Exit Sub
        Dim value As Double
        value = EncTouchEngThres(Convert.ToDouble(DirectCast(sender, NumericUpDown).Value))
        ' The encoded value is kept in both pSys and the current set.
        mApp.pSys.TouchEngThres = CInt(value)
        mApp.sPlus(PlusNumber).TouchEngThres = CInt(value)
    End Sub

    Private Sub NudTouchOut_ValueChanged(sender As Object, e As EventArgs) Handles NudTouchOut.ValueChanged
        mApp.sPlus(PlusNumber).TouchOut = Convert.ToInt32(DirectCast(sender, NumericUpDown).Value)
    End Sub

    ''' <summary>
    ''' Divides the display value by COEF_THRES and clamps to 0..&amp;H2000 (8192); CInt then rounds
    ''' to the nearest integer, halves to even.
    ''' </summary>
    Private Function EncTouchThres(mv As Double) As Integer
        Dim value As Double
        value = mv / mApp.COEF_THRES   '--- タッチの閾値計算用
        value = Math.Max(value, 0)
        value = Math.Min(value, &H2000)
        Return CInt(value)
    End Function

    ''' <summary>
    ''' Inverse of EncTouchThres, clamped to NudTouchThres' own Minimum and Maximum so SetNud never
    ''' gets an out-of-range value, then rounded to a whole number.
    ''' </summary>
    Private Function DecTouchThres(value As Integer) As Double
        Dim retval As Double
        retval = value * mApp.COEF_THRES   '--- タッチの閾値計算用
        retval = Math.Max(retval, NudTouchThres.Minimum)
        retval = Math.Min(retval, NudTouchThres.Maximum)
        Return Math.Round(retval)
    End Function

    ''' <summary>
    ''' Clamps to 0..&amp;H7FFF (32767), which fits the 16-bit pair sent in bytes 15-16.
    ''' </summary>
    Private Function EncTouchEngThres(mv As Double) As Integer
        Dim value As Double
        value = mv / mApp.COEF_ENGTHRES
        value = Math.Max(value, 0)
        value = Math.Min(value, &H7FFF)
        Return CInt(value)
    End Function

    ''' <summary>
    ''' Like DecTouchThres but rounded to one decimal place.
    ''' </summary>
    Private Function DecTouchEngThres(value As Integer) As Double
        Dim retval As Double
        retval = value * mApp.COEF_ENGTHRES
        retval = Math.Max(retval, NudTouchEngThres.Minimum)
        retval = Math.Min(retval, NudTouchEngThres.Maximum)
        Return Math.Round(retval, 1)
    End Function

    '計測トリガ
    Private Sub rbTrigger_CheckedChanged(sender As Object, e As EventArgs) Handles rbTriggerPc.CheckedChanged, rbTriggerPio.CheckedChanged
        Dim rb As RadioButton = DirectCast(sender, RadioButton)

    End Sub

    'SD
    Private Sub chkUseSd_CheckedChanged(sender As Object, e As EventArgs) Handles chkUseSd.CheckedChanged
        ' Keeps the overwrite choices enabled only while SD use is checked, matching DisplayState.
        Dim rb As CheckBox = DirectCast(sender, CheckBox)
        rbOverwDisable.Enabled = rb.Checked
        rbOverwEnable.Enabled = rb.Checked
    End Sub

    '上書き
    Private Sub rbOverw_CheckedChanged(sender As Object, e As EventArgs) Handles rbOverwDisable.CheckedChanged, rbOverwEnable.CheckedChanged

    End Sub

#End Region

End Class
