Option Strict Off
Option Explicit On

Imports System.Net

''' <summary>
''' The state of the stand-in unit and its answers to the PC. Every reply is built from this
''' state: the settings blocks the PC wrote, the unit's own clock, the simulated inputs and
''' errors, and the readings it has streamed since the last start.
''' </summary>
Public Class Unit

#Region "Command codes (as in src/ClsVar.vb)"
    Public Const EC_SENSOR As Byte = &H20
    Public Const EC_TOUCH As Byte = &H30
    Public Const EC_COMM1 As Byte = &H50
    Public Const EC_COMM2 As Byte = &H52
    Public Const EC_TIME As Byte = &H60
    Public Const EC_PLUS1 As Byte = &H62
    Public Const EC_PLUS2 As Byte = &H64
    Public Const EC_PLUS3 As Byte = &H66
    Public Const EC_START As Byte = &H70
    Public Const EC_STOP As Byte = &H72
    Public Const EC_LOGGING As Byte = &H73
    Public Const EC_MDATA As Byte = &H74
    Public Const EC_MDATA1M As Byte = &H75
    Public Const EC_SUMMARY As Byte = &H78
    Public Const EC_THRES As Byte = &H79
    Public Const EC_STATE As Byte = &H6
    Public Const EC_ASK As Byte = &H7
    Public Const EC_AUTOSET As Byte = &H8

    ''' <summary>Reply length for everything but EC_MDATA1M (the USB frame size).</summary>
    Public Const FRAME_LEN As Integer = 33
    ''' <summary>EC_MDATA1M: header, ten 16-byte records from byte 8, settings 168-175, check 176.</summary>
    Public Const FRAME1M_LEN As Integer = 177

    ''' <summary>Interval index to milliseconds, as mApp.TABLETIME.</summary>
    Public Shared ReadOnly TABLETIME() As Integer = {1, 10, 20, 50, 100, 500, 1000, 2000, 5000, 10000, 15000, 20000}
#End Region

#Region "Settings given at start or from stdin"
    Public Version As Byte = 1
    Public Name As String = "STANDIN"
    Public Inputs As Integer = 0
    Public Errors As Integer = 0
    Public Pio As Boolean = False
    Public SdUsedBase As Integer = 0
    ''' <summary>True when the link is UDP; EC_MDATA1M is only sent there.</summary>
    Public IsLan As Boolean = True
    ''' <summary>Sends one finished frame (check byte already set) over the link.</summary>
    Public SendRaw As Action(Of Byte())
#End Region

#Region "Stored blocks and state"
    ' Each block is kept as the 33-byte image of its reply, byte 0 holding the plain code.
    Private mComm1(FRAME_LEN - 1) As Byte
    Private mComm2(FRAME_LEN - 1) As Byte
    ' Where frames go (LAN); follows COMM2 once the answer to a COMM2 write has gone out.
    Private mSendTo As IPEndPoint
    Private mTouch(FRAME_LEN - 1) As Byte
    Private mPlus3(FRAME_LEN - 1) As Byte
    ' Presets 0 to 8 (the program uses 1 to 8; 0 stands for the live settings of a start).
    Private mPlus1(8)() As Byte
    Private mPlus2(8)() As Byte

    ' Offset of the unit's clock from the machine's clock.
    Private mClockOffset As TimeSpan = TimeSpan.Zero

    ' Sensor signal check: flag and axis last written, reference value and ten records per axis.
    Private mSensorFlag As Byte = 0
    Private mSensorAxis As Integer = 0
    Private mSensorRef(15) As Integer
    Private mSensorRec(15)() As Integer

    ' Measurement.
    Private mMeasuring As Boolean = False
    Private mByPio As Boolean = False
    Private mLogging As Boolean = False
    Private mLogTimer As Byte = 0
    Private mPreset As Integer = 0
    Private mInterval As Integer = 1
    Private mApportion As Byte = 0
    Private mLpf As Byte = 0
    Private mHpfGain As Byte = 0
    Private mThreshold As Byte = 0
    Private mAxisMode As Byte = 0
    Private mPeriodMs As Integer = 10
    Private mNextDue As Long = 0
    Private mLoggedRows As Long = 0

    ' Statistics of what was streamed since the last start.
    Private mCount As Long
    Private mAmpMax As Integer
    Private mAmpSum As Double
    Private mAmpSumSq As Double
    Private mEngMax As Long
    Private mEngTotal As Long
    Private mRmsMax As Integer
    Private mRmsTotal As Long

    Private ReadOnly mClock As Stopwatch = Stopwatch.StartNew()
    Private ReadOnly mRnd As New Random()
