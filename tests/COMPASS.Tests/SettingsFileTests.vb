Imports COMPASS

Public Class SettingsFileTests
    <Fact>
    Public Sub StartReadsTheSettingsFilesAndClosingWritesAppSettings()
        ' The CSV seeds gain 4, HPF 3 and a preset 1 gain, and the ini seeds amp_max 3000 with
        ' screen=0. The asserts show screen=0 selecting one screen.
        Dim dir = SeedSettings("GainValue,4" & vbCrLf & "HPFValue,3" & vbCrLf & "1_GainValue,1" & vbCrLf, "amp_max=3000" & vbLf & "screen=0" & vbLf)
        RunSta(Sub()
                   Dim m = StartMain(0)
                   Assert.Equal(4, m.cmbMainGain.SelectedIndex)
                   Assert.Equal(3, m.cmbMainHpf.SelectedIndex)
                   Assert.Equal(4, mApp.pSys.Gain)
                   Assert.Equal("3000", m.TxtAmpMax.Text)
                   Assert.True(m.RbScreen1.Checked)
                   ' Two screens are chosen before closing, so the written ini must show screen=1
                   ' and keep the seeded connection entries.
                   m.RbScreen2.Checked = True
                   m.Close()
               End Sub)
        Dim ini = File.ReadAllLines(Path.Combine(dir, "appsettings.ini"))
        Assert.Contains("screen=1", ini)
        Assert.Contains("addr=127.0.0.1", ini)
        Assert.Contains("myport=10443", ini)
    End Sub

    <Fact>
    Public Sub ADamagedSettingsFileIsReplacedWithDefaults()
        Dim dir = SeedSettings("GainValue,5" & vbCrLf)
        Dim csv = Path.Combine(dir, "pegasus_settings.csv")
        ' The first line is not FileVersion, so initialisation drops the file's GainValue,5. The
        ' default gain 2 is used, and the file is rewritten starting with FileVersion.
        File.WriteAllText(csv, "SOME OTHER FILE" & vbCrLf & "GainValue,5" & vbCrLf & "PegasusAddress,127.0.0.1" & vbCrLf)
        mApp.AppInitial()
        Assert.Equal(2, mApp.pSys.Gain)
        Assert.Equal(FileVersion, File.ReadLines(csv).First())
        Assert.Contains("GainValue,2", File.ReadAllLines(csv))
    End Sub

    <Fact>
    Public Sub AFileWithoutTheUnitAddressKeepsItsValuesAndTheDefaultAddress()
        Dim dir = SeedSettings()
        Dim csv = Path.Combine(dir, "pegasus_settings.csv")
        ' With a valid first line but no PegasusAddress, the gain is kept, the address takes its
        ' default, and the file is left exactly as written.
        File.WriteAllText(csv, FileVersion & vbCrLf & "GainValue,5" & vbCrLf)
        mApp.AppInitial()
        Assert.Equal(5, mApp.pSys.Gain)
        Assert.Equal("192.168.0.100", mApp.pSys.PegasusAddr)
        Assert.Equal(FileVersion & vbCrLf & "GainValue,5" & vbCrLf, File.ReadAllText(csv))
    End Sub

    <Theory>
    <InlineData("en-US", "GainValue,4", "8_Target2Threshold,123456")>
    <InlineData("ja-JP", "ゲイン値,4", "8_しきい値2設定,123456")>
    Public Sub TheSettingsFileRoundTripsValuesAndPresetsUnderItsCulture(culture As String, gainLine As String, presetLine As String)
        Dim dir = SeedSettings()
        mApp.AppInitial()
        mApp.AppCulture = Globalization.CultureInfo.GetCultureInfo(culture)
        mApp.pSys.Gain = 4
        mApp.pSys.Threshold = 33
        mApp.pSys.HeaderAdd = 1
        ' A header string holding a comma and non-ASCII text must survive the write and read.
        mApp.pSys.HeaderString = "ヘッダ,2"
        mApp.pSys.NetMask = "255.255.0.0"
        mApp.sPlus(8).Thres2Value = 123456
        mApp.sPlus(3).Lpf = 6
        mApp.PlusNumber = 7
        Dim f = Path.Combine(dir, "copy.csv")
        ' Writing the file puts keys in the names of the culture set above, so the expected lines
        ' differ between the two cases.
        Assert.True(mApp.AccessDefaultFile(f, True))
        Dim lines = File.ReadAllLines(f)
        Assert.Contains(gainLine, lines)
        Assert.Contains(presetLine, lines)

        ' Initialising again resets the gain to 2, so only reading the file can bring 4 back.
        mApp.AppInitial()
        Assert.Equal(2, mApp.pSys.Gain)
        Assert.True(mApp.AccessDefaultFile(f, False))
        Assert.Equal(4, mApp.pSys.Gain)
        Assert.Equal(33, mApp.pSys.Threshold)
        Assert.Equal(1, mApp.pSys.HeaderAdd)
        Assert.Equal("ヘッダ,2", mApp.pSys.HeaderString)
        Assert.Equal("255.255.0.0", mApp.pSys.NetMask)
        Assert.Equal(123456, mApp.sPlus(8).Thres2Value)
        Assert.Equal(6, mApp.sPlus(3).Lpf)
        Assert.Equal(7, mApp.PlusNumber)
    End Sub

    <Fact>
    Public Sub ReadingFailsOnAWrongFirstLineOrANonNumericHeaderAdd()
        Dim dir = SeedSettings()
        mApp.AppInitial()
        Dim f = Path.Combine(dir, "bad.csv")
        ' A wrong first line makes the read fail without applying any value, so the gain stays 2.
        File.WriteAllText(f, "OTHER" & vbCrLf & "GainValue,4" & vbCrLf)
        Assert.False(mApp.AccessDefaultFile(f, False))
        Assert.Equal(2, mApp.pSys.Gain)

        ' A non-numeric HeaderAdd also makes the whole read fail.
        File.WriteAllText(f, FileVersion & vbCrLf & "HeaderAdd,yes" & vbCrLf)
        Assert.False(mApp.AccessDefaultFile(f, False))
    End Sub

    <Fact>
    Public Sub AppSettingsRoundTripAndKeepAColourThatCannotBeRead()
        Dim dir = SeedSettings()
        mApp.AppInitial()
        Dim f = Path.Combine(dir, "other.ini")
        mApp.pSys.ConnectCom = "/dev/ttyUSB3"
        mApp.pSys.MAXVALUE(5) = 42
        mApp.pSys.GColor(2) = Color.FromArgb(255, 1, 2, 3)
        mApp.pSys.MAXENERGY(7) = 777
        Assert.True(COMPASS.AppSettings.AppSettings.Save(f))

        ' Init brings back the defaults: COM1, and energy maxima that rise from slot 14 to slot
        ' 15.
        COMPASS.AppSettings.AppSettings.Init()
        Assert.Equal("COM1", mApp.pSys.ConnectCom)
        Assert.True(mApp.pSys.MAXENERGY(15) > mApp.pSys.MAXENERGY(14))
        Assert.True(COMPASS.AppSettings.AppSettings.Load(f))
        Assert.Equal("/dev/ttyUSB3", mApp.pSys.ConnectCom)
        Assert.Equal(42.0, mApp.pSys.MAXVALUE(5))
        Assert.Equal(Color.FromArgb(255, 1, 2, 3).ToArgb(), mApp.pSys.GColor(2).ToArgb())
        Assert.Equal(777.0, mApp.pSys.MAXENERGY(7))

        ' A colour that cannot be read keeps the current GColor(2), while time=20 is still applied
        ' to MAXVALUE(5), and Load still returns True.
        File.WriteAllLines(f, {"rms_color=blue", "time=20"})
        Assert.True(COMPASS.AppSettings.AppSettings.Load(f))
        Assert.Equal(Color.FromArgb(255, 1, 2, 3).ToArgb(), mApp.pSys.GColor(2).ToArgb())
        Assert.Equal(20.0, mApp.pSys.MAXVALUE(5))
    End Sub
End Class
