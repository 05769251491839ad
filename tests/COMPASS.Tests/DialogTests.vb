Imports COMPASS

''' <summary>The settings dialogs against the unit stand-in on the test ports.</summary>
Public Class DialogTests
    ''' <summary>Answers every message box with OK, or with Cancel while cancel() is True; keeps their texts.</summary>
    Private Shared Function Messages(texts As List(Of String), Optional cancel As Func(Of Boolean) = Nothing) As Windows.Forms.Timer
        ' The returned timer acts on each FMessage while it is shown, and the caller must stop it.
        ' cancel is evaluated per box, so a test can flip the captured flag between clicks.
        Return OnDialog(Of FMessage)(Sub(f)
                                         texts.Add(f.Label1.Text)
                                         If cancel IsNot Nothing AndAlso cancel() Then f.Button2.PerformClick() Else f.Button1.PerformClick()
                                     End Sub)
    End Function

    ''' <summary>Starts the main window and waits until the link to the unit is up.</summary>
    Private Shared Function StartConnected(type As Integer) As FMain
        Dim m = StartMain(type)
        ' The link counts as up once the firmware label starts with "ver.", waiting up to 10000.
        Assert.True(WaitFor(Function() m.lblFwVersion.Text.StartsWith("ver."), 10000))
        Return m
    End Function

    ''' <summary>Opens a dialog from its menu item and acts on it while it is shown.</summary>
    Private Shared Sub Through(Of T As Form)(item As ToolStripMenuItem, act As Action(Of T))
        ' The handler is armed before the click because the dialog appears during PerformClick.
        ' act must close the dialog, and the timer is stopped afterwards so it cannot act on a
        ' later dialog of the same type.
        Dim tm = OnDialog(Of T)(act)
        item.PerformClick()
        tm.Stop()
    End Sub

    <Fact>
    Public Sub CommunicationChecksAppliesConfirmsAndWrites()
        ' Settings are reseeded so port and IP values start from known defaults.
        SeedSettings()
        Using unit As New StandIn()
            ' RunSta runs the window code on a single-threaded apartment thread, which WinForms
            ' and the clipboard need.
            RunSta(Sub()
                       Dim m = StartConnected(1)
                       Dim texts As New List(Of String)
                       ' The first confirmation box is answered with Cancel, so the first write
                       ' must send nothing.
                       Dim cancel = True
                       Dim msg = Messages(texts, Function() cancel)
                       Through(Of FCommunication)(m.CommunicationCToolStripMenuItem,
                           Sub(d)
                               Assert.NotEmpty(d.CmbCom.Items)
                               ' Each radio button swaps mApp.mConn to the matching connection
                               ' object at once, before any Apply.
                               d.RbConnUsb.Checked = True
                               Assert.Same(mApp.mConnUsb, mApp.mConn)
                               d.RbConnLan.Checked = True
                               Assert.Same(mApp.mConnLan, mApp.mConn)
                               ' 300 is clamped to 255 when focus leaves. The LAN address changes
                               ' immediately, keeping the other octets 0.0.1.
                               TypeAndLeave(d.TxtConIp1, "300")
                               Assert.Equal("255", d.TxtConIp1.Text)
                               Assert.Equal("255.0.0.1", mApp.mConnLan.IpAddr)
                               ' Enter commits the address to pSys.ConnectIp; leaving the box only
                               ' updated the connection.
                               TypeAndEnter(d.TxtConIp1, "127")
                               Assert.Equal("127.0.0.1", mApp.pSys.ConnectIp)
                               ' Ports are clamped to 65535.
                               TypeAndLeave(d.TxtMyPort, "70000")
                               Assert.Equal(65535, mApp.mConnLan.RecvPort)
                               TypeAndLeave(d.TxtMyPort, "10443")
                               Assert.Equal(10443, mApp.mConnLan.RecvPort)

                               ' The zeros are placeholders. Confirm must replace them with the
                               ' unit's answer, 10442 and 10443.
                               d.TxtPgsPort.Text = "0"
                               d.TxtPcPort.Text = "0"
                               d.BtnComConfirm.PerformClick()
                               Assert.True(WaitFor(Function() d.TxtPgsPort.Text = "10442" AndAlso d.TxtPcPort.Text = "10443"))

                               TypeAndLeave(d.TxtPgsPort, "10500")
                               ' This write meets the Cancel answer. The 300 ms pause gives a
                               ' frame time to arrive, and none with code 50 may.
                               d.BtnCom1Write.PerformClick()
                               Threading.Thread.Sleep(300)
                               Assert.Empty(unit.Received("50-"))
                               ' From here every box is answered with OK, so the second write goes
                               ' through and reports success.
                               cancel = False
                               d.BtnCom1Write.PerformClick()
                               Assert.True(WaitFor(Function() texts.Any(Function(t) t.StartsWith("The following contents have been set in Pegasus."))))
                               ' The port travels big-endian in bytes 18-19: 10500 = 0x2904 gives
                               ' 41·256 + 4.
                               Assert.Equal(10500, unit.LastByte("50-", 18) * 256 + unit.LastByte("50-", 19))
                               d.BtnClose.PerformClick()
                           End Sub)
                       msg.Stop()
                       ' The written port is kept in the settings after the dialog closes.
                       Assert.Equal("10500", mApp.pSys.PegasusPort)
                       m.Close()
                   End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub TimeIsWrittenAndReadAndAMissingAnswerIsReported()
        SeedSettings()
        ' Not a Using block, because the unit is disposed midway to cut the answers. The Finally
        ' also covers failures.
        Dim unit As New StandIn()
        Try
            RunSta(Sub()
                       Dim m = StartConnected(0)
                       Dim texts As New List(Of String)
                       Dim msg = Messages(texts)
                       Through(Of FTime)(m.TimeTToolStripMenuItem,
                           Sub(d)
                               ' A two-character seconds label shows the dialog has received its
                               ' first time reading.
                               Assert.True(WaitFor(Function() d.LblSecond.Text.Length = 2))
                               d.btnPcTime.PerformClick()
                               Assert.True(WaitFor(Function() unit.Received("60-").Any()))
                               ' The written frame carries the two-digit year in byte 15.
                               Assert.Equal(DateTime.Now.Year Mod 100, unit.LastByte("60-", 15))
                               ' A placeholder the read must overwrite, so the wait below detects
                               ' the answer.
                               d.txtYear.Text = "----"
                               d.btnTimeRx.PerformClick()
                               Assert.True(WaitFor(Function() d.txtYear.Text <> "----"))
                               Assert.Equal(DateTime.Now.ToString("yyyy"), d.txtYear.Text)
                               Assert.Equal(DateTime.Now.ToString("MM"), d.txtMonth.Text)

                               ' With the unit gone, the next read gets no answer and must end in
                               ' a failure message within 3000.
                               unit.Dispose()
                               d.btnTimeRx.PerformClick()
                               Assert.True(WaitFor(Function() texts.Count > 0, 3000))
                               d.btnClose.PerformClick()
                           End Sub)
                       msg.Stop()
                       ' Exactly one message is expected: the failure. The earlier write and read
                       ' raised none.
                       Assert.StartsWith("Communication with Pegasus failed.", texts.Single())
                       m.Close()
                   End Sub)
        Finally
            unit.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub SensorCheckShowsTheAnswerAndCopiesIt()
        SeedSettings()
        Using unit As New StandIn()
            RunSta(Sub()
                       Dim m = StartConnected(1)
                       Dim texts As New List(Of String)
                       Dim msg = Messages(texts)
                       Through(Of FSensor)(m.SensorSignalCheckSToolStripMenuItem,
                           Sub(d)
                               ' Copying with an empty log must show no message.
                               d.btnClip.PerformClick()
                               Assert.Empty(texts)
                               d.chkSensor.Checked = True
                               d.cmbAxis.SelectedIndex = 2
                               ' The check flag goes in byte 2 and the axis index in byte 4 of the
                               ' code 20 frame. The display counts axes from 1, so index 2 shows
                               ' as "Axis number:3".
                               d.btnSensorTx.PerformClick()
                               Assert.True(WaitFor(Function() d.txtRxLog.Text <> ""))
                               Assert.Equal(1, unit.LastByte("20-", 2))
                               Assert.Equal(2, unit.LastByte("20-", 4))
                               ' Lines are split on LF and trimmed to drop any CR.
                               Dim lines = d.txtRxLog.Text.Split(CChar(vbLf)).Select(Function(l) l.Trim()).ToArray()
                               Assert.Equal("Axis number:3", lines(1))
                               Assert.StartsWith("Sensor replacement:1", lines(2))
                               Assert.Contains("Record10:", d.txtRxLog.Text)
                               Assert.EndsWith("Version:01", d.txtRxLog.Text)
                               d.btnClip.PerformClick()
                               Assert.Equal("Copied to the clipboard.", texts.Single())
                               ' The whole log text, not a part of it, goes to the clipboard.
                               Assert.Equal(d.txtRxLog.Text, Clipboard.GetText())
                               d.btnClose.PerformClick()
                           End Sub)
                       msg.Stop()
                       ' The sensor-check flag set in the dialog is kept in the settings.
                       Assert.Equal(1, mApp.pSys.SensCheck)
                       m.Close()
                   End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub TouchSensorIsReadInUnitsAndWrittenRaw()
        SeedSettings()
        Using unit As New StandIn()
            RunSta(Sub()
                       Dim m = StartConnected(0)
                       Through(Of FTouch)(m.TouchSensorMToolStripMenuItem,
                           Sub(d)
                               ' Cleared first, so reaching 150 proves the read filled it in.
                               d.NudTouchThres.Value = 0
                               d.BtnTouchResd.PerformClick()
                               Assert.True(WaitFor(Function() d.NudTouchThres.Value = 150))
                               Assert.Equal(4D, d.NudTouchEngThres.Value)
                               Assert.Equal(1D, d.NudTouchOut.Value)
                               d.NudTouchThres.Value = 300
                               d.NudTouchEngThres.Value = 10
                               d.NudTouchCount.Value = 3
                               ' The displayed 300 is stored raw as 491 and 10 as 1280. The
                               ' settings change as soon as the controls do.
                               Assert.Equal(491, mApp.pSys.TouchThres)
                               Assert.Equal(1280, mApp.pSys.TouchEngThres)
                               d.BtnTouchWrite.PerformClick()
                               Assert.True(WaitFor(Function() unit.Received("30-").Any()))
                               ' The count goes in byte 3, the threshold big-endian in bytes 4-5,
                               ' and the engagement threshold in bytes 6-7.
                               Assert.Equal(3, unit.LastByte("30-", 3))
                               Assert.Equal(491, unit.LastByte("30-", 4) * 256 + unit.LastByte("30-", 5))
                               Assert.Equal(1280, unit.LastByte("30-", 6) * 256 + unit.LastByte("30-", 7))

                               ' Raw values that the rounded display cannot hold stay as the unit gave them.
                               mApp.pSys.TouchThres = 4
                               mApp.pSys.TouchEngThres = 1
                               d.BtnTouchWrite.PerformClick()
                               ' After the write the display shows raw 4 as 2 and raw 1 as 0,
                               ' while the raw settings stay 4 and 1.
                               Assert.True(WaitFor(Function() d.NudTouchThres.Value = 2 AndAlso d.NudTouchEngThres.Value = 0))
                               Assert.Equal(4, mApp.pSys.TouchThres)
                               Assert.Equal(1, mApp.pSys.TouchEngThres)
                               d.BtnClose.PerformClick()
                           End Sub)
                       m.Close()
                   End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub PlusPresetsAndTriggerAreWrittenAndRead()
        SeedSettings()
        Using unit As New StandIn()
            RunSta(Sub()
                       Dim m = StartConnected(1)
                       Through(Of FPlus)(m.PegasusPlusPToolStripMenuItem,
                           Sub(d)
                               ' Index 1 selects preset 2, so the changes below land in sPlus(2)
                               ' and frames carry 2 in byte 3.
                               d.CmbNumber.SelectedIndex = 1
                               d.CmbGain.SelectedIndex = 4
                               d.CmbCounts.SelectedIndex = 1
                               d.NudThreshold.Value = 50
                               d.NudLogging.Value = 30
                               ' Negative values are clamped to 0 when focus leaves.
                               TypeAndLeave(d.TxtValue1, "-5")
                               TypeAndLeave(d.TxtValue2, "-7")
                               Assert.Equal("0", d.TxtValue1.Text)
                               Assert.Equal(0, mApp.sPlus(2).Thres2Value)
                               Assert.Equal(4, mApp.sPlus(2).Gain)
                               ' Preset 1 keeps its gain of 2; only the selected preset is edited.
                               Assert.Equal(2, mApp.sPlus(1).Gain)
                               ' Write sends a code 62 frame and a code 64 frame, both tagged with
                               ' preset 2.
                               d.btnWrite12.PerformClick()
                               Assert.True(WaitFor(Function() unit.Received("64-").Any()))
                               Assert.Equal(2, unit.LastByte("62-", 3))
                               Assert.Equal(2, unit.LastByte("64-", 3))
                               Assert.Equal(&H14, unit.LastByte("64-", 8))
                               Assert.Equal(&HC0, unit.LastByte("64-", 9))
                               Assert.Equal(3, unit.LastByte("64-", 10))

                               ' The controls are zeroed, and the stored preset with them, so the
                               ' read must restore everything from the unit.
                               d.CmbGain.SelectedIndex = 0
                               d.CmbCounts.SelectedIndex = 0
                               d.NudThreshold.Value = 0
                               Assert.Equal(0, mApp.sPlus(2).Gain)
                               d.btnRead12.PerformClick()
                               Assert.True(WaitFor(Function() d.CmbGain.SelectedIndex = 4))
                               Assert.Equal(4, mApp.sPlus(2).Gain)
                               Assert.Equal(1, mApp.sPlus(2).Cross)
                               ' Bit 7 of the threshold byte is not part of the value.
                               Assert.Equal(50, mApp.sPlus(2).Threshold)
                               ' Continuous logging keeps the timer value for a later switch.
                               Assert.Equal(30, mApp.sPlus(2).Logging)

                               d.rbTriggerPio.Checked = True
                               d.btnWrite3.PerformClick()
                               Assert.True(WaitFor(Function() unit.Received("66-").Any()))
                               ' PIO is sent as 0 in byte 3 of the code 66 frame.
                               Assert.Equal(0, unit.LastByte("66-", 3))
                               ' PC is selected before reading, so finding PIO checked afterwards
                               ' proves the read set it.
                               d.rbTriggerPc.Checked = True
                               d.btnRead3.PerformClick()
                               Assert.True(WaitFor(Function() d.rbTriggerPio.Checked))
                               d.BtnClose.PerformClick()
                           End Sub)
                       ' The main window's trigger label follows the trigger choice.
                       Assert.True(WaitFor(Function() m.lblTrigger.Text.EndsWith("PIO")))
                       m.Close()
                   End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub ADialogClosedByItsCloseBoxTakesNoMoreAnswers()
        SeedSettings()
        Using unit As New StandIn()
            RunSta(Sub()
                       Dim texts As New List(Of String)
                       ' What a closed dialog polled for is left for whoever asks next.
                       Dim untaken = Sub(code As Byte)
                                         ' A canned reply is placed in the connection for this
                                         ' code. After 700 (WaitFor with a predicate that never
                                         ' holds is only a delay) it must still be there, so a
                                         ' closed dialog did not take it.
                                         mApp.mConn.SetResponse(code, FakeUnit.Frame(code))
                                         WaitFor(Function() False, 700)
                                         Dim rsp As Byte() = Nothing
                                         Assert.True(mApp.mConn.GetResponse(code, rsp), code.ToString("X2"))
                                     End Sub
                       ' Types 0 and 1 both start the main window. The Plus dialog is only opened
                       ' under type 1, the other four under type 0.
                       For Each type In {0, 1}
                           Dim m = StartConnected(type)
                           Dim msg = Messages(texts)
                           If type = 0 Then
                               Through(Of FCommunication)(m.CommunicationCToolStripMenuItem, Sub(d) d.Close())
                               untaken(&H50)
                               Through(Of FTime)(m.TimeTToolStripMenuItem, Sub(d) d.Close())
                               untaken(&H60)
                               Through(Of FSensor)(m.SensorSignalCheckSToolStripMenuItem, Sub(d) d.Close())
                               untaken(&H20)
                               Through(Of FTouch)(m.TouchSensorMToolStripMenuItem, Sub(d) d.Close())
                               untaken(&H30)
                           Else
                               Through(Of FPlus)(m.PegasusPlusPToolStripMenuItem, Sub(d) d.Close())
                               untaken(&H66)
                           End If
                           msg.Stop()
                           m.Close()
                       Next
                   End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub UploadThenDownloadKeepsEveryPresetInItsPlace()
        ' The Melsec address and port are added to the seeded settings so the upload has a target
        ' to send.
        SeedSettings("MelsecAddress,127.0.0.1" & vbCrLf & "MelsecPort,10443" & vbCrLf)
        Dim unit As New StandIn()
        Try
            RunSta(Sub()
                       Dim m = StartConnected(1)
                       ' Values differ per preset, so any mix-up shows. For example, i = 3 gives
                       ' Thres1 1003, gain 3, cross 1, logging mode 1.
                       For i = 1 To 8
                           mApp.sPlus(i).Thres1Value = 1000 + i
                           mApp.sPlus(i).Gain = i Mod 6
                           mApp.sPlus(i).Cross = i Mod 2
                           mApp.sPlus(i).LoggingMode = (i \ 2) Mod 2
                           mApp.sPlus(i).Logging = 20 + i
                       Next
                       ' Kept so the download can be shown to restore it.
                       Dim port = mApp.pSys.PegasusPort
                       Dim texts As New List(Of String)
                       Dim msg = Messages(texts)
                       ' Prepared ahead for the download dialog: select all, download, close.
                       Dim tm = OnDialog(Of FDownload)(Sub(d)
                                                           d.btnSelectAll.PerformClick()
                                                           d.btnDownload.PerformClick()
                                                           d.BtnClose.PerformClick()
                                                       End Sub)
                       m.UploadToolStripMenuItem.PerformClick()
                       Assert.Equal({"Upload completed"}, texts)
                       ' The address octets travel in bytes 3, 5, 7 and 9 of the code 52 frame.
                       Assert.Equal({127, 0, 0, 1}, {3, 5, 7, 9}.Select(Function(i) unit.LastByte("52-", i)))
                       Assert.Equal(10443, unit.LastByte("52-", 18) * 256 + unit.LastByte("52-", 19))
                       ' Among the code 62 frames, the one for preset 08 carries Thres1 as four
                       ' big-endian bytes from byte 7: 1008.
                       Assert.Equal(1008, unit.Received("62-").Where(Function(f) f.Split("-"c)(3) = "08").Select(Function(f) Convert.ToInt32(String.Join("", f.Split("-"c).Skip(7).Take(4)), 16)).Single())

                       ' Settings are wiped so the download must bring back each preset's values
                       ' into its own slot.
                       For i = 1 To 8
                           mApp.sPlus(i).Thres1Value = 0
                           mApp.sPlus(i).Gain = 0
                           mApp.sPlus(i).Cross = 0
                           mApp.sPlus(i).LoggingMode = 0
                       Next
                       mApp.pSys.PegasusPort = "0"
                       m.DownloadToolStripMenuItem.PerformClick()
                       Assert.Equal("Download completed", texts.Last())
                       Assert.Equal(port, mApp.pSys.PegasusPort)
                       For i = 1 To 8
                           Assert.Equal(1000 + i, mApp.sPlus(i).Thres1Value)
                           Assert.Equal(i Mod 6, mApp.sPlus(i).Gain)
                           Assert.Equal(i Mod 2, mApp.sPlus(i).Cross)
                           Assert.Equal((i \ 2) Mod 2, mApp.sPlus(i).LoggingMode)
                       Next

                       ' With no unit answering, a download is expected to show no completion
                       ' message.
                       unit.Dispose()
                       texts.Clear()
                       m.DownloadToolStripMenuItem.PerformClick()
                       Assert.Empty(texts)
                       tm.Stop()
                       msg.Stop()
                       m.Close()
                   End Sub)
        Finally
            unit.Dispose()
        End Try
    End Sub
End Class
