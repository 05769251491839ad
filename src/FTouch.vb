''' <summary>
''' Dialog that edits the touch sensor settings held in mApp.pSys and exchanges them with the FPGA.
''' Load and each applied response copy raw pSys values into the NumericUpDown boxes, multiplying
''' thresholds by COEF_THRES or COEF_ENGTHRES and clamping to each box's range, while iniFlag stops
''' the ValueChanged handlers from writing those display values back. User edits flow the other way
''' into pSys, divided by the same coefficients and clamped. Read and Write send a command frame and
''' start swResponse; MonTimer, every 250 ms, reports a communication error after one second without
''' a reply and applies any EC_TOUCH response to pSys and the boxes.
''' </summary>
Public Class FTouch
    'Access modifiers
    'Friend：同じアセンブリ内からは利用可能
    'Private：このクラス内からのみ利用可能
    'Public：どこからでも利用可能

    Private Sub SetLanguage()
        With Me
            .Text = mApp.GetCulcString("Touch sensor settings", "jpn_タッチセンサ設定") 'タッチセンサ設定
            LabelTouchCount.Text = mApp.GetCulcString("Number of detections", "jpn_検出回数") '検出回数
            LabelTouchThres.Text = mApp.GetCulcString("Threshold", "jpn_しきい値") 'しきい値
            LabelTouchEngThres.Text = mApp.GetCulcString("Energy threshold", "jpn_エネルギーしきい値") 'エネルギーしきい値
            LabelTouchOut.Text = mApp.GetCulcString("Signal output time", "jpn_信号出力時間") '信号出力時間　（検出後，信号を出力している時間）
            BtnTouchResd.Text = mApp.GetCulcString("Confirm", "jpn_読出し") '読出し
            BtnTouchWrite.Text = mApp.GetCulcString("Write", "jpn_書込み") '書込み
            BtnClose.Text = mApp.GetCulcString("Close dialog", "jpn_閉じる") & " (&C)" '閉じる
        End With
    End Sub

    'FTouchは，フォームに定義した識別子．カスタマイズしたタッチダイアログの本体です．
    Private MonTimer As New Timer  'クラスのインスタンスを作成
    Private swResponse As New Stopwatch 'FPGAの応答監視のため
    ''' <summary>
    ''' Starts True so that ValueChanged events raised before Load finishes are ignored.
    ''' </summary>
    Private iniFlag As Boolean = True
    Private Sub Setting_Load(sender As Object, e As EventArgs) Handles MyBase.Load  '[タッチセンサ設定]のロード中
        iniFlag = True
        SetLanguage()
        Dim vKouho As Double
        Console.WriteLine(String.Format("Load:count={0}, thres={1}, out={2}", mApp.pSys.TouchCount, mApp.pSys.TouchThres, mApp.pSys.TouchOut))
        NudTouchCount.Value = CType(mApp.pSys.TouchCount, Decimal)
        ' The raw threshold is scaled to the display unit, then forced into the box's
        ' Minimum..Maximum range, because assigning an out-of-range Value to a NumericUpDown
        ' throws.
        vKouho = mApp.pSys.TouchThres * mApp.COEF_THRES ' （単位：mV）を入力
        vKouho = Math.Max(vKouho, Convert.ToDouble(NudTouchThres.Minimum))
        vKouho = Math.Min(vKouho, Convert.ToDouble(NudTouchThres.Maximum))
        NudTouchThres.Value = CType(Math.Round(vKouho), Decimal)
        vKouho = mApp.pSys.TouchEngThres * mApp.COEF_ENGTHRES ' （単位：%）を入力
        vKouho = Math.Max(vKouho, Convert.ToDouble(NudTouchEngThres.Minimum))
        vKouho = Math.Min(vKouho, Convert.ToDouble(NudTouchEngThres.Maximum))
        ' The energy threshold keeps one decimal place, while the threshold above is rounded to a
        ' whole number.
        NudTouchEngThres.Value = CType(Math.Round(vKouho, 1), Decimal)
        NudTouchOut.Value = CType(mApp.pSys.TouchOut, Decimal)
        AddHandler MonTimer.Tick, AddressOf MonTimer_Tick  'TickEventHandler を追加
        ' Cleared before the timer starts, so ticks and user edits are handled normally from here
        ' on.
        iniFlag = False
        MonTimer.Interval = 250 'Tickイベントが発生する間隔をミリ秒単位で指定
        MonTimer.Enabled = True
    End Sub

    Private Sub BtnCANCEL_Click(sender As Object, e As EventArgs) Handles BtnClose.Click  '[Close]ボタンのクリック中
        ' Stops ticks before closing, so no response is applied to a closing form.
        MonTimer.Enabled = False
        Console.WriteLine(String.Format("Close:count={0}, thres={1}, out={2}", mApp.pSys.TouchCount, mApp.pSys.TouchThres, mApp.pSys.TouchOut))
        Me.Close()
    End Sub

    ' However the dialog is closed, its timer ends with it.
    Private Sub FTouch_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        MonTimer.Dispose()
    End Sub

    Private Sub BtnTouchResd_Click(sender As Object, e As EventArgs) Handles BtnTouchResd.Click  '[読出し]ボタンのクリック中
        ' New Byte(TXLENGTH) gives TXLENGTH + 1 bytes. A read request is only the command byte
        ' with its top bit set, which is the one difference from the write frame's first byte;
        ' every other byte stays zero.
        Dim iniData As Byte() = New Byte(mApp.pSys.TXLENGTH) {}
        iniData(0) = CType(mApp.pSys.EC_TOUCH Or &H80, Byte)
        mFpga.SendCommand(iniData)
        ' Arms the one-second watchdog in MonTimer_Tick; an applied response resets it.
        swResponse.Restart()
    End Sub

    Private Sub BtnTouchWrite_Click(sender As Object, e As EventArgs) Handles BtnTouchWrite.Click  '[書込み]ボタンのクリック中
        Dim iniData As Byte() = New Byte(mApp.pSys.TXLENGTH) {}
        Dim vKouho As Integer
        ' Byte 1 is left zero. Each setting then goes out as a 16-bit value, high byte first: a
        ' TouchCount of 300 gives bytes 1 and 44.
        iniData(0) = mApp.pSys.EC_TOUCH
        vKouho = mApp.pSys.TouchCount
        iniData(2) = CType(vKouho >> 8, Byte)
        iniData(3) = CType(vKouho And 255, Byte)
        vKouho = mApp.pSys.TouchThres
        iniData(4) = CType(vKouho >> 8, Byte) 'しきい値
        iniData(5) = CType(vKouho And 255, Byte)
        vKouho = mApp.pSys.TouchEngThres
        iniData(6) = CType(vKouho >> 8, Byte) 'しきい値
        iniData(7) = CType(vKouho And 255, Byte)
        vKouho = mApp.pSys.TouchOut
        iniData(8) = CType(vKouho >> 8, Byte) '上位バイト
        iniData(9) = CType(vKouho And 255, Byte) '下位バイト
        ' The checksum from GetSumCheck fills the final byte, index TXLENGTH, so it must be
        ' computed after every data byte is set.
        iniData(mApp.pSys.TXLENGTH) = mFpga.GetSumCheck(iniData, mApp.pSys.TXLENGTH, -1)
        mFpga.SendCommand(iniData)
        swResponse.Restart()
        Console.WriteLine(String.Format("検出回数:{0}, しきい値:{1}, 出力時間:{2}", mApp.pSys.TouchCount, mApp.pSys.TouchThres, mApp.pSys.TouchOut))
    End Sub

    Private Sub MonTimer_Tick(sender As Object, e As EventArgs)  'モニタタイマのタイムアップ中
        ' Checked on every tick before the gate below, so a missing reply is reported even when
        ' responses are not being read. The stopwatch is stopped first, so the error is shown only
        ' once per command.
        If swResponse.IsRunning AndAlso swResponse.ElapsedMilliseconds > 1000 Then
            swResponse.Stop()
            mApp.ShowCommError()
        End If
        ' Responses are read only while FMain's start button text equals sAcquireButton.
        If FMain.btnStart.Text <> FMain.sAcquireButton Then Exit Sub

        Dim vData As Double
        Dim rData As Byte() = Nothing
        If mApp.mConn.GetResponse(mApp.pSys.EC_TOUCH, rData) Then
            ' As in Load, iniFlag keeps the ValueChanged handlers from turning the rounded display
            ' values back into pSys over the raw values read here.
            iniFlag = True
            ' Unpacks the same big-endian layout that Write uses: rData(2) = 1 and rData(3) = 44
            ' give 300.
            mApp.pSys.TouchCount = rData(2) * 256 + rData(3)
            NudTouchCount.Value = CType(mApp.pSys.TouchCount, Decimal)
            mApp.pSys.TouchThres = rData(4) * 256 + rData(5)
            vData = mApp.pSys.TouchThres * mApp.COEF_THRES ' （単位：mV）を入力
            vData = Math.Max(vData, Convert.ToDouble(NudTouchThres.Minimum))
            vData = Math.Min(vData, Convert.ToDouble(NudTouchThres.Maximum))
            NudTouchThres.Value = CType(Math.Round(vData), Decimal)
            mApp.pSys.TouchEngThres = rData(6) * 256 + rData(7)
            vData = mApp.pSys.TouchEngThres * mApp.COEF_ENGTHRES ' （単位：%）を入力
            vData = Math.Max(vData, Convert.ToDouble(NudTouchEngThres.Minimum))
            vData = Math.Min(vData, Convert.ToDouble(NudTouchEngThres.Maximum))
            NudTouchEngThres.Value = CType(Math.Round(vData, 1), Decimal)
            mApp.pSys.TouchOut = rData(8) * 256 + rData(9)
            NudTouchOut.Value = CType(mApp.pSys.TouchOut, Decimal)
            iniFlag = False
            ' Reset stops the stopwatch, so the watchdog above no longer fires for this command.
            swResponse.Reset()
        End If
    End Sub

    ''' <summary>
    ''' Also runs on Leave, so leaving the box commits its value again.
    ''' </summary>
    Private Sub NudTouchCount_ValueChanged(sender As Object, e As EventArgs) Handles NudTouchCount.ValueChanged, NudTouchCount.Leave
        '検出回数
        If iniFlag Then Exit Sub
        If Not IsNothing(mApp.pSys) Then
            mApp.pSys.TouchCount = Convert.ToInt32(CType(sender, NumericUpDown).Value) '数値に変換
            Console.WriteLine(String.Format("pSys.TouchCount = {0}", mApp.pSys.TouchCount))
            '丸めた値に修正
            CType(sender, NumericUpDown).Value = CType(mApp.pSys.TouchCount, Decimal)
            sender.text = CType(sender, NumericUpDown).Value.ToString()
            ' A nonzero count shows both boxes in the Window colour, and zero shows them in the
            ' Control colour.
            If mApp.pSys.TouchCount Then
                NudTouchThres.BackColor = SystemColors.Window
                NudTouchCount.BackColor = SystemColors.Window
            Else
                NudTouchThres.BackColor = SystemColors.Control
                NudTouchCount.BackColor = SystemColors.Control
            End If
        End If
    End Sub

    Private Sub NudTouchThres_ValueChanged(sender As Object, e As EventArgs) Handles NudTouchThres.ValueChanged, NudTouchThres.Leave
        'しきい値
        If iniFlag Then Exit Sub
        If Not IsNothing(mApp.pSys) Then
            Dim vData As Double
            ' Converts the display value back to raw units and clamps it to 0..8192, so a result
            ' of 9000 is stored as 8192. CType to Integer rounds rather than truncates.
            vData = Convert.ToDouble(CType(sender, NumericUpDown).Value) / mApp.COEF_THRES
            vData = Math.Max(vData, 0)
            vData = Math.Min(vData, 8192)
            mApp.pSys.TouchThres = CType(vData, Integer)
            Console.WriteLine(String.Format("pSys.TouchThres = {0}", mApp.pSys.TouchThres))
            sender.text = CType(sender, NumericUpDown).Value.ToString()

        End If
    End Sub

    Private Sub NudTouchEngThres_ValueChanged(sender As Object, e As EventArgs) Handles NudTouchEngThres.ValueChanged 'エネルギーしきい値
        If iniFlag Then Exit Sub
        If Not IsNothing(mApp.pSys) Then
            Dim vData As Double
            ' Same conversion as the threshold, but with COEF_ENGTHRES and an upper limit of
            ' 32767.
            vData = Convert.ToDouble(CType(sender, NumericUpDown).Value) / mApp.COEF_ENGTHRES
            vData = Math.Max(vData, 0)
            vData = Math.Min(vData, 32767)
            mApp.pSys.TouchEngThres = CType(vData, Integer)
            Console.WriteLine(String.Format("pSys.TouchEngThres = {0}", mApp.pSys.TouchEngThres))
            sender.text = CType(sender, NumericUpDown).Value.ToString()
        End If
    End Sub

    Private Sub NudTouchOut_ValueChanged(sender As Object, e As EventArgs) Handles NudTouchOut.ValueChanged, NudTouchOut.Leave
        '信号出力時間
        If iniFlag Then Exit Sub
        If Not IsNothing(mApp.pSys) Then
            mApp.pSys.TouchOut = Convert.ToInt32(CType(sender, NumericUpDown).Value) 'データ型が同じでないと比較できないため
            ' The output time is kept at least 1: entering 0 stores 1 and resets the box to 1.
            If mApp.pSys.TouchOut < 1 Then mApp.pSys.TouchOut = 1
            Console.WriteLine(String.Format("pSys.TouchOut = {0}", mApp.pSys.TouchOut))
            '丸めた値に修正
            CType(sender, NumericUpDown).Value = CType(mApp.pSys.TouchOut, Decimal)
            sender.text = CType(sender, NumericUpDown).Value.ToString()
        End If
    End Sub

End Class
