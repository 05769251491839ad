Imports COMPASS

Public Class FileMenuTests
    <Fact>
    Public Sub SaveSettingsWritesTheControlsAndReadSettingsLoadsThemBack()
        ' SeedSettings returns the folder it prepared, and the saved file goes there.
        Dim dir = SeedSettings()
        Dim f = Path.Combine(dir, "saved.csv")
        RunSta(Sub()
                   Dim m = StartMain(1)
                   m.cmbMainGain.SelectedIndex = 5
                   m.cmbMainLpf.SelectedIndex = 3
                   m.TxtHeader.Text = "run"
                   ' Every form is seen, so the action filters on the title and answers only the
                   ' save dialog.
                   Dim tm = OnDialog(Of Form)(Sub(d) If d.Text = "Save As" Then AnswerFileDialog(d, f))
                   m.ToolSaveSetting.PerformClick()
                   tm.Stop()
                   ' Settings are saved one "name,value" per line.
                   Assert.Contains("GainValue,5", File.ReadAllLines(f))
                   Assert.Contains("LPFValue,3", File.ReadAllLines(f))
                   Assert.Contains("HeaderString,run", File.ReadAllLines(f))

                   ' Changed before reading, so the asserts show the file restored them.
                   m.cmbMainGain.SelectedIndex = 0
                   m.TxtHeader.Text = ""
                   tm = OnDialog(Of Form)(Sub(d) If d.Text = "Open" Then AnswerFileDialog(d, f))
                   m.ToolReadSetting.PerformClick()
                   tm.Stop()
                   Assert.Equal(5, m.cmbMainGain.SelectedIndex)
                   Assert.Equal(3, m.cmbMainLpf.SelectedIndex)
                   Assert.Equal("run", m.TxtHeader.Text)

                   ' Exit must close and dispose the main window.
                   m.ExitToolStripMenuItem.PerformClick()
                   Assert.True(m.IsDisposed)
               End Sub)
    End Sub
End Class