#End Region

    ''' <summary>Sets up the blocks with the start values.</summary>
    Public Sub New(unitPort As Integer, pcAddr As IPAddress, pcPort As Integer, triggerPc As Boolean)
        mComm1(0) = EC_COMM1
        PutAddr(mComm1, 2, IPAddress.Loopback)
        PutAddr(mComm1, 10, IPAddress.Parse("255.255.255.0"))
        Put16(mComm1, 18, unitPort)

        mComm2(0) = EC_COMM2
        PutAddr(mComm2, 2, pcAddr)
        Put16(mComm2, 18, pcPort)
        mSendTo = Comm2EndPoint()

        ' Touch sensor defaults as mApp.SetDefaultValue: count 0, threshold 246, energy 512, out 1.
        mTouch(0) = EC_TOUCH
        Put16(mTouch, 2, 0)
        Put16(mTouch, 4, 246)
        Put16(mTouch, 6, 512)
        Put16(mTouch, 8, 1)

        mPlus3(0) = EC_PLUS3
        mPlus3(3) = CByte(If(triggerPc, 1, 0))
        mPlus3(4) = &H10                        ' SD in use, no overwrite

        ' Preset defaults as mApp.SetDefaultValue.
        For p As Integer = 0 To 8
            Dim b1(FRAME_LEN - 1) As Byte
            b1(0) = EC_PLUS1
            b1(3) = CByte(p)
            b1(4) = 0                           ' target 1: not used
            Put32(b1, 7, 3000)
            b1(13) = 1                          ' target 2: amplitude
            Put32(b1, 16, 50000000)
            mPlus1(p) = b1

            Dim b2(FRAME_LEN - 1) As Byte
            b2(0) = EC_PLUS2
            b2(3) = CByte(p)
            b2(4) = 0                           ' continuous logging
            b2(5) = 1                           ' 10 ms
            b2(6) = 0                           ' apportion
            b2(7) = 7                           ' LPF index
            b2(8) = &H12                        ' HPF 1, gain 2
            b2(9) = 0                           ' threshold
            b2(10) = &H1                        ' axis 0, zero cross
            Put16(b2, 11, 0)
            Put16(b2, 13, 246)
            Put16(b2, 15, 512)
            Put16(b2, 17, 1)
            mPlus2(p) = b2
        Next

        For a As Integer = 0 To 15
            mSensorRef(a) = SensorLevel(a)
            mSensorRec(a) = New Integer(9) {}
        Next
    End Sub

#Region "Frame handling"
    ''' <summary>Handles one frame from the PC whose check byte has already been verified.</summary>
    Public Sub HandleFrame(f() As Byte)
        Dim code As Byte = CByte(f(0) And &H7F)
        Dim isRead As Boolean = (f(0) And &H80) <> 0

        Select Case code
            Case EC_ASK
                Dim r() As Byte = NewFrame(EC_ASK)
                r(13) = Version
                Dim txt() As Byte = Text.Encoding.ASCII.GetBytes(Name)
                ' The name runs from byte 16 and must end in 0 by byte 30 at the latest.
                For i As Integer = 0 To Math.Min(txt.Length, 14) - 1
                    r(16 + i) = txt(i)
                Next
                Send(r)

            Case EC_STATE
                Send(StateFrame(), quiet:=True)

            Case EC_TIME
                If Not isRead Then SetClock(f)
                Send(TimeFrame())

            Case EC_COMM1
                If Not isRead Then StoreBlock(mComm1, f)
                Send(Copy(mComm1))

            Case EC_COMM2
                If Not isRead Then StoreBlock(mComm2, f)
                ' The answer still goes where the PC asked from; later frames go to the new place.
                Send(Copy(mComm2))
                If Not isRead Then
                    mSendTo = Comm2EndPoint()
                    Note($"frames now go to {mSendTo}")
                End If

            Case EC_TOUCH
                If Not isRead Then StoreBlock(mTouch, f)
                Send(Copy(mTouch))

            Case EC_PLUS3
                If Not isRead Then StoreBlock(mPlus3, f)
                Send(Copy(mPlus3))

            Case EC_PLUS1, EC_PLUS2
                Dim p As Integer = f(3)
                If p > 8 Then
                    Note($"preset {p} out of range 0-8, no reply")
                    Return
                End If
                Dim blk() As Byte = If(code = EC_PLUS1, mPlus1(p), mPlus2(p))
                ' Kept as written: the threshold byte keeps bit 7 when the PC set it (FPlus does).
                If Not isRead Then StoreBlock(blk, f)
                Send(Copy(blk))

            Case EC_SENSOR
                If Not isRead Then
                    mSensorFlag = f(2)
                    mSensorAxis = f(4) And &HF
                    Dim level As Integer = SensorLevel(mSensorAxis)
                    ' A replaced sensor takes the present level as its new reference. Every check
                    ' adds the present level to the records, newest first.
                    If mSensorFlag <> 0 Then mSensorRef(mSensorAxis) = level
                    Dim rec() As Integer = mSensorRec(mSensorAxis)
                    Array.Copy(rec, 0, rec, 1, rec.Length - 1)
                    rec(0) = level
                End If
                Send(SensorFrame())

            Case EC_AUTOSET
                ' No answer.

            Case EC_START
                If f.Length < 12 Then
                    Note("start frame too short")
                    Return
                End If
                StartMeasuring(f(3), f(4), f(5), f(6), f(7), f(8), f(9), f(10), byPio:=False)
                Dim r() As Byte = NewFrame(EC_START)
                r(3) = CByte(mPreset)
                r(4) = mLogTimer
                r(5) = CByte(mInterval)
                r(6) = mApportion
                r(7) = mLpf
                r(8) = mHpfGain
                ' The echo marks the threshold with bit 7, as the start frame does.
                r(9) = CByte(mThreshold Or &H80)
                r(10) = mAxisMode
                Send(r)

            Case EC_LOGGING
                mLogging = (f(2) = 1)
                mLogTimer = f(3)
                Dim r() As Byte = NewFrame(EC_LOGGING)
                r(2) = CByte(If(mLogging, 1, 0))
                r(3) = mLogTimer
                Send(r)

            Case EC_STOP
                StopMeasuring()
                Send(ThresFrame())
                Send(SummaryFrame(EC_SUMMARY))
                Send(SummaryFrame(EC_STOP))

            Case Else
                Note($"unknown command {f(0):X2}, no reply")
        End Select
    End Sub

    ''' <summary>Copies bytes 1 .. Length-2 of a written frame (not the check byte) into a block.</summary>
    Private Shared Sub StoreBlock(blk() As Byte, f() As Byte)
        For i As Integer = 1 To Math.Min(f.Length - 2, 30)
            blk(i) = f(i)
        Next
    End Sub
#End Region

#Region "Measurement"
    ''' <summary>Called from the main loop: follows the PIO input and sends readings when due.</summary>
    Public Sub Tick()
        Dim pioTrigger As Boolean = (mPlus3(3) And &HF) = 0
        If pioTrigger AndAlso Pio AndAlso Not mMeasuring Then
            ' With the PIO trigger the unit measures with preset 1 while the input is on.
            Dim b() As Byte = mPlus2(1)
            Note("PIO input on: measuring with preset 1")
            StartMeasuring(1, b(4), b(5), b(6), b(7), b(8), b(9), b(10), byPio:=True)
            ' It logs to its SD card when the card is in use.
            mLogging = (mPlus3(4) >> 4) <> 0
        ElseIf mMeasuring AndAlso mByPio AndAlso Not (pioTrigger AndAlso Pio) Then
            Note("PIO input off: measuring stopped")
            StopMeasuring()
        End If

        If Not mMeasuring Then Return
        Dim now As Long = mClock.ElapsedMilliseconds
        ' After a long stall, do not send a burst of late readings.
        If now - mNextDue > 1000 Then mNextDue = now
        While now >= mNextDue
            If mInterval = 0 AndAlso IsLan Then
                Send(Data1msFrame(), quiet:=True)
            Else
                Send(DataFrame(), quiet:=True)
            End If
            mNextDue += mPeriodMs
        End While
    End Sub

    Private Sub StartMeasuring(preset As Byte, logTimer As Byte, interval As Byte, apportion As Byte,
                               lpf As Byte, hpfGain As Byte, threshold As Byte, axisMode As Byte,
                               byPio As Boolean)
        mPreset = preset
        mLogTimer = logTimer
        mInterval = interval
        If mInterval >= TABLETIME.Length Then
            Note($"interval index {interval} out of range, using 1")
            mInterval = 1
        End If
        mApportion = apportion
        mLpf = lpf
        mHpfGain = hpfGain
        mThreshold = CByte(threshold And &H7F)
        mAxisMode = axisMode
        ' Index 0 (1 ms) comes as blocks of ten readings every 10 ms over LAN. Over USB a 1 ms
        ' stream does not fit 115200 baud, so one reading goes every 10 ms instead.
        mPeriodMs = If(mInterval = 0, 10, TABLETIME(mInterval))
        mMeasuring = True
        mByPio = byPio
        mLogging = False
        mNextDue = mClock.ElapsedMilliseconds
        mCount = 0 : mAmpMax = 0 : mAmpSum = 0 : mAmpSumSq = 0
        mEngMax = 0 : mEngTotal = 0 : mRmsMax = 0 : mRmsTotal = 0
        Note($"measuring: preset {mPreset}, interval {TABLETIME(mInterval)} ms, every {mPeriodMs} ms")
    End Sub

    Private Sub StopMeasuring()
        If mMeasuring Then Note($"stopped after {mCount} readings")
        mMeasuring = False
        mByPio = False
        mLogging = False
    End Sub

    ''' <summary>
    ''' Makes one reading over spanMs milliseconds and adds it to the statistics. The amplitude is
    ''' a slow sine plus noise; energy, RMS and counts follow it.
    ''' </summary>
    Private Sub MakeReading(spanMs As Integer, ByRef amp As Integer, ByRef eng As Long,
                            ByRef rms As Integer, ByRef cnt As Long)
        Dim t As Double = mClock.ElapsedMilliseconds / 1000.0
        Dim a As Double = 2500 + 1800 * Math.Sin(2 * Math.PI * t / 8.0) + (mRnd.NextDouble() - 0.5) * 600
        amp = CInt(Math.Max(0, Math.Min(5000, a)))
        eng = CLng(CDbl(amp) * amp * spanMs / 1000.0)
        rms = CInt(amp * 0.7071)
        ' Counts: crossings of a sensor near 150 kHz while the signal is above the threshold.
        Dim thrMv As Double = mThreshold * 5000.0 / 127.0
        cnt = If(amp > thrMv, CLng(spanMs * 150.0 * (amp - thrMv) / 5000.0), 0)

        mCount += 1
        mAmpMax = Math.Max(mAmpMax, amp)
        mAmpSum += amp
        mAmpSumSq += CDbl(amp) * amp
        mEngMax = Math.Max(mEngMax, eng)
        mEngTotal = Math.Min(mEngTotal + eng, &HFFFFFFFFFFFFL)
        mRmsMax = Math.Max(mRmsMax, rms)
        mRmsTotal = Math.Min(mRmsTotal + rms, &HFFFFFFFFL)
        If mLogging Then mLoggedRows += 1
    End Sub

    ''' <summary>Writes one 16-byte record: 2 amplitude, 6 energy, 2 RMS, 2 unused, 4 counts.</summary>
    Private Sub PutReading(b() As Byte, ofs As Integer, spanMs As Integer)
        Dim amp As Integer, eng As Long, rms As Integer, cnt As Long
        MakeReading(spanMs, amp, eng, rms, cnt)
        Put16(b, ofs, amp)
        Put48(b, ofs + 2, eng)
        Put16(b, ofs + 8, rms And &H3FFF)
        Put32(b, ofs + 12, cnt)
    End Sub

    ''' <summary>Writes the eight settings bytes that follow the readings (24-31 or 168-175).</summary>
    Private Sub PutSettings(b() As Byte, ofs As Integer)
        Dim power As Integer = Errors And 3             ' under / over voltage
        Dim wire As Integer = (Errors >> 2) And 3       ' cable disconnected / short
        b(ofs) = CByte((mInterval And &HF) Or ((mApportion And &HF) << 4))
        b(ofs + 1) = CByte(wire Or (power << 2) Or (If(mLogging, 1, 0) << 4))
        ' Not read by either decoder.
        b(ofs + 2) = 0
        b(ofs + 3) = mHpfGain                           ' HPF high nibble, gain low nibble
        b(ofs + 4) = mThreshold
        b(ofs + 5) = CByte((mAxisMode And &HF) Or ((mLpf And &HF) << 4))
        b(ofs + 6) = CByte(Errors And &HFF)             ' status
        b(ofs + 7) = Version
    End Sub

    ''' <summary>Writes the time of the unit's clock: 2-3 ms, 4 s, 5 min, 6 h.</summary>
    Private Sub PutTime(b() As Byte, ofs As Integer)
        Dim t As DateTime = UnitNow()
        Put16(b, ofs, t.Millisecond)
        b(ofs + 2) = CByte(t.Second)
        b(ofs + 3) = CByte(t.Minute)
        b(ofs + 4) = CByte(t.Hour)
    End Sub

    Private Function DataFrame() As Byte()
        Dim r() As Byte = NewFrame(EC_MDATA)
        PutTime(r, 2)
        r(7) = CByte(mPreset And &HF)
        PutReading(r, 8, If(mInterval = 0, 1, TABLETIME(mInterval)))
        PutSettings(r, 24)
        Return r
    End Function

    Private Function Data1msFrame() As Byte()
        Dim r(FRAME1M_LEN - 1) As Byte
        r(0) = EC_MDATA1M
        PutTime(r, 2)
        r(7) = CByte(mPreset And &HFF)
        For i As Integer = 0 To 9
            PutReading(r, 8 + i * 16, 1)
        Next
        PutSettings(r, 168)
        Return r
    End Function

    ''' <summary>The values of the stop answer and of EC_SUMMARY (same offsets).</summary>
    Private Function SummaryFrame(code As Byte) As Byte()
        Dim r() As Byte = NewFrame(code)
        Put16(r, 2, mAmpMax)
        Put16(r, 4, AmpAverage())
        Put16(r, 6, AmpVariation())
        Put48(r, 8, mEngMax)
        Put48(r, 14, mEngTotal)
        Put16(r, 20, mRmsMax)
        Put32(r, 22, mRmsTotal)
        r(26) = mApportion                  ' energy apportion
        r(27) = mApportion                  ' RMS apportion
        r(28) = CByte((mHpfGain >> 4) And &HF)
        r(29) = CByte(mLpf And &HF)
        Return r
    End Function

    ''' <summary>
    ''' Threshold results against the two targets of the preset's PLUS1 block. Only the summary
    ''' targets (row codes 5-11) are judged; others give row code 0. Result 1 means the value
    ''' reached the threshold.
    ''' </summary>
    Private Function ThresFrame() As Byte()
        Dim r() As Byte = NewFrame(EC_THRES)
        Dim blk() As Byte = mPlus1(Math.Max(0, Math.Min(8, mPreset)))
        PutThres(r, 2, blk(4), Get32(blk, 7))
        PutThres(r, 10, blk(13), Get32(blk, 16))
        Return r
    End Function

    Private Sub PutThres(r() As Byte, ofs As Integer, target As Byte, limit As Long)
        If target < 5 OrElse target > 11 Then Return
        r(ofs) = target
        Put48(r, ofs + 1, limit)
        r(ofs + 7) = CByte(If(SummaryValue(target) >= limit, 1, 0))
    End Sub

    Private Function SummaryValue(target As Integer) As Long
        Select Case target
            Case 5 : Return mAmpMax
            Case 6 : Return AmpAverage()
            Case 7 : Return AmpVariation()
            Case 8 : Return mEngMax
            Case 9 : Return mEngTotal
            Case 10 : Return mRmsMax
            Case Else : Return mRmsTotal
        End Select
    End Function

    Private Function AmpAverage() As Integer
        If mCount = 0 Then Return 0
        Return CInt(mAmpSum / mCount)
    End Function

    ''' <summary>Standard deviation of the amplitude.</summary>
    Private Function AmpVariation() As Integer
        If mCount = 0 Then Return 0
        Dim m As Double = mAmpSum / mCount
        Return CInt(Math.Sqrt(Math.Max(0, mAmpSumSq / mCount - m * m)))
    End Function
