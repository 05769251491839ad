Imports COMPASS

''' <summary>
''' Each test gets a fresh settings folder and runs the app's initialisation again, so LogData
''' writes under that folder's own data path and no earlier test's files can be counted.
''' </summary>
Public Class LogDataTests
    Public Sub New()
        SeedSettings()
        mApp.AppInitial()
    End Sub

    ''' <summary>
    ''' Writing can finish after the call returns, so this waits up to ten seconds for exactly count
    ''' matching files. The ordinal sort then puts the _00001 file before the _00002 one.
    ''' </summary>
    Private Shared Function Files(folder As String, pattern As String, count As Integer) As String()
        Assert.True(WaitFor(Function() Directory.Exists(folder) AndAlso Directory.GetFiles(folder, pattern).Length = count, 10000))
        Return Directory.GetFiles(folder, pattern).OrderBy(Function(f) f, StringComparer.Ordinal).ToArray()
    End Function

    <Fact>
    Public Sub RowsGoToNamedFilesOfTwelveThousandRows()
        mApp.IpNum = 5
        mApp.fSettingNo = 2
        mApp.FileHeader = "h"
        mFpga.rEdgeTime = 3
        ' With 12001 rows, the first file holds the header plus 12000 rows (12001 lines). The
        ' second holds the header plus the one row left over (2 lines).
        For i = 1 To 12001
            LogData.AddLogData()
        Next
        LogData.FlushLogFile()
        ' The expected folder is the data folder, then IpNum padded to three digits (5 gives
        ' "005"), then today's date, then the setting number.
        Dim folder = Path.Combine(mApp.pSys.FOLDER, "005", DateTime.Now.ToString("yyyyMMdd"), "2")
        Dim names = Files(folder, "*.csv", 2)
        Assert.Matches("^h2-\d{8}-\d{6}_00001\.csv$", Path.GetFileName(names(0)))
        Assert.Equal(Path.GetFileName(names(0)).Replace("_00001", "_00002"), Path.GetFileName(names(1)))
        Assert.True(WaitFor(Function() File.ReadAllLines(names(0)).Length = 12001 AndAlso File.ReadAllLines(names(1)).Length = 2, 10000))
        Assert.Equal(",50,", File.ReadAllLines(names(1))(1).Substring(File.ReadAllLines(names(1))(1).IndexOf(",50,"), 4))
        ' Backslashes in SaveFolName are swapped for the platform separator, so the comparison
        ' also holds where the separator is "/".
        Assert.Equal(folder, mApp.SaveFolName.Replace("\", Path.DirectorySeparatorChar))
    End Sub

    <Fact>
    Public Sub TheSummaryMarksTheThresholdRows()
        mApp.IpNum = 6
        mApp.fSettingNo = 0
        mApp.FileHeader = ""
        ' A row is logged and flushed before the summary is saved. The summary is then looked for
        ' in the same 006/date/0 folder that the row's file goes to.
        LogData.AddLogData()
        LogData.FlushLogFile()
        Dim smr = FakeUnit.Frame(&H78, 0, 200, 0, 100, 0, 10, 0, 0, 0, 0, 3, 232, 0, 0, 0, 0, 7, 208, 0, 50, 0, 0, 1, 0, 2, 1, 3, 4)
        Dim thres = FakeUnit.Frame(&H79, 8, 0, 0, 0, 0, 1, 244, 1, 10, 0, 0, 0, 0, 0, 40, 0)
        LogData.SaveSummaryFile(smr, thres)
        Dim folder = Path.Combine(mApp.pSys.FOLDER, "006", DateTime.Now.ToString("yyyyMMdd"), "0")
        Dim file = Files(folder, "*_summary.csv", 1).Single()
        ' The summary is expected to have eleven lines, and only some of them are checked below.
        Assert.True(WaitFor(Function() IO.File.ReadAllLines(file).Length = 11))
        Dim rows = IO.File.ReadAllLines(file)
        Assert.Equal("Amplitude-Maximum(mV),200,0,0,0", rows(0))
        Assert.Equal("Energy-Maximum,1000,1,500,1", rows(3))
        Assert.Equal("RMS-Maximum,50,2,40,0", rows(5))
        Assert.Equal("RMS-Total,256,0,0,0", rows(6))
        Assert.Equal("Energy-Apportionment,100", rows(7))
        Assert.Equal("LPF(kHz),360", rows(10))
    End Sub
End Class
