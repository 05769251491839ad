''' <summary>
''' Shows the PC clock beside the device clock, and lets the user read the device time or write the
''' PC time to it. A 250 ms timer refreshes the PC labels when the second changes and times out a
''' pending command after 1000 ms. While the main form's start button shows its acquire caption, it
''' also polls for a time reply and fills the text boxes. Each button sends a command and restarts
''' the stopwatch; a reply resets it. The text boxes clamp typed values to valid ranges when focus
''' leaves or Enter is pressed.
''' </summary>
Public Class FTime

#Region "Variable"
    ''' <summary>
    ''' Polling timer for this dialog; its Tick handler is attached in Load, it is disabled by the
    ''' Close button, and it is disposed when the form closes.
    ''' </summary>
    Dim MonTimer As New Timer

    '応答時間測定変数
    Dim swResponse As New System.Diagnostics.Stopwatch()

#End Region

#Region "Language"

    ''' <summary>
    ''' Each caption comes from mApp.GetCulcString, which is given an English text and a "jpn_"
    ''' text; the " (&amp;C)" suffix makes Alt+C the Close button's access key.
    ''' </summary>
    Private Sub SetLanguage()
        Me.Text = mApp.GetCulcString("Time settings", "jpn_時刻設定")
        Label20.Text = mApp.GetCulcString("Year", "jpn_西暦")
        Label63.Text = mApp.GetCulcString("Month", "jpn_月")
        Label65.Text = mApp.GetCulcString("Day", "jpn_日")
        Label66.Text = mApp.GetCulcString("Hour", "jpn_時")
        Label68.Text = mApp.GetCulcString("Min.", "jpn_分")
        Label70.Text = mApp.GetCulcString("Sec.", "jpn_秒")
        LblPegasusTime.Text = mApp.GetCulcString("Pegasus time", "jpn_Pegasus時間")
        LblPcTime.Text = mApp.GetCulcString("PC time", "jpn_PC時間")
        btnTimeRx.Text = mApp.GetCulcString("Confirm", "jpn_読出し")
        btnPcTime.Text = mApp.GetCulcString("Write PC time", "jpn_PC時間書込み")
        btnClose.Text = mApp.GetCulcString("Close dialog", "jpn_閉じる") + " (&C)"
    End Sub

#End Region

#Region "Private Event"

    Private Sub Setting_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        Call SetLanguage()

        ' Dashes stay in the device boxes until a time reply is parsed in MonTimer_Tick.
        txtYear.Text = "----"
        txtMonth.Text = "--"
        txtDay.Text = "--"
        txtHour.Text = "--"
        txtMinute.Text = "--"
        txtSecond.Text = "--"

        ' Now is read once so all six labels come from the same instant; separate reads could
        ' straddle a rollover such as 23:59:59 to 0:00:00.
        Dim tNow As DateTime = Now

        'ラベルに初期値をセット
        LblYear.Text = tNow.Year.ToString
        ' These first values are unpadded (5, not 05); the tick rewrites them zero-padded once the
        ' second changes.
        LblMonth.Text = tNow.Month.ToString
        LblDay.Text = tNow.Day.ToString
        LblHour.Text = tNow.Hour.ToString
        LblMinute.Text = tNow.Minute.ToString
        LblSecond.Text = tNow.Second.ToString

        'Timerイベントハンドラの追加
        AddHandler MonTimer.Tick, AddressOf MonTimer_Tick

        ' Timerを250ms間隔に設定
        MonTimer.Interval = 250
        ' Timerを動作させる
        MonTimer.Enabled = True

    End Sub

    Private Sub MonTimer_Tick(sender As System.Object, e As System.EventArgs)
        Dim tNow As DateTime

        '応答待ち
        If swResponse.IsRunning Then
            ' Stopping the stopwatch here means the comm error is shown once per send, not on
            ' every later tick.
            If swResponse.ElapsedMilliseconds > 1000 Then
                swResponse.Stop()
                Call mApp.ShowCommError()
            End If
        End If

        ' Val turns the label back into a number, e.g. "07" gives 7; when Now.Second is 8 the
        ' labels are redrawn, so they follow each second within one 250 ms tick.
        If Val(LblSecond.Text) <> Now.Second Then
            'システム時刻表示
            tNow = Now
            LblYear.Text = tNow.Year.ToString("D4")
            LblMonth.Text = tNow.Month.ToString("D2")
            LblDay.Text = tNow.Day.ToString("D2")
            LblHour.Text = tNow.Hour.ToString("D2")
            LblMinute.Text = tNow.Minute.ToString("D2")
            LblSecond.Text = tNow.Second.ToString("D2")
        End If

        '動作中でなければ以降実行しない
        If FMain.btnStart.Text <> FMain.sAcquireButton Then
            Exit Sub
        End If

        Dim mMsgReceived() As Byte
        mMsgReceived = Nothing

        ' On a True result, the reply is read at the same odd offsets that BtnPcTime_Click writes:
        ' 3 second, 5 minute, 7 hour, 11 day, 13 month, 15 two-digit year. Byte 9, the weekday, is
        ' not read back.
        If mApp.mConn.GetResponse(mApp.pSys.EC_TIME, mMsgReceived) Then
            mApp.melVer = mMsgReceived(31)

            ' The year byte is offset from 2000, so a byte of 9 shows as "2009".
            txtYear.Text = (2000 + mMsgReceived(15)).ToString("D4")
            txtMonth.Text = mMsgReceived(13).ToString("D2") '0埋めにする
            txtDay.Text = mMsgReceived(11).ToString("D2") '0埋めにする
            txtHour.Text = mMsgReceived(7).ToString("D2") '0埋めにする
            txtMinute.Text = mMsgReceived(5).ToString("D2") '0埋めにする
            txtSecond.Text = mMsgReceived(3).ToString("D2") '0埋めにする

            ' Reset stops and zeroes the stopwatch, so the timeout check is skipped until the next
            ' send.
            swResponse.Reset()

        End If

    End Sub

