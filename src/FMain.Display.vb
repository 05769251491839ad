' Refreshes the main form's status display from device status bytes: the measurement-state label,
' the input/output bit indicators, the error text, the trigger mode and the SD card details.
' UpdateMeasState reads mApp.pSys.MeasurementTrigger, which RedrawState writes, so the Monitor
' decision uses the trigger most recently stored there. RedrawState also stores UseSd and SdOverw
' in mApp.pSys. On resize, the graph bitmaps and their Graphics objects are rebuilt under
' mApp.GraphLock. The file also opens the download/upload dialog, strips invalid file-name
' characters from the header text box, and flags filter values that fall on the wrong side of the
' sensor frequency.
Imports System.Drawing.Drawing2D
Imports System.Threading

Partial Public Class FMain
    Inherits System.Windows.Forms.Form

    'Windows フォーム デザイナーで必要です。


    Private Sub UpdateMeasState(ByVal dout As Byte)
        ' Bit 0 of dout means measuring, and bit 1 only matters while bit 0 is set. For example,
        ' dout=3 gives Logging, dout=1 gives Meas, and dout=2 skips to the branches below.
        If (dout And 1) Then
            If (dout And 2) Then
                SetMeasState(MeasState.Logging)
            Else
                SetMeasState(MeasState.Meas)
            End If
        ElseIf mApp.TypeEO = mApp.TypePLUS AndAlso mApp.pSys.MeasurementTrigger = MeasTrigger.PIO AndAlso IsMeasuring Then
            ' With bit 0 clear, a PLUS-type unit on PIO trigger that is still flagged as measuring
            ' shows Monitor instead of Idle.
            SetMeasState(MeasState.Monitor)
        Else
            SetMeasState(MeasState.Idle)
        End If

    End Sub

    Private Sub SetMeasState(ByVal state As MeasState)

        ' The label is repainted only when the state changes. If pSys.State already equals the
        ' requested state, the label keeps whatever it showed before.
        If state = mApp.pSys.State Then Return
        mApp.pSys.State = state

        Select Case state
            Case MeasState.Idle
                lblStatusAcquire.BackColor = mApp.COLNORMAL
                lblStatusAcquire.Text = mApp.GetCulcString("Stop measurement", "jpn_計測停止")

            Case MeasState.Meas
                lblStatusAcquire.BackColor = mApp.COLACTIVE
                lblStatusAcquire.Text = mApp.GetCulcString("During measurement", "jpn_計測中")

            Case MeasState.Logging
                lblStatusAcquire.BackColor = mApp.COLLOGGING
                lblStatusAcquire.Text = mApp.GetCulcString("Logging", "jpn_ロギング中")

            Case MeasState.Monitor
                lblStatusAcquire.BackColor = mApp.COLMONITOR
                lblStatusAcquire.Text = mApp.GetCulcString("Monitoring", "jpn_モニタ中")

        End Select

    End Sub


    ''' <summary>
    ''' Decodes the raw status bytes into label colors and text. It also stores the trigger and SD
    ''' settings in mApp.pSys for other code to read.
    ''' </summary>
    Private Sub RedrawState(
            ByVal din As Byte,
            ByVal dout As Byte,
            ByVal err As Byte,
            ByVal plus As Byte,
            ByVal sd As Byte,
            ByVal used As Integer)

        ' --- step 1
        lblPlusIn0.ForeColor = CType(IIf(din And &H1, ColOn, ColOff), Color)
        ' Each label mirrors one bit, with bit n driving label n. For example, din=&H05 lights In0
        ' and In2 and dims the rest.
        lblPlusIn1.ForeColor = CType(IIf(din And &H2, ColOn, ColOff), Color)
        lblPlusIn2.ForeColor = CType(IIf(din And &H4, ColOn, ColOff), Color)
        lblPlusIn3.ForeColor = CType(IIf(din And &H8, ColOn, ColOff), Color)
        lblPlusIn4.ForeColor = CType(IIf(din And &H10, ColOn, ColOff), Color)
        lblPlusIn5.ForeColor = CType(IIf(din And &H20, ColOn, ColOff), Color)
        lblPlusIn6.ForeColor = CType(IIf(din And &H40, ColOn, ColOff), Color)
        lblPlusIn7.ForeColor = CType(IIf(din And &H80, ColOn, ColOff), Color)

        lblPlusOut0.ForeColor = CType(IIf(dout And &H1, ColOn, ColOff), Color)
        lblPlusOut1.ForeColor = CType(IIf(dout And &H2, ColOn, ColOff), Color)
        lblPlusOut2.ForeColor = CType(IIf(dout And &H4, ColOn, ColOff), Color)
        lblPlusOut3.ForeColor = CType(IIf(dout And &H8, ColOn, ColOff), Color)
        lblPlusOut4.ForeColor = CType(IIf(dout And &H10, ColOn, ColOff), Color)
        lblPlusOut5.ForeColor = CType(IIf(dout And &H20, ColOn, ColOff), Color)
        lblPlusOut6.ForeColor = CType(IIf(dout And &H40, ColOn, ColOff), Color)
        lblPlusOut7.ForeColor = CType(IIf(dout And &H80, ColOn, ColOff), Color)

        ' --- step 2 error information
        If err And &H1 Then
            ' Only the lowest set error bit is shown. For example, err=&H0C shows the
            ' disconnection message (&H4) and hides the short (&H8). A byte with only &H80 set
            ' falls through to "---".
            lblErrorInformation.ForeColor = Color.White
            lblErrorInformation.BackColor = Color.Red
            lblErrorInformation.Text = mApp.GetCulcString("Under voltage", "jpn_エラー情報_電源異常1")
        ElseIf err And &H2 Then
            lblErrorInformation.ForeColor = Color.White
            lblErrorInformation.BackColor = Color.Red
            lblErrorInformation.Text = mApp.GetCulcString("Over voltage", "jpn_エラー情報_電源異常2")
        ElseIf err And &H4 Then
            lblErrorInformation.ForeColor = Color.White
            lblErrorInformation.BackColor = Color.Red
            lblErrorInformation.Text = mApp.GetCulcString("Sensor cable disconnection", "jpn_エラー情報_センサケーブル断線")
        ElseIf err And &H8 Then
            lblErrorInformation.ForeColor = Color.White
            lblErrorInformation.BackColor = Color.Red
            lblErrorInformation.Text = mApp.GetCulcString("Sensor cable short", "jpn_エラー情報_センサケーブル短絡")
        ElseIf err And &H10 Then
            lblErrorInformation.ForeColor = Color.White
            lblErrorInformation.BackColor = Color.Red
            lblErrorInformation.Text = mApp.GetCulcString("SD no installed", "jpn_エラー情報_SD未装着")
        ElseIf err And &H20 Then
            lblErrorInformation.ForeColor = Color.White
            lblErrorInformation.BackColor = Color.Red
            lblErrorInformation.Text = mApp.GetCulcString("No SD free space", "jpn_エラー情報_SD空き容量なし")
        ElseIf err And &H40 Then
            ' The filter-setting error uses black text on red, unlike the white text of the other
            ' errors.
            lblErrorInformation.ForeColor = Color.Black
            lblErrorInformation.BackColor = Color.Red
            lblErrorInformation.Text = mApp.GetCulcString("Abnormal filter setting", "jpn_エラー情報_フィルタ設定異常")
        Else
            lblErrorInformation.ForeColor = SystemColors.ControlText
            lblErrorInformation.BackColor = Color.White
            lblErrorInformation.Text = "---"
        End If

        ' --- step 3 trigger information 
        Dim trig As MeasTrigger = CType(plus And &HF, MeasTrigger)
        ' Only the low nibble of plus selects the trigger. Any value other than PC is labelled
        ' PIO.
        mApp.pSys.MeasurementTrigger = trig
        If trig = MeasTrigger.PC Then
            lblTrigger.Text =
                mApp.GetCulcString("Meas. trigger", "jpn_トリガ情報") & "：" & mApp.GetCulcString("PC", "jpn_トリガ情報_PC")
        Else
            lblTrigger.Text =
                mApp.GetCulcString("Meas. trigger", "jpn_トリガ情報") & "：" & mApp.GetCulcString("PIO", "jpn_トリガ情報_PIO")
        End If

        ' --- step 4 sd information
        Dim used_mode As Byte = ((sd >> 4) And &HF)
        ' sd packs two nibbles, with the SD use mode in the high nibble and the overwrite flag in
        ' the low nibble. For example, sd=&H10 gives used_mode 1 and ow_mode 0.
        Dim ow_mode As Byte = ((sd >> 0) And &HF)

        mApp.pSys.UseSd = used_mode
        mApp.pSys.SdOverw = ow_mode

        ' Any nonzero low nibble counts as overwrite enabled.
        If ow_mode Then
            lblSdMode.Text =
                mApp.GetCulcString("Overwrite", "jpn_SD情報_上書き") & "：" & mApp.GetCulcString("Enable", "jpn_SD情報_上書き許可")
        Else
            lblSdMode.Text =
                mApp.GetCulcString("Overwrite", "jpn_SD情報_上書き") & "：" & mApp.GetCulcString("Disable", "jpn_SD情報_上書き禁止")
        End If

        ' used is in tenths of a percent, so 734 displays as "73.4%". Values above 1000 display as
        ' "---.-%".
        If used <= 1000 Then
            lblSdUsed.Text = mApp.GetCulcString("Used", "jpn_SD情報_使用率") & "：" & String.Format("{0:F1}%", used / 10.0)
        Else
            lblSdUsed.Text = mApp.GetCulcString("Used", "jpn_SD情報_使用率") & "：---.-%"
        End If

        ' The SD text is updated even when used_mode is 0, but it stays hidden until a nonzero
        ' mode arrives.
        lblSdTitle.Visible = (used_mode <> 0)
        lblSdUsed.Visible = (used_mode <> 0)
        lblSdMode.Visible = (used_mode <> 0)
    End Sub

    '---------------------------------------------------------------------------
    '   AddPlot       : グラフ用 座標の追加
    '
    '---------------------------------------------------------------------------
    Public Sub AddPlot(
            ByVal amp As Long,
            ByVal eng As Long,
            ByVal rms As Long,
            ByVal cnt As Long,
            ByVal intv As Integer)

    End Sub

    '---------------------------------------------------------------------------
    '   Download / Uoload 
    '
    '---------------------------------------------------------------------------
    Private Sub DownloadToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DownloadToolStripMenuItem.Click

        ' One dialog class serves both directions, selected by its mode. Using disposes it once
        ' the modal dialog closes.
        Using f As New FDownload(FDownload.Mode.Download)
            f.ShowDialog()
        End Using

    End Sub

    Private Sub UploadToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles UploadToolStripMenuItem.Click

        Using f As New FDownload(FDownload.Mode.Upload)
            f.ShowDialog()
        End Using

    End Sub

    '--- リサイズマネージャ --------------------------------------------------------------------------------
    Private Sub FMain_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' Resize events raised while the form is not visible are ignored.
        If Not Visible Then Return

        ResizeGraph()

        ' A zero width or height, as when the form is minimized, would make the Bitmap constructor
        ' throw, so the rebuild stops here.
        If PicGraphHi.Width <= 0 OrElse PicGraphHi.Height <= 0 Then Return

        Dim del As Bitmap

        ' The old bitmap is held until the new Graphics has replaced the one drawn on it inside
        ' the lock. It is disposed only afterwards, so nothing is left drawing on a disposed
        ' bitmap.
        del = CType(PicGraphHi.Image, Bitmap)
        PicGraphHi.Image = New Bitmap(PicGraphHi.Width, PicGraphHi.Height)
        ' The old Graphics is released under the lock the receive side draws with.
        SyncLock mApp.GraphLock
            mApp.gAreaHi?.Dispose()
            mApp.gAreaHi = Graphics.FromImage(PicGraphHi.Image)
        End SyncLock
        If del IsNot Nothing Then del.Dispose()

        del = CType(PicGraphLo.Image, Bitmap)
        PicGraphLo.Image = New Bitmap(PicGraphLo.Width, PicGraphLo.Height)
        SyncLock mApp.GraphLock
            mApp.gAreaLo?.Dispose()
            mApp.gAreaLo = Graphics.FromImage(PicGraphLo.Image)
        End SyncLock
        If del IsNot Nothing Then del.Dispose()

        ' The new bitmaps start blank, so the scale lines must be drawn again.
        mDisplay.DrawScaleLine()

    End Sub

    Private Sub FMain_ResizeEnd(sender As Object, e As EventArgs) Handles Me.ResizeEnd


    End Sub

    '--- ファイルヘッダ設定 -----------------------------------------------
    Private Sub TxtHeader_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtHeader.KeyPress

        Dim ch As Char = e.KeyChar
        Dim invalidCharacters() As Char = System.IO.Path.GetInvalidFileNameChars

        ' GetInvalidFileNameChars includes control characters, which covers backspace, so
        ' backspace must return early or it would be blocked.
        If e.KeyChar = vbBack Then
            ' バックスペースは有効にする
            Return
        End If

        ' Setting Handled discards the keystroke. Text pasted into the box does not pass through
        ' here and is cleaned in the Leave handler instead.
        If Array.IndexOf(invalidCharacters, e.KeyChar) < 0 Then
            ' 無効文字ではないのでOK
        Else
            ' 無効文字なのでキャンセル
            e.Handled = True
        End If

    End Sub

    Private Sub TxtHeader_Leave(sender As Object, e As EventArgs) Handles TxtHeader.Leave

        ' Removes every invalid file-name character when focus leaves, which catches text that
        ' arrived by pasting.
        Dim txt As String = CType(sender, TextBox).Text
        Dim invalidCharacters() As Char = System.IO.Path.GetInvalidFileNameChars

        For Each ch As Char In invalidCharacters
            ' 無効文字を置換
            txt = txt.Replace(ch.ToString, "")
        Next ch

        CType(sender, TextBox).Text = txt

    End Sub

    Private Sub CheckSensorFilter()

        Dim fsen As Integer
        Dim fhpf As Integer
        Dim flpf As Integer

        ' Only the first run of digits in the sensor text is used, so any unit text around it is
        ' ignored. For example, "300 Hz" gives 300.
        With System.Text.RegularExpressions.Regex.Matches(cmbSensorFreq.Text, "[0-9]+")
            If .Count = 0 Then Return
            fsen = CType(.Item(0).Value, Integer)
        End With

        ' An empty HPF box ends the check before the LPF is examined. Non-numeric text makes the
        ' CType conversion throw.
        If cmbMainHpf.Text = "" Then Return
        fhpf = CType(cmbMainHpf.Text, Integer)

        ' The HPF turns orange when it is above the sensor frequency. For example, with fsen=300,
        ' an HPF of 500 is orange and 300 is not.
        LblHpf.ForeColor =
            CType(IIf(fhpf <= fsen, SystemColors.WindowText, Color.Orange), Color)

        If cmbMainLpf.Text = "" Then Return
        flpf = CType(cmbMainLpf.Text, Integer)

        ' The LPF turns orange when it is below the sensor frequency, which mirrors the HPF test.
        LblLpf.ForeColor =
            CType(IIf(flpf >= fsen, SystemColors.WindowText, Color.Orange), Color)


    End Sub

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally ensures the base form is disposed even if disposing the components throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
