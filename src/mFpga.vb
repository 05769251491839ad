' Decodes the device's measurement response frames into module-level fields, keeps running maxima
' for the graph, and buffers the readings as CSV text that is written to files rolled over every
' 12000 lines. Get1msDataStore handles a frame of ten 1 ms records and GetDataStore a frame of one
' record; both set mApp.DataReadFlag, which DataSaveRoutine needs before it appends anything. The
' decoded r fields are shared state: DataSaveRoutine formats whatever the last decode left there,
' so it must run after the frame it should record. Outgoing commands pass through SendCommand, and
' requestPlus2 sends one when the device reports a new selector.
Option Explicit On
Imports System.IO

Module mFpga
    ''' <summary>
    ''' Each decode overwrites these fields; a frame that fails validation can leave them partly
    ''' updated, because the status fields are parsed before the timestamp is checked.
    ''' </summary>
    Public rTime As Date
    Public rAmp As Double
    Public rEng As Double
    Public rRms As Double
    Public rAmpdB As Double
    Public rCounts As Double
    Public rWire As Integer
    Public rPower As Integer
    Public rLogging As Integer
    Public rEdgeTime As Integer
    Public rApportion As Integer
    Public rGain As Integer
    Public rHpf As Integer
    Public rLpf As Integer
    Public rThres As Integer
    Public rAltMode As Integer
    Public rStatus As Integer
    Public rVer As Integer

    ''' <summary>
    ''' Stays equal to mApp.LANSTARTTIME until the first save. After that it holds the moment the
    ''' first file set was named, and it feeds both the date folder and the file title.
    ''' </summary>
    Public fFileDate As Date
    ''' <summary>
    ''' This is the file used by the previous save; a rollover flushes the buffered text here before
    ''' the file number moves on.
    ''' </summary>
    Public LastFileName As String

    ''' <summary>
    ''' Alternates between 0 and 1 so that Get1msDataStore redraws the graph only on every other
    ''' frame.
    ''' </summary>
    Private dispcount As Integer = 0
    Private lastmsec As Integer = 0

    Public Sub ClearBuffer(ByRef bf As Byte())
        Dim ix As Integer = LBound(bf)
        Dim ux As Integer = UBound(bf)
        For p = ix To ux
            bf(p) = 0
        Next
    End Sub
    ''' <summary>
    ''' Adds the bytes from index 1 through len, masking each with &amp;HFF, and returns the ones'
    ''' complement of the low byte of that sum.
    ''' </summary>
    Public Function GetSumCheck(ByRef buf As Byte(), Optional ByVal start As Integer = 1,
        Optional ByVal len As Integer = -1) As Byte
        ' By default the sum covers everything but byte 0 and the last byte; for a 10-byte buffer
        ' that is indices 1 to 8, and index 9 holds the checksum.
        If len < 0 Then len = buf.Length - 2
        'start: Byte index start of transfer ; skip first byte(code)
        Dim sum As Integer = 0
        For pt = 1 To len
            sum += buf(pt) And &HFF
        Next
        ' Worked example: a sum of 0x1234 keeps 0x34 (52), so the result is 255 - 52 = 203.
        Return 255 - (sum And &HFF)
    End Function
    Public Sub SetSumCheck(ByRef buf As Byte(), Optional ByVal start As Integer = 1,
        Optional ByVal len As Integer = -1)
        If len < 0 Then len = buf.Length - 2
        Dim csum As Integer = GetSumCheck(buf, start, len)
        ' The checksum always goes in the final element, which the default len leaves out of the
        ' sum.
        buf(buf.Length - 1) = csum
    End Sub
    ''' <summary>
    ''' Turns the connection's Boolean result into 0 for success or -1 for failure.
    ''' </summary>
    Public Function SendCommand(ByVal cmd As Byte()) As Integer
        Dim rtnCode As Integer = 0
        If mApp.mConn.SendCommand(cmd) = False Then
            rtnCode = -1
        End If
        Return rtnCode
    End Function
    ''' <summary>
    ''' Frame layout: bytes 0-7 hold the code, timestamp and selector, then ten 16-byte records
    ''' follow (8 + 10 × 16 = 168), and the status block starts at byte 168.
    ''' </summary>
    Public Function Get1msDataStore(rsp As Byte()) As Boolean
        Dim ptr As Integer
        ptr = 168
        rEdgeTime = rsp(ptr) And &HF
        rApportion = rsp(ptr) >> 4 And &HF
        ptr += 1
        rWire = rsp(ptr) And 3
        rPower = rsp(ptr) >> 2 And 3
        rLogging = rsp(ptr) >> 4 And 1
        ptr += 1
        ptr += 1
        Dim i As Integer
        rGain = rsp(ptr) And &HF
        rHpf = rsp(ptr) >> 4 And &HF
        ptr += 1
        rThres = rsp(ptr)
        ptr += 1
        rAltMode = rsp(ptr) And &HF
        rLpf = rsp(ptr) >> 4 And &HF
        ptr += 1
        rStatus = rsp(ptr)
        ptr += 1
        rVer = rsp(ptr)
        ' A mismatched command code only dumps bytes 0-32 to the console; decoding still carries
        ' on.
        If mApp.pSys.EC_MDATA1M <> rsp(0) Then
            Console.Write("Data Err: ")
            For i = 0 To 32
                Console.Write(rsp(i).ToString("X2") & ":")
            Next
            Console.WriteLine()
        End If

        ' The timestamp is today's date plus milliseconds, seconds, minutes and hours. Any field
        ' out of range returns False at once, before the records or the maxima are touched.
        ptr = 2     '0 code
        rTime = Date.Today
        Dim v As Long
        v = rsp(ptr) * 256 + rsp(ptr + 1)
        ' Big-endian: bytes 0x01,0xF4 give 256 + 244 = 500 ms.
        If v < 0 OrElse v > 999 Then Return False
        rTime = rTime.AddMilliseconds(v)
        ptr += 2
        v = rsp(ptr)
        If v < 0 OrElse v > 59 Then Return False
        rTime = rTime.AddSeconds(v)
        ptr += 1
        v = rsp(ptr)
        If v < 0 OrElse v > 59 Then Return False
        rTime = rTime.AddMinutes(v)
        ptr += 1
        v = rsp(ptr)
        If v < 0 OrElse v > 23 Then Return False
        rTime = rTime.AddHours(v)
        mApp.dat1mstr = ""
        ptr += 1

        Dim d As Double
        ' Here the selector is the whole byte; GetDataStore keeps only its low nibble.
        Dim slct As Integer = rsp(ptr)
        ptr += 1
        For i = 1 To 10
            d = rsp(ptr) * 256 + rsp(ptr + 1)
            If d < 0 OrElse d > mApp.VOLTMAX Then Return False
            rAmp = Math.Floor(d)
            ptr += 2
            ' Energy is a 6-byte big-endian count built in a Double, so it holds values beyond the
            ' Integer range.
            d = rsp(ptr)
            d = d * 256 + rsp(ptr + 1)
            d = d * 256 + rsp(ptr + 2)
            d = d * 256 + rsp(ptr + 3)
            d = d * 256 + rsp(ptr + 4)
            d = d * 256 + rsp(ptr + 5)
            rEng = Math.Floor(d)
            ptr += 6
            ' Only the low 6 bits of the high byte count, which makes RMS a 14-bit value (0 to
            ' 16383) before the VOLTMAX check.
            rRms = (rsp(ptr) And &H3F) * 256 + rsp(ptr + 1)
            If rRms < 0 OrElse rRms > mApp.VOLTMAX Then Return False
            ptr += 2
            ' Two bytes after RMS are skipped. With 2 + 6 + 2 + 2 + 4 = 16 bytes, each record
            ' stays on that size.
            ptr += 2
            rCounts = rsp(ptr)
            rCounts = (rCounts * 256 + rsp(ptr + 1))
            rCounts = (rCounts * 256 + rsp(ptr + 2))
            rCounts = rCounts * 256 + rsp(ptr + 3)

            ptr += 4
            ' These are running peaks: values only rise here, so ten records leave the largest of
            ' each.
            If mApp.gData(mApp.EGRAPH.AMPLITUDE) < rAmp Then mApp.gData(mApp.EGRAPH.AMPLITUDE) = rAmp
            If mApp.gData(mApp.EGRAPH.ENERGY) < rEng Then mApp.gData(mApp.EGRAPH.ENERGY) = rEng
            If mApp.gData(mApp.EGRAPH.RMS) < rRms Then mApp.gData(mApp.EGRAPH.RMS) = rRms
            If mApp.gData(mApp.EGRAPH.COUNTS) < rCounts Then mApp.gData(mApp.EGRAPH.COUNTS) = rCounts
            ' The logging condition is checked once per record, so a logging frame can add up to
            ' ten log entries.
            If True = mApp.DataSaveFlag And mApp.pSys.MeasurementTrigger = MeasTrigger.PC Then
                If rLogging Then LogData.AddLogData()
            End If
            SetLoggingTime(True)
            ' Records are spaced 1 ms apart: a frame stamped 12:00:00.500 yields .500 through
            ' .509.
            rTime = rTime.AddMilliseconds(1)
        Next                'of for(each data)
        If slct <> 0 AndAlso mApp.pSys.SelectNo <> slct Then
            mApp.pSys.SelectNo = slct
            requestPlus2()
        End If
        mApp.DataReadFlag = True             'set new data read flag
        ' On each frame that passes validation, dispcount flips; the graph updates and fDataActive
        ' is set only when it was 0.
        If dispcount = 0 Then
            mApp.fDataActive = True             'data active for log
            GraphUpdate()
            dispcount += 1
        Else
            dispcount = 0
        End If
        Return True
    End Function
    ''' <summary>
    ''' Same layout as Get1msDataStore but with a single 16-byte record, so the status block starts
    ''' at 8 + 16 = 24. This method updates the graph on every frame.
    ''' </summary>
    Public Function GetDataStore(rsp As Byte()) As Boolean
        Dim ptr As Integer
        ptr = 24
        rEdgeTime = rsp(ptr) And &HF
        rApportion = rsp(ptr) >> 4 And &HF
        ptr += 1
        rWire = rsp(ptr) And 3
        rPower = rsp(ptr) >> 2 And 3
        rLogging = rsp(ptr) >> 4 And 1
        ptr += 1
        ptr += 1
        rGain = rsp(ptr) And &HF
        rHpf = rsp(ptr) >> 4 And &HF
        ptr += 1
        rThres = rsp(ptr)
        ptr += 1
        rAltMode = rsp(ptr) And &HF
        rLpf = rsp(ptr) >> 4 And &HF
        ptr += 1
        rStatus = rsp(ptr)
        ptr += 1
        rVer = rsp(ptr)
        If mApp.pSys.EC_MDATA <> rsp(0) Then
            Console.Write("Data Err: ")
            For i = 0 To 32
                Console.Write(rsp(i).ToString("X2") & ":")
            Next
            Console.WriteLine()
        End If

        ptr = 2     '0 code
        rTime = Date.Today
        Dim v As Long
        v = rsp(ptr) * 256 + rsp(ptr + 1)
        If v < 0 OrElse v > 999 Then Return False
        rTime = rTime.AddMilliseconds(v)
        ptr += 2
        v = rsp(ptr)
        If v < 0 OrElse v > 59 Then Return False
        rTime = rTime.AddSeconds(v)
        ptr += 1
        v = rsp(ptr)
        If v < 0 OrElse v > 59 Then Return False
        rTime = rTime.AddMinutes(v)
        ptr += 1
        v = rsp(ptr)
        If v < 0 OrElse v > 23 Then Return False
        rTime = rTime.AddHours(v)
        ptr += 1

        Dim d As Double
        Dim slct As Integer = rsp(ptr) And &HF
        ptr += 1
        d = rsp(ptr) * 256 + rsp(ptr + 1)
        If d < 0 OrElse d > mApp.VOLTMAX Then Return False
        rAmp = Math.Floor(d)
        ptr += 2
        d = rsp(ptr)
        d = d * 256 + rsp(ptr + 1)
        d = d * 256 + rsp(ptr + 2)
        d = d * 256 + rsp(ptr + 3)
        d = d * 256 + rsp(ptr + 4)
        d = d * 256 + rsp(ptr + 5)
        rEng = Math.Floor(d)
        ptr += 6
        rRms = (rsp(ptr) And &H3F) * 256 + rsp(ptr + 1)
        If rRms < 0 OrElse rRms > mApp.VOLTMAX Then Return False
        ptr += 2
        ptr += 2
        rCounts = rsp(ptr)
        rCounts = (rCounts * 256 + rsp(ptr + 1))
        rCounts = (rCounts * 256 + rsp(ptr + 2))
        rCounts = rCounts * 256 + rsp(ptr + 3)

        ptr += 4
        If mApp.gData(mApp.EGRAPH.AMPLITUDE) < rAmp Then mApp.gData(mApp.EGRAPH.AMPLITUDE) = rAmp
        If mApp.gData(mApp.EGRAPH.ENERGY) < rEng Then mApp.gData(mApp.EGRAPH.ENERGY) = rEng
        If mApp.gData(mApp.EGRAPH.RMS) < rRms Then mApp.gData(mApp.EGRAPH.RMS) = rRms
        If mApp.gData(mApp.EGRAPH.COUNTS) < rCounts Then mApp.gData(mApp.EGRAPH.COUNTS) = rCounts
        ' This method does not set rAmpdB; the dB peak is compared against whatever value the
        ' field already holds.
        If mApp.gData(mApp.EGRAPH.DB) < rAmpdB Then mApp.gData(mApp.EGRAPH.DB) = rAmpdB
        mApp.DataReadFlag = True             'set new data read flag
        If slct <> 0 AndAlso mApp.pSys.SelectNo <> slct Then
            mApp.pSys.SelectNo = slct
            requestPlus2()
        End If
        If True = mApp.DataSaveFlag And mApp.pSys.MeasurementTrigger = MeasTrigger.PC Then
            If rLogging Then LogData.AddLogData()
        End If
        SetLoggingTime(True)
        mApp.fDataActive = True             'data active for log
        GraphUpdate()
        Return True
    End Function

    Private Function GetEdgeString(ByVal edge As Integer) As String
        Dim InvalStr As String
        ' Val turns the combo item's text into its leading number. For rVer 16, edge indices above
        ' 3 fall back to item 0's text as it stands, so edge 5 gives item 0.
        InvalStr = Val(FMain.cmbMainInterval.Items(edge)).ToString
        If 16 = rVer Then
            If edge > 3 Then InvalStr = FMain.cmbMainInterval.Items(0)
        End If
        Return InvalStr
    End Function

    Private Function GetErrorString(ByVal stt As Integer) As String
        Dim ErrStr As String
        ' Example: 0 gives "OK", and 2 gives "NG(2)".
        If 0 = stt Then
            ErrStr = "OK"
        Else
            ErrStr = String.Format("NG({0})", stt)
        End If
        Return ErrStr
    End Function
    Private Sub CreateFileName()
        ' This builds FOLDER\NNN\yyyyMMdd\axis, creating each level as needed. IpNum 7 becomes
        ' "007", and AxisSel 0 becomes folder "1".
        mApp.SaveFolName = mApp.pSys.FOLDER & String.Format("\{0:D3}", mApp.IpNum)
        If Not My.Computer.FileSystem.DirectoryExists(mApp.SaveFolName) Then
            My.Computer.FileSystem.CreateDirectory(mApp.SaveFolName)
        End If
        mApp.SaveFolName = String.Format("{0}\{1:yyyyMMdd}", mApp.SaveFolName, fFileDate)
        If Not My.Computer.FileSystem.DirectoryExists(mApp.SaveFolName) Then
            My.Computer.FileSystem.CreateDirectory(mApp.SaveFolName)
        End If
        mApp.SaveFolName = String.Format("{0}\{1}", mApp.SaveFolName, mApp.pSys.AxisSel + 1)
        If Not My.Computer.FileSystem.DirectoryExists(mApp.SaveFolName) Then
            My.Computer.FileSystem.CreateDirectory(mApp.SaveFolName)
        End If
        ' The title starts with a backslash so it can be appended straight to SaveFolName;
        ' DataSaveRoutine adds the five-digit file number and ".csv".
        mApp.SaveFileTitle = "\" + String.Format("{0}{1}-{2:yyyyMMdd}-{3:HHmmss}_", mApp.FileHeader, mApp.pSys.AxisSel + 1, fFileDate, fFileDate)
    End Sub
    ''' <summary>
    ''' Marks the last flush to disk; the 10-second rule in DataSaveRoutine measures from here.
    ''' </summary>
    Private CheckSaveTime As Date = Date.Parse(mApp.LANSTARTTIME)
    Public Function DataSaveRoutine() As Boolean
        ' Nothing is buffered until saving is enabled and at least one frame has been decoded.
        If mApp.DataSaveFlag = True AndAlso mApp.DataReadFlag Then
            ' fFileDate still equal to LANSTARTTIME marks the first save, so the file date is
            ' fixed here and the folders are created.
            If mApp.LANSTARTTIME = fFileDate Then
                fFileDate = Now
                Call CreateFileName()
            End If
            ' On a rollover, the pending text goes to the previous file first, so lines already
            ' counted against that file end up in it.
            If mApp.fLineCt >= 12000 Then
                If mApp.datstr.Length > 0 Then
                    Using sw As New IO.StreamWriter(LastFileName, True, System.Text.Encoding.GetEncoding(0))
                        sw.Write(mApp.datstr)
                    End Using
                    mApp.datstr = ""
                End If
                ' fFileDate does not change, so only the number suffix in fname changes.
                mApp.fCount += 1           'if file line count is 12000 or more 
                mApp.fLineCt = 0           'create new file name
                Call CreateFileName()       'file No is count up
            End If
            ' Example: fCount 3 gives "...\title00003.csv".
            Dim fname As String = String.Format("{0}{1}{2}.csv", mApp.SaveFolName, mApp.SaveFileTitle, mApp.fCount.ToString("D5"))
            ' A new file gets the header row first. Its columns match the row built below, in the
            ' same order.
            If Not My.Computer.FileSystem.FileExists(fname) Then
                Dim str As String
                str = "Time(h:mm:ss.000),Amplitude(mV),Energy,RMS(mV),Counts,Interval(ms),Wire,Power,"
                str &= "Gain(dB),LPF(kHz),HPF(kHz),"
                str &= "Threshold(%),"
                str &= "Apportion,Version"
                Using sw As New IO.StreamWriter(fname, True, System.Text.Encoding.GetEncoding(0))
                    sw.WriteLine(str)
                End Using
                mApp.fLineCt = 0
            End If
            LastFileName = fname        'Save last file name
            Try
                ' At the 1 ms setting, the lines were prepared earlier in dat1mstr and are taken
                ' as they are; they count as ten lines, one per record in a frame.
                If mApp.pSys.TxInterval = 0 Then       '1ms setting 
                    mApp.datstr += mApp.dat1mstr
                    mApp.dat1mstr = ""
                    mApp.fLineCt += 10
                Else
                    mApp.datstr += String.Format("{0:D2}:{1:D2}:{2:D2}.{3:D3}", rTime.Hour, rTime.Minute, rTime.Second, rTime.Millisecond) + ","
                    mApp.datstr += rAmp.ToString + ","
                    mApp.datstr += rEng.ToString + ","
                    mApp.datstr += rRms.ToString + ","
                    mApp.datstr += rCounts.ToString + ","
                    mApp.datstr += GetEdgeString(rEdgeTime) + ","
                    mApp.datstr += GetErrorString(rWire) + ","
                    mApp.datstr += GetErrorString(rPower) + ","
                    mApp.datstr += mApp.TABLEGAIN(rGain) + ","
                    mApp.datstr += mApp.TABLELPF(rLpf) + ","
                    mApp.datstr += mApp.TABLEHPF(rHpf) + ","
                    ' The Threshold column comes from the settings value pSys.Threshold, not from
                    ' the decoded rThres.
                    mApp.datstr += mApp.pSys.Threshold.ToString + ","
                    mApp.datstr += rApportion.ToString + ","
                    ' The version is written as two hex digits, so 16 becomes "10".
                    mApp.datstr += rVer.ToString("X2")
                    mApp.datstr += vbCrLf
                    mApp.fLineCt += 1
                End If
                ' At 1 ms the buffer is flushed only once it exceeds 100000 characters. Otherwise
                ' it is flushed once it exceeds 30000 characters or once 10 s have passed since
                ' the last flush.
                If (mApp.pSys.TxInterval = 0 AndAlso mApp.datstr.Length > 100000) OrElse
                    (mApp.pSys.TxInterval <> 0 AndAlso
                    (mApp.datstr.Length > 30000 OrElse CheckSaveTime.AddSeconds(10).Ticks < Now.Ticks)) Then
                    'datstr is big or 10 seconds spent after last save, save data
                    Using sw As New IO.StreamWriter(fname, True, System.Text.Encoding.GetEncoding(0))
                        sw.Write(mApp.datstr)
                    End Using
                    ' The buffer and the timer are reset only after the write succeeds; if the
                    ' write throws, the text stays in datstr for the next attempt.
                    mApp.datstr = ""
                    CheckSaveTime = Now
                End If
            Catch ex As Exception
                ' Errors are only written to the console, and the method still returns True.
                Console.WriteLine("DataSave" + ex.Message)
            End Try
        End If
        Return True
    End Function

    Private Sub requestPlus2()
        ' Dim with TXLENGTH gives TXLENGTH + 1 zeroed bytes. The command code has its high bit
        ' set, and byte 3 carries the new selector.
        Dim cmd(mApp.pSys.TXLENGTH) As Byte
        cmd(0) = mApp.pSys.EC_PLUS2 Or &H80
        cmd(3) = mApp.pSys.SelectNo
        SendCommand(cmd)
    End Sub
    ''' <summary>
    ''' Passing True records the start time only on the first call while not logging, so repeated
    ''' calls keep the original start. Passing False clears the flag.
    ''' </summary>
    Public Sub SetLoggingTime(ByVal start As Boolean)
        If start Then
            If mApp.IsLogging = False Then
                mApp.LoggingStartTime = Now
                mApp.IsLogging = True
            End If
        Else
            mApp.IsLogging = False
        End If
    End Sub
End Module