#End Region

#Region "Top panel / クローズボタン処理"

    Private Sub BtnCANCEL_Click(sender As System.Object, e As System.EventArgs) Handles btnClose.Click
        'タイマー終了
        MonTimer.Enabled = False

        ' The timer is disabled first so no tick runs while the form is closing.
        Me.Close()
    End Sub

    ' However the dialog is closed, its timer ends with it.
    Private Sub FTime_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        MonTimer.Dispose()
    End Sub

    Private Sub BtnTimeRx_Click(sender As System.Object, e As System.EventArgs) Handles btnTimeRx.Click

        ' The array has TXLENGTH + 1 zeroed bytes, because a VB array bound is the upper index.
        Dim mMessageSend(mApp.pSys.TXLENGTH) As Byte


        ' The high bit 0x80 on the command byte makes this a read request; the write in
        ' BtnPcTime_Click sends EC_TIME without it.
        mMessageSend(0) = CByte(mApp.pSys.EC_TIME Or &H80)

        Call mFpga.SendCommand(mMessageSend)

        ' The 1000 ms reply window starts only after the send.
        swResponse.Restart()


    End Sub

    Private Sub BtnPcTime_Click(sender As System.Object, e As System.EventArgs) Handles btnPcTime.Click

        Dim mMessageSend(mApp.pSys.TXLENGTH) As Byte
        Dim tNow As DateTime

        ' One snapshot keeps all fields consistent.
        tNow = Now

        'Pegasusへ時刻データの書き込み

        mMessageSend(0) = mApp.pSys.EC_TIME

        mMessageSend(3) = CByte(tNow.Second)
        mMessageSend(5) = CByte(tNow.Minute)
        mMessageSend(7) = CByte(tNow.Hour)
        ' DayOfWeek runs from Sunday = 0 to Saturday = 6.
        mMessageSend(9) = CByte(tNow.DayOfWeek)
        mMessageSend(11) = CByte(tNow.Day)
        mMessageSend(13) = CByte(tNow.Month)
        ' Only the last two digits are sent, and the read side adds 2000, so only years 2000–2099
        ' come back unchanged.
        mMessageSend(15) = CByte(tNow.Year Mod 100)

        Call mFpga.SendCommand(mMessageSend)

        swResponse.Restart()

    End Sub

#End Region

