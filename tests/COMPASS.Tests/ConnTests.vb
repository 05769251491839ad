Imports System.Collections.Concurrent
Imports System.Threading
Imports COMPASS

''' <summary>A Conn over an in-memory link, so that Conn's own rules can be driven.</summary>
Friend Class MemoryConn
    Inherits Conn
    ''' <summary>
    ''' Keeps a clone of each buffer given to Send, added under a lock on the list, so later changes
    ''' to the caller's array do not alter what the tests compare.
    ''' </summary>
    Public ReadOnly Sent As New List(Of Byte())
    ''' <summary>
    ''' Frames the test puts here are handed out one per Recv call, in the order they were queued.
    ''' </summary>
    Public ReadOnly Incoming As New ConcurrentQueue(Of Byte())
    ''' <summary>
    ''' Set to False to make every Send report failure while still recording the buffer.
    ''' </summary>
    Public SendOk As Boolean = True
    ''' <summary>
    ''' Counted with Interlocked on each Recv, so a test can see from outside whether the receive
    ''' loop is still polling.
    ''' </summary>
    Public RecvCalls As Integer
    Private mOpen As Boolean

    Public Overrides ReadOnly Property IsOpen As Boolean
        Get
            Return mOpen
        End Get
    End Property
    ''' <summary>
    ''' Opening never fails here; it only sets the flag that IsOpen reports.
    ''' </summary>
    Protected Overrides Function Open() As Boolean
        mOpen = True
        Return True
    End Function
    Protected Overrides Sub Close()
        mOpen = False
    End Sub
    Protected Overrides Function Send(buf() As Byte) As Boolean
        SyncLock Sent
            Sent.Add(CType(buf.Clone(), Byte()))
        End SyncLock
        Return SendOk
    End Function
    ''' <summary>
    ''' Never waits: it returns the next queued frame, or Nothing when the queue is empty.
    ''' </summary>
    Protected Overrides Function Recv() As Byte()
        Interlocked.Increment(RecvCalls)
        Dim f As Byte() = Nothing
        Incoming.TryDequeue(f)
        Return f
    End Function
    ''' <summary>
    ''' Nothing to clear, so frames the test queued in Incoming are left in place.
    ''' </summary>
    Protected Overrides Sub Clear()
    End Sub
End Class

