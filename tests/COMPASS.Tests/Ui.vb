Imports System.Threading

' Helpers that drive the program's forms as a user would: on their own STA thread, with dialogs
' answered when they open, and a settings folder seeded at 127.0.0.1.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Friend Module Ui
    Public Const FileVersion As String = "AE SYSTEM SUPPORT TOOL(PEGASUS) PARAMETER FILE 2025.06.04"
    ''' <summary>The repository's root, five levels above tests/COMPASS.Tests/bin/Debug/net48.</summary>
    Public ReadOnly RepoRoot As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", ".."))

    ''' <summary>Runs body on a new STA thread and rethrows what it throws.</summary>
    ''' <summary>What an OnDialog action threw; RunSta rethrows it.</summary>
    Public DialogError As Exception

    Public Sub RunSta(body As Action)
        Dim err As Exception = Nothing
        DialogError = Nothing
        Dim t As New Thread(Sub()
                                Try
                                    body()
                                Catch ex As Exception
                                    err = ex
                                End Try
                            End Sub)
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
        t.Join()
        If DialogError IsNot Nothing Then err = DialogError
        If err IsNot Nothing Then Throw New Exception(err.Message, err)
    End Sub

    ''' <summary>Pumps messages until cond holds; False after timeoutMs.</summary>
    Public Function WaitFor(cond As Func(Of Boolean), Optional timeoutMs As Integer = 5000) As Boolean
        Dim sw = Stopwatch.StartNew()
        While Not cond()
            If sw.ElapsedMilliseconds > timeoutMs Then Return False
            Application.DoEvents()
            Thread.Sleep(5)
        End While
        Return True
    End Function

    ''' <summary>Each time a form of type T opens on this thread, act on it once.</summary>
    Public Function OnDialog(Of T As Form)(act As Action(Of T)) As Windows.Forms.Timer
        Dim seen As New HashSet(Of Form)
        Dim tm As New Windows.Forms.Timer With {.Interval = 50}
        AddHandler tm.Tick, Sub()
                                For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                    If TypeOf f Is T AndAlso f.Visible AndAlso seen.Add(f) Then
                                        Try
                                            act(DirectCast(f, T))
                                        Catch ex As Exception
                                            If DialogError Is Nothing Then DialogError = ex
                                            f.Close()
                                        End Try
                                    End If
                                Next
                            End Sub
        tm.Start()
        Return tm
    End Function

    ''' <summary>Runs act once on this thread's message loop after ms milliseconds.</summary>
    Public Sub After(ms As Integer, act As Action)
        Dim tm As New Windows.Forms.Timer With {.Interval = ms}
        AddHandler tm.Tick, Sub()
                                tm.Stop()
                                act()
                            End Sub
        tm.Start()
    End Sub

    ''' <summary>A fresh settings folder with the settings CSV and appsettings.ini, at 127.0.0.1.</summary>
    Public Function SeedSettings(Optional csv As String = "", Optional ini As String = "") As String
        Dim dir = Path.Combine(Path.GetTempPath(), "compass-test-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Path.Combine(dir, "data"))
        File.WriteAllText(Path.Combine(dir, "pegasus_settings.csv"),
            $"{FileVersion}{vbCrLf}PegasusAddress,127.0.0.1{vbCrLf}DataFolder,{Path.Combine(dir, "data")}{vbCrLf}{csv}")
        File.WriteAllText(Path.Combine(dir, "appsettings.ini"),
            $"[conn]{vbLf}type=1{vbLf}com=/dev/ttyNONE{vbLf}addr=127.0.0.1{vbLf}port=10442{vbLf}myport=10443{vbLf}{ini}")
        COMPASS.mApp.DEFFOLDER = dir
        COMPASS.mApp.AppCulture = Globalization.CultureInfo.GetCultureInfo("en-US")
        Return dir
    End Function

    ''' <summary>Shows the program's main window as the start does, answering the type dialog.</summary>
    Public Function StartMain(type As Integer) As COMPASS.FMain
        Dim tm = OnDialog(Of COMPASS.FSelect)(Sub(f)
                                                  If type = 0 Then f.btnUno.PerformClick() Else f.btnQuattro.PerformClick()
                                              End Sub)
        Dim m = COMPASS.My.MyProject.Forms.FMain
        m.Show()
        tm.Stop()
        Return m
    End Function
End Module

Friend Module Raise
    ''' <summary>Raises a control's event the way WinForms does, through its protected On... method.</summary>
    Public Sub Fire(c As Control, onMethod As String, e As EventArgs)
        GetType(Control).GetMethod(onMethod, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic,
                                   Nothing, {e.GetType()}, Nothing).Invoke(c, {e})
    End Sub

    ''' <summary>Types text into a box and leaves it.</summary>
    Public Sub TypeAndLeave(t As TextBox, text As String)
        t.Text = text
        Fire(t, "OnLeave", EventArgs.Empty)
    End Sub

    ''' <summary>Types text into a box and presses Enter.</summary>
    Public Sub TypeAndEnter(t As TextBox, text As String)
        t.Text = text
        Fire(t, "OnPreviewKeyDown", New PreviewKeyDownEventArgs(Keys.Enter))
    End Sub
End Module

Friend Module Dialogs
    ''' <summary>Answers Mono's open or save file dialog with a path and its OK button.</summary>
    Public Sub AnswerFileDialog(f As Form, fileName As String)
        Dim box = f.Controls.OfType(Of ComboBox)().First(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown)
        box.Text = fileName
        f.Controls.OfType(Of Button)().First(Function(b) b.Text = "Save" OrElse b.Text = "Open").PerformClick()
    End Sub
End Module