#Region "年月日時分秒のデータチェック"

    '年 0≦n≦9999
    Private Sub CheckYearData(ByRef sender As Object)
        ' Val reads the leading number, so non-numeric text gives 0; the Double result is
        ' converted to Integer, so "7.6" becomes 8.
        Dim tYear As Integer = Val(DirectCast(sender, System.Windows.Forms.TextBox).Text)

        If tYear < 0 Then
            tYear = 0
        ElseIf tYear > 9999 Then
            tYear = 9999
        End If

        ' The box is rewritten unpadded, so "0042" becomes "42".
        DirectCast(sender, System.Windows.Forms.TextBox).Text = tYear.ToString
    End Sub

    Private Sub TxtYear_Leave(sender As System.Object, e As System.EventArgs) Handles txtYear.Leave
        ' Leave and Enter both normalize, so a value is checked whether the user tabs away or
        ' presses Enter.
        Call CheckYearData(sender)
    End Sub

    Private Sub TxtYear_PreviewKeyDown(sender As System.Object, e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles txtYear.PreviewKeyDown
        If System.Windows.Forms.Keys.Enter = e.KeyCode Then
            Call CheckYearData(sender)
        End If
    End Sub

    '月 1≦n≦12
    Private Sub CheckMonthData(ByRef sender As Object)
        ' Text such as "abc" gives 0, which is raised to 1; "15" is lowered to 12.
        Dim tMonth As Integer = Val(DirectCast(sender, System.Windows.Forms.TextBox).Text)

        If tMonth < 1 Then
            tMonth = 1
        ElseIf tMonth > 12 Then
            tMonth = 12
        End If

        DirectCast(sender, System.Windows.Forms.TextBox).Text = tMonth.ToString
    End Sub

    Private Sub TxtMonth_Leave(sender As System.Object, e As System.EventArgs) Handles txtMonth.Leave
        Call CheckMonthData(sender)
    End Sub

    Private Sub TxtMonth_PreviewKeyDown(sender As System.Object, e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles txtMonth.PreviewKeyDown
        If System.Windows.Forms.Keys.Enter = e.KeyCode Then
            Call CheckMonthData(sender)
        End If
    End Sub

    '日数
    Private Sub CheckDayData(ByRef sender As Object)
        ' The day is clamped to 1–31 without reference to the month box.
        Dim tDay As Integer = Val(DirectCast(sender, System.Windows.Forms.TextBox).Text)

        If tDay < 1 Then
            tDay = 1
        ElseIf tDay > 31 Then
            tDay = 31
        End If

        DirectCast(sender, System.Windows.Forms.TextBox).Text = tDay.ToString
    End Sub

    Private Sub TxtDay_Leave(sender As System.Object, e As System.EventArgs) Handles txtDay.Leave
        Call CheckDayData(sender)
    End Sub

    Private Sub TxtDay_PreviewKeyDown(sender As System.Object, e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles txtDay.PreviewKeyDown
        If System.Windows.Forms.Keys.Enter = e.KeyCode Then
            Call CheckDayData(sender)
        End If
    End Sub

    '時
    Private Sub CheckHourData(ByRef sender As Object)
        ' Out-of-range hours go to 0 or 23, e.g. "25" becomes 23.
        Dim tHour As Integer = Val(DirectCast(sender, System.Windows.Forms.TextBox).Text)

        If tHour < 0 Then
            tHour = 0
        ElseIf tHour > 23 Then
            tHour = 23
        End If

        DirectCast(sender, System.Windows.Forms.TextBox).Text = tHour.ToString
    End Sub

    Private Sub TxtHour_Leave(sender As System.Object, e As System.EventArgs) Handles txtHour.Leave
        Call CheckHourData(sender)
    End Sub

    Private Sub TxtHour_PreviewKeyDown(sender As System.Object, e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles txtHour.PreviewKeyDown
        If System.Windows.Forms.Keys.Enter = e.KeyCode Then
            Call CheckHourData(sender)
        End If
    End Sub

    '分 秒
    Private Sub CheckMinSecData(ByRef sender As Object)
        Dim tMinSec As Integer = Val(DirectCast(sender, System.Windows.Forms.TextBox).Text)

        If tMinSec < 0 Then
            tMinSec = 0
        ElseIf tMinSec > 59 Then
            tMinSec = 59
        End If

        DirectCast(sender, System.Windows.Forms.TextBox).Text = tMinSec.ToString
    End Sub

    ''' <summary>
    ''' One handler serves both the minute and second boxes because they share the 0–59 range.
    ''' </summary>
    Private Sub TxtMinute_Leave(sender As System.Object, e As System.EventArgs) Handles txtMinute.Leave, txtSecond.Leave
        Call CheckMinSecData(sender)
    End Sub

    Private Sub TxtMinute_PreviewKeyDown(sender As System.Object, e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles txtMinute.PreviewKeyDown, txtSecond.PreviewKeyDown
        If System.Windows.Forms.Keys.Enter = e.KeyCode Then
            Call CheckMinSecData(sender)
        End If
    End Sub

#End Region

End Class
