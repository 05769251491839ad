''' <summary>
''' Dialog that sends sensor signal check commands to the connected device and shows the decoded
''' reply. The write and read buttons build a frame from the replacement checkbox and the axis
''' combo, send it, and restart a stopwatch. A 200 ms timer started at load watches that stopwatch
''' for a reply taking over 1000 ms. While the main form's start button shows sAcquireButton, the
''' same timer also polls the connection for the sensor reply. A received reply resets the
''' stopwatch, stores its version byte in melVer and is rendered into the log box, which can be
''' copied to the clipboard. The replacement checkbox and pSys.SensCheck are kept in step in both
''' directions.
''' </summary>
Public Class FSensor
    Dim tNowTimer As New System.Windows.Forms.Timer     'タイマ

    Dim swResponse As New Stopwatch         '応答時間測定

    '言語設定()************************************************************
    Private Sub SetLanguage()
        Me.Text = GetCulcString("Sensor signal check", "jpn_センサ信号チェック")
        btnClip.Text = GetCulcString("Copy to the clipboard.", "jpn_コピー")
        btnSensorRx.Text = GetCulcString("Confirm", "jpn_読出し")
        btnSensorTx.Text = GetCulcString("Write", "jpn_書込み")
        chkSensor.Text = GetCulcString("Sensor replacement", "jpn_センサ交換")
        lblAxis.Text = GetCulcString("Axis number", "jpn_軸番号")
        btnClose.Text = GetCulcString("Close dialog", "jpn_閉じる") & " (&C)"
    End Sub

    Private Sub Setting_Load(sender As Object, e As EventArgs) Handles Me.Load
        SetLanguage()                       '言語設定

        ' PEGASUS units hide the axis controls, but the combo still gets index 0 below, so
        ' commands sent from this dialog then carry axis 0.
        If TypeEO = TypePEGASUS Then
            lblAxis.Visible = False
            cmbAxis.Visible = False
        ElseIf TypeEO = TypePLUS Then

        End If
        cmbAxis.SelectedIndex = 0

        Call DisplayItem()                  '表示アップデート

        '現在値読出し定周期イベント
        AddHandler tNowTimer.Tick, AddressOf TNowTimer_Tick
        tNowTimer.Interval = 200                    '200msec
        tNowTimer.Enabled = True                    'タイマースタート
    End Sub

    Private Sub TNowTimer_Tick(sender As Object, e As EventArgs)
        ' The timeout check runs on every tick, before the acquisition check, and the error is
        ' shown once because the stopwatch is stopped; with 200 ms ticks it fires roughly 1000 to
        ' 1200 ms after the command was sent.
        If swResponse.IsRunning Then
            If swResponse.ElapsedMilliseconds > 1000 Then
                swResponse.Stop()
                ShowCommError()                         '通信エラー表示
            End If
        End If

        If FMain.btnStart.Text <> FMain.sAcquireButton Then      '計測停止中
            Exit Sub
        End If

        Dim Res() As Byte = Nothing
        ' Only an EC_SENSOR reply is taken here; Reset stops and zeroes the stopwatch, which
        ' cancels the pending timeout.
        If mConn.GetResponse(pSys.EC_SENSOR, Res) Then
            swResponse.Reset()                                       '応答時間測定リセット
            melVer = Res(31)

            '*****************************************************************************************************************************
            'センサ信号チェック
            '*****************************************************************************************************************************
            Dim strDP As String
            strDP = GetCulcString("Sensor signal check response", "jpn_センサ信号チェック応答") & vbCrLf
            ' The axis byte is zero-based, matching the combo index sent in byte 4 of the command;
            ' Byte plus Integer gives an Integer, so 255 shows as 256 rather than overflowing.
            strDP = strDP & String.Format(String.Format("{0}:{1}", GetCulcString("Axis number", "jpn_軸番号"), Res(26) + 1)) & vbCrLf         '軸番号

            'センサ交換
            strDP = strDP & GetCulcString("Sensor replacement:", "jpn_センサ交換") & Res(2).ToString() + String.Format(String.Format("　{0}{1,5}", GetCulcString("Reference value:", "jpn_基準値"), Val("&H0" & Res(4).ToString("X2") & Res(5).ToString("X2")))) & vbCrLf
            'センサ履歴
            strDP = strDP & String.Format(String.Format("{0}01:{1,5}　　", GetCulcString("Record", "jpn_履歴"), Val("&H0" & Res(6).ToString("X2") & Res(7).ToString("X2"))))
            ' The ten history values come from byte pairs 6-7 through 24-25, and a line break is
            ' added after every second value.
            strDP = strDP & String.Format(String.Format("{0}02:{1,5}　　", GetCulcString("Record", "jpn_履歴"), Val("&H0" & Res(8).ToString("X2") & Res(9).ToString("X2")))) & vbCrLf
            strDP = strDP & String.Format(String.Format("{0}03:{1,5}　　", GetCulcString("Record", "jpn_履歴"), Val("&H0" & Res(10).ToString("X2") & Res(11).ToString("X2"))))
            strDP = strDP & String.Format(String.Format("{0}04:{1,5}　　", GetCulcString("Record", "jpn_履歴"), Val("&H0" & Res(12).ToString("X2") & Res(13).ToString("X2")))) & vbCrLf
            strDP = strDP & String.Format(String.Format("{0}05:{1,5}　　", GetCulcString("Record", "jpn_履歴"), Val("&H0" & Res(14).ToString("X2") & Res(15).ToString("X2"))))
            strDP = strDP & String.Format(String.Format("{0}06:{1,5}　　", GetCulcString("Record", "jpn_履歴"), Val("&H0" & Res(16).ToString("X2") & Res(17).ToString("X2")))) & vbCrLf
            strDP = strDP & String.Format(String.Format("{0}07:{1,5}　　", GetCulcString("Record", "jpn_履歴"), Val("&H0" & Res(18).ToString("X2") & Res(19).ToString("X2"))))
            strDP = strDP & String.Format(String.Format("{0}08:{1,5}　　", GetCulcString("Record", "jpn_履歴"), Val("&H0" & Res(20).ToString("X2") & Res(21).ToString("X2")))) & vbCrLf
            strDP = strDP & String.Format(String.Format("{0}09:{1,5}　　", GetCulcString("Record", "jpn_履歴"), Val("&H0" & Res(22).ToString("X2") & Res(23).ToString("X2"))))
            strDP = strDP & String.Format(String.Format("{0}10:{1,5}　　", GetCulcString("Record", "jpn_履歴"), Val("&H0" & Res(24).ToString("X2") & Res(25).ToString("X2")))) & vbCrLf
            'バージョン
            strDP = strDP & (String.Format(String.Format("{0}:{1:X2}", GetCulcString("Version", "jpn_バージョン"), Res(31))))
            txtRxLog.Text = strDP
        End If

    End Sub

    '表示アップデート
    Private Sub DisplayItem()
        ' Setting Checked raises CheckedChanged only when the value changes, and that handler
        ' writes the same value back to pSys.SensCheck.
        chkSensor.Checked = IIf(pSys.SensCheck = 0, False, True)        'センサ交換
    End Sub

    '閉じる
    Private Sub BtnCANCEL_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        tNowTimer.Enabled = False       '現在値更新タイマー停止

        Me.Close()
    End Sub

    ' However the dialog is closed, its timer ends with it.
    Private Sub FSensor_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        tNowTimer.Dispose()
    End Sub


