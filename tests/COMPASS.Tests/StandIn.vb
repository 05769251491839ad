Imports System.Collections.Concurrent

''' <summary>Runs the unit stand-in (stubs/UnitStandIn) on the test ports and keeps what it prints.</summary>
Friend Class StandIn
    Implements IDisposable

    Public ReadOnly Lines As New ConcurrentQueue(Of String)
    Private ReadOnly mProc As Process

    Public Sub New(ParamArray args As String())
        Dim exe = Path.Combine(RepoRoot, "stubs", "UnitStandIn", "bin", "Debug", "net48", "UnitStandIn.exe")
        mProc = Process.Start(New ProcessStartInfo("mono", $"""{exe}"" --port 10442 --pc-port 10443 {String.Join(" ", args)}") With {
            .UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardInput = True})
        AddHandler mProc.OutputDataReceived, Sub(s, e)
                                                 If e.Data IsNot Nothing Then Lines.Enqueue(e.Data)
                                             End Sub
        mProc.BeginOutputReadLine()
        Assert.True(WaitFor(Function() Lines.Any(Function(l) l.Contains("listening")), 10000))
    End Sub

    ''' <summary>Frames the unit received that start with the given hex, e.g. "60-".</summary>
    Public Function Received(hexStart As String) As List(Of String)
        Return Lines.Where(Function(l) l.Contains(" RX " & hexStart)).Select(Function(l) l.Substring(l.IndexOf(" RX ") + 4)).ToList()
    End Function

    ''' <summary>One byte of the last frame received that starts with hexStart.</summary>
    Public Function LastByte(hexStart As String, index As Integer) As Integer
        Return Convert.ToInt32(Received(hexStart).Last().Split("-"c)(index), 16)
    End Function

    Public Sub Command(line As String)
        mProc.StandardInput.WriteLine(line)
        mProc.StandardInput.Flush()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not mProc.HasExited Then mProc.Kill()
        mProc.WaitForExit(5000)
    End Sub
End Class
