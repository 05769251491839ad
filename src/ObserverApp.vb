' Two transports behind the Conn base class, one over UDP on a LAN and one over a serial port,
' each able to open, close, send, drain and receive byte buffers. A failed send or receive calls
' Close, so IsOpen turns false until Open runs again. The LAN sender reopens its sockets when
' IpAddr, SendPort or RecvPort no longer match the live endpoints. The serial receiver builds
' frames of mApp.RxAELEN bytes and slides forward one byte at a time until CheckSum accepts one.
Option Strict Off
Option Explicit On

Imports System.IO.Ports
Imports System.Net.Sockets

Public Class ConnLan
    Inherits Conn

    Public IpAddr As String
    Public SendPort As Integer
    Public RecvPort As Integer

    Protected mSendClient As UdpClient
    Protected mRecvClient As UdpClient
    Protected mLocalEP As System.Net.IPEndPoint
    Protected mRemoteEP As System.Net.IPEndPoint

    Public Overrides ReadOnly Property IsOpen As Boolean
        Get
            ' Close sets both clients to Nothing, so a half-built pair after a failed Open never
            ' counts as open.
            Return mSendClient IsNot Nothing AndAlso mRecvClient IsNot Nothing
        End Get
    End Property

    Protected Overrides Function Open() As Boolean
        ' Closing first disposes any earlier sockets before new ones replace them.
        Close()

        Try
            mSendClient = New UdpClient(Me.IpAddr, Me.SendPort)
            ' Receiving listens on every local interface at RecvPort, while sending uses a
            ' separate client connected to IpAddr and SendPort.
            mLocalEP = New System.Net.IPEndPoint(System.Net.IPAddress.Any, Me.RecvPort)
            mRecvClient = New UdpClient(mLocalEP)
        Catch ex As Exception
            Close()
            Return False
        End Try
        Return True
    End Function

    Protected Overrides Sub Close()
        Try
            If mSendClient IsNot Nothing Then mSendClient.Dispose()
        Catch
        End Try
        Try
            If mRecvClient IsNot Nothing Then mRecvClient.Dispose()
        Catch
        End Try
        mSendClient = Nothing
        mRecvClient = Nothing
    End Sub

    Protected Overrides Function Send(buf() As Byte) As Boolean
        If Not IsOpen Then Return False
        Dim remoteEP = CType(mSendClient.Client.RemoteEndPoint, System.Net.IPEndPoint)
        Dim remoteAddr = remoteEP.Address.ToString()
        ' The public fields can change while the sockets are open, so the live endpoints are
        ' compared with them and Open runs again on any difference.
        If remoteAddr <> Me.IpAddr OrElse remoteEP.Port <> SendPort OrElse mLocalEP.Port <> RecvPort Then
            If Not Open() Then Return False
        End If
        Try
            mSendClient.Send(buf, buf.Length)
        Catch ex As Exception
            Close()
            Return False
        End Try
        Return True
    End Function

    Protected Overrides Sub Clear()
        If Not IsOpen Then Return
        ' Every pending datagram is read and thrown away, leaving nothing stale for Recv.
        While mRecvClient.Available > 0
            mRecvClient.Receive(mRemoteEP)
        End While
    End Sub

    Protected Overrides Function Recv() As Byte()
        Try
            If Not IsOpen Then Return Nothing
            If mRecvClient.Available = 0 Then Return Nothing
            Dim data = mRecvClient.Receive(mRemoteEP)
            Dim ips = mRemoteEP.Address.ToString()
            mApp.IpNum = Val(ips.Substring(ips.LastIndexOf("."c) + 1))
            Return data
        Catch
            Close()
            Return Nothing
        End Try
    End Function
End Class

Public Class ConnUsb
    Inherits Conn

    Public PortName As String
    Protected mPort As SerialPort
    ' Bytes read but not yet a whole frame; they wait here for the rest.
    Private dataAll As New List(Of Byte)

    Public Overrides ReadOnly Property IsOpen As Boolean
        Get
            Return mPort IsNot Nothing AndAlso mPort.IsOpen
        End Get
    End Property

    Protected Overrides Function Open() As Boolean
        Close()

        Dim ports() As String = SerialPort.GetPortNames()
        ' Open fails without raising an error when the named port is not currently present.
        If Array.IndexOf(ports, PortName) < 0 Then
            Return False
        End If
        Try
            mPort = New SerialPort With {
                .PortName = PortName,
                .BaudRate = 115200,
                .ReadBufferSize = 128 * 1024,
                .WriteBufferSize = 128 * 1024,
                .ReadTimeout = 1000,
                .WriteTimeout = 1000
            }

            If mPort IsNot Nothing Then mPort.Open()
            ' Bytes left over from before opening are discarded so they cannot join the first
            ' frame.
            If mPort IsNot Nothing Then mPort.DiscardOutBuffer()
            If mPort IsNot Nothing Then mPort.DiscardInBuffer()
        Catch ex As Exception
            Close()
            Return False
        End Try

        Return mPort IsNot Nothing
    End Function

    Protected Overrides Sub Close()
        ' Partial frame bytes are dropped, so after a reopen each frame is built from scratch.
        dataAll.Clear()
        If mPort IsNot Nothing Then
            Try
                mPort.Dispose()
            Catch
            End Try
            mPort = Nothing
        End If
    End Sub

    Protected Overrides Function Send(buf() As Byte) As Boolean
        ' A PortName change while open makes Send fail until Open is called again, because this
        ' transport does not reopen by itself.
        If Not IsOpen OrElse mPort.PortName <> PortName Then Return False
        Try
            mPort.Write(buf, 0, buf.Length)
        Catch ex As Exception
            Close()
            Return False
        End Try
        Return True
    End Function

    Protected Overrides Function Recv() As Byte()
        If Not IsOpen Then Return Nothing

        Try
            Do
                ' len is the number of bytes still missing from a whole frame, so with RxAELEN of
                ' 20 and 5 bytes buffered it reads 15.
                Dim len As Integer = mApp.RxAELEN - dataAll.Count
                ' Nothing is read until the missing bytes are buffered, so Read does not wait on
                ' its timeout; the bytes already read wait for the next call.
                If mPort.BytesToRead < len Then
                    Exit Do
                End If
                Dim dataRecv(len - 1) As Byte

                mPort.Read(dataRecv, 0, len)
                dataAll.AddRange(dataRecv)

                Dim data = dataAll.ToArray()

                If Not CheckSum(data) Then
                    ' When the checksum fails, the oldest byte is dropped and the loop tries
                    ' again, sliding the window to find a frame boundary; the next pass then needs
                    ' just one more byte.
                    dataAll.RemoveAt(0)
                    Continue Do
                End If

                ' The buffer is emptied before returning, so the next frame starts fresh.
                dataAll.Clear()
                Return data
            Loop
        Catch ex As Exception
            Close()
            Return Nothing
        End Try

        Return Nothing
    End Function

    Protected Overrides Sub Clear()
        If Not IsOpen Then Return
        Try
            ' Only the port's own input buffer is discarded here; dataAll keeps any partial frame.
            mPort.DiscardInBuffer()
        Catch ex As Exception
            Close()
        End Try
    End Sub

End Class
