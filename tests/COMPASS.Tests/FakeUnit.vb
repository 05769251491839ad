Imports System.Net
Imports System.Net.Sockets
Imports System.Collections.Concurrent

''' <summary>
''' Acts as the sensor unit on loopback UDP for the tests: records every frame the program sends
''' and answers with what Reply returns for it (Nothing: no answer).
''' </summary>
Friend Class FakeUnit
    Implements IDisposable

    Public ReadOnly Received As New ConcurrentQueue(Of Byte())
    Public Reply As Func(Of Byte(), Byte()) = Function(f) Nothing
    Private ReadOnly mUdp As UdpClient
    Private ReadOnly mPc As IPEndPoint
    Private mStop As Boolean

    Public Sub New(Optional unitPort As Integer = 10442, Optional pcPort As Integer = 10443)
        mUdp = New UdpClient(New IPEndPoint(IPAddress.Loopback, unitPort))
        mPc = New IPEndPoint(IPAddress.Loopback, pcPort)
        Dim t As New Threading.Thread(AddressOf Run) With {.IsBackground = True}
        t.Start()
    End Sub

    Private Sub Run()
        While Not mStop
            Try
                Dim from As New IPEndPoint(IPAddress.Any, 0)
                Dim f = mUdp.Receive(from)
                Received.Enqueue(f)
                Dim r = Reply(f)
                If r IsNot Nothing Then Send(r)
            Catch ex As Exception
                If mStop Then Return
            End Try
        End While
    End Sub

    ''' <summary>Sends a frame to the program, with its check byte.</summary>
    Public Sub Send(f As Byte())
        f(f.Length - 1) = CheckByte(f)
        mUdp.Send(f, f.Length, mPc)
    End Sub

    ''' <summary>Frames received so far whose command byte is code.</summary>
    Public Function Count(code As Integer) As Integer
        Return Received.Where(Function(f) f(0) = code).Count()
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        mStop = True
        mUdp.Close()
    End Sub

    Public Shared Function CheckByte(f As Byte()) As Byte
        Dim sum = 0
        For i = 1 To f.Length - 2
            sum += f(i)
        Next
        Return CByte(255 - (sum And &HFF))
    End Function

    ''' <summary>One EC_MDATA reading as the unit streams it (interval index 1, gain 2, HPF 1, LPF 7).</summary>
    Public Shared Function Data(amp As Integer, Optional preset As Byte = 0, Optional logging As Boolean = False,
                                Optional energy As Long = 1000, Optional rms As Integer = 100, Optional counts As Integer = 7) As Byte()
        Dim t = DateTime.Now
        Dim f = Frame(&H74, CByte(t.Millisecond >> 8), CByte(t.Millisecond And &HFF), CByte(t.Second), CByte(t.Minute), CByte(t.Hour), preset,
                      CByte(amp >> 8), CByte(amp And &HFF), 0, 0, CByte(energy >> 24), CByte((energy >> 16) And &HFF), CByte((energy >> 8) And &HFF), CByte(energy And &HFF),
                      CByte(rms >> 8), CByte(rms And &HFF), 0, 0, 0, 0, CByte(counts >> 8), CByte(counts And &HFF),
                      1, CByte(If(logging, &H10, 0)), 0, &H12, 0, &H71, 0, 1)
        f(32) = CheckByte(f)
        Return f
    End Function

    ''' <summary>A 33-byte frame with the given code and bytes from offset 2.</summary>
    Public Shared Function Frame(code As Byte, ParamArray data As Byte()) As Byte()
        Dim f(32) As Byte
        f(0) = code
        Array.Copy(data, 0, f, 2, data.Length)
        f(32) = CheckByte(f)
        Return f
    End Function
End Class
