' Handles the main form's measurement side: the menu items that open the settings dialogs, the
' start/stop button, the timers that poll the device and refresh the screen, the message box
' helper, and the handlers that check graph and PLUS settings as they are entered. Starting a run
' builds a 13-byte start frame from pSys or from a preset in sPlus and sends it through mFpga.
' Timer1_Tick then reads the device's echo of that frame back into the same controls. The control
' handlers write each value into mApp.pSys, so the screen and the next start frame share that one
' settings object. RequestState is throttled to one request per 500 ms unless forced, and every
' send or stop forces one.
Imports System.Threading
Imports System.Drawing.Bitmap
Imports System.IO

Partial Public Class FMain
    Inherits System.Windows.Forms.Form

    '-------------------------------------------------------------------------------
    '   通信
    '-------------------------------------------------------------------------------
    Private Sub CommunicationCToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles CommunicationCToolStripMenuItem.Click
        ' Settings are stored before the communication dialog opens and reloaded with ItemLoad(0)
        ' after it closes, so whatever the dialog changed shows on the main form.
        ItemStore()

        Using fComm As New FCommunication
            fComm.ShowDialog()
        End Using


        ItemLoad(0)
    End Sub

    '-------------------------------------------------------------------------------
    '   時刻設定
    '-------------------------------------------------------------------------------
    Private Sub TimeTToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles TimeTToolStripMenuItem.Click

        Using fTime As New FTime()
            fTime.ShowDialog()
        End Using

    End Sub


    '-------------------------------------------------------------------------------
    '   センサ信号チェック
    '-------------------------------------------------------------------------------
    Private Sub SensorSignalCheckSToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles SensorSignalCheckSToolStripMenuItem.Click

        Using fSensor As New FSensor()
            fSensor.ShowDialog()
        End Using

    End Sub

    '-------------------------------------------------------------------------------
    '   自動調整
    '-------------------------------------------------------------------------------
    Private Sub AutomaticAdjustmentAToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles AutomaticAdjustmentAToolStripMenuItem.Click
        Using fAuto As New FAuto()
            fAuto.ShowDialog()
        End Using

        ' After automatic adjustment, ItemLoad(0) reloads the settings into the main controls, as
        ' after the communication dialog.
        ItemLoad(0)

    End Sub


    '-------------------------------------------------------------------------------
    '   Touch Sensor設定
    '-------------------------------------------------------------------------------
    Private Sub TouchSensorMToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles TouchSensorMToolStripMenuItem.Click
        Using fTouch As New FTouch()
            fTouch.ShowDialog()
        End Using

    End Sub

    '-------------------------------------------------------------------------------
    '   PEGASUS取得設定
    '-------------------------------------------------------------------------------
    Private Sub PegasusPlusPToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles PegasusPlusPToolStripMenuItem.Click
        ' Timer1 is halted while the PLUS settings dialog is open, so its tick neither takes
        ' device responses nor rewrites the main controls meanwhile; it restarts when the dialog
        ' closes.
        Timer1.Stop()

        Using fPegasus As New FPlus()
            fPegasus.ShowDialog()
        End Using

        Timer1.Start()
    End Sub


    Private Sub HelpHToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles HelpHToolStripMenuItem.Click
        Try
            ' Opens the manual named after the product, found beside the executable, with the
            ' shell; a missing file or missing viewer lands in the catch and is shown after
            ' ERR_101.
            System.Diagnostics.Process.Start(System.Windows.Forms.Application.StartupPath & "\" & System.Windows.Forms.Application.ProductName & "_UserManual.pdf")
        Catch ex As Exception
            OpenMess(mApp.ERR_101 & vbNewLine & ex.Message)
        End Try

    End Sub

    Private Sub VersionVToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles VersionVToolStripMenuItem1.Click
        Dim fVer As New FVersion
        fVer.ShowDialog()
        fVer.Dispose()
    End Sub

    '-------------------------------------------------------------------------------
    '   取得／停止ボタン
    '-------------------------------------------------------------------------------
    Private Sub BtnStart_Click(sender As System.Object, e As System.EventArgs) Handles btnStart.Click
        ' Start path; the Else branch below is the stop path, chosen by IsMeasuring.
        If Not IsMeasuring Then
            mApp.DataSaveFlag = chkDataSave.Checked

            ' The data folder is made and the one-shot logging timer armed only when saving is on
            ' and the PC triggers the run; that timer's tick sends the logging command. Any other
            ' case shows INF_001 and the run still starts.
            If mApp.DataSaveFlag AndAlso mApp.pSys.MeasurementTrigger = MeasTrigger.PC Then
                If Not My.Computer.FileSystem.DirectoryExists(mApp.pSys.FOLDER) Then My.Computer.FileSystem.CreateDirectory(mApp.pSys.FOLDER)
                tmrLoggingStart.Start()
            Else
                OpenMess(mApp.INF_001)
            End If


            ItemStore()

            ' SelectNo is cleared to -1 for the run; cmbSettingNo_SelectedIndexChanged sets it
            ' again only when a preset other than 0 is chosen.
            mApp.pSys.SelectNo = -1

            ' TxInterval 0 gives a limit of 300000 bytes; any other interval gives 30000.
            If mApp.pSys.TxInterval = 0 Then
                mApp.SaveLimitBytes = 300000  '一定周期
            Else
                mApp.SaveLimitBytes = 30000
            End If
            mApp.IsReceiveStop = False
            mApp.IsRequestStop = False

            mApp.mConn.ClearMeas()

            If mApp.pSys.MeasurementTrigger = MeasTrigger.PC Then

                Dim CrossMode As Integer

                Dim sel As Integer = cmbSettingNo.SelectedIndex
                ' Only the PLUS type sends the chosen preset number; any other type always uses 0,
                ' which takes the first branch and builds the frame from the manual values in
                ' pSys.
                mApp.fSettingNo = IIf(mApp.TypeEO = mApp.TypePLUS, sel, 0)

                ' The frame has 13 bytes, indices 0 to 12; after the clear, bytes 1, 2 and 12 stay
                ' zero in both branches.
                Dim sCommand(12) As Byte

                ' Old start and stop responses are dropped first, so the echo that Timer1_Tick
                ' reads belongs to this start.
                mApp.mConn.ClearResponse(mApp.pSys.EC_START)
                mApp.mConn.ClearResponse(mApp.pSys.EC_STOP)

                Array.Clear(sCommand, 0, sCommand.Length)

                If mApp.fSettingNo = 0 Then
                    sCommand(0) = mApp.pSys.EC_START                                               'CMD
                    sCommand(3) = mApp.fSettingNo                                                               'PLUS SEETING No.
                    ' Timer logging sends the logging value; continuous logging sends 0, and
                    ' Timer1_Tick reads a zero back as continuous.
                    sCommand(4) = IIf(mApp.pSys.LoggingMode = mApp.LOGGING_MODE.TIMER, mApp.pSys.Logging, 0)                          'PLUS LOGGING(UINT8)
                    sCommand(5) = mApp.pSys.TxInterval                                                          'PLUS INTERVAL No.
                    sCommand(6) = mApp.pSys.Apportion                                                           'PLUS APPORTION(UINT8)
                    sCommand(7) = mApp.pSys.Lpf                                                                 'PLUS LPF No.
                    ' HPF sits in the high nibble and gain in the low one: Hpf 3 and Gain 5 give
                    ' 3*16+5 = 53, which Timer1_Tick splits back into 3 and 5.
                    sCommand(8) = (mApp.pSys.Hpf * 16) + mApp.pSys.Gain                                         'PLUS HPF(4BIT) + GAIN No.(4BIT)
                    ' The 0–99 threshold is scaled to 0–127 with bit 7 set: 50*127/99 = 64.14,
                    ' rounded to 64, Or 128 gives 192.
                    sCommand(9) = CByte(System.Math.Round(mApp.pSys.Threshold * 127 / 99)) Or 128               'PLUS THRESHOLD(UINT8)   MSB=1
                    CrossMode = mApp.pSys.AxisSel * 16
                    ' Axis in the high nibble, count mode in the low one: AxisSel 2 with ZERO mode
                    ' gives 32+1 = 33; any other mode gives 32+3 = 35.
                    sCommand(10) = CrossMode + CByte(IIf(mApp.pSys.Cross = mApp.CROSS_MODE.ZERO, 1, 3))                           'PLUS AXIS(4BIT) + MODE(4BIT)          3:Touch Zero.Threshold 1:Zero
                    sCommand(11) = 0                                                                            'Reserve
                Else
                    ' Presets other than 0 take every field from sPlus(fSettingNo) instead of
                    ' pSys, packed into the same bytes the same way.
                    Dim ps = mApp.sPlus(mApp.fSettingNo)

                    sCommand(0) = mApp.pSys.EC_START                                                 'CMD
                    sCommand(3) = mApp.fSettingNo                                                               'PLUS SEETING No.
                    sCommand(4) = IIf(ps.LoggingMode = mApp.LOGGING_MODE.TIMER, ps.Logging, 0)                                        'PLUS LOGGING(UINT8)
                    sCommand(5) = ps.TxInterval                                                                 'PLUS INTERVAL No.
                    sCommand(6) = ps.Apportion                                                                  'PLUS APPORTION(UINT8)
                    sCommand(7) = ps.Lpf                                                                        'PLUS LPF No.
                    sCommand(8) = (ps.Hpf * 16) + ps.Gain                                                       'PLUS HPF(4BIT) + GAIN No.(4BIT)
                    sCommand(9) = CByte(System.Math.Round(ps.Threshold * 127 / 99)) Or 128                      'PLUS THRESHOLD(UINT8)   MSB=1
                    CrossMode = ps.AxisSel * 16
                    sCommand(10) = CrossMode + CByte(IIf(ps.Cross = mApp.CROSS_MODE.ZERO, 1, 3))                                   'PLUS AXIS(4BIT) + MODE(4BIT)          3:Touch Zero.Threshold 1:Zero
                    sCommand(11) = 0                                                                            'Reserve
                End If

                ' A non-zero result from SendCommand returns at once, before the button text,
                ' IsMeasuring and the graphs change, so the form stays idle.
                If mFpga.SendCommand(sCommand) <> 0 Then Exit Sub
                ' Forced, so the state request goes out even within 500 ms of the last one.
                RequestState(force:=True)

            End If

            btnStart.Text = sStopButton
            IsMeasuring = True

            ' The header text is set only when the header box is ticked; otherwise an empty header
            ' is used.
            If ChkHeader.Checked Then
                mApp.FileHeader = mApp.pSys.HeaderString
            Else
                mApp.FileHeader = ""
            End If

            '測定画面保持の為
            mApp.gAreaHi.Dispose()
            ' The Graphics is disposed before the bitmap it draws on, then a fresh bitmap at the
            ' picture box's current size replaces it and a new Graphics is taken from that, so
            ' each graph starts blank.
            PicGraphHi.Image.Dispose()
            PicGraphHi.Image = New Bitmap(PicGraphHi.Width, PicGraphHi.Height)
            'Graphicsオブジェクトの作成 
            mApp.gAreaHi = Graphics.FromImage(PicGraphHi.Image)

            mApp.gAreaLo.Dispose()
            PicGraphLo.Image.Dispose()
            PicGraphLo.Image = New Bitmap(PicGraphLo.Width, PicGraphLo.Height)
            'Graphicsオブジェクトの作成 
            mApp.gAreaLo = Graphics.FromImage(PicGraphLo.Image)

            ' The display's x and y limits come from the upper graph's size.
            mDisplay.xmax = PicGraphHi.Width
            mDisplay.ymax = PicGraphHi.Height

            ' AcquireStart runs inside this click handler; the Else branch for a later click can
            ' only run while window messages are pumped inside it.
            AcquireStart()

        Else
            ' Stop path: a PC-triggered run is stopped by command, any other trigger only by
            ' setting IsReceiveStop.
            If mApp.pSys.MeasurementTrigger = MeasTrigger.PC Then
                ' Stopping the one-shot logging timer keeps a pending logging command from being
                ' sent after the stop.
                tmrLoggingStart.Stop()

                ' The stop frame is TXLENGTH+1 bytes, all zero except the command in byte 0.
                Dim sStopCommand(0 To mApp.pSys.TXLENGTH) As Byte
                Array.Clear(sStopCommand, 0, sStopCommand.Length)
                sStopCommand(0) = mApp.pSys.EC_STOP

                mFpga.SendCommand(sStopCommand)
                mApp.IsRequestStop = True
            Else
                mApp.IsReceiveStop = True
            End If

        End If

        ' Start and stop both end with a forced state request, so the status display follows the
        ' change without waiting for tmrState.
        RequestState(force:=True)
    End Sub

    '-------------------------------------------------------------------------------
    '   取得ボタン処理
    '-------------------------------------------------------------------------------
    Private Sub AcquireStart()
        ' The file date and edge time are handed to mFpga before drawing starts.
        mFpga.fFileDate = mApp.LANSTARTTIME
        mFpga.rEdgeTime = mApp.pSys.TxInterval

        ControlEnable(False)
        ' The count starts at 1 and IpNum at 0 for each run.
        mApp.fCount = 1
        mApp.IpNum = 0

        ' The loop after DisplayGraph pumps window messages before the controls, button text and
        ' IsMeasuring are restored to the idle state.
        mDisplay.DisplayGraph()
        While mApp.IsReceiveStop = 1
            System.Windows.Forms.Application.DoEvents()
        End While

        btnStart.Text = sAcquireButton
        IsMeasuring = False
        ControlEnable(True)
        mApp.IsReceiveStop = False

        ' Timer1 is enabled again after the run ends.
        Timer1.Enabled = True
    End Sub

    Private Sub tmrLoggingStart_Tick(sender As System.Object, e As System.EventArgs) Handles tmrLoggingStart.Tick
        ' Stopping first makes this timer one-shot: each start arms it once and it sends one
        ' logging command.
        tmrLoggingStart.Stop()

        Dim sLoggingCommand(0 To mApp.pSys.TXLENGTH) As Byte
        ' Byte 0 is the command, byte 2 is set to 1, and byte 3 carries the logging value in timer
        ' mode or 0 otherwise, as in the start frame.
        sLoggingCommand(0) = mApp.pSys.EC_LOGGING
        sLoggingCommand(2) = 1
        If mApp.pSys.MeasurementTrigger = MeasTrigger.PC Then
            sLoggingCommand(3) = IIf(mApp.pSys.LoggingMode = mApp.LOGGING_MODE.TIMER, mApp.pSys.Logging, 0)   'PLUS LOGGING(Uint8)
        Else
        End If

        mFpga.SendCommand(sLoggingCommand)
        ' Forced state request, as after start and stop.
        RequestState(force:=True)
    End Sub

    '-------------------------------------------------------------------------------
    '   タイマー処理
    '-------------------------------------------------------------------------------
    Private Sub Timer1_Tick(sender As System.Object, e As System.EventArgs) Handles Timer1.Tick
        If mApp.fMeasFlag Then
            GetShowColor()
        End If

        If mApp.IsLogging Then
            ' During logging, the start-timeout stopwatch is reset once it passes 2000 ms; Reset
            ' also stops it, so it does not fire again until it is restarted.
            If mApp.swStartTimeout.IsRunning AndAlso mApp.swStartTimeout.ElapsedMilliseconds > 2000 Then
                mApp.swStartTimeout.Reset()
            End If
        End If

        Dim rsp() As Byte = Nothing
        ' For the PLUS type, the echo of the start frame is unpacked into the main controls,
        ' undoing the packing done in BtnStart_Click.
        If mApp.TypeEO = mApp.TypePLUS Then
            If mApp.mConn.GetResponse(mApp.pSys.EC_START, rsp) Then
                Dim t As Integer
                t = rsp(3)
                ' A preset byte of 0 leaves the preset box as it is.
                If Not t < 1 Then
                    cmbSettingNo.SelectedIndex = t
                End If

                Dim l As Integer
                l = rsp(4)
                cmbLoggingMode.SelectedIndex = IIf(l = 0, mApp.LOGGING_MODE.CONT, mApp.LOGGING_MODE.TIMER)  ' Uint8                     0=Continuous, Other= (this->P10[pn]) 
                ' When the echo reads as continuous (index 0), byte 4 is zero, so the box shows
                ' the preset's own logging value, or 10 when no preset is set.
                If cmbLoggingMode.SelectedIndex = 0 Then
                    If t > 0 Then
                        l = mApp.sPlus(t).Logging
                    Else
                        l = 10
                    End If
                End If
                ' The shown logging value is kept within 10–200: an echo of 5 shows 10 and 250
                ' shows 200.
                l = Math.Min(Math.Max(l, 10), 200)
                NudMainLogging.Value = l

                cmbMainInterval.SelectedIndex = rsp(5)  ' Uint8                     0=Continuous, Other= (this->P10[x][pn].value1 * 256) +  this->P10[x][pn].value2  
                nudMainApportion.Value = rsp(6)  ' Uint8                     
                ' Only the low nibble of byte 7 is used for the LPF index, 0–15.
                cmbMainLpf.SelectedIndex = (rsp(7) And 15) 'UINIT4                      P1C attack 0 - 15
                cmbMainHpf.SelectedIndex = (rsp(8) >> 4 And 15)   ' Uint4    P1B attack 0 - 15
                cmbMainGain.SelectedIndex = (rsp(8) >> 0 And 15)  'UInt4  P1A attack 0 - 15
                '------------------------------------------
                ' The echo carries bit 7 as the start frame sent it; the threshold is the low 7 bits.
                nudMainThreshold.Value = (rsp(9) And &H7F) * 99 / 127
                ' The high nibble of byte 10 is the axis; a low nibble of 1 means ZERO mode and
                ' any other value THRES, matching the 1 or 3 that the start frame sends.
                cmbMainAxis.SelectedIndex = (rsp(10) >> 4 And 15)  'UINIT4   B0=None 1=X 2=Y 4=Z
                cmbMainCounts.SelectedIndex = IIf((rsp(10) >> 0 And 15) = 1, mApp.CROSS_MODE.ZERO, mApp.CROSS_MODE.THRES) '(CrossMode + *mMODE)          3:Touch Zero.Threshold 1:Zero
            End If
        End If

        ' A second source of settings, Plus2Buf, uses the same byte layout as the start echo and
        ' is applied when Plus2Changed is set.
        If (mApp.pSys.Plus2Changed) Then
            ' The flag is cleared before the buffer is read, so each change is applied once.
            mApp.pSys.Plus2Changed = False
            Dim rsp2() As Byte = mApp.pSys.Plus2Buf

            ' Unlike the start echo, the preset byte is applied here even when it is 0.
            cmbSettingNo.SelectedIndex = rsp2(3)
            cmbMainGain.SelectedIndex = rsp2(8) And &HF
            cmbMainHpf.SelectedIndex = (rsp2(8) >> 4) And &HF
            cmbMainLpf.SelectedIndex = rsp2(7) And &HF
            cmbMainCounts.SelectedIndex = IIf((rsp2(10) >> 0 And 15) = 1, mApp.CROSS_MODE.ZERO, mApp.CROSS_MODE.THRES) '(CrossMode + *mMODE)          3:Touch Zero.Threshold 1:Zero
            nudMainThreshold.Value = (rsp2(9) And &H7F) * 99 / 127
            nudMainApportion.Value = rsp2(6)  ' Uint8
            cmbMainInterval.SelectedIndex = rsp2(5)  ' Uint8                     0=Continuous, Other= (this->P10[x][pn].value1 * 256) +  this->P10[x][pn].value2  


            ' Byte 4 zero is continuous logging; non-zero is the timer, as the start frame sends it.
            cmbLoggingMode.SelectedIndex = IIf(rsp2(4) = 0, mApp.LOGGING_MODE.CONT, mApp.LOGGING_MODE.TIMER)
            ' The axis is the high nibble of byte 10, as in the start echo.
            cmbMainAxis.SelectedIndex = (rsp2(10) >> 4 And 15)

            ' Non-zero logging shows byte 4. Zero shows 100.
            If (rsp2(4) <> 0) Then
                NudMainLogging.Value = rsp2(4)
            Else
                NudMainLogging.Value = 100
            End If
        End If

        ' The PEGASUS type takes its measuring state from StdState; the PLUS type gets it from the
        ' standby byte in UpdatePegasusState.
        If mApp.TypeEO = mApp.TypePEGASUS Then
            UpdateMeasState(mApp.pSys.StdState)
        End If

        If mApp.mConn.GetResponse(mApp.pSys.EC_STATE, rsp) Then
            ' A state response is read on every tick, whatever the device type.
            UpdatePegasusState(rsp)
        End If

        ' The firmware text is the number in byte 13, then the characters from byte 16 up to the
        ' first zero byte: 3 followed by the bytes for "AB" and a zero gives "ver.3 (AB)".
        If mApp.mConn.GetResponse(mApp.pSys.EC_ASK, rsp) Then
            Dim s As String = "ver."
            s &= rsp(13).ToString
            s &= " ("
            Dim i As Integer = 16
            While True
                If rsp(i) = 0 Then Exit While
                s &= Chr(rsp(i))
                i += 1
                ' At most 15 characters, bytes 16 to 30, are read when no zero byte ends the name.
                If i > 30 Then
                    Exit While
                End If
            End While
            ' Appends the closing parenthesis for the " (" added above.
            s &= Chr(&H29)
            lblFwVersion.Text = s
        End If

        ' Start/stop is usable only while the connection is open.
        btnStart.Enabled = mApp.mConn.IsOpen

        ' Both graphs are repainted on every tick.
        PicGraphHi.Invalidate()
        PicGraphLo.Invalidate()
    End Sub

    Private Sub tmrState_Tick(sender As System.Object, e As System.EventArgs) Handles tmrState.Tick
        If mApp.IsLogging Then
            ' Elapsed logging time shows as days then hh:mm:ss; 1 day 2 h 3 min 4 s shows "1
            ' 02:03:04".
            Dim sp As System.TimeSpan = Now.Subtract(mApp.LoggingStartTime)
            lblElapsedTime.Text = String.Format(String.Format("{0} {1:D2}:{2:D2}:{3:D2}", sp.Days, sp.Hours, sp.Minutes, sp.Seconds))
        End If

        ' Requests state only when 500 ms have passed since the last request; RequestState checks
        ' the same limit itself.
        If (DateTime.Now - dtLastRequest).TotalMilliseconds > 500 Then
            RequestState(force:=False)
        End If
    End Sub

    '-------------------------------------------------------------------------------
    '   メッセージボックス処理
    '-------------------------------------------------------------------------------
    Public Sub OpenMess(ByVal mess As String, Optional ByVal ftop As Integer = 0, Optional ByVal fleft As Integer = 0, Optional ByVal sel As Boolean = False, Optional ByVal btn As Boolean = True, Optional ByVal btnsel As Integer = 0)

        ' While a modeless message is open, further messages are dropped until CloseMess clears
        ' messflag.
        If messflag = True Then Exit Sub


        fm = New FMessage
        ' With both positions 0 the box is centred on the form: Top 100, form height 600 and box
        ' height 200 give 100+(600-200)/2 = 300.
        If ftop = 0 And fleft = 0 Then
            fm.fTop = CInt(Me.Top + ((Me.Height - fm.Height) / 2))
            fm.fLeft = CInt(Me.Left + ((Me.Width - fm.Width) / 2))
        Else
            fm.fTop = ftop
            fm.fLeft = fleft
        End If
        fm.Mess = mess
        fm.Button1.Visible = btn
        ' msgButton keeps the button choice passed by the caller.
        msgButton = btnsel

        ' sel shows the box modeless, sets messflag and returns at once, leaving it to CloseMess;
        ' otherwise the box is modal and disposed when closed.
        If sel Then
            messflag = True
            fm.Show()
            fm.Refresh()
        Else
            fm.ShowDialog()
            fm.Dispose()
            messflag = False
        End If
        ' Pumps messages so the box is drawn before the caller goes on.
        System.Windows.Forms.Application.DoEvents()


    End Sub

    ''' <summary>
    ''' Closes the modeless box, if there is one, and clears messflag, so OpenMess shows messages
    ''' again.
    ''' </summary>
    Public Sub CloseMess()
        If fm IsNot Nothing Then
            fm.Close()
        End If
        fm = Nothing
        messflag = False
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Public Function CheckMess() As Boolean
        Return messflag
    End Function

#Region "項目番号"


    ''' <summary>
    ''' Preset 0 unlocks every manual PLUS control; any other preset locks them, loads that preset's
    ''' values with ItemLoad_meas and records it in SelectNo.
    ''' </summary>
    Private Sub cmbSettingNo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbSettingNo.SelectedIndexChanged
        Dim sel As Integer = CType(sender, ComboBox).SelectedIndex
        Dim en As Boolean = (sel = 0)

        If sel = 0 Then
            cmbMainGain.Enabled = True
            cmbMainLpf.Enabled = True
            cmbMainHpf.Enabled = True
            cmbMainCounts.Enabled = True
            nudMainThreshold.Enabled = True
            nudMainApportion.Enabled = True
            cmbMainInterval.Enabled = True
            cmbLoggingMode.Enabled = True
            NudMainLogging.Enabled = True
            cmbMainAxis.Enabled = True
        Else
            cmbMainGain.Enabled = False
            cmbMainLpf.Enabled = False
            cmbMainHpf.Enabled = False
            cmbMainCounts.Enabled = False
            nudMainThreshold.Enabled = False
            nudMainApportion.Enabled = False
            cmbMainInterval.Enabled = False
            cmbLoggingMode.Enabled = False
            NudMainLogging.Enabled = False
            cmbMainAxis.Enabled = False

            ItemLoad_meas(sel)
            mApp.pSys.SelectNo = sel
        End If
    End Sub

#End Region

#Region "PLUS Properties"

    Private Sub CmbMainGain_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbMainGain.SelectedIndexChanged
        ' The gain combo's index is stored directly as the gain number packed into the start
        ' frame.
        mApp.pSys.Gain = CType(sender, ComboBox).SelectedIndex
    End Sub

    ''' <summary>
    ''' Runs on change and when focus leaves.
    ''' </summary>
    Private Sub NudMainThreshold_ValueChanged(sender As Object, e As EventArgs) Handles nudMainThreshold.ValueChanged, nudMainThreshold.Leave
        If Not IsNothing(mApp.pSys) Then
            ' Convert.ToInt32 rounds the decimal to a whole number, so an echo shown as 49.89 is
            ' stored as 50; writing the value back makes the box show it, and the next change
            ' event finds the same integer.
            mApp.pSys.Threshold = Convert.ToInt32(CType(sender, NumericUpDown).Value)
            CType(sender, NumericUpDown).Value = mApp.pSys.Threshold
            CType(sender, NumericUpDown).Text = CType(sender, NumericUpDown).Value.ToString
        End If
    End Sub

    Private Sub CmbMainHpf_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbMainHpf.SelectedIndexChanged
        ' HPF and LPF store their index, then CheckSensorFilter checks the pair, as the sensor
        ' frequency box also does.
        mApp.pSys.Hpf = CType(sender, ComboBox).SelectedIndex
        CheckSensorFilter()
    End Sub

    Private Sub CmbMainLpf_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbMainLpf.SelectedIndexChanged
        mApp.pSys.Lpf = CType(sender, ComboBox).SelectedIndex
        CheckSensorFilter()
    End Sub

    Private Sub cmbSensorFreq_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbSensorFreq.SelectedIndexChanged
        Dim cb As ComboBox = CType(sender, ComboBox)
        ' An index of -1 (no selection) is ignored, so SensorFreq never takes it.
        If (cb.SelectedIndex < 0) Then Return

        mApp.pSys.SensorFreq = cb.SelectedIndex
        CheckSensorFilter()
    End Sub


    Private Sub CmbMainAxis_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbMainAxis.SelectedIndexChanged
        mApp.pSys.AxisSel = CType(sender, ComboBox).SelectedIndex
    End Sub

    Private Sub CmbMainCounts_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbMainCounts.SelectedIndexChanged
        mApp.pSys.Cross = CType(sender, ComboBox).SelectedIndex
    End Sub

    Private Sub CmbMainInterval_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbMainInterval.SelectedIndexChanged
        ' Each interval has its own energy and count maxima: choosing an interval loads its
        ' entries from MAXENERGY and MAXCOUNTS into the graph maxima and their text boxes.
        mApp.pSys.TxInterval = CType(sender, ComboBox).SelectedIndex

        'Energy max 変更
        mApp.pSys.MAXVALUE(mApp.EGRAPH.ENERGY) = mApp.pSys.MAXENERGY(mApp.pSys.TxInterval)
        TxtEngMax.Text = mApp.pSys.MAXVALUE(mApp.EGRAPH.ENERGY)

        'Counts max 変更
        mApp.pSys.MAXVALUE(mApp.EGRAPH.COUNTS) = mApp.pSys.MAXCOUNTS(mApp.pSys.TxInterval)
        TxtCtMax.Text = mApp.pSys.MAXVALUE(mApp.EGRAPH.COUNTS)
    End Sub

    Private Sub NudMainApportion_ValueChanged(sender As Object, e As EventArgs) Handles nudMainApportion.ValueChanged, nudMainApportion.Leave
        If Not IsNothing(mApp.pSys) Then
            ' Stored as a whole number and written back, as for the threshold box.
            mApp.pSys.Apportion = Convert.ToInt32(CType(sender, NumericUpDown).Value)
            CType(sender, NumericUpDown).Value = mApp.pSys.Apportion.ToString()
            CType(sender, NumericUpDown).Text = CType(sender, NumericUpDown).Value.ToString
        End If
    End Sub

    Private Sub cmbLoggingMode_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbLoggingMode.SelectedIndexChanged
        If Not IsNothing(mApp.pSys) Then
            Dim m As Integer = CType(sender, ComboBox).SelectedIndex
            mApp.pSys.LoggingMode = m
        End If
    End Sub

    ''' <summary>
    ''' Logging is clamped to 0–200 here; the display from a device echo clamps to 10–200 instead.
    ''' </summary>
    Private Sub NudMainLogging_ValueChanged(sender As Object, e As EventArgs) Handles NudMainLogging.ValueChanged, NudMainLogging.Leave
        If Not IsNothing(mApp.pSys) Then
            Dim val As Integer = Convert.ToInt32(CType(sender, NumericUpDown).Value)
            If val < 0 Then val = 0
            If val > 200 Then val = 200
            mApp.pSys.Logging = val
            CType(sender, NumericUpDown).Value = mApp.pSys.Logging.ToString()
            CType(sender, NumericUpDown).Text = CType(sender, NumericUpDown).Value.ToString
        End If
    End Sub

#End Region


    Private Sub CheckTimeValue(ByRef sender As Object)
        Dim w As Integer

        ' Val reads the leading number; text without one gives 0. The Integer is clamped to
        ' 10–100, so 5 becomes 10 and 250 becomes 100, and then written back and used as the
        ' time-axis maximum.
        w = Val(CType(sender, TextBox).Text)
        If w < 10 Then w = 10
        If w > 100 Then w = 100

        CType(sender, TextBox).Text = w
        mApp.pSys.MAXVALUE(mApp.EGRAPH.TIME) = w
    End Sub

    Private Sub TxtMaxTime_Leave(sender As Object, e As EventArgs) Handles TxtMaxTime.Leave
        CheckTimeValue(sender)
    End Sub

    ''' <summary>
    ''' Pressing Enter runs the same check as leaving the box.
    ''' </summary>
    Private Sub TxtMaxTime_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles TxtMaxTime.PreviewKeyDown
        If e.KeyCode = Keys.Enter Then
            CheckTimeValue(sender)
        End If
    End Sub


    '-------------------------------------------------------------------------------
    '   色設定
    '-------------------------------------------------------------------------------
    Private Sub BtnAmpColor_Click(sender As Object, e As EventArgs) Handles BtnAmpColor.Click

        Using col As New ColorDialog()
            ' Each color button keeps its current color in ForeColor; a chosen color is copied to
            ' the upper and lower draw checkboxes of the same series.
            col.Color = BtnAmpColor.ForeColor
            If DialogResult.OK = col.ShowDialog() Then
                BtnAmpColor.ForeColor = col.Color
                ChkAmpDrawHi.ForeColor = col.Color
                ChkAmpDrawLo.ForeColor = col.Color
            End If
        End Using

    End Sub
    Private Sub BtnEngColor_Click(sender As Object, e As EventArgs) Handles BtnEngColor.Click

        Using col As New ColorDialog()
            col.Color = BtnEngColor.ForeColor
            If DialogResult.OK = col.ShowDialog() Then
                BtnEngColor.ForeColor = col.Color
                ChkEngDrawHi.ForeColor = col.Color
                ChkEngDrawLo.ForeColor = col.Color
            End If
        End Using

    End Sub
    Private Sub BtnRmsColor_Click(sender As Object, e As EventArgs) Handles BtnRmsColor.Click
        Using col As New ColorDialog()
            col.Color = BtnRmsColor.ForeColor
            If DialogResult.OK = col.ShowDialog() Then
                BtnRmsColor.ForeColor = col.Color
                ChkRmsDrawHi.ForeColor = col.Color
                ChkRmsDrawLo.ForeColor = col.Color
            End If
        End Using
    End Sub
    Private Sub BtndBColor_Click(sender As Object, e As EventArgs) Handles BtndBColor.Click
        Using col As New ColorDialog()
            col.Color = BtndBColor.ForeColor
            If DialogResult.OK = col.ShowDialog() Then
                BtndBColor.ForeColor = col.Color
                ChkdBDrawHi.ForeColor = col.Color
                ChkdBDrawLo.ForeColor = col.Color
            End If
        End Using
    End Sub
    Private Sub BtnCtColor_Click(sender As Object, e As EventArgs) Handles BtnCtColor.Click
        Using col As New ColorDialog
            col.Color = BtnCtColor.ForeColor
            If DialogResult.OK = col.ShowDialog() Then
                BtnCtColor.ForeColor = col.Color
                ChkCtDrawHi.ForeColor = col.Color
                ChkCtDrawLo.ForeColor = col.Color
            End If
        End Using
    End Sub
    Private Sub BtnBackColor_Click(sender As Object, e As EventArgs) Handles BtnBackColor.Click
        Using col As New ColorDialog()
            col.Color = BtnBackColor.ForeColor
            If DialogResult.OK = col.ShowDialog() Then
                BtnBackColor.ForeColor = col.Color
                ' Background and scale colors are kept in pSys, and the scale is redrawn with them
                ' at once.
                mApp.pSys.BackColor = col.Color
                mDisplay.DrawScaleLine()
            End If
        End Using
    End Sub
    Private Sub BtnScaleColor_Click(sender As Object, e As EventArgs) Handles BtnScaleColor.Click
        Using col As New ColorDialog()
            col.Color = BtnScaleColor.ForeColor
            If DialogResult.OK = col.ShowDialog() Then
                BtnScaleColor.ForeColor = col.Color
                mApp.pSys.ScaleColor = col.Color
                mDisplay.DrawScaleLine()
            End If
        End Using
    End Sub

    '-------------------------------------------------------------------------------
    '   Amplitude Max,RMS Max値チェック
    '-------------------------------------------------------------------------------
    Private Function AmpRmsCheck(ByRef sender As Object) As Integer
        Dim w As Double

        ' Fractions are floored, so 250.7 becomes 250; values are then clamped to 100..VOLTMAX,
        ' and text without a leading number gives 0, which becomes 100.
        w = Val(CType(sender, TextBox).Text)
        w = Math.Floor(w)
        If w < 100 Then w = 100
        If w > mApp.VOLTMAX Then w = mApp.VOLTMAX
        CType(sender, TextBox).Text = w.ToString()

        Return w
    End Function

    Private Sub TxtAmpMax_Leave(sender As Object, e As EventArgs) Handles TxtAmpMax.Leave
        ' Amplitude and RMS maxima go through the same check and limits.
        mApp.pSys.MAXVALUE(mApp.EGRAPH.AMPLITUDE) = AmpRmsCheck(sender)
    End Sub

    Private Sub TxtAmpMax_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles TxtAmpMax.PreviewKeyDown
        If e.KeyCode = Keys.Enter Then
            mApp.pSys.MAXVALUE(mApp.EGRAPH.AMPLITUDE) = AmpRmsCheck(sender)
        End If
    End Sub

    Private Sub TxtRmsMax_Leave(sender As Object, e As EventArgs) Handles TxtRmsMax.Leave
        mApp.pSys.MAXVALUE(mApp.EGRAPH.RMS) = AmpRmsCheck(sender)
    End Sub

    Private Sub TxtRmsMax_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles TxtRmsMax.PreviewKeyDown
        If e.KeyCode = Keys.Enter Then
            mApp.pSys.MAXVALUE(mApp.EGRAPH.RMS) = AmpRmsCheck(sender)
        End If

    End Sub

    '-------------------------------------------------------------------------------
    '   Energy Max値チェック
    '  exp TRUE(指数表現)／FALSE(数値表現)
    '-------------------------------------------------------------------------------
    Private Function EnergyCheck(ByRef sender As Object, exp As Boolean) As Double
        Dim w As Double

        ' Energy maxima are floored and clamped to 10000..140737488355327.
        w = Val(CType(sender, TextBox).Text)
        w = Math.Floor(w)
        If w < 10000 Then w = 10000
        If w > 140737488355327 Then w = 140737488355327
        ' From 1e9 up, leaving the box shows exponent form: 2500000000 formats as
        ' "2.500000000e+009" and the replace turns it into "2.500000000e09".
        If exp AndAlso w >= 1000000000 Then
            Dim s As String = w.ToString("e9")
            s = s.Replace("e+0", "e")
            CType(sender, TextBox).Text = s
        Else
            CType(sender, TextBox).Text = w
        End If

        Return w
    End Function

    Private Sub TxtEngMax_Enter(sender As Object, e As EventArgs) Handles TxtEngMax.Enter
        ' On entry the box is rewritten as a plain number for editing; leaving it formats it back.
        CType(sender, TextBox).Text = EnergyCheck(sender, False)
    End Sub

    Private Sub TxtEngMax_Leave(sender As Object, e As EventArgs) Handles TxtEngMax.Leave
        mApp.pSys.MAXVALUE(mApp.EGRAPH.ENERGY) = EnergyCheck(sender, True)
        ' The new maximum is also saved as the entry for the current interval, so
        ' CmbMainInterval_SelectedIndexChanged loads it again when this interval is chosen.
        mApp.pSys.MAXENERGY(mApp.pSys.TxInterval) = mApp.pSys.MAXVALUE(mApp.EGRAPH.ENERGY)
    End Sub

    Private Sub TxtEngMax_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles TxtEngMax.PreviewKeyDown
    End Sub

    '-------------------------------------------------------------------------------
    '   Amplitude -dB Max値チェック
    '-------------------------------------------------------------------------------
    Private Function AmplitudeDBCheck(ByRef sender As Object) As Integer
        Dim w As Integer

        ' Val's Double is rounded into the Integer, then clamped to 10–100 as the dB axis maximum.
        w = Val(CType(sender, TextBox).Text)
        If w < 10 Then w = 10
        If w > 100 Then w = 100
        CType(sender, TextBox).Text = w.ToString()

        Return w
    End Function

    Private Sub TxtdBMax_Leave(sender As Object, e As EventArgs) Handles TxtdBMax.Leave
        mApp.pSys.MAXVALUE(mApp.EGRAPH.DB) = AmplitudeDBCheck(sender)
    End Sub

    Private Sub TxtdBMax_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles TxtdBMax.PreviewKeyDown
        If e.KeyCode = Keys.Enter Then
            mApp.pSys.MAXVALUE(mApp.EGRAPH.DB) = AmplitudeDBCheck(sender)
        End If
    End Sub

    '-------------------------------------------------------------------------------
    '   Touch Zeroカウント数チェック
    '-------------------------------------------------------------------------------
    Private Function CountsCheck(ByRef sender As Object) As Integer
        Dim min As Integer = 0
        ' The 100 minimum applies only when the box name contains "txtMax", and the search is
        ' case-sensitive; TxtCtMax does not match, so its minimum is 0.
        If CType(sender, TextBox).Name.IndexOf("txtMax") > -1 Then
            min = 100
        End If

        Dim w As Double
        w = Val(CType(sender, TextBox).Text)
        w = Math.Floor(w)
        If w < min Then w = min
        ' Counts are floored and capped at 99999999.
        If w > 99999999 Then w = 99999999

        CType(sender, TextBox).Text = w.ToString()
        Return w

    End Function

    Private Sub TxtCtMax_Leave(sender As Object, e As EventArgs) Handles TxtCtMax.Leave
        mApp.pSys.MAXVALUE(mApp.EGRAPH.COUNTS) = CountsCheck(sender)
        ' Saved per interval, as for the energy maximum.
        mApp.pSys.MAXCOUNTS(mApp.pSys.TxInterval) = mApp.pSys.MAXVALUE(mApp.EGRAPH.COUNTS)

    End Sub

    Private Sub TxtCtMax_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles TxtCtMax.PreviewKeyDown
        If e.KeyCode = Keys.Enter Then
            mApp.pSys.MAXVALUE(mApp.EGRAPH.COUNTS) = CountsCheck(sender)
            mApp.pSys.MAXCOUNTS(mApp.pSys.TxInterval) = mApp.pSys.MAXVALUE(mApp.EGRAPH.COUNTS)
        End If
    End Sub


    '-------------------------------------------------------------------------------
    '   単画面/2画面チェック
    '-------------------------------------------------------------------------------
    Private Sub RbScreen1_CheckedChanged(sender As Object, e As EventArgs) Handles RbScreen1.CheckedChanged, RbScreen2.CheckedChanged
        ' Handles both radio buttons. One screen hides the lower graph and disables its draw boxes
        ' (Screen 0); two screens show them (Screen 1).
        mApp.OneScreen = RbScreen1.Checked
        If RbScreen1.Checked Then
            PicGraphLo.Visible = False
            ChkAmpDrawLo.Enabled = False
            ChkEngDrawLo.Enabled = False
            ChkRmsDrawLo.Enabled = False
            ChkdBDrawLo.Enabled = False
            ChkCtDrawLo.Enabled = False
            mApp.pSys.Screen = 0
        Else
            PicGraphLo.Visible = True
            ChkAmpDrawLo.Enabled = True
            ChkEngDrawLo.Enabled = True
            ChkRmsDrawLo.Enabled = True
            ChkdBDrawLo.Enabled = True
            ChkCtDrawLo.Enabled = True
            mApp.pSys.Screen = 1
        End If

        ' Sizes are recomputed before the bitmaps are rebuilt, so the new bitmaps match the new
        ' picture box sizes.
        ResizeGraph()

        ' The null-conditional form lets this run before any Graphics or image exists, as when the
        ' radio buttons change while the form is still being set up.
        mApp.gAreaHi?.Dispose()
        If Not IsNothing(PicGraphHi.Image) Then
            PicGraphHi.Image.Dispose()
        End If

        PicGraphHi.Image = New Bitmap(PicGraphHi.Width, PicGraphHi.Height)

        'Graphicsオブジェクトの作成 
        mApp.gAreaHi = Graphics.FromImage(PicGraphHi.Image)

        mApp.gAreaLo?.Dispose()
        If Not IsNothing(PicGraphLo.Image) Then
            PicGraphLo.Image.Dispose()
        End If

        PicGraphLo.Image = New Bitmap(PicGraphLo.Width, PicGraphLo.Height)

        'Graphicsオブジェクトの作成 
        mApp.gAreaLo = Graphics.FromImage(PicGraphLo.Image)

        Console.WriteLine(String.Format("画面数切り替え  PicGraphHi.Height={0}", PicGraphHi.Height))

        ' The scale is redrawn on the new bitmaps.
        mDisplay.DrawScaleLine()
    End Sub

    Private Sub RequestState(Optional ByVal force As Boolean = False)
        ' Unforced calls go through at most once per 500 ms; dtLastRequest is updated only when a
        ' request is sent.
        If force OrElse (DateTime.Now - dtLastRequest).TotalMilliseconds > 500 Then
            mApp.mConn.RequestState()
            dtLastRequest = DateTime.Now
        End If
    End Sub

    Private Sub UpdatePegasusState(ByVal rsp() As Byte)
        ' State bytes 2–6 are single flags and codes; bytes 7 and 8 form the file number, high
        ' byte first.
        Dim preAcc As Byte = rsp(2)
        Dim standby As Byte = rsp(3)
        Dim Meas_1 As Byte = rsp(4)
        Dim Meas_2 As Byte = rsp(5)
        Dim errCode As Byte = rsp(6)
        ' Byte 7 = 1 and byte 8 = 44 give 1*256+44 = 300.
        Dim preFileNo As Integer = rsp(7) * 256 + rsp(8)

        ' Only the PLUS type takes its measuring state from the standby byte; every type passes
        ' all fields to RedrawState.
        If mApp.TypeEO = mApp.TypePLUS Then    ' MPU-P1C
            UpdateMeasState(standby)
        End If
        RedrawState(preAcc, standby, Meas_1, Meas_2, errCode, preFileNo)
    End Sub

End Class
