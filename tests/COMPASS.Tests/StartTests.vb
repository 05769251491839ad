Imports COMPASS

Public Class StartTests
    <Theory>
    <InlineData(0)>
    <InlineData(1)>
    Public Sub EachTypeOpensTheMainWindowWithItsMenus(type As Integer)
        SeedSettings()
        RunSta(Sub()
                   Dim m = StartMain(type)
                   Assert.Equal(type, mApp.TypeEO)
                   Assert.Equal(type = 1, m.PegasusPlusPToolStripMenuItem.Available)
                   Assert.Equal(type = 0, m.TouchSensorMToolStripMenuItem.Available)
                   Assert.Equal(type = 1, m.cmbSettingNo.Visible)
                   Assert.Equal(type = 1, m.pnlPlus.Visible)
                   m.Close()
                   ' Closing the main window disposes it.
                   Assert.True(m.IsDisposed)
               End Sub)
    End Sub

    <Fact>
    Public Sub ExitInTheTypeDialogClosesWithoutTalkingToTheUnit()
        SeedSettings()
        Using unit As New FakeUnit()
            RunSta(Sub()
                       Dim tm = OnDialog(Of FSelect)(Sub(f) f.btnExit.PerformClick())
                       Dim m = COMPASS.My.MyProject.Forms.FMain
                       m.Show()
                       tm.Stop()
                       Assert.True(WaitFor(Function() m.IsDisposed))
                   End Sub)
            ' The half-second pause lets any late frame arrive before the test checks that the
            ' unit received nothing.
            Threading.Thread.Sleep(500)
            Assert.Empty(unit.Received)
        End Using
    End Sub
End Class
