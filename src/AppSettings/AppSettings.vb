' Keeps the program's connection and graph settings in the shared pSys object. Init writes
' built-in defaults, Load reads a key=value text file into pSys, and Save writes pSys back out in
' the same format. Load falls back to Init when the file does not exist, so a first run starts
' from defaults and a later Save creates the file. Every method returns early when pSys is
' Nothing, so pSys must exist before any of them is called. Save writes keys under [conn] and
' [graph] headers, which Load skips because those lines hold no equals sign.
Namespace AppSettings

    Public Module AppSettings
        ''' <summary>
        ''' Multipliers for the 16 scale steps, indexed 0 to 15. Init multiplies the base energy and
        ''' count maxima by each one to fill MAXENERGY and MAXCOUNTS.
        ''' </summary>
        Private GRAPH_COEF() As Double = {1, 10, 20, 50, 100, 500, 1000, 2000, 5000, 10000, 20000, 50000, 100000, 200000, 500000, 1000000}

        ''' <summary>
        ''' Sets default connection, display and graph values on pSys and derives the 16-step energy
        ''' and count scales from the base maxima; does nothing when pSys is Nothing.
        ''' </summary>
        Sub Init()

            If pSys Is Nothing Then Exit Sub
            With pSys

                .ConnectType = ConnType.USB
                .ConnectCom = "COM1"
                .ConnectIp = "192.168.0.100"
                .ConnectPort = "10342"
                .ConnectMyPort = "10342"

                .Screen = 1

                .MAXVALUE(EGRAPH.TIME) = 15 ' 15sec
                .BackColor = Color.White
                .ScaleColor = Color.Gray
                .GLine = 0

                .MAXVALUE(EGRAPH.AMPLITUDE) = VOLTMAX ' AMP 5000mV
                .GColor(EGRAPH.AMPLITUDE) = Color.Blue
                .GDispHi(EGRAPH.AMPLITUDE) = 1
                .GDispLo(EGRAPH.AMPLITUDE) = 0

                .MAXVALUE(EGRAPH.ENERGY) = 10000000.0R ' ENE 10000000
                .GColor(EGRAPH.ENERGY) = Color.Red
                .GDispHi(EGRAPH.ENERGY) = 0
                .GDispLo(EGRAPH.ENERGY) = 1 ' Hide

                .MAXVALUE(EGRAPH.RMS) = 2500   ' RMS 2500
                .GColor(EGRAPH.RMS) = Color.Green
                .GDispHi(EGRAPH.RMS) = 0
                .GDispLo(EGRAPH.RMS) = 0

                .MAXVALUE(EGRAPH.COUNTS) = 2000 ' CNT 2000
                .GColor(EGRAPH.COUNTS) = Color.Cyan
                .GDispHi(EGRAPH.COUNTS) = 0
                .GDispLo(EGRAPH.COUNTS) = 0

                ' eng max counts 
                .MAXCOUNTS(0) = .MAXVALUE(EGRAPH.COUNTS)
                ' Step i is the base maximum times GRAPH_COEF(i). With the defaults, step 2 gives
                ' MAXENERGY 10000000 × 20 = 200000000 and MAXCOUNTS 2000 × 20 = 40000. Index 0
                ' uses coefficient 1, so it gets the same value the line above stores.
                For i = 0 To 15
                    .MAXENERGY(i) = .MAXVALUE(EGRAPH.ENERGY) * GRAPH_COEF(i)
                    .MAXCOUNTS(i) = .MAXVALUE(EGRAPH.COUNTS) * GRAPH_COEF(i)
                Next


                .SensorFreq = 1 ' 0: Normal (150KHz-1MHz), 5: Wide Band (100K-2MHz)

            End With
        End Sub

        ''' <summary>
        ''' Returns False only when pSys is Nothing. A missing file applies the Init defaults and
        ''' returns True, and an existing file returns True even if some lines could not be used.
        ''' Init is not called first, so keys absent from the file leave their current pSys values
        ''' untouched.
        ''' </summary>
        Public Function Load(file As String) As Boolean
            If pSys Is Nothing Then Return False
            Dim delim1() As Char = {"="c}
            If Not IO.File.Exists(file) Then
                Init()
                Return True
            End If
            Dim buf() As String
            buf = IO.File.ReadAllLines(file)
            For Each line As String In buf
                Try
                    ' Splits at the first equals sign only, so a value may itself contain '='.
                    ' Lines with no '=', such as blank lines and the section headers Save writes,
                    ' give one part and are skipped.
                    Dim vals() As String = line.Split(delim1, 2)
                    If vals.Length <> 2 Then Continue For

                    ' Keys match case-insensitively with surrounding spaces removed, e.g. '
                    ' Amp_Max = 4000' sets amp_max to 4000.
                    Dim key As String = vals(0).Trim.ToLower
                    Dim value As String = vals(1).Trim

                    Select Case key
                        ' Val reads the leading number of the text, so '12ab' loads as 12 and text
                        ' with no number loads as 0 instead of failing.
                        Case "type" : pSys.ConnectType = Val(value)
                        Case "com" : pSys.ConnectCom = value
                        Case "addr" : pSys.ConnectIp = value
                        Case "port" : pSys.ConnectPort = Val(value)
                        Case "myport" : pSys.ConnectMyPort = Val(value)

                        Case "screen" : pSys.Screen = Val(value)
                        Case "time" : pSys.MAXVALUE(EGRAPH.TIME) = Val(value)
                        ' CInt throws on text that is not a number; the Catch below drops only
                        ' that line, so the rest of the file still loads. Colors are stored as the
                        ' signed ARGB integer that Save writes with ToArgb.
                        Case "color_bg" : pSys.BackColor = Color.FromArgb(CInt(value))
                        Case "color_sc" : pSys.ScaleColor = Color.FromArgb(CInt(value))
                        Case "draw_type" : pSys.GLine = Val(value)

                        Case "amp_max" : pSys.MAXVALUE(EGRAPH.AMPLITUDE) = Val(value) ' AMP 5000mV
                        Case "amp_color" : pSys.GColor(EGRAPH.AMPLITUDE) = Color.FromArgb(CInt(value))
                        Case "amp_disp_hi" : pSys.GDispHi(EGRAPH.AMPLITUDE) = Val(value)
                        Case "amp_disp_lo" : pSys.GDispLo(EGRAPH.AMPLITUDE) = Val(value)

                        ' eng_max and cnt_max set only the base maximum. The scale steps come from
                        ' their own eng{i}_max and cnt{i}_max keys and are not recomputed here.
                        Case "eng_max" : pSys.MAXVALUE(EGRAPH.ENERGY) = Val(value)
                        Case "eng_color" : pSys.GColor(EGRAPH.ENERGY) = Color.FromArgb(CInt(value))
                        Case "eng_disp_hi" : pSys.GDispHi(EGRAPH.ENERGY) = Val(value)
                        Case "eng_disp_lo" : pSys.GDispLo(EGRAPH.ENERGY) = Val(value)

                        Case "rms_max" : pSys.MAXVALUE(EGRAPH.RMS) = Val(value) ' RMS 2500mV
                        Case "rms_color" : pSys.GColor(EGRAPH.RMS) = Color.FromArgb(CInt(value))
                        Case "rms_disp_hi" : pSys.GDispHi(EGRAPH.RMS) = Val(value)
                        Case "rms_disp_lo" : pSys.GDispLo(EGRAPH.RMS) = Val(value)

                        Case "cnt_max" : pSys.MAXVALUE(EGRAPH.COUNTS) = Val(value) ' CNT 2000
                        Case "cnt_color" : pSys.GColor(EGRAPH.COUNTS) = Color.FromArgb(CInt(value))
                        Case "cnt_disp_hi" : pSys.GDispHi(EGRAPH.COUNTS) = Val(value)
                        Case "cnt_disp_lo" : pSys.GDispLo(EGRAPH.COUNTS) = Val(value)

                        Case "sensor_freq" : pSys.SensorFreq = Val(value)

                        Case Else
                            ' Matches the per-step keys eng0_max to eng15_max and cnt0_max to
                            ' cnt15_max written by Save; an unknown key matches none of them and
                            ' is ignored.
                            For i As Integer = 0 To 15
                                If key = $"eng{i}_max" Then pSys.MAXENERGY(i) = Val(value)
                                If key = $"cnt{i}_max" Then pSys.MAXCOUNTS(i) = Val(value)
                            Next
                    End Select
                Catch ex As Exception
                End Try
            Next
            Return True
        End Function

        ''' <summary>
        ''' Builds the whole file in memory and writes it in one call, returning False if the write
        ''' throws. The key names are the ones Load accepts, so Load reads each saved key back.
        ''' </summary>
        Public Function Save(file As String) As Boolean
            If pSys Is Nothing Then Return False
            Dim buf As New List(Of String)
            buf.Clear()

            buf.Add("[conn]")
            buf.Add($"type={pSys.ConnectType}")
            buf.Add($"com={pSys.ConnectCom}")
            buf.Add($"addr={pSys.ConnectIp}")
            buf.Add($"port={pSys.ConnectPort}")
            buf.Add($"myport={pSys.ConnectMyPort}")

            buf.Add("[graph]")
            buf.Add($"screen={pSys.Screen}")
            buf.Add($"time={pSys.MAXVALUE(EGRAPH.TIME)}")
            ' ToArgb gives a signed integer (opaque white is -1), which Load turns back into a
            ' Color with FromArgb.
            buf.Add($"color_bg={pSys.BackColor.ToArgb()}")
            buf.Add($"color_sc={pSys.ScaleColor.ToArgb()}")
            buf.Add($"draw_type={pSys.GLine}")

            buf.Add($"amp_max={pSys.MAXVALUE(EGRAPH.AMPLITUDE)}") ' AMP 5000mV
            buf.Add($"amp_color={pSys.GColor(EGRAPH.AMPLITUDE).ToArgb()}")
            buf.Add($"amp_disp_hi={pSys.GDispHi(EGRAPH.AMPLITUDE)}")
            buf.Add($"amp_disp_lo={pSys.GDispLo(EGRAPH.AMPLITUDE)}")

            buf.Add($"eng_max={pSys.MAXVALUE(EGRAPH.ENERGY)}")
            buf.Add($"eng_color={pSys.GColor(EGRAPH.ENERGY).ToArgb()}")
            buf.Add($"eng_disp_hi={pSys.GDispHi(EGRAPH.ENERGY)}")
            buf.Add($"eng_disp_lo={pSys.GDispLo(EGRAPH.ENERGY)}")

            buf.Add($"rms_max={pSys.MAXVALUE(EGRAPH.RMS)}") ' RMS 2500
            buf.Add($"rms_color={pSys.GColor(EGRAPH.RMS).ToArgb()}")
            buf.Add($"rms_disp_hi={pSys.GDispHi(EGRAPH.RMS)}")
            buf.Add($"rms_disp_lo={pSys.GDispLo(EGRAPH.RMS)}")

            buf.Add($"cnt_max={pSys.MAXVALUE(EGRAPH.COUNTS)}") ' CNT 2000
            buf.Add($"cnt_color={pSys.GColor(EGRAPH.COUNTS).ToArgb()}")
            buf.Add($"cnt_disp_hi={pSys.GDispHi(EGRAPH.COUNTS)}")
            buf.Add($"cnt_disp_lo={pSys.GDispLo(EGRAPH.COUNTS)}")

            buf.Add($"sensor_freq={pSys.SensorFreq}")
            ' All 16 scale steps are written out one by one, so values changed at runtime survive
            ' a reload instead of being derived again from eng_max and cnt_max.
            For i = 0 To 15
                buf.Add($"eng{i}_max={pSys.MAXENERGY(i)}")
                buf.Add($"cnt{i}_max={pSys.MAXCOUNTS(i)}")
            Next

            Try
                IO.File.WriteAllLines(file, buf)
            Catch ex As Exception
                Return False
            End Try
            Return True
        End Function

    End Module


End Namespace
