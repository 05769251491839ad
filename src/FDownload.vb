' A dialog that copies device settings between the application's shared settings (mApp.pSys and
' mApp.sPlus) and the device, in the direction set by the Mode passed to the constructor. The user
' ticks which groups to move (communication, touch sensor and Pegasus Plus), and the execute
' button runs the ticked groups in that order, stopping at the first one that fails. Each transfer
' fills a fixed-length command, sends it through mFpga.SendCommand and then polls
' mApp.mConn.GetResponse for the same command code for up to 500 ms. Read requests set bit 7 of
' the code and writes send it plain. Each Load method decodes reply bytes at the same offsets,
' with the same big-endian packing, that the matching Save method encodes, so the two must be
' changed together.
Imports System.Diagnostics

Public Class FDownload
    ''' <summary>
    ''' Set once in the constructor. It decides the title, the execute button's caption and whether
    ''' that button reads (Download) or writes (Upload).
    ''' </summary>
    Public Enum Mode
        Download
        Upload
    End Enum
    Private mMode As Mode

    '言語設定
    Private Sub SetLanguage()
        ' Runs from Load, after the constructor has stored mMode, so the title and button caption
        ' match the transfer direction.
        Select Case mMode
            Case Mode.Download
                Me.Text = mApp.GetCulcString("Download", "jpn_ダウンロード")
                Me.btnDownload.Text = mApp.GetCulcString("Download", "jpn_ダウンロード") & "(&D)"
            Case Mode.Upload
                Me.Text = mApp.GetCulcString("Upload", "jpn_アップロード")
                Me.btnDownload.Text = mApp.GetCulcString("Upload", "jpn_アップロード") & "(&U)"
        End Select

        Me.chkCommunication.Text = mApp.GetCulcString("Communication", "jpn_通信設定")
        Me.chkTouch.Text = mApp.GetCulcString("Touch sensor", "jpn_タッチセンサ設定")
        Me.chkPegasusPlus.Text = mApp.GetCulcString("Pegasus Plus", "jpn_PegasusPlus設定")
        Me.btnSelectAll.Text = mApp.GetCulcString("Select all", "jpn_全選択") & " (&A)"
        Me.btnClearAll.Text = mApp.GetCulcString("Cancel all selections", "jpn_全選択取消") & " (&N)"
        Me.BtnClose.Text = mApp.GetCulcString("Close dialog", "jpn_閉じる") & " (&C)"
    End Sub

    ' コンストラクタ
    Public Sub New(ByVal mode As Mode)

        Me.InitializeComponent()
        ' mMode is only read later, at Load and on each click, so storing it after
        ' InitializeComponent is enough.
        Me.mMode = mode

    End Sub

    Private Sub FDownload_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        SetLanguage()

        ' TypeEO 0 offers only the communication group and 1 offers all three; any other value
        ' leaves the checkboxes as the designer set them.
        Select Case mApp.TypeEO

            Case 0
                'OBS１
                chkCommunication.Enabled = True
                chkTouch.Enabled = False
                chkPegasusPlus.Enabled = False

            Case 1
                '早期OBSA
                chkCommunication.Enabled = True
                chkTouch.Enabled = True
                chkPegasusPlus.Enabled = True

        End Select

        ' Starts disabled. chkItem_CheckedChanged enables it once any group is ticked, so running
        ' a transfer needs at least one selection.
        btnDownload.Enabled = False

    End Sub

    '全選択ボタンイベント
    Private Sub btnSelectAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSelectAll.Click

        ' Ticks the same boxes that Load enabled for each TypeEO, so for TypeEO 0 the disabled
        ' groups stay unticked.
        Select Case mApp.TypeEO

            Case 0
                '早期E/O
                chkCommunication.Checked = True

            Case 1
                '早期観測センサ
                chkCommunication.Checked = True
                chkTouch.Checked = True
                chkPegasusPlus.Checked = True

        End Select

    End Sub

    '全選択取消ボタンイベント
    Private Sub btnClearAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClearAll.Click

        ' Mirrors Select all, clearing only the boxes that it ticks for this TypeEO.
        Select Case mApp.TypeEO
            Case 0
                '早期E/O
                chkCommunication.Checked = False
            Case 1
                '早期観測センサ
                chkCommunication.Checked = False
                chkTouch.Checked = False
                chkPegasusPlus.Checked = False
        End Select

    End Sub

    ' 実行ボタンイベント
    Private Sub btnDownload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDownload.Click

        ' Only success is reported. A failed transfer returns False, no message is shown, and the
        ' dialog stays open so the user can try again.
        Select Case mMode

            Case Mode.Download
                If (execDownload()) Then
                    Using mess As FMessage = New FMessage()
                        mess.Mess = mApp.GetCulcString("Download completed", "jpn_ダウンロード完了")
                        mess.ShowDialog()
                    End Using
                End If

            Case Mode.Upload
                If (execUpload()) Then
                    Using mess As FMessage = New FMessage()
                        mess.Mess = mApp.GetCulcString("Upload completed", "jpn_アップロード完了")
                        mess.ShowDialog()
                    End Using
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Groups run in a fixed order and stop at the first timeout. Values from groups that were
    ''' already read stay in mApp; nothing is rolled back.
    ''' </summary>
    Private Function execDownload() As Boolean

        If chkCommunication.Checked Then
            If Not LoadCommunication() Then
                ' NG
                Return False
            End If
        End If

        If chkTouch.Checked Then
            '通信設定OK
            If Not LoadTouch() Then
                ' NG
                Return False
            End If
        End If

        If chkPegasusPlus.Checked Then
            If Not LoadPlus() Then
                ' NG
                Return False
            End If
        End If

        Return True

    End Function

    ''' <summary>
    ''' Stops at the first failure. Groups that were already written stay on the device; nothing is
    ''' undone.
    ''' </summary>
    Private Function execUpload() As Boolean

        If chkCommunication.Checked Then
            If Not SaveCommunication() Then
                ' NG
                Return False
            End If
        End If

        If chkTouch.Checked Then
            '通信設定OK
            If Not SaveTouch() Then
                ' NG
                Return False
            End If
        End If

        If chkPegasusPlus.Checked Then
            If Not SavePlus() Then
                ' NG
                Return False
            End If
        End If

        Return True

    End Function

    ''' <summary>
    ''' 通信設定を読みこみます.
    ''' </summary>
    ''' <returns>読みこみ状況</returns>
    Private Function LoadCommunication() As Boolean


        ' A VB array bound is the upper index, so cmd holds TXLENGTH + 1 bytes. Byte 0 is the
        ' command code, and every other byte stays zero unless a field is filled in.
        Dim cmd(mApp.pSys.TXLENGTH) As Byte
        Dim buff() As Byte = Nothing
        Dim sw As Stopwatch = New Stopwatch()

        Array.Clear(cmd, 0, cmd.Length)
        ' Bit 7 marks a read request; the Save methods send the same code without it.
        cmd(0) = mApp.pSys.EC_COMM1 Or &H80
        mFpga.SendCommand(cmd)

        sw.Restart()
        buff = Nothing
        ' Busy-waits, without sleeping, until GetResponse returns a buffer for this command code,
        ' and gives up after 500 ms. Any buffer ends the wait, whatever its contents.
        While buff Is Nothing
            If sw.ElapsedMilliseconds > 500 Then
                '受信エラー
                Return False
            End If
            mApp.mConn.GetResponse(mApp.pSys.EC_COMM1, buff)
        End While

        'Pegas
        Dim str1, str2, str3, str4 As String
        Dim port As Integer
        ' Each address octet arrives as a big-endian 16-bit word at bytes 2–9. For bytes 0x00 and
        ' 0xC0 the first octet is 0 * 256 + 192 = 192. SaveCommunication writes only the low byte
        ' of each word.
        str1 = (buff(2) * &H100 + buff(3)).ToString
        str2 = (buff(4) * &H100 + buff(5)).ToString
        str3 = (buff(6) * &H100 + buff(7)).ToString
        str4 = (buff(8) * &H100 + buff(9)).ToString
        ' The interpolated string is built before String.Format receives it, so the result is
        ' dotted text such as 192.168.0.10.
        mApp.pSys.PegasusAddr = String.Format($"{str1}.{str2}.{str3}.{str4}")

        str1 = (buff(10) * &H100 + buff(11)).ToString
        str2 = (buff(12) * &H100 + buff(13)).ToString
        str3 = (buff(14) * &H100 + buff(15)).ToString
        str4 = (buff(16) * &H100 + buff(17)).ToString
        mApp.pSys.NetMask = String.Format($"{str1}.{str2}.{str3}.{str4}")

        ' The port is big-endian at bytes 18–19: 0x1F and 0x90 give 31 * 256 + 144 = 8080.
        port = buff(18) * &H100 + buff(19)
        mApp.pSys.PegasusPort = port

        Array.Clear(cmd, 0, cmd.Length)
        cmd(0) = mApp.pSys.EC_COMM2 Or &H80
        mFpga.SendCommand(cmd)

        sw.Restart()
        buff = Nothing
        While buff Is Nothing
            If sw.ElapsedMilliseconds > 500 Then
                '受信エラー
                Return False
            End If
            mApp.mConn.GetResponse(mApp.pSys.EC_COMM2, buff)
        End While

        'Melsec
        str1 = (buff(2) * &H100 + buff(3)).ToString
        ' The second reply uses the same layout as the first, but bytes 10–17, the mask position,
        ' are not read here, so only the address and port are kept for this block.
        str2 = (buff(4) * &H100 + buff(5)).ToString
        str3 = (buff(6) * &H100 + buff(7)).ToString
        str4 = (buff(8) * &H100 + buff(9)).ToString
        mApp.pSys.MelsecAddr = String.Format($"{str1}.{str2}.{str3}.{str4}")

        port = buff(18) * &H100 + buff(19)
        mApp.pSys.MelsecPort = port

        Return True

    End Function

    ''' <summary>
    ''' タッチセンサ設定を読みこみます.
    ''' </summary>
    ''' <returns>読みこみ状況</returns>
    Private Function LoadTouch() As Boolean

        Dim cmd(mApp.pSys.TXLENGTH) As Byte
        Dim buff() As Byte = Nothing
        Dim sw As Stopwatch = New Stopwatch()

        Array.Clear(cmd, 0, cmd.Length)
        cmd(0) = mApp.pSys.EC_TOUCH Or &H80
        mFpga.SendCommand(cmd)

        sw.Restart()
        buff = Nothing
        While buff Is Nothing
            If sw.ElapsedMilliseconds > 500 Then
                '受信エラー
                Return False
            End If
            mApp.mConn.GetResponse(mApp.pSys.EC_TOUCH, buff)
        End While

        ' Four big-endian 16-bit values at bytes 2–9, in the order SaveTouch writes them.
        mApp.pSys.TouchCount = buff(2) * &H100 + buff(3)
        mApp.pSys.TouchThres = buff(4) * &H100 + buff(5)
        mApp.pSys.TouchEngThres = buff(6) * &H100 + buff(7)
        mApp.pSys.TouchOut = buff(8) * &H100 + buff(9)

        Return True

    End Function

    ''' <summary>
    ''' PegasusPlus設定を読みこみます.
    ''' </summary>
    ''' <returns>読みこみ状況</returns>
    Private Function LoadPlus() As Boolean

        Dim cmd(mApp.pSys.TXLENGTH) As Byte
        Dim buff() As Byte = Nothing
        Dim sw As Stopwatch = New Stopwatch()

        ' Channels 1 to 8 are read one at a time, with the channel number in byte 3. A timeout on
        ' any channel returns at once, so the earlier channels are already updated in sPlus.
        For i As Integer = 1 To 8

            'Pegas Plus 1~4受信(ch1)
            Array.Clear(cmd, 0, cmd.Length)
            cmd(0) = mApp.pSys.EC_PLUS1 Or &H80
            cmd(3) = CByte(i)
            mFpga.SendCommand(cmd)

            sw.Restart()
            buff = Nothing
            While buff Is Nothing
                If sw.ElapsedMilliseconds > 500 Then
                    '受信エラー
                    Return False
                End If
                mApp.mConn.GetResponse(mApp.pSys.EC_PLUS1, buff)
            End While

            mApp.sPlus(i).Thres1Data = buff(4)
            mApp.sPlus(i).Thres1Appr = buff(6)
            ' The value is 32-bit big-endian over bytes 7–10, so 00 00 01 F4 gives 500. The time
            ' is 16-bit over bytes 11–12. The second threshold repeats this layout nine bytes
            ' later.
            mApp.sPlus(i).Thres1Value = buff(7) * &H1000000 + buff(8) * &H10000 + buff(9) * &H100 + buff(10)
            mApp.sPlus(i).Thres1Time = buff(11) * &H100 + buff(12)

            mApp.sPlus(i).Thres2Data = buff(13)
            mApp.sPlus(i).Thres2Appr = buff(15)
            mApp.sPlus(i).Thres2Value = buff(16) * &H1000000 + buff(17) * &H10000 + buff(18) * &H100 + buff(19)
            mApp.sPlus(i).Thres2Time = buff(20) * &H100 + buff(21)

            'Pegas Plus 1~4受信(ch1)
            Array.Clear(cmd, 0, cmd.Length)
            cmd(0) = mApp.pSys.EC_PLUS2 Or &H80
            cmd(3) = CByte(i)
            mFpga.SendCommand(cmd)

            sw.Restart()
            buff = Nothing
            While buff Is Nothing
                If sw.ElapsedMilliseconds > 500 Then
                    '受信エラー
                    Return False
                End If
                mApp.mConn.GetResponse(mApp.pSys.EC_PLUS2, buff)
            End While

            ' A nonzero byte 4 is a timer interval clamped to 10–200, so 5 becomes 10 and 250
            ' becomes 200. Zero means continuous logging.
            If buff(4) <> 0 Then
                mApp.sPlus(i).LoggingMode = mApp.LOGGING_MODE.TIMER
                mApp.sPlus(i).Logging = Math.Min(Math.Max(CInt(buff(4)), 10), 200)            '10以上200以下
            Else
                mApp.sPlus(i).LoggingMode = mApp.LOGGING_MODE.CONT
            End If

            mApp.sPlus(i).TxInterval = buff(5)
            mApp.sPlus(i).Apportion = buff(6)

            ' Byte 7's low nibble is the LPF, and its high nibble is ignored. Byte 8 packs HPF in
            ' the high nibble and gain in the low one, so 0x35 gives HPF 3 and gain 5. Shift binds
            ' tighter than And, so no parentheses are needed.
            mApp.sPlus(i).Lpf = buff(7) And &HF
            mApp.sPlus(i).Hpf = buff(8) >> 4 And &HF
            mApp.sPlus(i).Gain = buff(8) And &HF
            ' The device holds the threshold as 0–127 and the screen as 0–99: 127 gives 99, and 64
            ' gives CInt(49.9) = 50. Bit 7, which the Plus dialog's write sets, is not part of it.
            mApp.sPlus(i).Threshold = CInt((buff(9) And &H7F) * 99 / 127)
            ' Only 1 reads as zero-cross counting; every other value reads as threshold counting.
            mApp.sPlus(i).Cross = IIf(buff(10) <> 1, _
             mApp.CROSS_MODE.THRES, _
             mApp.CROSS_MODE.ZERO)

            ' Per-channel touch settings, as big-endian 16-bit words at bytes 11–18.
            mApp.sPlus(i).TouchCount = buff(11) * &H100 + buff(12)
            mApp.sPlus(i).TouchThres = buff(13) * &H100 + buff(14)
            mApp.sPlus(i).TouchEngThres = buff(15) * &H100 + buff(16)
            mApp.sPlus(i).TouchOut = buff(17) * &H100 + buff(18)

        Next

        ' System-wide measurement settings are read once, after all channels. A timeout here
        ' returns False even though all eight channels are already updated.
        Array.Clear(cmd, 0, cmd.Length)
        cmd(0) = mApp.pSys.EC_PLUS3 Or &H80
        mFpga.SendCommand(cmd)

        sw.Restart()
        buff = Nothing
        While buff Is Nothing
            If sw.ElapsedMilliseconds > 500 Then
                '受信エラー
                Return False
            End If
            mApp.mConn.GetResponse(mApp.pSys.EC_PLUS3, buff)
        End While

        ' The trigger is byte 3's low nibble. Byte 4 packs the use-SD flag in its high nibble and
        ' the overwrite flag in its low nibble, matching SavePlus.
        mApp.pSys.MeasurementTrigger = buff(3) >> 0 And &HF
        mApp.pSys.UseSd = buff(4) >> 4 And &HF
        mApp.pSys.SdOverw = buff(4) >> 0 And &HF

        Return True

    End Function

    ''' <summary>
    ''' Declares no return type, so it returns an Object holding a Boolean, which execUpload's Not
    ''' still evaluates.
    ''' </summary>
    Private Function SaveCommunication()

        Dim cmd(mApp.pSys.TXLENGTH) As Byte
        Dim buff() As Byte = Nothing
        Dim sw As Stopwatch = New Stopwatch()

        Array.Clear(cmd, 0, cmd.Length)
        cmd(0) = mApp.pSys.EC_COMM1
        '入力コンバート
        Dim arr() As String
        arr = mApp.pSys.PegasusAddr.Split(".")
        If Not arr.Length = 4 Then
            Return False
        End If
        ' Only the low byte of each 16-bit octet word is filled; the high bytes stay zero from
        ' Array.Clear.
        cmd(3) = CByte(Val(arr(0)))
        cmd(5) = CByte(Val(arr(1)))
        cmd(7) = CByte(Val(arr(2)))
        cmd(9) = CByte(Val(arr(3)))
        arr = mApp.pSys.NetMask.Split(".")
        ' The mask is checked before anything is sent, so a bad mask leaves the device untouched.
        ' The Melsec address is checked later, so a bad one fails after the first block has
        ' already been written.
        If Not arr.Length = 4 Then
            Return False
        End If

        cmd(11) = CByte(Val(arr(0)))
        cmd(13) = CByte(Val(arr(1)))
        cmd(15) = CByte(Val(arr(2)))
        cmd(17) = CByte(Val(arr(3)))
        ' Big-endian port: 8080 becomes 0x1F in byte 18 and 0x90 in byte 19.
        cmd(18) = (CLng(mApp.pSys.PegasusPort) >> 8) And &HFF
        cmd(19) = (CLng(mApp.pSys.PegasusPort) >> 0) And &HFF

        mFpga.SendCommand(cmd)

        sw.Restart()
        buff = Nothing
        ' The reply serves only as an acknowledgment; its bytes are not examined.
        While buff Is Nothing
            If sw.ElapsedMilliseconds > 500 Then
                '受信エラー
                Return False
            End If
            mApp.mConn.GetResponse(mApp.pSys.EC_COMM1, buff)
        End While

        ' The second block, the PC (master) address and port, as LoadCommunication reads it.
        Array.Clear(cmd, 0, cmd.Length)
        cmd(0) = mApp.pSys.EC_COMM2
        ' Same checks and layout as the first block: four parts, low bytes at 3, 5, 7 and 9, and
        ' the port at bytes 18–19.
        arr = mApp.pSys.MelsecAddr.Split(".")
        If Not arr.Length = 4 Then
            Return False
        End If
        cmd(3) = CByte(Val(arr(0)))
        cmd(5) = CByte(Val(arr(1)))
        cmd(7) = CByte(Val(arr(2)))
        cmd(9) = CByte(Val(arr(3)))
        cmd(18) = (CLng(mApp.pSys.MelsecPort) >> 8) And &HFF
        cmd(19) = (CLng(mApp.pSys.MelsecPort) >> 0) And &HFF

        mFpga.SendCommand(cmd)

        sw.Restart()
        buff = Nothing
        While buff Is Nothing
            If sw.ElapsedMilliseconds > 500 Then
                '受信エラー
                Return False
            End If
            mApp.mConn.GetResponse(mApp.pSys.EC_COMM2, buff)
        End While

        Return True

    End Function

    Private Function SaveTouch()

        Dim cmd(mApp.pSys.TXLENGTH) As Byte
        Dim buff() As Byte = Nothing
        Dim sw As Stopwatch = New Stopwatch()

        Array.Clear(cmd, 0, cmd.Length)
        cmd(0) = mApp.pSys.EC_TOUCH
        ' Uses the byte positions that LoadTouch decodes, high byte first, so 1000 becomes 0x03
        ' then 0xE8.
        cmd(2) = (mApp.pSys.TouchCount >> 8) And &HFF
        cmd(3) = (mApp.pSys.TouchCount >> 0) And &HFF
        cmd(4) = (mApp.pSys.TouchThres >> 8) And &HFF
        cmd(5) = (mApp.pSys.TouchThres >> 0) And &HFF
        cmd(6) = (mApp.pSys.TouchEngThres >> 8) And &HFF
        cmd(7) = (mApp.pSys.TouchEngThres >> 0) And &HFF
        cmd(8) = (mApp.pSys.TouchOut >> 8) And &HFF
        cmd(9) = (mApp.pSys.TouchOut >> 0) And &HFF

        mFpga.SendCommand(cmd)

        sw.Restart()
        buff = Nothing
        While buff Is Nothing
            If sw.ElapsedMilliseconds > 500 Then
                '受信エラー
                Return False
            End If
            mApp.mConn.GetResponse(mApp.pSys.EC_TOUCH, buff)
        End While

        Return True

    End Function

    Private Function SavePlus() As Boolean

        Dim cmd(mApp.pSys.TXLENGTH) As Byte
        Dim buff() As Byte = Nothing
        Dim sw As Stopwatch = New Stopwatch()

        ' Two writes per channel. A timeout on any channel stops the upload, and the channels
        ' before it have already been sent.
        For i As Integer = 1 To 8

            Array.Clear(cmd, 0, cmd.Length)
            cmd(0) = mApp.pSys.EC_PLUS1
            ' The channel number sent to the device is the preset number, 1 to 8, as in sPlus.
            cmd(3) = CByte(i)
            cmd(4) = CByte(mApp.sPlus(i).Thres1Data)
            cmd(6) = CByte(mApp.sPlus(i).Thres1Appr)
            ' The 32-bit value is split high byte first, so 500 becomes 00 00 01 F4 at bytes 7–10,
            ' as LoadPlus reassembles it.
            cmd(7) = (mApp.sPlus(i).Thres1Value >> 24) And &HFF
            cmd(8) = (mApp.sPlus(i).Thres1Value >> 16) And &HFF
            cmd(9) = (mApp.sPlus(i).Thres1Value >> 8) And &HFF
            cmd(10) = (mApp.sPlus(i).Thres1Value >> 0) And &HFF
            cmd(11) = (mApp.sPlus(i).Thres1Time >> 8) And &HFF
            cmd(12) = (mApp.sPlus(i).Thres1Time >> 0) And &HFF
            cmd(13) = CByte(mApp.sPlus(i).Thres2Data)
            cmd(15) = CByte(mApp.sPlus(i).Thres2Appr)
            cmd(16) = (mApp.sPlus(i).Thres2Value >> 24) And &HFF
            cmd(17) = (mApp.sPlus(i).Thres2Value >> 16) And &HFF
            cmd(18) = (mApp.sPlus(i).Thres2Value >> 8) And &HFF
            cmd(19) = (mApp.sPlus(i).Thres2Value >> 0) And &HFF
            cmd(20) = (mApp.sPlus(i).Thres2Time >> 8) And &HFF
            cmd(21) = (mApp.sPlus(i).Thres2Time >> 0) And &HFF

            mFpga.SendCommand(cmd)

            sw.Restart()
            buff = Nothing
            While buff Is Nothing
                If sw.ElapsedMilliseconds > 500 Then
                    '受信エラー
                    Return False
                End If
                mApp.mConn.GetResponse(mApp.pSys.EC_PLUS1, buff)
            End While

            Array.Clear(cmd, 0, cmd.Length)
            cmd(0) = mApp.pSys.EC_PLUS2
            cmd(3) = CByte(i)
            ' 0 means continuous logging, as LoadPlus reads it back.
            cmd(4) = CByte(IIf(mApp.sPlus(i).LoggingMode = mApp.LOGGING_MODE.TIMER, mApp.sPlus(i).Logging, 0))
            cmd(5) = CByte(mApp.sPlus(i).TxInterval)

            '分担
            'Apportion
            cmd(6) = CByte(mApp.sPlus(i).Apportion)
            ' Byte 7's high nibble carries the LoggingMode enum value, which LoadPlus ignores
            ' because it takes the mode from byte 4. The low nibble is the LPF.
            cmd(7) = ((mApp.sPlus(i).LoggingMode << 4) And &HF0) Or (mApp.sPlus(i).Lpf And &HF)
            cmd(8) = ((mApp.sPlus(i).Hpf << 4) And &HF0) Or (mApp.sPlus(i).Gain And &HF)
            ' Rescales the 0–99 screen value to 0–127: 50 * 127 / 99 is 64.14, which CByte rounds
            ' to 64, and LoadPlus maps 64 back to 50. A value of 99 gives 127.
            cmd(9) = CByte(mApp.sPlus(i).Threshold * 127 / 99)
            ' 1 for zero-cross counting and 3 for threshold counting, as LoadPlus reads it back.
            cmd(10) = CByte(IIf(mApp.sPlus(i).Cross = mApp.CROSS_MODE.ZERO, 1, 3))

            cmd(11) = (mApp.sPlus(i).TouchCount >> 8) And &HFF
            cmd(12) = (mApp.sPlus(i).TouchCount >> 0) And &HFF
            cmd(13) = (mApp.sPlus(i).TouchThres >> 8) And &HFF
            cmd(14) = (mApp.sPlus(i).TouchThres >> 0) And &HFF
            cmd(15) = (mApp.sPlus(i).TouchEngThres >> 8) And &HFF
            cmd(16) = (mApp.sPlus(i).TouchEngThres >> 0) And &HFF
            cmd(17) = (mApp.sPlus(i).TouchOut >> 8) And &HFF
            cmd(18) = (mApp.sPlus(i).TouchOut >> 0) And &HFF

            mFpga.SendCommand(cmd)

            sw.Restart()
            buff = Nothing
            While buff Is Nothing
                If sw.ElapsedMilliseconds > 500 Then
                    '受信エラー
                    Return False
                End If
                mApp.mConn.GetResponse(mApp.pSys.EC_PLUS2, buff)
            End While

        Next

        ' Sent once after all channels, matching the single read in LoadPlus.
        Array.Clear(cmd, 0, cmd.Length)
        cmd(0) = mApp.pSys.EC_PLUS3
        cmd(3) = mApp.pSys.MeasurementTrigger And &HF
        ' A use-SD value of 1 and an overwrite value of 0 pack to 0x10.
        cmd(4) = CByte(((mApp.pSys.UseSd << 4) And &HF0) Or (mApp.pSys.SdOverw And &HF))

        mFpga.SendCommand(cmd)

        sw.Restart()
        buff = Nothing
        While buff Is Nothing
            If sw.ElapsedMilliseconds > 500 Then
                '受信エラー
                Return False
            End If
            mApp.mConn.GetResponse(mApp.pSys.EC_PLUS3, buff)
        End While

        Return True

    End Function
    Private Sub chkItem_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkTouch.CheckedChanged, chkPegasusPlus.CheckedChanged, chkCommunication.CheckedChanged

        ' Shared by all three checkboxes. The execute button stays enabled only while at least one
        ' group is ticked.
        Dim en As Boolean = False
        en = en Or chkCommunication.Checked
        en = en Or chkTouch.Checked
        en = en Or chkPegasusPlus.Checked

        btnDownload.Enabled = en

    End Sub

End Class
