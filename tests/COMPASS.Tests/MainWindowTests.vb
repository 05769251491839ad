Imports COMPASS

''' <summary>
''' Each test seeds its own settings and drives the main window on an STA thread through RunSta and
''' StartMain. Boxes are edited with TypeAndLeave or TypeAndEnter, so the window's own Leave and
''' Enter-key handlers do the checking.
''' </summary>
Public Class MainWindowTests
    <Fact>
    Public Sub MaximaAreCheckedOnLeaveOrEnter()
        SeedSettings()
        RunSta(Sub()
                   Dim m = StartMain(0)
                   ' The asserts show the amplitude maximum being held between limits: 7000
                   ' becomes 5000, and 50.7 becomes 100. The stored MAXVALUE(0) follows the
                   ' corrected text.
                   TypeAndLeave(m.TxtAmpMax, "7000")
                   Assert.Equal("5000", m.TxtAmpMax.Text)
                   TypeAndEnter(m.TxtAmpMax, "50.7")
                   Assert.Equal("100", m.TxtAmpMax.Text)
                   Assert.Equal(100.0, mApp.pSys.MAXVALUE(0))
                   ' 2500.9 is stored as 2500, so the fraction is dropped before storing.
                   TypeAndLeave(m.TxtRmsMax, "2500.9")
                   Assert.Equal(2500.0, mApp.pSys.MAXVALUE(2))
                   ' For the energy maximum, 5 is raised to 10000. 2000000000 is shown in exponent
                   ' form but stored as the plain number in the slot for the current TxInterval.
                   ' Entering the box shows the plain number again.
                   TypeAndLeave(m.TxtEngMax, "5")
                   Assert.Equal("10000", m.TxtEngMax.Text)
                   TypeAndLeave(m.TxtEngMax, "2000000000")
                   Assert.Equal("2.000000000e09", m.TxtEngMax.Text)
                   Assert.Equal(2000000000.0, mApp.pSys.MAXENERGY(mApp.pSys.TxInterval))
                   Fire(m.TxtEngMax, "OnEnter", EventArgs.Empty)
                   Assert.Equal("2000000000", m.TxtEngMax.Text)
                   ' The dB maximum 200 drops to 100, and the counts maximum -3 rises to 0. For
                   ' the time, 5 rises to 10, and 120 is stored as 100 in MAXVALUE(5).
                   TypeAndEnter(m.TxtdBMax, "200")
                   Assert.Equal("100", m.TxtdBMax.Text)
                   TypeAndLeave(m.TxtCtMax, "-3")
                   Assert.Equal("0", m.TxtCtMax.Text)
                   TypeAndLeave(m.TxtMaxTime, "5")
                   Assert.Equal("10", m.TxtMaxTime.Text)
                   TypeAndEnter(m.TxtMaxTime, "120")
                   Assert.Equal(100.0, mApp.pSys.MAXVALUE(5))
                   m.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub ScreensLinesAndResizeRedrawTheGraph()
        SeedSettings()
        RunSta(Sub()
                   Dim m = StartMain(0)
                   ' One screen hides the lower graph and disables its draw box, and the upper
                   ' picture fills the panel height less one pixel. Two screens show both pictures
                   ' at the same size, with the lower one 4 pixels under the upper.
                   m.RbScreen1.Checked = True
                   Assert.False(m.PicGraphLo.Visible)
                   Assert.False(m.ChkAmpDrawLo.Enabled)
                   Assert.Equal(m.pnlGraph.Height - 1, m.PicGraphHi.Height)
                   m.RbScreen2.Checked = True
                   Assert.True(m.PicGraphLo.Visible)
                   Assert.Equal(m.PicGraphHi.Size, m.PicGraphLo.Size)
                   Assert.Equal(m.PicGraphHi.Bottom + 4, m.PicGraphLo.Top)
                   m.Close()
               End Sub)
        ' A second fresh folder and window keep the resize check apart from the screen switching
        ' above.
        SeedSettings()
        RunSta(Sub()
                   Dim m = StartMain(0)
                   ' After growing the window and pumping messages, the graph bitmap must match
                   ' the new picture size. At y=20 the test expects the scale colour at a tenth of
                   ' the width and the background colour five pixels to its right.
                   m.Size = New Size(m.Width + 200, m.Height + 100)
                   Application.DoEvents()
                   Dim bmp = DirectCast(m.PicGraphHi.Image, Bitmap)
                   Assert.Equal(m.PicGraphHi.Size, bmp.Size)
                   Dim x = CInt(m.PicGraphHi.Width / 10)
                   Assert.Equal(mApp.pSys.ScaleColor.ToArgb(), bmp.GetPixel(x, 20).ToArgb())
                   Assert.Equal(mApp.pSys.BackColor.ToArgb(), bmp.GetPixel(x + 5, 20).ToArgb())
                   m.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub MeasurementSettingsFollowTheSensorIntervalAndHeaderRules()
        SeedSettings()
        RunSta(Sub()
                   Dim m = StartMain(0)
                   ' With sensor frequency index 0, HPF index 7 and LPF index 1 turn both labels
                   ' orange. HPF 4 with LPF 7 brings back the normal window-text colour.
                   m.cmbSensorFreq.SelectedIndex = 0
                   m.cmbMainHpf.SelectedIndex = 7
                   m.cmbMainLpf.SelectedIndex = 1
                   Assert.Equal(Color.Orange, m.LblHpf.ForeColor)
                   Assert.Equal(Color.Orange, m.LblLpf.ForeColor)
                   m.cmbMainHpf.SelectedIndex = 4
                   m.cmbMainLpf.SelectedIndex = 7
                   Assert.Equal(SystemColors.WindowText, m.LblHpf.ForeColor)
                   Assert.Equal(SystemColors.WindowText, m.LblLpf.ForeColor)

                   ' Choosing interval index 3 loads that interval's own energy and count maxima
                   ' into the boxes.
                   m.cmbMainInterval.SelectedIndex = 3
                   Assert.Equal(mApp.pSys.MAXENERGY(3).ToString(), m.TxtEngMax.Text)
                   Assert.Equal(mApp.pSys.MAXCOUNTS(3).ToString(), m.TxtCtMax.Text)

                   ' The last invalid file-name character is refused at key press, while an
                   ' ordinary letter passes. Text set directly that contains the character has it
                   ' stripped when the box is left.
                   Dim bad = Path.GetInvalidFileNameChars().Last()
                   Dim e As New KeyPressEventArgs(bad)
                   Fire(m.TxtHeader, "OnKeyPress", e)
                   Assert.True(e.Handled)
                   e = New KeyPressEventArgs("a"c)
                   Fire(m.TxtHeader, "OnKeyPress", e)
                   Assert.False(e.Handled)
                   TypeAndLeave(m.TxtHeader, "a" & bad & "b")
                   Assert.Equal("ab", m.TxtHeader.Text)
                   m.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub APlusPresetLocksTheControlsAndShowsIt()
        ' Preset 3 is seeded with gain 5 and interval 6. In type 1, selecting it locks the gain
        ' box, shows the preset's values and records SelectNo. Selecting 0 unlocks the controls
        ' again.
        SeedSettings("3_GainValue,5" & vbCrLf & "3_TxInterval,6" & vbCrLf)
        RunSta(Sub()
                   Dim m = StartMain(1)
                   m.cmbSettingNo.SelectedIndex = 3
                   Assert.False(m.cmbMainGain.Enabled)
                   Assert.Equal(5, m.cmbMainGain.SelectedIndex)
                   Assert.Equal(6, m.cmbMainInterval.SelectedIndex)
                   Assert.Equal(3, mApp.pSys.SelectNo)
                   m.cmbSettingNo.SelectedIndex = 0
                   Assert.True(m.cmbMainGain.Enabled)
                   Assert.True(m.NudMainLogging.Enabled)
                   m.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub VersionShowsNameAndVersionAndAClickClosesIt()
        SeedSettings()
        RunSta(Sub()
                   Dim m = StartMain(0)
                   Dim title = "", ver = ""
                   ' The version dialog is answered when it opens: its labels are read, then a
                   ' mouse down on the version label should close it, which ends the menu click
                   ' below.
                   Dim tm = OnDialog(Of FVersion)(Sub(v)
                                                      title = v.lblTitle.Text
                                                      ver = v.lblVer.Text
                                                      Fire(v.lblVer, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0))
                                                  End Sub)
                   m.VersionVToolStripMenuItem1.PerformClick()
                   ' The timer is stopped so no later FVersion is acted on.
                   tm.Stop()
                   Assert.Equal("COMPASS", title)
                   Assert.Equal("Ver.1.0.0", ver)
                   m.Close()
               End Sub)
    End Sub
End Class
