'===============================================================================
' UnitStandIn: a stand-in for the acoustic-emission sensor unit, a device we
' do not have. It speaks the link protocol the COMPASS program uses (src/Conn.vb,
' src/ObserverApp.vb) over UDP or over a serial port, keeps the unit's state (settings
' blocks, clock, inputs, errors, measurement) and answers from that state.
'
' Usage: mono UnitStandIn.exe [options]
'   --port N          UDP port the unit listens on at 127.0.0.1 (default 10342)
'   --pc-addr A       PC address the unit sends to, start value of COMM2 (default 127.0.0.1)
'   --pc-port N       PC port the unit sends to, start value of COMM2 (default 10343)
'   --tty PATH        serve the USB link on this serial device (e.g. /tmp/unit-tty, the
'                     unit's end of a socat pty pair) instead of UDP: SerialPort at 115200,
'                     or the device opened as a file when Mono cannot open a pty
'   --version N       firmware version: EC_ASK byte 13 and byte 31 of replies (default 1)
'   --name TEXT       name in the EC_ASK reply, at most 14 characters (default STANDIN)
'   --inputs N        the 8 input bits in EC_STATE byte 2 (default 0)
'   --errors N        error bits in EC_STATE byte 4 (default 0): 1 under voltage, 2 over
'                     voltage, 4 cable disconnected, 8 cable short, 16 no SD, 32 SD full,
'                     64 filter setting
'   --trigger pc|pio  measurement trigger, start value of PLUS3 (default pc)
'   --pio on|off      simulated PIO input (default off); with the PIO trigger the unit
'                     measures (preset 1) while it is on. It also shows as input bit 0.
'   --sd-used N       SD card use in tenths of a percent at start (default 0); it grows by
'                     one for every 1000 readings logged
'   --help            print this list
'
' Lines on stdin change the state while running:
'   errors N | inputs N | pio on | pio off | sd-used N | quit
'
' Output: one line per frame received ("RX" and hex) and per frame sent ("TX"), except
' EC_STATE replies and measurement data, and "NOTE" lines for what the unit did.
'===============================================================================
Option Strict Off
Option Explicit On

Imports System.Collections.Concurrent
Imports System.IO.Ports
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

Module Program

    Private mUnit As Unit
    Private mUdp As UdpClient
    Private mPort As SerialPort
    ' The serial link as streams: the SerialPort's BaseStream, or plain files on the device.
    Private mSerIn As IO.Stream
    Private mSerOut As IO.Stream
    Private ReadOnly mSerChunks As New ConcurrentQueue(Of Byte())
    Private mSerError As String = Nothing
    Private ReadOnly mStdin As New ConcurrentQueue(Of String)
    Private mQuit As Boolean = False

    ' Serial input not yet taken as frames, and when it last grew.
    Private ReadOnly mSerBuf As New List(Of Byte)
    Private ReadOnly mIdle As Stopwatch = Stopwatch.StartNew()

    ' Command codes the PC sends (bit 7 cleared); its frames are 23 bytes, the start frame 13.
    Private ReadOnly KNOWN_CODES() As Byte = {&H6, &H7, &H8, &H20, &H30, &H50, &H52, &H60, &H62, &H64, &H66, &H70, &H72, &H73}

    Function Main(args() As String) As Integer
        Dim unitPort As Integer = 10342
        Dim pcAddr As IPAddress = IPAddress.Loopback
        Dim pcPort As Integer = 10343
        Dim tty As String = Nothing
        Dim version As Integer = 1
        Dim name As String = "STANDIN"
        Dim inputs As Integer = 0
        Dim errors As Integer = 0
        Dim triggerPc As Boolean = True
        Dim pio As Boolean = False
        Dim sdUsed As Integer = 0

        Try
            Dim i As Integer = 0
            While i < args.Length
                Dim opt As String = args(i)
                If opt = "--help" OrElse opt = "-h" Then
                    PrintHelp()
                    Return 0
                End If
                If i + 1 >= args.Length Then Throw New ArgumentException($"{opt} needs a value")
                Dim v As String = args(i + 1)
                Select Case opt
                    Case "--port" : unitPort = ParseNum(v)
                    Case "--pc-addr" : pcAddr = IPAddress.Parse(v)
                    Case "--pc-port" : pcPort = ParseNum(v)
                    Case "--tty" : tty = v
                    Case "--version" : version = ParseNum(v) And &HFF
                    Case "--name" : name = v
                    Case "--inputs" : inputs = ParseNum(v) And &HFF
                    Case "--errors" : errors = ParseNum(v) And &HFF
                    Case "--trigger"
                        If v <> "pc" AndAlso v <> "pio" Then Throw New ArgumentException("--trigger takes pc or pio")
                        triggerPc = (v = "pc")
                    Case "--pio" : pio = ParseOnOff(v)
                    Case "--sd-used" : sdUsed = ParseNum(v)
                    Case Else
                        Throw New ArgumentException($"unknown option {opt}")
                End Select
                i += 2
            End While
        Catch ex As Exception
            Console.Error.WriteLine("UnitStandIn: " & ex.Message)
            PrintHelp()
            Return 2
        End Try

        mUnit = New Unit(unitPort, pcAddr, pcPort, triggerPc) With {
            .Version = CByte(version),
            .Name = name,
            .Inputs = inputs,
            .Errors = errors,
            .Pio = pio,
            .SdUsedBase = sdUsed,
            .IsLan = (tty Is Nothing)
        }

        Try
            If tty Is Nothing Then
                mUdp = New UdpClient(New IPEndPoint(IPAddress.Loopback, unitPort))
                mUnit.SendRaw = Sub(r As Byte()) SendUdp(r)
                Log($"NOTE LAN: listening on 127.0.0.1:{unitPort}, sending to {mUnit.PcEndPoint()}")
            Else
                OpenSerial(tty)
                mUnit.SendRaw = Sub(r As Byte())
                                    mSerOut.Write(r, 0, r.Length)
                                    mSerOut.Flush()
                                End Sub
                Dim serReader As New Thread(AddressOf ReadSerial) With {.IsBackground = True}
                serReader.Start()
            End If
        Catch ex As Exception
            Console.Error.WriteLine("UnitStandIn: cannot open the link: " & ex.Message)
            Return 1
        End Try

        Dim reader As New Thread(AddressOf ReadStdin) With {.IsBackground = True}
        reader.Start()

        Try
            While Not mQuit
                If mUdp IsNot Nothing Then ReceiveUdp() Else ReceiveSerial()
                Dim line As String = Nothing
                While mStdin.TryDequeue(line)
                    DoCommand(line)
                End While
                mUnit.Tick()
                Thread.Sleep(1)
            End While
        Catch ex As Exception
            Console.Error.WriteLine("UnitStandIn: " & ex.Message)
            Return 1
        Finally
            If mUdp IsNot Nothing Then mUdp.Close()
            If mPort IsNot Nothing Then mPort.Close()
            If mSerOut IsNot Nothing AndAlso mPort Is Nothing Then mSerOut.Close()
        End Try
        Return 0
    End Function

