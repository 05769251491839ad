''' <summary>
''' A dialog for automatic tuning that lets the user choose whether gain and HPF/LPF are tuned and
''' pick the sensor resonant frequency, then send a write or a read request and see the device's
''' reply. Each button builds a command buffer, passes it to mFpga.SendCommand, sets a timeout and
''' restarts a stopwatch. A 200 ms timer shows a communication error once that stopwatch passes the
''' timeout, and it polls mApp.mConn for an EC_AUTOSET response. When a response arrives, the timer
''' decodes gain, HPF, LPF and version into the log box and into mApp.pSys. Checkbox and combo
''' changes go to mApp.pSys at once, and are saved again when Close is pressed.
''' </summary>
Public Class FAuto

    Dim tAutoTimer As New Timer()
    Dim swResponse As New Stopwatch()
    ''' <summary>
    ''' The reply deadline in milliseconds, checked against swResponse: a write sets it to 10000 and
    ''' a read sets it to 1000.
    ''' </summary>
    Dim timeout As Integer = 1000

    Private Sub SetLanguage()
        Me.Text = mApp.GetCulcString("Automatic tuning", "jpn_自動調整")
        BtnClip.Text = mApp.GetCulcString("Copy to the clipboard.", "jpn_コピー")
        BtnAutoRx.Text = mApp.GetCulcString("Confirm", "jpn_読出し")
        BtnAutoTx.Text = mApp.GetCulcString("Write", "jpn_書込み")
        ChkGain.Text = mApp.GetCulcString("Gain", "jpn_ゲイン値")
        ChkHpfLpf.Text = mApp.GetCulcString("HPF/LPF", "jpn_HpfLpf")
        LblFreq.Text = mApp.GetCulcString("Sensor resonant frequency", "jpn_共振周波数")
        BtnClose.Text = mApp.GetCulcString("Close dialog", "jpn_閉じる") + " (&C)"
    End Sub

    Private Sub Setting_Load(sender As Object, e As EventArgs) Handles Me.Load
        SetLanguage()
        DisplayItem()

        AddHandler tAutoTimer.Tick, AddressOf tAutoTimer_Tick
        tAutoTimer.Interval = 200
        tAutoTimer.Enabled = True
    End Sub

    Private Sub tAutoTimer_Tick(sender As Object, e As EventArgs)
        ' レスポンスのタイムアウトのチェック
        If (swResponse.IsRunning) Then
            If (swResponse.ElapsedMilliseconds > timeout) Then
                ' Stopping the stopwatch here means the error is shown once per request, not on
                ' every later tick.
                swResponse.Stop()
                mApp.ShowCommError()
            End If
        End If

        ' GUI表示の反映
        If (FMain.btnStart.Text <> FMain.sAcquireButton) Then
            ' Responses are only read while the main form's start button shows sAcquireButton; at
            ' any other time the tick ends here.
            Exit Sub
        End If

        Dim rDat As Byte() = Nothing
        If (mApp.mConn.GetResponse(mApp.pSys.EC_AUTOSET, rDat)) Then
            Dim i As Integer
            ' Byte 31 holds the version, so the response must be at least 32 bytes long or this
            ' index throws.
            mApp.melVer = rDat(31)

            ' RxLogの表示
            TxtRxLog.Clear()
            Dim dt As String = String.Format("Receive({0})", rDat.Length)
            ' Dumps the whole reply as hex to the console, for example bytes 10, 255 become
            ' "Receive(2) 0A FF".
            For i = 0 To rDat.Length - 1
                dt = dt & " " & rDat(i).ToString("X2")
            Next
            Console.WriteLine(dt)
            dt = ""

            ' Automatic Tuning Results
            dt = mApp.GetCulcString("Automatic tuning response", "jpn_自動調整") + vbCrLf
            ' Bytes 2, 4 and 5 are indexes into the gain, HPF and LPF tables; the display shows
            ' the table values, while pSys keeps the raw indexes.
            dt = dt + mApp.GetCulcString("Gain", "jpn_ゲイン値") + String.Format($":{mApp.TABLEGAIN(rDat(2))}dB") + vbCrLf
            dt = dt + String.Format($"HPF:{mApp.TABLEHPF(rDat(4))}kHz") + vbCrLf
            dt = dt + String.Format($"LPF:{mApp.TABLELPF(rDat(5))}kHz") + vbCrLf
            ' Version
            dt = dt + String.Format($"{mApp.GetCulcString("Version", "jpn_バージョン")}:{rDat(31):X2}")

            mApp.pSys.Gain = rDat(2)
            mApp.pSys.Hpf = rDat(4)
            mApp.pSys.Lpf = rDat(5)

            ' Reset stops the stopwatch and sets it to zero, so no timeout error follows a reply
            ' that has arrived.
            swResponse.Reset()

            TxtRxLog.Text = dt
        End If
    End Sub

    Private Sub DisplayItem()
        ChkGain.Checked = IIf(mApp.pSys.AutoGain = 0, 0, 1)
        ChkHpfLpf.Checked = IIf(mApp.pSys.AutoHpfLpf = 0, 0, 1)

        CmbFreq.Items.Clear()
        For Each key As String In mApp.TABLEFRQ
            CmbFreq.Items.Add(key)
        Next
        Try
            ' A stored index outside the list throws; the exception is logged and the combo is
            ' left as it is.
            CmbFreq.SelectedIndex = mApp.pSys.SensorFreq
        Catch ex As Exception
            Console.WriteLine(ex.Message)
        End Try

    End Sub

    Private Sub BtnCANCEL_Click(sender As Object, e As EventArgs) Handles BtnClose.Click
        tAutoTimer.Enabled = False
        mApp.pSys.AutoGain = IIf(ChkGain.Checked = False, 0, 1)
        mApp.pSys.AutoHpfLpf = IIf(ChkHpfLpf.Checked = False, 0, 1)
        mApp.pSys.SensorFreq = CmbFreq.SelectedIndex
        Me.Close()
    End Sub

    ' However the dialog is closed, its timer ends with it.
    Private Sub FAuto_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        tAutoTimer.Dispose()
    End Sub


    Private Sub BtnAutoTx_Click(sender As Object, e As EventArgs) Handles BtnAutoTx.Click
        ' In VB this array gets TXLENGTH+1 zeroed bytes; only the bytes set below carry data.
        Dim sDat(mApp.pSys.TXLENGTH) As Byte

        sDat(0) = mApp.pSys.EC_AUTOSET
        sDat(2) = mApp.pSys.AutoGain
        sDat(3) = mApp.pSys.AutoHpfLpf

        ' Val takes the leading number of the item text. A frequency of 1000 is sent big-endian as
        ' byte 6 = 3 and byte 7 = 232.
        Dim freq As Integer = Val(CmbFreq.Items(CmbFreq.SelectedIndex))
        Console.WriteLine($"センサ周波数：{freq}kHz ({CmbFreq.Items(CmbFreq.SelectedIndex)})")

        sDat(6) = freq >> 8
        sDat(7) = freq And 255

        mFpga.SendCommand(sDat)
        timeout = 10000
        swResponse.Restart()

    End Sub


    Private Sub BtnAutoRx_Click(sender As Object, e As EventArgs) Handles BtnAutoRx.Click
        Dim sDat(mApp.pSys.TXLENGTH) As Byte

        ' Setting bit 7 turns the command code into its read form, and no payload is sent with it.
        sDat(0) = mApp.pSys.EC_AUTOSET Or &H80

        mFpga.SendCommand(sDat)
        timeout = 1000
        swResponse.Restart()
    End Sub

    Private Sub ChkGain_CheckedChanged(sender As Object, e As EventArgs) Handles ChkGain.CheckedChanged
        mApp.pSys.AutoGain = IIf(ChkGain.Checked = False, 0, 1)
    End Sub

    Private Sub ChkHpfLpf_CheckedChanged(sender As Object, e As EventArgs) Handles ChkHpfLpf.CheckedChanged
        mApp.pSys.AutoHpfLpf = IIf(ChkHpfLpf.Checked = False, 0, 1)
    End Sub

    Private Sub CmbFreq_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbFreq.SelectedIndexChanged
        mApp.pSys.SensorFreq = CmbFreq.SelectedIndex
    End Sub

    Private Sub BtnClip_Click(sender As Object, e As EventArgs) Handles BtnClip.Click
        ' If the log is empty, nothing is copied and no message is shown.
        If TxtRxLog.Text = "" Then
            Exit Sub
        End If

        Clipboard.SetText(TxtRxLog.Text)
        FMain.OpenMess(mApp.GetCulcString("Copied to the clipboard.", "jpn_コピーしました"), 0, 0, False, True, 0)
    End Sub
End Class
