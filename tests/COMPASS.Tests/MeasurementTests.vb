Imports System.Threading
Imports COMPASS

''' <summary>
''' Every test here runs the window against a StreamingUnit, which answers commands and streams data
''' on its own thread.
''' </summary>
Public Class MeasurementTests
    ''' <summary>A unit that answers state (trigger as given), start, logging and stop, and streams while measuring.</summary>
    Private Shared Function StreamingUnit(trigger As Byte, Optional preset As Byte = 0) As FakeUnit
        Dim unit As New FakeUnit()
        ' The Reply function and the sender thread share both flags. Start (0x70) sets measuring,
        ' stop (0x72) clears it, and 0x73 sets logging from its byte 2.
        Dim measuring = False, logging = False
        unit.Reply = Function(f)
                         Select Case f(0)
                             ' The state reply carries the current measuring flag and the trigger
                             ' passed in, and the window reads the trigger from it.
                             Case &H6
                                 Return FakeUnit.Frame(&H6, 0, CByte(If(measuring, 1, 0)), 0, trigger)
                             Case &H70
                                 measuring = True
                                 ' The start reply echoes bytes 3 to 10 of the request, then
                                 ' replaces byte 8.
                                 Dim echo = FakeUnit.Frame(&H70)
                                 Array.Copy(f, 3, echo, 3, 8)
                                 echo(8) = &H24
                                 Return echo
                             Case &H73
                                 logging = f(2) = 1
                                 Return FakeUnit.Frame(&H73, f(2))
                             Case &H72
                                 ' On stop, the unit pushes a threshold frame and then a summary
                                 ' frame before its own 0x72 reply, so both arrive while the stop
                                 ' is still being handled.
                                 measuring = False
                                 unit.Send(FakeUnit.Frame(&H79, 8, 0, 0, 0, 0, 0, 100, 1))
                                 ' The receive loop takes the threshold only if it came in an earlier pass.
                                 Thread.Sleep(100)
                                 unit.Send(FakeUnit.Frame(&H78, 0, 200, 0, 100, 0, 10, 0, 0, 10, 0, 3, 232, 0, 0, 0, 5))
                                 Return FakeUnit.Frame(&H72, 0, 200, 0, 100, 0, 10, 0, 0, 0, 0, 3, 232, 0, 0, 0, 0, 7, 208, 0, 50, 0, 0, 1, 0, 0, 0, 1, 7)
                         End Select
                         Return Nothing
                     End Function
        ' Every 10 ms, data is sent while measuring, or all the time when trigger is 0. The first
        ' value is 1000 + (n*37 Mod 3000), so n=1 gives 1037. Any exception from Send ends the
        ' thread.
        Dim t As New Thread(Sub()
                                Dim n = 0
                                While True
                                    Thread.Sleep(10)
                                    Try
                                        If measuring OrElse trigger = 0 Then
                                            n += 1
                                            unit.Send(FakeUnit.Data(1000 + (n * 37) Mod 3000, preset, logging))
                                        End If
                                    Catch
                                        Return
                                    End Try
                                End While
                            End Sub) With {.IsBackground = True}
        t.Start()
        Return unit
    End Function

    ''' <summary>
    ''' Only every other column is scanned, with all rows, and the scan returns on the first exact
    ''' ARGB match.
    ''' </summary>
    Private Shared Function Drawn(pic As PictureBox, col As Color) As Boolean
        Dim bmp = DirectCast(pic.Image, Bitmap)
        For x = 0 To bmp.Width - 1 Step 2
            For y = 0 To bmp.Height - 1
                If bmp.GetPixel(x, y).ToArgb() = col.ToArgb() Then Return True
            Next
        Next
        Return False
    End Function

    <Fact>
    Public Sub PcTriggerStartSendsTheControlsDrawsAndStopEndsTheRun()
        SeedSettings()
        Using unit = StreamingUnit(1)
            RunSta(Sub()
                       Dim m = StartMain(0)
                       ' The window must have shown the PC trigger from the state reply before the
                       ' controls are changed, or the start may not follow that trigger.
                       Assert.True(WaitFor(Function() m.lblTrigger.Text.EndsWith("PC")))
                       m.cmbMainGain.SelectedIndex = 5
                       m.cmbMainHpf.SelectedIndex = 3
                       m.nudMainThreshold.Value = 50
                       m.cmbMainCounts.SelectedIndex = 1
                       m.cmbMainInterval.SelectedIndex = 2
                       Dim message = ""
                       Dim tm = OnDialog(Of FMessage)(Sub(f)
                                                          message = f.Label1.Text
                                                          f.Button1.PerformClick()
                                                      End Sub)
                       Dim during = "", locked = True
                       ' The test relies on the start click running the measurement until Stop is
                       ' clicked. This timer reads the button text and menu lock mid-run, then
                       ' clicks Stop, which lets the PerformClick below return.
                       After(1500, Sub()
                                       during = m.btnStart.Text
                                       locked = Not m.grpMenu.Enabled
                                       m.btnStart.PerformClick()
                                   End Sub)
                       m.btnStart.PerformClick()
                       tm.Stop()
                       Assert.Equal("No data is saved.", message)
                       Assert.StartsWith("Stop measurement", during)
                       Assert.True(locked)
                       Assert.StartsWith("Start measurement", m.btnStart.Text)
                       Assert.True(m.grpMenu.Enabled)
                       Assert.True(Drawn(m.PicGraphHi, mApp.pSys.GColor(0)))
                       m.Close()
                   End Sub)
            ' The start command must be 13 bytes long. Bytes 3 to 10 must carry the control values
            ' set above, and the last byte must be FakeUnit.CheckByte of the frame.
            Dim start = unit.Received.First(Function(f) f(0) = &H70)
            Assert.Equal(13, start.Length)
            Assert.Equal({CByte(0), CByte(0), CByte(2), CByte(0), CByte(7), CByte(&H35), CByte(192), CByte(3)}, start.Skip(3).Take(8).ToArray())
            Assert.Equal(FakeUnit.CheckByte(start), start(12))
            ' Exactly one stop command is sent, although Stop was clicked only once, mid-run.
            Assert.Equal(1, unit.Count(&H72))
        End Using
    End Sub

    <Fact>
    Public Sub SavedRunsLogRowsAndBothSummariesInTheRunFolder()
        Dim dir = SeedSettings()
        ' A summary.csv left in the working folder is removed first. It must still be absent at
        ' the end, which shows that no summary is written there.
        Dim leftover = Path.Combine(Environment.CurrentDirectory, "summary.csv")
        File.Delete(leftover)
        Using unit = StreamingUnit(1)
            RunSta(Sub()
                       Dim m = StartMain(0)
                       Assert.True(WaitFor(Function() m.lblTrigger.Text.EndsWith("PC")))
                       m.chkDataSave.Checked = True
                       m.ChkHeader.Checked = True
                       m.TxtHeader.Text = "run"
                       After(2500, Sub() m.btnStart.PerformClick())
                       m.btnStart.PerformClick()
                       m.Close()
                   End Sub)
            ' Saving sends exactly one logging command during the run.
            Assert.Equal(1, unit.Count(&H73))
        End Using
        ' Exactly one folder must exist under data/001, and it is named after today's date.
        Dim runDir = Directory.GetDirectories(Path.Combine(dir, "data", "001")).Single()
        Assert.Equal(DateTime.Now.ToString("yyyyMMdd"), Path.GetFileName(runDir))
        ' The run is expected to leave three files in setting folder 0. The ordinal sort puts
        ' "-summary" first, then "_00001", then "_summary", because '-' sorts before '_' and '0'
        ' before 's'.
        Assert.True(WaitFor(Function() Directory.GetFiles(Path.Combine(runDir, "0")).Length = 3))
        Dim files = Directory.GetFiles(Path.Combine(runDir, "0")).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f, StringComparer.Ordinal).ToList()
        Assert.Matches("^run0-\d{8}-\d{6}-summary\.csv$", files(0))
        Assert.Matches("^run0-\d{8}-\d{6}_00001\.csv$", files(1))
        Assert.Matches("^run0-\d{8}-\d{6}_summary\.csv$", files(2))
        Assert.True(WaitFor(Function() File.ReadAllLines(Path.Combine(runDir, "0", files(1))).Length > 20))
        Dim rows = File.ReadAllLines(Path.Combine(runDir, "0", files(1)))
        Assert.StartsWith("Time(h:mm:ss.000),Amplitude(mV)", rows(0))
        ' The first two fields are skipped because they change with the time of the run.
        Assert.Equal("1000,100,7,10,OK,OK,20,1000,30,0,0,1", String.Join(",", rows(1).Split(","c).Skip(2)))
        Dim summary = File.ReadAllLines(Path.Combine(runDir, "0", files(2)))
        Assert.Contains("Energy-Maximum,167773160,1,100,1", summary)
        Dim stopSummary = File.ReadAllLines(Path.Combine(runDir, "0", files(0)))
        Assert.Contains("RMS-Maximum(mV),50,2,16777216000,5", stopSummary)
        Assert.False(File.Exists(leftover))
    End Sub

    <Fact>
    Public Sub APresetRunSendsThePresetAndShowsThePresetTheUnitReports()
        ' Preset 3 is seeded with gain 5 and LPF 2, and the unit streams with preset byte 3.
        SeedSettings("3_GainValue,5" & vbCrLf & "3_LPFValue,2" & vbCrLf)
        Using unit = StreamingUnit(1, preset:=3)
            Dim streaming = unit.Reply
            ' The wrapper answers 0xE4 with a 0x64 frame that echoes request byte 3, and passes
            ' every other command to the streaming reply. The values then shown (LPF 6, gain 4,
            ' HPF 1) differ from the seeded ones, so they can only come from the unit.
            unit.Reply = Function(f) If(f(0) = &HE4, FakeUnit.Frame(&H64, 0, f(3), 0, 1, 0, 6, &H14, &HC0, &H21), streaming(f))
            RunSta(Sub()
                       Dim m = StartMain(1)
                       Assert.True(WaitFor(Function() m.lblTrigger.Text.EndsWith("PC")))
                       m.cmbSettingNo.SelectedIndex = 3
                       Dim tm = OnDialog(Of FMessage)(Sub(f) f.Button1.PerformClick())
                       Dim shown = False, threshold = 0D, axis = 0, loggingMode = 0
                       After(300, Sub()
                                      ' WaitFor pumps messages inside the callback, so the unit's
                                      ' reply can be applied before the controls are read.
                                      shown = WaitFor(Function() m.cmbMainLpf.SelectedIndex = 6 AndAlso m.cmbMainGain.SelectedIndex = 4 AndAlso m.cmbMainHpf.SelectedIndex = 1)
                                      threshold = m.nudMainThreshold.Value
                                      axis = m.cmbMainAxis.SelectedIndex
                                      loggingMode = m.cmbLoggingMode.SelectedIndex
                                      m.btnStart.PerformClick()
                                  End Sub)
                       m.btnStart.PerformClick()
                       tm.Stop()
                       Assert.True(shown)
                       Assert.Equal(50D, threshold)
                       Assert.Equal(2, axis)
                       Assert.Equal(0, loggingMode)
                       Assert.Equal(3, m.cmbSettingNo.SelectedIndex)
                       m.Close()
                   End Sub)
            ' The start frame carries preset 3 at byte 3. Exactly one 0xE4 request names preset 3.
            Dim start = unit.Received.First(Function(f) f(0) = &H70)
            Assert.Equal(3, start(3))
            Assert.Equal(2, start(7))
            Assert.Equal(&H15, start(8))
            Assert.Equal(1, unit.Received.Where(Function(f) f(0) = &HE4 AndAlso f(3) = 3).Count())
        End Using
    End Sub

    <Fact>
    Public Sub ThePioTriggerShowsTheStreamWithoutCommandsAndStopsAtOnce()
        SeedSettings()
        ' With trigger 0 the unit streams without any start, and the window reports the PIO
        ' trigger.
        Using unit = StreamingUnit(0)
            RunSta(Sub()
                       Dim m = StartMain(1)
                       Assert.True(WaitFor(Function() m.lblTrigger.Text.EndsWith("PIO")))
                       Dim tm = OnDialog(Of FMessage)(Sub(f) f.Button1.PerformClick())
                       Dim status = ""
                       After(300, Sub()
                                      WaitFor(Function() m.lblStatusAcquire.Text = "Monitoring")
                                      status = m.lblStatusAcquire.Text
                                      m.btnStart.PerformClick()
                                  End Sub)
                       ' The whole run, including the 300 ms wait, must finish within 5 s. Neither
                       ' start nor stop may be sent.
                       Dim sw = Stopwatch.StartNew()
                       m.btnStart.PerformClick()
                       tm.Stop()
                       Assert.InRange(sw.ElapsedMilliseconds, 0, 5000)
                       Assert.Equal("Monitoring", status)
                       Assert.True(Drawn(m.PicGraphHi, mApp.pSys.GColor(0)))
                       m.Close()
                   End Sub)
            Assert.Equal(0, unit.Count(&H70))
            Assert.Equal(0, unit.Count(&H72))
        End Using
    End Sub
End Class