#Region "Links"
    Private Sub SendUdp(r() As Byte)
        Try
            mUdp.Send(r, r.Length, mUnit.PcEndPoint())
        Catch ex As SocketException
            Log("NOTE send failed: " & ex.Message)
        End Try
    End Sub

    ''' <summary>One datagram is one frame.</summary>
    Private Sub ReceiveUdp()
        While mUdp.Available > 0
            Dim from As New IPEndPoint(IPAddress.Any, 0)
            Dim f() As Byte
            Try
                f = mUdp.Receive(from)
            Catch ex As SocketException
                ' An earlier send to a closed port can surface here; it is not a frame.
                Continue While
            End Try
            Log("RX", f)
            If f.Length < 2 OrElse f(f.Length - 1) <> Unit.CheckByte(f) Then
                Log("NOTE bad check byte, ignored")
                Continue While
            End If
            mUnit.HandleFrame(f)
        End While
    End Sub

    ''' <summary>
    ''' Serial bytes have no frame marks: try the known lengths (23, and 13 for the start frame)
    ''' with the check byte, and drop a byte when nothing fits.
    ''' </summary>
    Private Sub ReceiveSerial()
        If mSerError IsNot Nothing Then Throw New IO.IOException("serial link: " & mSerError)
        Dim chunk() As Byte = Nothing
        While mSerChunks.TryDequeue(chunk)
            mSerBuf.AddRange(chunk)
            mIdle.Restart()
        End While

        While mSerBuf.Count > 0
            Dim f() As Byte = TakeFrame()
            If f IsNot Nothing Then
                Log("RX", f)
                mUnit.HandleFrame(f)
                Continue While
            End If
            ' Nothing fits: a full-length frame is there, or no more bytes are coming.
            If mSerBuf.Count >= 23 OrElse mIdle.ElapsedMilliseconds > 200 Then
                Log($"NOTE dropped byte {mSerBuf(0):X2}")
                mSerBuf.RemoveAt(0)
                Continue While
            End If
            Exit While
        End While
    End Sub

    ''' <summary>
    ''' Opens the serial device with SerialPort at 115200. Mono 6.8 cannot open a pseudo-terminal
    ''' that way on current Linux kernels (setting DTR fails with "Inappropriate ioctl for device",
    ''' mono/mono#21203), so the device is then opened as a plain file; socat has already made it
    ''' raw, and a pty has no baud rate.
    ''' </summary>
    Private Sub OpenSerial(tty As String)
        Try
            mPort = New SerialPort(tty, 115200, Parity.None, 8, StopBits.One) With {
                .ReadTimeout = 100,
                .WriteTimeout = 1000
            }
            mPort.Open()
            mPort.DiscardInBuffer()
            mSerIn = mPort.BaseStream
            mSerOut = mPort.BaseStream
            Log($"NOTE USB: serving {tty} with SerialPort at 115200")
        Catch ex As IO.IOException
            mPort = Nothing
            mSerIn = New IO.FileStream(tty, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite, 1)
            mSerOut = New IO.FileStream(tty, IO.FileMode.Open, IO.FileAccess.Write, IO.FileShare.ReadWrite, 1)
            Log($"NOTE USB: SerialPort.Open failed ({ex.Message}); serving {tty} as a plain file")
        End Try
    End Sub

    ''' <summary>Reads the serial device on its own thread; the main loop takes the chunks.</summary>
    Private Sub ReadSerial()
        Dim b(4095) As Byte
        Try
            While True
                Dim n As Integer
                Try
                    n = mSerIn.Read(b, 0, b.Length)
                Catch ex As TimeoutException
                    Continue While
                End Try
                If n <= 0 Then
                    mSerError = "end of input"
                    Return
                End If
                Dim chunk(n - 1) As Byte
                Array.Copy(b, chunk, n)
                mSerChunks.Enqueue(chunk)
            End While
        Catch ex As Exception
            mSerError = ex.Message
        End Try
    End Sub

    Private Function TakeFrame() As Byte()
        Dim code As Byte = mSerBuf(0)
        If Array.IndexOf(KNOWN_CODES, CByte(code And &H7F)) < 0 Then Return Nothing
        Dim lengths() As Integer = If((code And &H7F) = Unit.EC_START, {13, 23}, {23, 13})
        For Each len As Integer In lengths
            If mSerBuf.Count < len Then Continue For
            Dim f() As Byte = mSerBuf.GetRange(0, len).ToArray()
            If f(len - 1) = Unit.CheckByte(f) Then
                mSerBuf.RemoveRange(0, len)
                Return f
            End If
        Next
        Return Nothing
    End Function
#End Region

#Region "Console"
    Public Sub Log(dir As String, f() As Byte)
        Log($"{dir} {BitConverter.ToString(f)}")
    End Sub

    Public Sub Log(text As String)
        Console.WriteLine($"{DateTime.Now:HH:mm:ss.fff} {text}")
        Console.Out.Flush()
    End Sub

    Private Sub ReadStdin()
        Try
            Dim line As String = Console.ReadLine()
            While line IsNot Nothing
                mStdin.Enqueue(line)
                line = Console.ReadLine()
            End While
        Catch
            ' No console input: only the options apply.
        End Try
    End Sub

    Private Sub DoCommand(line As String)
        Dim w() As String = line.Trim().Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
        If w.Length = 0 Then Return
        Try
            Select Case w(0).ToLowerInvariant()
                Case "errors" : mUnit.Errors = ParseNum(w(1)) And &HFF
                Case "inputs" : mUnit.Inputs = ParseNum(w(1)) And &HFF
                Case "pio" : mUnit.Pio = ParseOnOff(w(1))
                Case "sd-used" : mUnit.SdUsedBase = ParseNum(w(1))
                Case "quit", "exit" : mQuit = True
                Case Else
                    Log("NOTE commands: errors N | inputs N | pio on|off | sd-used N | quit")
                    Return
            End Select
            Log($"NOTE ok: {line.Trim()}")
        Catch ex As Exception
            Log($"NOTE cannot do '{line.Trim()}': {ex.Message}")
        End Try
    End Sub

    ''' <summary>Decimal, or hexadecimal with 0x or &amp;H.</summary>
    Private Function ParseNum(s As String) As Integer
        s = s.Trim()
        If s.StartsWith("0x", StringComparison.OrdinalIgnoreCase) OrElse s.StartsWith("&H", StringComparison.OrdinalIgnoreCase) Then
            Return Convert.ToInt32(s.Substring(2), 16)
        End If
        Return Integer.Parse(s)
    End Function

    Private Function ParseOnOff(s As String) As Boolean
        Select Case s.ToLowerInvariant()
            Case "on", "1" : Return True
            Case "off", "0" : Return False
        End Select
        Throw New ArgumentException("expected on or off")
    End Function

    Private Sub PrintHelp()
        Console.WriteLine("UnitStandIn: stand-in for the sensor unit (LAN by default, USB with --tty)")
        Console.WriteLine("  --port N  --pc-addr A  --pc-port N  --tty PATH  --version N  --name TEXT")
        Console.WriteLine("  --inputs N  --errors N  --trigger pc|pio  --pio on|off  --sd-used N  --help")
        Console.WriteLine("stdin: errors N | inputs N | pio on|off | sd-used N | quit")
    End Sub
#End Region

End Module