#End Region

#Region "State, clock and sensor replies"
    Private Function StateFrame() As Byte()
        Dim r() As Byte = NewFrame(EC_STATE)
        ' The simulated PIO input shows as input bit 0.
        r(2) = CByte((Inputs Or If(Pio, 1, 0)) And &HFF)
        r(3) = CByte(If(mMeasuring, 1, 0) Or If(mLogging, 2, 0))
        r(4) = CByte(Errors And &HFF)
        r(5) = CByte(mPlus3(3) And &HF)
        r(6) = mPlus3(4)
        ' SD use grows by a tenth of a percent for every 1000 logged readings.
        Put16(r, 7, CInt(Math.Min(1000, SdUsedBase + mLoggedRows \ 1000)))
        Return r
    End Function

    Private Function UnitNow() As DateTime
        Return DateTime.Now + mClockOffset
    End Function

    Private Sub SetClock(f() As Byte)
        Try
            Dim t As New DateTime(2000 + f(15), f(13), f(11), f(7), f(5), f(3))
            mClockOffset = t - DateTime.Now
            Note($"clock set to {t:yyyy-MM-dd HH:mm:ss}")
        Catch ex As ArgumentException
            Note("time write with an invalid date ignored")
        End Try
    End Sub

    Private Function TimeFrame() As Byte()
        Dim t As DateTime = UnitNow()
        Dim r() As Byte = NewFrame(EC_TIME)
        r(3) = CByte(t.Second)
        r(5) = CByte(t.Minute)
        r(7) = CByte(t.Hour)
        r(9) = CByte(t.DayOfWeek)
        r(11) = CByte(t.Day)
        r(13) = CByte(t.Month)
        r(15) = CByte(t.Year Mod 100)
        Return r
    End Function

    ''' <summary>Signal level of a sensor axis: a slow drift that differs per axis.</summary>
    Private Function SensorLevel(axis As Integer) As Integer
        Dim t As Double = DateTime.Now.TimeOfDay.TotalSeconds
        Return CInt(1500 + 200 * axis + 100 * Math.Sin(2 * Math.PI * t / 60.0) + mRnd.Next(-10, 11))
    End Function

    Private Function SensorFrame() As Byte()
        Dim r() As Byte = NewFrame(EC_SENSOR)
        r(2) = mSensorFlag
        Put16(r, 4, mSensorRef(mSensorAxis))
        Dim rec() As Integer = mSensorRec(mSensorAxis)
        For i As Integer = 0 To 9
            Put16(r, 6 + i * 2, rec(i))
        Next
        r(26) = CByte(mSensorAxis)
        Return r
    End Function

    ''' <summary>Where the unit sends over LAN.</summary>
    Public Function PcEndPoint() As IPEndPoint
        Return mSendTo
    End Function

    ''' <summary>The PC address from the odd bytes 3, 5, 7, 9 of COMM2 and the port from 18-19.</summary>
    Private Function Comm2EndPoint() As IPEndPoint
        Dim a() As Byte = {mComm2(3), mComm2(5), mComm2(7), mComm2(9)}
        Return New IPEndPoint(New IPAddress(a), Get16(mComm2, 18))
    End Function
#End Region

#Region "Sending and byte helpers"
    ''' <summary>A 33-byte frame with the code in byte 0 and the version in byte 31.</summary>
    Private Function NewFrame(code As Byte) As Byte()
        Dim r(FRAME_LEN - 1) As Byte
        r(0) = code
        r(31) = Version
        Return r
    End Function

    Private Function Copy(blk() As Byte) As Byte()
        Dim r() As Byte = CType(blk.Clone(), Byte())
        r(31) = Version
        Return r
    End Function

    ''' <summary>Sets the check byte and sends; prints the frame unless quiet.</summary>
    Private Sub Send(r() As Byte, Optional quiet As Boolean = False)
        r(r.Length - 1) = CheckByte(r)
        If Not quiet Then Program.Log("TX", r)
        SendRaw(r)
    End Sub

    Private Sub Note(text As String)
        Program.Log("NOTE " & text)
    End Sub

    ''' <summary>255 minus the low byte of the sum of bytes 1 to Length-2.</summary>
    Public Shared Function CheckByte(b() As Byte) As Byte
        Dim sum As Integer = 0
        For i As Integer = 1 To b.Length - 2
            sum += b(i)
        Next
        Return CByte(255 - (sum And &HFF))
    End Function

    Private Shared Sub Put16(b() As Byte, ofs As Integer, v As Long)
        b(ofs) = CByte((v >> 8) And &HFF)
        b(ofs + 1) = CByte(v And &HFF)
    End Sub

    Private Shared Sub Put32(b() As Byte, ofs As Integer, v As Long)
        For i As Integer = 0 To 3
            b(ofs + i) = CByte((v >> (8 * (3 - i))) And &HFF)
        Next
    End Sub

    Private Shared Sub Put48(b() As Byte, ofs As Integer, v As Long)
        For i As Integer = 0 To 5
            b(ofs + i) = CByte((v >> (8 * (5 - i))) And &HFF)
        Next
    End Sub

    Private Shared Function Get16(b() As Byte, ofs As Integer) As Integer
        Return b(ofs) * 256 + b(ofs + 1)
    End Function

    Private Shared Function Get32(b() As Byte, ofs As Integer) As Long
        Return ((CLng(b(ofs)) * 256 + b(ofs + 1)) * 256 + b(ofs + 2)) * 256 + b(ofs + 3)
    End Function

    ''' <summary>An address as four 16-bit pairs, each octet in the odd (low) byte.</summary>
    Private Shared Sub PutAddr(b() As Byte, ofs As Integer, a As IPAddress)
        Dim o() As Byte = a.GetAddressBytes()
        For i As Integer = 0 To 3
            b(ofs + 2 * i) = 0
            b(ofs + 2 * i + 1) = o(i)
        Next
    End Sub
#End Region

End Class
