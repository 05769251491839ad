' Draws a live scrolling chart of measurement values on two drawing surfaces, gAreaHi and gAreaLo,
' and writes a summary CSV when a measurement ends. DisplayGraph starts a run. It redraws the grid
' through DrawScaleLine and resets the per-series last-point sentinels. It then runs a background
' receive loop that feeds incoming data to mFpga while the UI thread pumps messages. GraphUpdate
' plots the values held in gData only when fDataActive is set, advances XPos, and wraps to a fresh
' grid at the right edge. All drawing happens under GraphLock, and xmax and ymax must be set
' before either method draws.
Option Strict Off
Option Explicit On

Imports System.Diagnostics
Imports COMPASS.mApp

Module mDisplay

    ''' <summary>
    ''' Width and height of both drawing areas in drawing units; every grid, step, wrap and clamp
    ''' computation in this module divides by or compares against these.
    ''' </summary>
    Public xmax As Single
    Public ymax As Single

    '-------------------------------------------------------------------------------
    '   グラフの目盛線の描画
    '-------------------------------------------------------------------------------
    Public Sub DrawScaleLine()
        Dim k As Integer
        Dim dleft As Integer
        Dim dUnder As Integer

        ' Assigning the Single quotient to an Integer rounds it, so the grid can fall short of the
        ' edge: with xmax = 805, 80.5 rounds to 80 and the tenth vertical line lands at 800, not
        ' 805.
        dleft = xmax / 10
        dUnder = ymax / 5   '3

        '描画区域をクリア
        SyncLock (GraphLock)
            ' Both areas are wiped and gridded inside one lock, so GraphUpdate, which takes the
            ' same GraphLock, cannot draw a point between the clear and the grid.
            gAreaHi.FillRectangle(New SolidBrush(pSys.BackColor), 0, 0, xmax, ymax)
            gAreaLo.FillRectangle(New SolidBrush(pSys.BackColor), 0, 0, xmax, ymax)

            ' Vertical lines start at k = 1, so none is drawn at x = 0; k = 10 reaches the right
            ' edge only when xmax divides evenly by 10.
            For k = 1 To 10
                gAreaHi.DrawLine(New Pen(pSys.ScaleColor, 1), CInt(k * dleft), 0, CInt(k * dleft), ymax)
                gAreaLo.DrawLine(New Pen(pSys.ScaleColor, 1), CInt(k * dleft), 0, CInt(k * dleft), ymax)

            Next k

            ' Horizontal lines run from k = 0, so the top edge is drawn; with ymax = 300 and
            ' dUnder = 60, k = 5 also draws the bottom edge at 300.
            For k = 0 To 5
                gAreaHi.DrawLine(New Pen(pSys.ScaleColor, 1), 0, CInt(k * dUnder), xmax, CInt(k * dUnder))  '描画
                gAreaLo.DrawLine(New Pen(pSys.ScaleColor, 1), 0, CInt(k * dUnder), xmax, CInt(k * dUnder))  '描画
            Next k

        End SyncLock

    End Sub

    ''' <summary>
    ''' Runs one measurement from start to finish. It resets the display state and receives data on
    ''' a worker task until the stop exchange ends. Then, when DataSaveFlag is set and a stop reply
    ''' arrived, it appends a summary block to summary.csv. It does not return until the worker task
    ''' completes.
    ''' </summary>
    Public Sub DisplayGraph()
        Dim fn As String
        Dim stext As String          'テキスト書き込み用文字列
        Dim Ch As Double

        ' fMeasFlag stays False while the grid and sentinels are reset and is set True only once
        ' they are ready.
        fDatBrk = True
        datstr = ""
        fMeasFlag = False

        '描画区域をクリア
        DrawScaleLine()

        '初期設定
        XPos = 0

        ' -1 marks each series as having no previous point; GraphUpdate sees lastDrawy < 0 and
        ' starts that series at its first point instead of drawing from (-1, -1).
        lastDrawx(EGRAPH.AMPLITUDE) = -1        '最後に描画した位置
        lastDrawx(EGRAPH.ENERGY) = -1        '最後に描画した位置
        lastDrawx(EGRAPH.RMS) = -1        '最後に描画した位置
        lastDrawx(EGRAPH.DB) = -1        '最後に描画した位置
        lastDrawx(EGRAPH.COUNTS) = -1        '最後に描画した位置
        lastDrawy(EGRAPH.AMPLITUDE) = -1
        lastDrawy(EGRAPH.ENERGY) = -1
        lastDrawy(EGRAPH.RMS) = -1
        lastDrawy(EGRAPH.DB) = -1
        lastDrawy(EGRAPH.COUNTS) = -1
        fMeasFlag = True
        ' Each of these replies is captured once by the worker and read after it ends to build the
        ' summary; Nothing means that reply never arrived.
        Dim threshold As Byte() = Nothing
        Dim stored As Byte() = Nothing
        Dim stop_msg As Byte() = Nothing
        ' The worker drains measurement data, picks up command replies, and decides when the stop
        ' exchange is over. Because IsReceiveStop is shared, setting it elsewhere also ends the
        ' loop.
        Dim recv As Action = Sub()
                                 Dim stopwatch = New Stopwatch()
                                 While Not IsReceiveStop
                                     Dim mdata As Byte() = Nothing
                                     ' Every queued measurement message is consumed before any
                                     ' reply is checked; byte 0 selects 1 ms data or regular data,
                                     ' and any other type is discarded.
                                     While mConn.GetMeas(mdata)
                                         Select Case mdata(0)
                                             Case pSys.EC_MDATA1M
                                                 mFpga.Get1msDataStore(mdata)
                                             Case pSys.EC_MDATA
                                                 mFpga.GetDataStore(mdata)
                                         End Select
                                     End While
                                     ' The answer to mFpga.requestPlus2 goes to Timer1_Tick, which shows
                                     ' that preset in the main controls.
                                     Dim plus2 As Byte() = Nothing
                                     ' The buffer is stored before Plus2Changed is raised, so a
                                     ' reader that sees the flag also finds the new bytes.
                                     If mConn.GetResponse(pSys.EC_PLUS2, plus2) Then
                                         pSys.Plus2Buf = plus2
                                         pSys.Plus2Changed = True
                                     End If
                                     ' AndAlso skips GetResponse once threshold is set, so only
                                     ' the first EC_THRES reply is kept and nothing else is needed
                                     ' here.
                                     If threshold Is Nothing AndAlso mConn.GetResponse(pSys.EC_THRES, threshold) Then
                                     End If
                                     ' Only the first summary reply is handled: the log is flushed
                                     ' before the summary file is saved, and threshold is passed
                                     ' as is, still Nothing if that reply has not arrived.
                                     If stored Is Nothing AndAlso mConn.GetResponse(pSys.EC_SUMMARY, stored) Then
                                         If (DataSaveFlag) Then
                                             LogData.FlushLogFile()
                                             LogData.SaveSummaryFile(stored, threshold)
                                         End If
                                     End If
                                     ' Stop detection runs only for PC-triggered measurement;
                                     ' otherwise the loop ends only when IsReceiveStop is set
                                     ' elsewhere.
                                     If pSys.MeasurementTrigger = MeasTrigger.PC Then
                                         ' 連続測定の場合
                                         If stop_msg Is Nothing AndAlso mConn.GetResponse(pSys.EC_STOP, stop_msg) Then
                                             ' 停止指示に対する応答を受信した場合
                                             IsReceiveStop = True
                                             Exit While
                                         ElseIf IsRequestStop Then
                                             ' The first pass after IsRequestStop is seen starts
                                             ' the stopwatch; later passes leave the loop once
                                             ' more than 1000 ms pass without an EC_STOP reply.
                                             If stopwatch.IsRunning Then
                                                 If stopwatch.ElapsedMilliseconds > 1000 Then
                                                     ' 停止指示を送ってからアクノリッジが来ない場合
                                                     Exit While
                                                 End If
                                             Else
                                                 stopwatch.Restart()
                                             End If
                                         End If
                                     End If
                                 End While
                                 ' Reached only after that 1000 ms timeout. Start on the
                                 ' still-running stopwatch keeps its elapsed time, so the 10000 ms
                                 ' limit counts from the stop request: leaving at about 1001 ms
                                 ' gives roughly 9 more seconds of polling for EC_STOP.
                                 If Not IsReceiveStop Then
                                     ' アクノリッジを待たずにエラーコードが来た場合を考慮する
                                     stopwatch.Start()
                                     ' ファームの応答時間が内部で10秒くくて、ソフト側でリクエストしてからアクノリッジを受けるまで
                                     ' ファームは10秒かかるため、サファなのでwatchdogやらないため10秒待つ（タイムアウトしたらそのまま抜ける）
                                     While stopwatch.ElapsedMilliseconds < 10000
                                         If mConn.GetResponse(pSys.EC_STOP, stop_msg) Then
                                             IsReceiveStop = True
                                             Exit While
                                         End If
                                     End While
                                 End If
                             End Sub
        ' The worker runs off the UI thread while this loop keeps calling DoEvents, so the window
        ' still repaints and handles input, including whatever sets IsRequestStop.
        Dim t = Threading.Tasks.Task.Run(recv)
        While Not t.IsCompleted
            Application.DoEvents()
        End While
        t.Dispose()

        mFpga.SetLoggingTime(False)
        If (DataSaveFlag) Then
            LogData.FlushLogFile()
        End If
        fMeasFlag = False
        ' Clearing IsReceiveStop lets the next worker loop run; left True, that loop would exit at
        ' once.
        IsReceiveStop = False
        If (0 <> DataSaveFlag) Then

            ' Without the stop reply no summary is written, since every figure below comes from
            ' stop_msg.
            If (stop_msg Is Nothing) Then
                Console.WriteLine("結果ファイルを受信できませんでした。")
            Else
                ' -1 in the type fields matches none of the row numbers 6 to 11 below, so without
                ' a summary reply every row gets ,0,0,0 when threshold is present.
                Dim maxChange_t As Integer = -1
                Dim maxChange_sec As Long = 0
                Dim maxChange_msec As Integer = 0
                Dim ener_maxChange_t As Integer = -1
                Dim ener_maxChange_sec As Long = 0
                Dim ener_maxChange_count As Integer = 0
                If (stored IsNot Nothing) Then
                    ' Byte 2 is a row number, bytes 3 to 8 a big-endian value, and byte 9 a single
                    ' byte; bytes 10 to 17 repeat the pattern with a count in the last byte. For
                    ' bytes 3 to 8 = 0,0,0,0,1,2 the value is 1 * 256 + 2 = 258.
                    maxChange_t = stored(2)
                    maxChange_sec = maxChange_sec * 256 + stored(3)
                    maxChange_sec = maxChange_sec * 256 + stored(4)
                    maxChange_sec = maxChange_sec * 256 + stored(5)
                    maxChange_sec = maxChange_sec * 256 + stored(6)
                    maxChange_sec = maxChange_sec * 256 + stored(7)
                    maxChange_sec = maxChange_sec * 256 + stored(8)
                    maxChange_msec = stored(9)
                    ener_maxChange_t = stored(10)
                    ener_maxChange_sec = ener_maxChange_sec * 256 + stored(11)
                    ener_maxChange_sec = ener_maxChange_sec * 256 + stored(12)
                    ener_maxChange_sec = ener_maxChange_sec * 256 + stored(13)
                    ener_maxChange_sec = ener_maxChange_sec * 256 + stored(14)
                    ener_maxChange_sec = ener_maxChange_sec * 256 + stored(15)
                    ener_maxChange_sec = ener_maxChange_sec * 256 + stored(16)
                    ener_maxChange_count = stored(17)
                End If
                '要約ファイル処理
                fn = SaveFolName & SaveFileTitle & "summary.csv"
                stext = ""
                ' Two-byte fields are big-endian: bytes 0x01, 0x2C give 1 * 256 + 44 = 300,
                ' written with F0 as 300.
                Ch = stop_msg(2) * 256 + stop_msg(3)
                stext = stext & String.Format(String.Format("Amplitude-Maximum(mV),{0:F0}", Ch)) & vbCrLf

                Ch = stop_msg(4) * 256 + stop_msg(5)
                stext = stext & String.Format(String.Format("Amplitude-Average(mV),{0:F0}", Ch))
                ' Each row after the first gets a suffix only when threshold was received. It is
                ' ,1,sec,msec if maxChange_t equals the row's number (6 to 11), else ,2,sec,count
                ' if ener_maxChange_t does, else ,0,0,0. maxChange_t wins when both match.
                If (threshold Is Nothing) Then
                ElseIf (maxChange_t = 6) Then
                    stext = stext & String.Format(",1,{0},{1}", maxChange_sec, maxChange_msec)
                ElseIf (ener_maxChange_t = 6) Then
                    stext = stext & String.Format(",2,{0},{1}", ener_maxChange_sec, ener_maxChange_count)
                Else
                    stext = stext & ",0,0,0"
                End If
                stext = stext & vbCrLf
                Ch = stop_msg(6) * 256 + stop_msg(7)
                stext = stext & String.Format(String.Format("Amplitude-Variation(mV),{0:F0}", Ch))
                If (threshold Is Nothing) Then
                ElseIf (maxChange_t = 7) Then
                    stext = stext & String.Format(",1,{0},{1}", maxChange_sec, maxChange_msec)
                ElseIf (ener_maxChange_t = 7) Then
                    stext = stext & String.Format(",2,{0},{1}", ener_maxChange_sec, ener_maxChange_count)
                Else
                    stext = stext & ",0,0,0"
                End If
                stext = stext & vbCrLf
                ' Six-byte fields build up in the Double Ch so the 48-bit total cannot overflow an
                ' Integer; each step shifts earlier bytes up by eight bits.
                Ch = stop_msg(8)
                Ch = Ch * 256 + stop_msg(9)
                Ch = Ch * 256 + stop_msg(10)
                Ch = Ch * 256 + stop_msg(11)
                Ch = Ch * 256 + stop_msg(12)
                Ch = Ch * 256 + stop_msg(13)
                stext = stext & String.Format(String.Format("Energy-Maximum,{0:F0}", Ch))
                If (threshold Is Nothing) Then
                ElseIf (maxChange_t = 8) Then
                    stext = stext & String.Format(",1,{0},{1}", maxChange_sec, maxChange_msec)
                ElseIf (ener_maxChange_t = 8) Then
                    stext = stext & String.Format(",2,{0},{1}", ener_maxChange_sec, ener_maxChange_count)
                Else
                    stext = stext & ",0,0,0"
                End If
                stext = stext & vbCrLf
                Ch = stop_msg(14)
                Ch = Ch * 256 + stop_msg(15)
                Ch = Ch * 256 + stop_msg(16)
                Ch = Ch * 256 + stop_msg(17)
                Ch = Ch * 256 + stop_msg(18)
                Ch = Ch * 256 + stop_msg(19)
                stext = stext & String.Format(String.Format("Energy-Total,{0:F0}", Ch))
                If (threshold Is Nothing) Then
                ElseIf (maxChange_t = 9) Then
                    stext = stext & String.Format(",1,{0},{1}", maxChange_sec, maxChange_msec)
                ElseIf (ener_maxChange_t = 9) Then
                    stext = stext & String.Format(",2,{0},{1}", ener_maxChange_sec, ener_maxChange_count)
                Else
                    stext = stext & ",0,0,0"
                End If
                stext = stext & vbCrLf
                Ch = stop_msg(20) * 256 + stop_msg(21)
                stext = stext & String.Format(String.Format("RMS-Maximum(mV),{0:F0}", Ch))
                If (threshold Is Nothing) Then
                ElseIf (maxChange_t = 10) Then
                    stext = stext & String.Format(",1,{0},{1}", maxChange_sec, maxChange_msec)
                ElseIf (ener_maxChange_t = 10) Then
                    stext = stext & String.Format(",2,{0},{1}", ener_maxChange_sec, ener_maxChange_count)
                Else
                    stext = stext & ",0,0,0"
                End If
                stext = stext & vbCrLf
                ' RMS-Total uses four bytes, 22 to 25, unlike the six-byte energy fields.
                Ch = stop_msg(22)
                Ch = Ch * 256 + stop_msg(23)
                Ch = Ch * 256 + stop_msg(24)
                Ch = Ch * 256 + stop_msg(25)
                stext = stext & String.Format(String.Format("RMS-Total,{0:F0}", Ch))
                If (threshold Is Nothing) Then
                ElseIf (maxChange_t = 11) Then
                    stext = stext & String.Format(",1,{0},{1}", maxChange_sec, maxChange_msec)
                ElseIf (ener_maxChange_t = 11) Then
                    stext = stext & String.Format(",2,{0},{1}", ener_maxChange_sec, ener_maxChange_count)
                Else
                    stext = stext & ",0,0,0"
                End If
                stext = stext & vbCrLf

                ' Bytes 26 and 27 are written as raw byte values, while bytes 28 and 29 serve as
                ' indexes into TABLEHPF and TABLELPF.
                stext = stext & String.Format(String.Format("Energy-Apportionment,{0}", stop_msg(26))) & vbCrLf
                stext = stext & String.Format(String.Format("RMS-Apportionment,{0}", stop_msg(27))) & vbCrLf

                stext = stext & String.Format(String.Format("HPF(kHz),{0}", TABLEHPF(stop_msg(28)))) & vbCrLf
                stext = stext & String.Format(String.Format("LPF(kHz),{0}", TABLELPF(stop_msg(29)))) & vbCrLf
                ' The file is opened for appending, so each run adds a block after earlier ones.
                ' GetEncoding(0) selects the system's default ANSI code page, and WriteLine after
                ' the final vbCrLf leaves a blank line between blocks.
                Using sWt As IO.StreamWriter = New IO.StreamWriter(fn, True, System.Text.Encoding.GetEncoding(0))     '書き込むテキストファイルを追加書き込みオープン
                    sWt.WriteLine(stext)
                End Using
            End If
        End If


    End Sub

    ''' <summary>
    ''' Plots gData as one new column on both areas. Each call advances XPos by one step and wraps
    ''' to a fresh grid past the right edge.
    ''' </summary>
    Public Sub GraphUpdate()
        Dim mVal_int As Single
        Dim WidthMM As Integer
        Dim xsft As Double
        Dim dReduction As Integer          'データの間引き量

        If fDataActive Then
            WidthMM = 3

            '線の幅を設定
            dReduction = Val(mApp.TABLETIME(mFpga.rEdgeTime))
            ' A table value of 1 is replaced by 20 before it scales the step width.
            If dReduction = 1 Then
                dReduction = 20
            End If

            ' Step per update = xmax / (MAXVALUE(TIME) * 1000) * dReduction; with xmax = 800,
            ' MAXVALUE(TIME) = 10 and dReduction = 20 that is 800 / 10000 * 20 = 1.6 units.
            xsft = xmax / (mApp.pSys.MAXVALUE(mApp.EGRAPH.TIME) * 1000) * dReduction

            XPos = XPos + xsft                       '０POSから現在のPOSを求める
            ' Once XPos passes the right edge, both areas are cleared and regridded and plotting
            ' restarts at x = 0.
            If (xmax < XPos) Then
                DrawScaleLine()
                XPos = 0
            End If

            ''-----ENERGY 追加------
            mVal_int = gData(EGRAPH.COUNTS) * ymax / (pSys.MAXVALUE(EGRAPH.COUNTS))   '描画範囲に収まるように処理

            ' MAXVALUE maps to full height, then the value is clamped to 3 through ymax, and y =
            ' ymax minus it, so larger values sit higher. With ymax = 300 and MAXVALUE = 1000, a
            ' value of 500 gives y = 150, and 0 gives y = 297, just above the bottom.
            If mVal_int >= ymax Then mVal_int = ymax
            If mVal_int < 3 Then mVal_int = 3             '最小点を作る
            ' The segment start jumps to the current point after a wrap (last x greater than XPos)
            ' or on a run's first point (sentinel -1), so no line crosses back over the chart or
            ' starts at (-1, -1).
            If lastDrawx(EGRAPH.COUNTS) > XPos Or lastDrawy(EGRAPH.COUNTS) < 0 Then
                lastDrawx(EGRAPH.COUNTS) = XPos
                lastDrawy(EGRAPH.COUNTS) = ymax - mVal_int
            End If
            '描画
            SyncLock (GraphLock)
                ' GDispHi and GDispLo choose, per series, which areas show it; GLine = 0 draws a
                ' 2-wide line from the previous point, any other value a WidthMM square at the
                ' current point only.
                If pSys.GDispHi(EGRAPH.COUNTS) Then
                    If pSys.GLine = 0 Then
                        gAreaHi.DrawLine(New Pen(pSys.GColor(EGRAPH.COUNTS), 2), lastDrawx(EGRAPH.COUNTS), lastDrawy(EGRAPH.COUNTS), XPos, (ymax - mVal_int))  '描画
                    Else
                        gAreaHi.FillRectangle(New SolidBrush(pSys.GColor(EGRAPH.COUNTS)), XPos, (ymax - mVal_int), WidthMM, WidthMM)
                    End If
                End If
                If pSys.GDispLo(EGRAPH.COUNTS) Then
                    If pSys.GLine = 0 Then
                        gAreaLo.DrawLine(New Pen(pSys.GColor(EGRAPH.COUNTS), 2), lastDrawx(EGRAPH.COUNTS), lastDrawy(EGRAPH.COUNTS), XPos, (ymax - mVal_int))  '描画
                    Else
                        gAreaLo.FillRectangle(New SolidBrush(pSys.GColor(EGRAPH.COUNTS)), XPos, (ymax - mVal_int), WidthMM, WidthMM)
                    End If
                End If
            End SyncLock

            '---------------------
            lastDrawx(EGRAPH.COUNTS) = XPos
            lastDrawy(EGRAPH.COUNTS) = (ymax - mVal_int)

            ''-----Rise-Time 追加------
            mVal_int = gData(EGRAPH.RMS) * ymax / (pSys.MAXVALUE(EGRAPH.RMS))   '描画範囲に収まるように処理

            ' Repeats the COUNTS steps for gData(EGRAPH.RMS), with its own MAXVALUE, color,
            ' visibility flags and last point.
            If mVal_int >= ymax Then mVal_int = ymax
            If mVal_int < 3 Then mVal_int = 3             '最小点を作る
            If lastDrawx(EGRAPH.RMS) > XPos Or lastDrawy(EGRAPH.RMS) < 0 Then
                lastDrawx(EGRAPH.RMS) = XPos
                lastDrawy(EGRAPH.RMS) = ymax - mVal_int
            End If
            '描画
            SyncLock (GraphLock)
                If pSys.GDispHi(EGRAPH.RMS) Then
                    If pSys.GLine = 0 Then
                        gAreaHi.DrawLine(New Pen(pSys.GColor(EGRAPH.RMS), 2), lastDrawx(EGRAPH.RMS), lastDrawy(EGRAPH.RMS), XPos, (ymax - mVal_int))  '描画
                    Else
                        gAreaHi.FillRectangle(New SolidBrush(pSys.GColor(EGRAPH.RMS)), XPos, (ymax - mVal_int), WidthMM, WidthMM)
                    End If
                End If
                If pSys.GDispLo(EGRAPH.RMS) Then
                    If pSys.GLine = 0 Then
                        gAreaLo.DrawLine(New Pen(pSys.GColor(EGRAPH.RMS), 2), lastDrawx(EGRAPH.RMS), lastDrawy(EGRAPH.RMS), XPos, (ymax - mVal_int))  '描画
                    Else
                        gAreaLo.FillRectangle(New SolidBrush(pSys.GColor(EGRAPH.RMS)), XPos, (ymax - mVal_int), WidthMM, WidthMM)
                    End If
                End If
            End SyncLock

            '---------------------
            lastDrawx(EGRAPH.RMS) = XPos
            lastDrawy(EGRAPH.RMS) = (ymax - mVal_int)

            ''-----RMS 追加------
            mVal_int = gData(EGRAPH.ENERGY) * ymax / (pSys.MAXVALUE(EGRAPH.ENERGY))   '描画範囲に収まるように処理

            ' Same steps for gData(EGRAPH.ENERGY).
            If mVal_int >= ymax Then mVal_int = ymax
            If mVal_int < 3 Then mVal_int = 3             '最小点を作る
            If lastDrawx(EGRAPH.ENERGY) > XPos Or lastDrawy(EGRAPH.ENERGY) < 0 Then
                lastDrawx(EGRAPH.ENERGY) = XPos
                lastDrawy(EGRAPH.ENERGY) = ymax - mVal_int
            End If
            '描画
            SyncLock (GraphLock)
                If pSys.GDispHi(EGRAPH.ENERGY) Then
                    If pSys.GLine = 0 Then
                        gAreaHi.DrawLine(New Pen(pSys.GColor(EGRAPH.ENERGY), 2), lastDrawx(EGRAPH.ENERGY), lastDrawy(EGRAPH.ENERGY), XPos, (ymax - mVal_int))  '描画
                    Else
                        gAreaHi.FillRectangle(New SolidBrush(pSys.GColor(EGRAPH.ENERGY)), XPos, (ymax - mVal_int), WidthMM, WidthMM)
                    End If
                End If
                If pSys.GDispLo(EGRAPH.ENERGY) Then
                    If pSys.GLine = 0 Then
                        gAreaLo.DrawLine(New Pen(pSys.GColor(EGRAPH.ENERGY), 2), lastDrawx(EGRAPH.ENERGY), lastDrawy(EGRAPH.ENERGY), XPos, (ymax - mVal_int))  '描画
                    Else
                        gAreaLo.FillRectangle(New SolidBrush(pSys.GColor(EGRAPH.ENERGY)), XPos, (ymax - mVal_int), WidthMM, WidthMM)
                    End If
                End If
            End SyncLock

            '---------------------
            lastDrawx(EGRAPH.ENERGY) = XPos
            lastDrawy(EGRAPH.ENERGY) = (ymax - mVal_int)

            ''-----振幅追加------
            mVal_int = gData(EGRAPH.AMPLITUDE) * ymax / (pSys.MAXVALUE(EGRAPH.AMPLITUDE))   '描画範囲に収まるように処理

            ' Same steps for gData(EGRAPH.AMPLITUDE), drawn last so it lies on top where series
            ' overlap.
            If mVal_int >= ymax Then mVal_int = ymax
            If mVal_int < 3 Then mVal_int = 3             '最小点を作る
            If lastDrawx(EGRAPH.AMPLITUDE) > XPos Or lastDrawy(EGRAPH.AMPLITUDE) < 0 Then
                lastDrawx(EGRAPH.AMPLITUDE) = XPos
                lastDrawy(EGRAPH.AMPLITUDE) = ymax - mVal_int
            End If


            '描画
            SyncLock (GraphLock)
                If pSys.GDispHi(EGRAPH.AMPLITUDE) Then
                    If pSys.GLine = 0 Then
                        gAreaHi.DrawLine(New Pen(pSys.GColor(EGRAPH.AMPLITUDE), 2), lastDrawx(EGRAPH.AMPLITUDE), lastDrawy(EGRAPH.AMPLITUDE), XPos, (ymax - mVal_int))  '描画
                    Else
                        gAreaHi.FillRectangle(New SolidBrush(pSys.GColor(EGRAPH.AMPLITUDE)), XPos, (ymax - mVal_int), WidthMM, WidthMM)
                    End If
                End If
                If pSys.GDispLo(EGRAPH.AMPLITUDE) Then
                    If pSys.GLine = 0 Then
                        gAreaLo.DrawLine(New Pen(pSys.GColor(EGRAPH.AMPLITUDE), 2), lastDrawx(EGRAPH.AMPLITUDE), lastDrawy(EGRAPH.AMPLITUDE), XPos, (ymax - mVal_int))  '描画
                    Else
                        gAreaLo.FillRectangle(New SolidBrush(pSys.GColor(EGRAPH.AMPLITUDE)), XPos, (ymax - mVal_int), WidthMM, WidthMM)
                    End If
                End If
            End SyncLock

            '---------------------
            lastDrawx(EGRAPH.AMPLITUDE) = XPos
            lastDrawy(EGRAPH.AMPLITUDE) = (ymax - mVal_int)

            ' Clearing gData and fDataActive makes later calls do nothing until new values arrive,
            ' so one set is never plotted twice.
            Array.Clear(gData, 0, gData.Length)
            fDataActive = False
        End If

    End Sub

End Module
