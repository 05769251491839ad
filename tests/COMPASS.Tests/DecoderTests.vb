Imports COMPASS

''' <summary>
''' Each test gets a fresh instance, so this constructor runs before every test. It feeds byte
''' arrays straight into the mFpga decoders, with no UDP traffic involved.
''' </summary>
Public Class DecoderTests
    ''' <summary>
    ''' Installed as mApp.mConn, so any request a decoder sends to the unit is kept in Sent for the
    ''' preset test to inspect.
    ''' </summary>
    Private ReadOnly mConn As New MemoryConn()
    ' The graph bitmaps live as long as the tests: under Mono a Graphics does not keep its image
    ' alive, and drawing into a collected bitmap corrupts the heap.
    Private Shared ReadOnly GraphHi As New Bitmap(200, 100), GraphLo As New Bitmap(200, 100)

    Public Sub New()
        SeedSettings()
        mApp.AppInitial()
        ' The drawing surfaces are 200 by 100 pixels, matching the xmax and ymax set just below.
        mApp.gAreaHi = Graphics.FromImage(GraphHi)
        mApp.gAreaLo = Graphics.FromImage(GraphLo)
        mDisplay.xmax = 200
        mDisplay.ymax = 100
        mApp.mConn = mConn
        ' Saving is off by default, so decoding writes no CSV files unless a test turns it on, as
        ' the first test does.
        mApp.DataSaveFlag = False
    End Sub

    ''' <summary>An EC_MDATA1M block: time 12:34:56.100, ten readings of the given amplitudes.</summary>
    Private Shared Function Block(preset As Byte, logging As Boolean, ParamArray amps As Integer()) As Byte()
        ' The block is 177 bytes. Bytes 2-6 hold the time (ms high, ms low, second, minute, hour)
        ' and byte 7 holds the preset. Ten 16-byte records fill bytes 8 to 167, and a trailer
        ' follows.
        Dim f(176) As Byte
        f(0) = &H75
        f(3) = 100
        f(4) = 56
        f(5) = 34
        f(6) = 12
        f(7) = preset
        For i = 0 To 9
            ' Record i starts at 8 + 16·i, so the last one (i = 9) starts at 152 and ends at 167.
            Dim p = 8 + i * 16
            ' The amplitude is big-endian: 4000 becomes 0x0F, 0xA0. amps needs at least ten
            ' entries, or indexing throws.
            f(p) = CByte(amps(i) >> 8)
            f(p + 1) = CByte(amps(i) And &HFF)
            f(p + 7) = CByte(i + 1)
            f(p + 9) = 50
            f(p + 15) = 3
        Next
        f(168) = 0
        ' Bit 4 of byte 169 marks logging. This, together with DataSaveFlag, is what the CSV check
        ' in the first test relies on.
        f(169) = CByte(If(logging, &H10, 0))
        f(171) = &H12
        f(173) = &H71
        f(175) = 1
        Return f
    End Function

    <Fact>
    Public Sub OneMillisecondBlocksGiveTenReadingsAndKeepTheirPeak()
        mApp.DataSaveFlag = True
        mApp.pSys.MeasurementTrigger = 1
        ' IpNum 9 and fSettingNo 0 give the "009" and "0" folder names checked below.
        mApp.IpNum = 9
        mApp.fSettingNo = 0
        mApp.FileHeader = ""
        Dim a = Block(0, True, 100, 4000, 300, 400, 500, 600, 700, 800, 900, 1000)
        Assert.True(mFpga.Get1msDataStore(a))
        Dim peakA = mApp.gData(0)
        ' The ten readings start at 12:34:56.100, and rTime is expected 10 ms later.
        Assert.Equal(New TimeSpan(0, 12, 34, 56, 110), mFpga.rTime.TimeOfDay)
        Assert.True(mFpga.Get1msDataStore(Block(0, True, 3000, 1, 1, 1, 1, 1, 1, 1, 1, 1)))
        Dim peakB = mApp.gData(0)
        ' Either ordering is accepted. The first block reports its own peak (4000) and the second
        ' none, or the peak is reported one block late, so the second reports 3000.
        Assert.True((peakA = 4000 AndAlso peakB = 0) OrElse (peakA = 0 AndAlso peakB = 3000), $"{peakA} {peakB}")
        ' Writing may lag, so the file is flushed and then polled.
        LogData.FlushLogFile()
        Dim folder = Path.Combine(mApp.pSys.FOLDER, "009", DateTime.Now.ToString("yyyyMMdd"), "0")
        Assert.True(WaitFor(Function() Directory.Exists(folder) AndAlso Directory.GetFiles(folder, "*_00001.csv").Length = 1))
        Dim file = Directory.GetFiles(folder, "*_00001.csv").Single()
        ' 21 lines are expected: one header line plus ten readings from each of the two blocks.
        Assert.True(WaitFor(Function() IO.File.ReadAllLines(file).Length = 21))
        Dim rows = IO.File.ReadAllLines(file)
        ' Each row is time, amplitude, record index, then bytes 9 and 15 of the record. The time
        ' steps 1 ms per reading.
        Assert.StartsWith("12:34:56.100,100,1,50,3,1,", rows(1))
        Assert.StartsWith("12:34:56.101,4000,2,50,3,1,", rows(2))
        mApp.DataSaveFlag = False

        ' The power status is bits 2-3 of byte 169; byte 170 is not part of it.
        Dim c = Block(0, False, 1, 2, 3, 4, 5, 6, 7, 8, 9, 10)
        ' 1 << 2 sets bit 2 only, so the power value must decode to 1. If byte 170 were wrongly
        ' included, the value would change.
        c(169) = 1 << 2
        c(170) = 2
        Assert.True(mFpga.Get1msDataStore(c))
        Assert.Equal(1, mFpga.rPower)
    End Sub

    <Fact>
    Public Sub ReadingsOutsideTheirRangesAreRefused()
        Dim ok = FakeUnit.Data(1000)
        Assert.True(mFpga.GetDataStore(ok))
        Assert.Equal(1000.0, mFpga.rAmp)

        Dim bad = CType(ok.Clone(), Byte())
        ' Milliseconds become 0x03E8 = 1000, which is outside 0-999. The clone keeps the original
        ' check byte.
        bad(2) = 3 : bad(3) = &HE8
        Assert.False(mFpga.GetDataStore(bad))
        For Each field In {4, 5}
            bad = CType(ok.Clone(), Byte())
            ' Byte 4 is the second and byte 5 the minute; 60 is refused for either.
            bad(field) = 60
            Assert.False(mFpga.GetDataStore(bad))
        Next
        bad = CType(ok.Clone(), Byte())
        ' Byte 6 is the hour; 24 is refused.
        bad(6) = 24
        Assert.False(mFpga.GetDataStore(bad))
        Assert.False(mFpga.GetDataStore(FakeUnit.Data(5001)))
        Assert.False(mFpga.GetDataStore(FakeUnit.Data(1000, rms:=5001)))
        ' 0xC000 + 4999 sets the top two bits of the RMS field. The value is still accepted and
        ' read as 4999, so those bits are not part of it.
        Assert.True(mFpga.GetDataStore(FakeUnit.Data(1000, rms:=&HC000 + 4999)))
        Assert.Equal(4999.0, mFpga.rRms)
        ' A single out-of-range reading (5001 in record 3) is expected to make the whole 1 ms
        ' block refused.
        Assert.False(mFpga.Get1msDataStore(Block(0, False, 1, 2, 5001, 4, 5, 6, 7, 8, 9, 10)))
    End Sub

    <Fact>
    Public Sub AnotherPresetInTheDataAsksTheUnitForItOnce()
        ' -1 matches no preset, so the test starts from an unknown selection.
        mApp.pSys.SelectNo = -1
        Assert.True(mFpga.GetDataStore(FakeUnit.Data(1000, preset:=0)))
        ' Preset 0 in the data sends no request.
        Assert.Empty(mConn.Sent)
        Assert.True(mFpga.GetDataStore(FakeUnit.Data(1000, preset:=4)))
        ' The same other preset twice still yields a single request. The first request already
        ' sets SelectNo to 4, so the second frame matches.
        Assert.True(mFpga.GetDataStore(FakeUnit.Data(1000, preset:=4)))
        Dim ask = mConn.Sent.Single()
        Assert.Equal(&HE4, ask(0))
        ' The request carries command &HE4 in byte 0 and the wanted preset in byte 3.
        Assert.Equal(4, ask(3))
        Assert.Equal(4, mApp.pSys.SelectNo)
        ' A 1 ms block with preset 6 asks again, this time with 6.
        Assert.True(mFpga.Get1msDataStore(Block(6, False, 1, 2, 3, 4, 5, 6, 7, 8, 9, 10)))
        Assert.Equal(6, mConn.Sent.Last()(3))
    End Sub
End Class
