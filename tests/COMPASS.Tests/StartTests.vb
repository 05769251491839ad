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
                   Assert.True(m.IsDisposed)
               End Sub)
    End Sub
End Class