#Region "センサ信号チェック"

    'センサ信号チェック書き込み
    Private Sub BtnSensorTx_Click(sender As Object, e As EventArgs) Handles btnSensorTx.Click
        ' A bound of TXLENGTH gives TXLENGTH+1 bytes; bytes not set here stay zero.
        Dim sndData(mApp.pSys.TXLENGTH) As Byte
        sndData(0) = pSys.EC_SENSOR                     'センサ信号チェック
        sndData(2) = IIf(chkSensor.Checked, 1, 0)       'センサ交換
        sndData(4) = cmbAxis.SelectedIndex              '軸番号

        SendCommand(sndData)
        ' Restart opens the 1000 ms reply window that the timer checks.
        swResponse.Restart()                        '応答時間測定開始
    End Sub

    'センサ信号チェック読み込み
    Private Sub BtnSensorRx_Click(sender As Object, e As EventArgs) Handles btnSensorRx.Click
        Dim sndData(mApp.pSys.TXLENGTH) As Byte
        ' Setting the high bit (&H80) on the command code marks the read request; the rest of the
        ' frame matches the write command.
        sndData(0) = pSys.EC_SENSOR Or &H80             'センサ信号チェック
        sndData(2) = IIf(chkSensor.Checked, 1, 0)       'センサ交換
        sndData(4) = cmbAxis.SelectedIndex              '軸番号

        SendCommand(sndData)
        swResponse.Restart()                        '応答時間測定開始
    End Sub

    'センサ交換
    Private Sub ChkSensor_CheckedChanged(sender As Object, e As EventArgs) Handles chkSensor.CheckedChanged
        ' Stored as 1 or 0 in the shared settings, so DisplayItem restores the checkbox the next
        ' time the dialog loads.
        pSys.SensCheck = IIf(chkSensor.Checked, 1, 0)
    End Sub

#End Region

    Private Sub BtnClip_Click(sender As Object, e As EventArgs) Handles btnClip.Click
        ' Clipboard.SetText throws on an empty string, hence the early exit.
        If txtRxLog.Text = "" Then Exit Sub                             'ログがない場合は抜ける
        Clipboard.SetText(txtRxLog.Text)          'コピー
        FMain.OpenMess(GetCulcString("Copied to the clipboard.", "jpn_コピーしました"), 0, 0, False, True, 0)
    End Sub
End Class