''' <summary>The LAN link with its receiving socket in view.</summary>
Friend Class ProbeLan
    Inherits ConnLan
    ''' <summary>
    ''' Exposes the base class's mRecvClient so a test can compare the receiving socket by reference
    ''' before and after a send.
    ''' </summary>
    Public ReadOnly Property RecvClient As Net.Sockets.UdpClient
        Get
            Return mRecvClient
        End Get
    End Property
End Class

Public Class ConnTests
    ''' <summary>
    ''' Each test starts from a new mApp.pSys, because the standard-state test reads and sets its
    ''' StdState.
    ''' </summary>
    Public Sub New()
        mApp.pSys = New ClsVar()
    End Sub

    ''' <summary>
    ''' Polls cond every 10 ms and returns False once ms milliseconds pass without it holding, so a
    ''' failed wait ends the test instead of hanging it.
    ''' </summary>
    Private Shared Function Until(cond As Func(Of Boolean), Optional ms As Integer = 8000) As Boolean
        Dim sw = Stopwatch.StartNew()
        While Not cond()
            If sw.ElapsedMilliseconds > ms Then Return False
            Thread.Sleep(10)
        End While
        Return True
    End Function

    ''' <summary>
    ''' Builds a &amp;H7 reply with the version in byte 13 and the name in ASCII from byte 16.
    ''' </summary>
    Private Shared Function AskReply(version As Byte, name As String) As Byte()
        Dim f = FakeUnit.Frame(&H7)
        f(13) = version
        Text.Encoding.ASCII.GetBytes(name).CopyTo(f, 16)
        ' The check byte is recomputed into byte 32 only after every other field is written;
        ' setting it earlier would leave a frame that fails the check.
        f(32) = FakeUnit.CheckByte(f)
        Return f
    End Function

    <Fact>
    Public Sub LanConnectsAsksTheVersionAndReconnectsAfterTheUnitWasGone()
        ' The unit's ports in the FakeUnit calls below are these two numbers: it receives on
        ' SendPort and answers to RecvPort.
        Dim c As New ProbeLan With {.Type = ConnType.LAN, .IpAddr = "127.0.0.1", .SendPort = 10452, .RecvPort = 10453}
        Dim rsp As Byte() = Nothing
        Using unit As New FakeUnit(10452, 10453)
            ' Only &H7 frames get an answer; every other frame gets Nothing.
            unit.Reply = Function(f) If(f(0) = &H7, AskReply(3, "ABC"), Nothing)
            c.Connect()
            Assert.True(Until(Function() c.GetResponse(&H7, rsp)))
            Assert.Equal(3, rsp(13))
            Assert.Equal(AscW("A"c), rsp(16))
            Assert.True(c.IsOpen)
            ' A send with the ports unchanged keeps the receiving socket and what waits in it.
            Dim recv = c.RecvClient
            c.RequestState()
            Assert.Same(recv, c.RecvClient)
        End Using
        ' With the unit gone the sends fail and the loop opens the link again and again.
        For i = 1 To 4
            c.RequestState()
            Thread.Sleep(50)
        Next
        Using unit As New FakeUnit(10452, 10453)
            ' Until calls RequestState on every poll, so the test passes as soon as any one
            ' request after the restart is answered.
            unit.Reply = Function(f) If(f(0) = &H6, FakeUnit.Frame(&H6, 0, 1), Nothing)
            Assert.True(Until(Function()
                                  c.RequestState()
                                  Thread.Sleep(50)
                                  Return c.GetResponse(&H6, rsp)
                              End Function))
            Assert.Equal(1, rsp(3))
        End Using
        c.Disconnect()
        Assert.False(c.IsOpen)
    End Sub

    <Fact>
    Public Sub UsbConnectsThroughAPtyAndResynchronisesAfterABadCheckByte()
        ' Both link paths are deleted first, so the File.Exists wait sees the links made by this
        ' socat run and not ones left behind.
        Dim unitTty = "/tmp/compass-test-unit-tty"
        File.Delete("/dev/ttyUSB7")
        File.Delete(unitTty)
        ' socat joins two raw ptys: ConnUsb opens /dev/ttyUSB7, and the test plays the unit on the
        ' other end.
        Using socat = Process.Start(New ProcessStartInfo("socat", $"pty,raw,echo=0,link=/dev/ttyUSB7 pty,raw,echo=0,link={unitTty}") With {.UseShellExecute = False})
            Try
                Assert.True(Until(Function() File.Exists("/dev/ttyUSB7") AndAlso File.Exists(unitTty)))
                ' Separate read and write streams with a one-byte buffer are opened on the unit's
                ' end, so each write reaches the pty without waiting for a buffer to fill.
                Using fromPc As New FileStream(unitTty, FileMode.Open, FileAccess.Read, FileShare.ReadWrite, 1),
                      toPc As New FileStream(unitTty, FileMode.Open, FileAccess.Write, FileShare.ReadWrite, 1)
                    Dim c As New ConnUsb With {.Type = ConnType.USB, .PortName = "/dev/ttyUSB7"}
                    c.Connect()
                    Dim ask(22) As Byte
                    ' A pty read can return fewer bytes than asked for, so the loop keeps reading
                    ' until the whole 23-byte frame the PC sent first has arrived.
                    Dim read = Tasks.Task.Run(Sub()
                                            Dim n = 0
                                            While n < 23
                                                n += fromPc.Read(ask, n, 23 - n)
                                            End While
                                        End Sub)
                    Assert.True(read.Wait(10000), "no EC_ASK")
                    Assert.Equal(&H7, ask(0))
                    Assert.Equal(FakeUnit.CheckByte(ask), ask(22))
                    Assert.True(Until(Function() c.IsOpen), "not open")

                    Dim reply = AskReply(2, "USB")
                    ' Three noise bytes come before the reply, the first being &H60. The test
                    ' expects the reply to be found intact and no &H60 answer to appear.
                    Dim noisy = {CByte(&H60), CByte(1), CByte(2)}.Concat(reply).ToArray()
                    toPc.Write(noisy, 0, noisy.Length)
                    toPc.Flush()
                    Dim rsp As Byte() = Nothing
                    Assert.True(Until(Function() c.GetResponse(&H7, rsp)))
                    Assert.Equal(reply, rsp)
                    Assert.False(c.GetResponse(&H60, rsp))

                    ' A frame cut after a bad byte is completed by the byte that comes later.
                    Dim touch = FakeUnit.Frame(&H30, 1, 2)
                    ' A stray &H11 is followed by all but the last byte of the &H30 frame. After a
                    ' 300 ms pause the last byte is sent, and the whole frame must still be
                    ' recognised.
                    Dim head = {CByte(&H11)}.Concat(touch.Take(32)).ToArray()
                    toPc.Write(head, 0, head.Length)
                    toPc.Flush()
                    Thread.Sleep(300)
                    toPc.Write(touch, 32, 1)
                    toPc.Flush()
                    Assert.True(Until(Function() c.GetResponse(&H30, rsp)))
                    Assert.Equal(touch, rsp)
                    c.Disconnect()
                    Assert.False(c.IsOpen)
                End Using
            Finally
                ' Kill is in Finally so socat does not outlive a failed assertion.
                socat.Kill()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub SendCommandWritesTheCheckByte()
        Dim c As New MemoryConn()
        Dim buf(22) As Byte
        buf(0) = &H50
        buf(1) = &HFF
        buf(2) = &H35
        c.SendCommand(buf)
        ' SendCommand writes the check byte into byte 22 of the caller's own buffer, and the
        ' recorded copy must equal that buffer.
        Assert.Equal(CByte(&HCB), buf(22))
        Assert.Equal(buf, c.Sent.Single())
    End Sub

    <Fact>
    Public Sub EachAnswerIsHandedOutOnceAndTheOtherCodeIsTheFallback()
        Dim c As New MemoryConn()
        Dim a = FakeUnit.Frame(&H60, 1)
        Dim rsp As Byte() = Nothing
        c.SetResponse(&H60, a)
        Assert.True(c.GetResponse(&H60, rsp))
        Assert.Same(a, rsp)
        Assert.False(c.GetResponse(&H60, rsp))

        c.SetResponse(&H60, a)
        ' Asking with &HE0 finds the &H60 answer without taking it. Only asking with &H60 removes
        ' it, after which &HE0 finds nothing.
        Assert.True(c.GetResponse(&HE0, rsp))
        Assert.True(c.GetResponse(&HE0, rsp))
        Assert.Same(a, rsp)
        Assert.True(c.GetResponse(&H60, rsp))
        Assert.False(c.GetResponse(&HE0, rsp))
    End Sub

    <Fact>
    Public Sub SendingClearsOldAnswersAndAFailedSendPutsThemBack()
        Dim c As New MemoryConn()
        Dim a = FakeUnit.Frame(&H60, 1)
        Dim rsp As Byte() = Nothing
        c.SetResponse(&H60, a)
        ' A successful send drops the answers stored before it. With SendOk False, the stored
        ' answer is still there afterwards.
        c.SendCommand(FakeUnit.Frame(&HE0).Take(23).ToArray())
        Assert.False(c.GetResponse(&H60, rsp))

        c.SetResponse(&H60, a)
        c.SendOk = False
        c.SendCommand(FakeUnit.Frame(&HE0).Take(23).ToArray())
        Assert.True(c.GetResponse(&H60, rsp))
        Assert.Same(a, rsp)
    End Sub

    <Fact>
    Public Sub DataFramesGoToTheMeasurementQueueAndAnswersToTheTable()
        Dim c As New MemoryConn()
        ' The &H74 frame must land in the measurement queue and not in the answer table. Waiting
        ' for the &H60 answer queued behind it ensures both frames were received before checking.
        Dim data = FakeUnit.Frame(&H74, 0, 5)
        c.Incoming.Enqueue(data)
        c.Incoming.Enqueue(FakeUnit.Frame(&H60, 9))
        c.Connect()
        Dim rsp As Byte() = Nothing
        Assert.True(Until(Function() c.GetResponse(&H60, rsp)))
        Dim meas As Byte() = Nothing
        Assert.True(c.GetMeas(meas))
        Assert.Same(data, meas)
        Assert.False(c.GetMeas(meas))
        Assert.False(c.GetResponse(&H74, rsp))

        c.AddMeas(data)
        c.ClearMeas()
        Assert.False(c.GetMeas(meas))
        c.Disconnect()
    End Sub

    <Fact>
    Public Sub TheStandardTypeFollowsItsStateFromStartLoggingAndStopAnswers()
        ' For TypeEO 0, the &H70 and &H73 frames are expected to leave StdState at 3; for type 1,
        ' at 0. A later &H72 brings it back to 0 in both cases.
        For Each type In {0, 1}
            mApp.TypeEO = type
            mApp.pSys.StdState = 0
            Dim c As New MemoryConn()
            c.Incoming.Enqueue(FakeUnit.Frame(&H70))
            c.Incoming.Enqueue(FakeUnit.Frame(&H73, 1))
            c.Connect()
            ' The wait needs both an empty queue and extra Recv calls, so the loop has gone past
            ' the queued frames and not merely taken them.
            Assert.True(Until(Function() c.Incoming.IsEmpty AndAlso c.RecvCalls > 4))
            Assert.Equal(If(type = 0, 3, 0), CInt(mApp.pSys.StdState))
            c.Incoming.Enqueue(FakeUnit.Frame(&H72))
            Assert.True(Until(Function() c.Incoming.IsEmpty AndAlso c.RecvCalls > 8))
            Thread.Sleep(20)
            Assert.Equal(0, CInt(mApp.pSys.StdState))
            c.Disconnect()
        Next
    End Sub

    <Fact>
    Public Sub StopProcessEndsTheLoopEvenRightAfterTheStart()
        ' StopProcess right after Connect must stop polling: the Recv count may not change over
        ' the next 100 ms. Connect must then work again, and Disconnect must stop polling the same
        ' way.
        Dim c As New MemoryConn()
        c.Connect()
        c.StopProcess()
        Dim calls = c.RecvCalls
        Thread.Sleep(100)
        Assert.Equal(calls, c.RecvCalls)

        c.Connect()
        Assert.True(Until(Function() c.IsOpen AndAlso c.RecvCalls > 0))
        c.Disconnect()
        Assert.False(c.IsOpen)
        calls = c.RecvCalls
        Thread.Sleep(100)
        Assert.Equal(calls, c.RecvCalls)
        Assert.False(c.IsOpen)
    End Sub
End Class
