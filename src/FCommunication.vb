''' <summary>
''' Dialog for editing how the program reaches a device and what network settings that device holds:
''' a serial or LAN link, the link's address and ports, the device's own address, netmask and port,
''' and its master/PC peer's address and port. Text box edits are clamped and written straight into
''' mApp.pSys, and the link fields also go into the LAN connection object. Write and confirm buttons
''' build a frame, send it through CommandOut and restart swResponse. A 100 ms timer polls
''' mApp.mConn for replies to the two commands, shows the returned values, and reports a
''' communication error if 10 s pass without a reply. isRequest, set by CommandOut from the frame's
''' first byte, tells the poll whether a reply answers a read or a write.
''' </summary>
Public Class FCommunication

    ''' <summary>
    ''' Polling timer. Its Tick handler is attached in the load handler rather than by a Handles
    ''' clause, so it starts only after the fields are filled.
    ''' </summary>
    Dim tNowTimer As New Timer()
    ''' <summary>
    ''' Runs only while a reply is awaited: each send restarts it, and it is reset when a reply
    ''' arrives or when the 10 s limit fires.
    ''' </summary>
    Dim swResponse As New Stopwatch()
    ''' <summary>
    ''' True when the last frame sent had bit &amp;H80 set in its first byte (a read request), and
    ''' False for a write frame whose code lacks that bit; the timer uses it to decide what to do
    ''' with a reply.
    ''' </summary>
    Dim isRequest As Boolean = False

    '*******************************************************
    '   表示文字列
    '*******************************************************
    Private Sub SetLanguage()
        ' Each caption is given as an English text plus an alternative keyed text;
        ' mApp.GetCulcString makes the choice between them.
        Me.Text = mApp.GetCulcString("Communication settings", "jpn_通信設定")
        GrpConnect.Text = mApp.GetCulcString("Connection settings (Pegasus side)", "jpn_接続_Pegasus側")
        RbConnUsb.Text = mApp.GetCulcString("COM port number", "jpn_COMポート")
        BtnCom.Text = mApp.GetCulcString("COM port number list update", "jpn_COMポート一覧更新")
        RbConnLan.Text = mApp.GetCulcString("Network", "jpn_ネットワーク")
        LblIp1.Text = mApp.GetCulcString("IP address", "jpn_IPアドレス")
        LblPort1.Text = mApp.GetCulcString("Port number", "jpn_ポート番号")
        LblConPegasus.Text = mApp.GetCulcString("Pegasus side", "jpn_Pegasus側")
        LblConMelsec.Text = mApp.GetCulcString("Master/PC side", "jpn_MELSEC_PC側")
        GrpNetwork.Text = mApp.GetCulcString("Network settings", "jpn_ネットワーク設定")
        LblIp2.Text = mApp.GetCulcString("IP address", "jpn_IPアドレス")
        LblPort2.Text = mApp.GetCulcString("Port number", "jpn_ポート番号")
        LblPegasus.Text = mApp.GetCulcString("Pegasus side", "jpn_Pegasus側")
        LblMelsec.Text = mApp.GetCulcString("Master/PC side", "jpn_MELSEC_PC側")
        LblNetmask.Text = mApp.GetCulcString("Netmask", "jpn_ネットマスク")

        BtnCom1Write.Text = mApp.GetCulcString("Write", "jpn_書込み")
        BtnCom2Write.Text = mApp.GetCulcString("Write", "jpn_書込み")
        BtnComConfirm.Text = mApp.GetCulcString("Confirm", "jpn_読出し")
        ' The ampersand in " (&C)" makes Alt+C the access key for the close button.
        BtnClose.Text = mApp.GetCulcString("Close dialog", "jpn_閉じる") + " (&C)"


    End Sub

    '*******************************************************
    '   フォームロード
    '*******************************************************
    Private Sub Communication_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Captions come first, then DisplayItem loads the saved values; the timer starts last, so
        ' polling never overwrites empty fields.
        Call SetLanguage()

        '   画面項目設定
        Call DisplayItem()
        '   周期タイマー
        AddHandler tNowTimer.Tick, AddressOf TNowTimer_Tick
        ' At 100 ms per tick, the 10000 ms limit below is roughly 100 polls.
        tNowTimer.Interval = 100
        tNowTimer.Enabled = True
    End Sub

    '*******************************************************
    '   一般処理
    '*******************************************************
    Private Sub TNowTimer_Tick(sender As Object, e As EventArgs)
        Dim buf As Byte() = Nothing
        Dim strMess As String

        ' The timeout check comes before polling. Reset stops the stopwatch, so the error is shown
        ' once per command and not on every later tick.
        If swResponse.IsRunning AndAlso swResponse.ElapsedMilliseconds > 10000 Then
            swResponse.Reset()
            mApp.ShowCommError()
        End If

        ' A reply holds each value as a high/low byte pair from index 2 on. For example, buf(2)=0
        ' and buf(3)=192 give 0*256+192, which is shown as 192.
        If mApp.mConn.GetResponse(mApp.pSys.EC_COMM1, buf) = True Then
            '   正常
            swResponse.Reset()
            Me.TxtPgsIp1.Text = ((buf(2) * 256) + buf(3)).ToString
            Me.TxtPgsIp2.Text = ((buf(4) * 256) + buf(5)).ToString
            Me.TxtPgsIp3.Text = ((buf(6) * 256) + buf(7)).ToString
            Me.TxtPgsIp4.Text = ((buf(8) * 256) + buf(9)).ToString
            ' The port pair sits at 18..19: buf(18)=19 and buf(19)=136 give 19*256+136 = 5000.
            Me.TxtPgsPort.Text = ((buf(18) * 256) + buf(19)).ToString
            Me.TxtMask1.Text = ((buf(10) * 256) + buf(11)).ToString
            Me.TxtMask2.Text = ((buf(12) * 256) + buf(13)).ToString
            Me.TxtMask3.Text = ((buf(14) * 256) + buf(15)).ToString
            Me.TxtMask4.Text = ((buf(16) * 256) + buf(17)).ToString
            ' A write reply gets a confirmation message. A read reply instead triggers a read for
            ' the second command, so one confirm click refreshes both groups; that send sets
            ' isRequest to True again.
            If Not isRequest Then
                '処理は完了、以下の表示を行う。
                strMess = mApp.GetCulcString("The following contents have been set in Pegasus.", "jpn_書き込みました") + vbCrLf
                strMess += String.Format(String.Format(" {0} {1}.{2}.{3}.{4}", mApp.GetCulcString("Pegasus IP address :", "jpn_Pegasus_IPアドレス"), Me.TxtPgsIp1.Text, Me.TxtPgsIp2.Text, Me.TxtPgsIp3.Text, Me.TxtPgsIp4.Text)) + vbCrLf
                strMess += String.Format(String.Format(" {0} {1}.{2}.{3}.{4}", mApp.GetCulcString("Pegasus Net mask   :", "jpn_Pegasus_ネットマスク"), Me.TxtMask1.Text, Me.TxtMask2.Text, Me.TxtMask3.Text, Me.TxtMask4.Text)) + vbCrLf
                strMess += String.Format(String.Format(" {0} {1}", mApp.GetCulcString("Pegasus Port number:", "jpn_Pegasus_ポート番号"), Me.TxtPgsPort.Text)) + vbCrLf
                strMess += mApp.GetCulcString("Disconnect the PC connection cable and turn the power of Pegasus off / on.", "jpn_ケーブルを外して")
                ' The last argument here is 0 and no result is checked, unlike the write buttons,
                ' which pass 1 and test FMain.msgRet.
                FMain.OpenMess(strMess, 0, 0, False, True, 0)
            Else
                ' The array is zero-filled and has TXLENGTH+1 bytes; only the command byte is set.
                Dim mG(mApp.pSys.TXLENGTH) As Byte
                mG(0) = mApp.pSys.EC_COMM2 Or &H80
                Call CommandOut(mG)
            End If
        End If

        ' This reply uses the same byte layout but carries only the master/PC address and port,
        ' not a netmask. When isRequest is True nothing more is sent, so the chain of reads ends
        ' here.
        If mApp.mConn.GetResponse(mApp.pSys.EC_COMM2, buf) = True Then
            '   正常
            swResponse.Reset()
            Me.TxtPcIp1.Text = ((buf(2) * 256) + buf(3)).ToString
            Me.TxtPcIp2.Text = ((buf(4) * 256) + buf(5)).ToString
            Me.TxtPcIp3.Text = ((buf(6) * 256) + buf(7)).ToString
            Me.TxtPcIp4.Text = ((buf(8) * 256) + buf(9)).ToString
            Me.TxtPcPort.Text = ((buf(18) * 256) + buf(19)).ToString
            If Not isRequest Then
                '   処理は完了、以下の表示を行う。
                strMess = mApp.GetCulcString("The following contents have been set in Pegasus.", "jpn_書き込みました") + vbCrLf
                strMess += String.Format(String.Format(" {0} {1}.{2}.{3}.{4}", mApp.GetCulcString("Master/PC IP address:", "jpn_MELSEC_PCIPアドレス"), Me.TxtPcIp1.Text, Me.TxtPcIp2.Text, Me.TxtPcIp3.Text, Me.TxtPcIp4.Text)) + vbCrLf
                strMess += String.Format(String.Format(" {0} {1}", mApp.GetCulcString("Master/PC Port number:", "jpn_MELSEC_PCポート番号"), Me.TxtPcPort.Text)) + vbCrLf
                strMess += mApp.GetCulcString("Please change the IP address of Master/PC as described above.", "jpn_MELSEC_PC上記の通り") + vbCrLf
                strMess += mApp.GetCulcString("Disconnect the PC connection cable and turn the power of Pegasus off / on.", "jpn_ケーブルを外して")
                FMain.OpenMess(strMess, 0, 0, False, True, 0)
            End If
        End If
    End Sub

    '*******************************************************
    '	機能：コマンド送信
    '*******************************************************
    Private Sub CommandOut(ByVal buf() As Byte)

        ' The radio choice is stored before every send, so pSys.ConnectType always matches the
        ' link the frame goes out on.
        If RbConnUsb.Checked = True Then
            mApp.pSys.ConnectType = ConnType.USB
        Else
            mApp.pSys.ConnectType = ConnType.LAN
        End If

        mFpga.SendCommand(buf)

        ' Example: EC_COMM1 Or &H80 sets the high bit, so isRequest becomes True.
        isRequest = ((buf(0) And &H80) <> 0)

    End Sub

    '*******************************************************
    '   項目表示
    '*******************************************************
    Private Sub DisplayItem()
        ' Setting a radio's Checked raises RbConn_CheckedChanged when its state changes, which
        ' points mApp.mConn at the matching connection.
        If mApp.pSys.ConnectType = ConnType.USB Then
            RbConnUsb.Checked = True
        Else
            RbConnLan.Checked = True
        End If

        ' CommList sets CmbCom.SelectedIndex, which raises CmbCOM_SelectedIndexChanged and writes
        ' the chosen port back into pSys and mConnUsb.
        Call CommList()

        Dim strAddr() As String = mApp.pSys.ConnectIp.Split("."c)
        Me.TxtConIp1.Text = Val(strAddr(0)).ToString
        Me.TxtConIp2.Text = Val(strAddr(1)).ToString
        Me.TxtConIp3.Text = Val(strAddr(2)).ToString
        Me.TxtConIp4.Text = Val(strAddr(3)).ToString

        Me.TxtConPort.Text = mApp.pSys.ConnectPort
        Me.TxtMyPort.Text = mApp.pSys.ConnectMyPort

        strAddr = mApp.pSys.PegasusAddr.Split("."c)
        Me.TxtPgsIp1.Text = Val(strAddr(0)).ToString
        Me.TxtPgsIp2.Text = Val(strAddr(1)).ToString
        Me.TxtPgsIp3.Text = Val(strAddr(2)).ToString
        Me.TxtPgsIp4.Text = Val(strAddr(3)).ToString
        Me.TxtPgsPort.Text = mApp.pSys.PegasusPort

        strAddr = mApp.pSys.MelsecAddr.Split("."c)
        Me.TxtPcIp1.Text = Val(strAddr(0)).ToString
        Me.TxtPcIp2.Text = Val(strAddr(1)).ToString
        Me.TxtPcIp3.Text = Val(strAddr(2)).ToString
        Me.TxtPcIp4.Text = Val(strAddr(3)).ToString
        Me.TxtPcPort.Text = mApp.pSys.MelsecPort

        strAddr = mApp.pSys.NetMask.Split("."c)
        Me.TxtMask1.Text = Val(strAddr(0)).ToString
        Me.TxtMask2.Text = Val(strAddr(1)).ToString
        Me.TxtMask3.Text = Val(strAddr(2)).ToString
        Me.TxtMask4.Text = Val(strAddr(3)).ToString

    End Sub
    '*******************************************************
    '　機能：COMポート一覧設定
    '*******************************************************
    Private Sub CommList()
        ' i counts the listed ports, and num keeps the index of the one equal to the saved
        ' ConnectCom, defaulting to 0. Example: with ports COM1, COM3 and COM4 and a saved "COM3",
        ' num ends at 1.
        Dim i As Integer
        Dim num As Integer = 0

        CmbCom.Items.Clear()

        ' Ports are listed in the order the system returns them.
        For Each sName As String In My.Computer.Ports.SerialPortNames
            CmbCom.Items.Add(sName)
            If mApp.pSys.ConnectCom <> "" Then
                If mApp.pSys.ConnectCom = sName Then
                    num = i
                End If
            End If
            i += 1
        Next

        Try
            ' With no serial ports, selecting index 0 on the empty list throws. The catch adds
            ' "COM1" so that index 0 exists and the selection succeeds.
            CmbCom.SelectedIndex = num
        Catch ex As Exception
            Console.WriteLine("CommList:" & ex.Message)
            CmbCom.Items.Add("COM1")
            CmbCom.SelectedIndex = num
        End Try

    End Sub
    '*******************************************************
    '　機能：COMポート一覧更新ボタン処理
    '*******************************************************
    Private Sub BtnComm_Click(sender As Object, e As EventArgs) Handles BtnCom.Click

        ' Rebuilding the list reselects the saved port if it is still present, and otherwise the
        ' first entry.
        Call CommList()
    End Sub

    '*******************************************************
    '   機能：キャンセルボタン
    '*******************************************************
    Private Sub BtnCANCEL_Click(sender As Object, e As EventArgs) Handles BtnClose.Click

        '   周期読み込み停止
        tNowTimer.Enabled = False

        '   内部変数更新
        If RbConnUsb.Checked = True Then
            ' This is the same radio-to-type mapping as in CommandOut, so the choice is kept even
            ' when the dialog sent nothing.
            mApp.pSys.ConnectType = ConnType.USB
        Else
            mApp.pSys.ConnectType = ConnType.LAN
        End If

        ' Closing raises FormClosed, where the timer is disposed.
        Me.Close()
    End Sub

    ' However the dialog is closed, its timer ends with it.
    Private Sub Communication_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        tNowTimer.Dispose()
    End Sub

    Private Sub CmbCOM_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbCom.SelectedIndexChanged
        ' Both sides read the selected entry: the item text goes into pSys.ConnectCom and the
        ' combo text becomes the serial connection's port name.
        mApp.pSys.ConnectCom = CStr(DirectCast(sender, ComboBox).Items(DirectCast(sender, ComboBox).SelectedIndex))
        mApp.mConnUsb.PortName = DirectCast(sender, ComboBox).Text
    End Sub


    ''' <summary>
    ''' Val reads only the leading number, and the result is clamped to 0..255 and written back.
    ''' Examples: "300" gives 255, "-4" gives 0, "12abc" gives 12, and an empty box gives 0.
    ''' </summary>
    Private Sub InIPCheck(ByRef sender As Object)
        Dim ival As Integer

        ival = CInt(Val(DirectCast(sender, TextBox).Text))
        If ival < 0 Then
            ival = 0
        ElseIf ival > 255 Then
            ival = 255
        End If
        DirectCast(sender, TextBox).Text = ival.ToString
    End Sub
    Private Sub TxtConIp_Leave(sender As Object, e As EventArgs) Handles TxtConIp4.Leave, TxtConIp3.Leave, TxtConIp2.Leave, TxtConIp1.Leave
        Call InIPCheck(sender)
        mApp.pSys.ConnectIp = String.Format(String.Format("{0}.{1}.{2}.{3}", Me.TxtConIp1.Text, Me.TxtConIp2.Text, Me.TxtConIp3.Text, Me.TxtConIp4.Text))
        mApp.mConnLan.IpAddr = mApp.pSys.ConnectIp
    End Sub

    ''' <summary>
    ''' Pressing Return applies the same update as leaving the box, without moving the focus.
    ''' </summary>
    Private Sub TxtConIp_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles TxtConIp4.PreviewKeyDown, TxtConIp3.PreviewKeyDown, TxtConIp2.PreviewKeyDown, TxtConIp1.PreviewKeyDown
        If e.KeyCode = Keys.Return Then
            Call InIPCheck(sender)
            mApp.pSys.ConnectIp = String.Format(String.Format("{0}.{1}.{2}.{3}", Me.TxtConIp1.Text, Me.TxtConIp2.Text, Me.TxtConIp3.Text, Me.TxtConIp4.Text))
            mApp.mConnLan.IpAddr = mApp.pSys.ConnectIp
        End If
    End Sub

    ''' <summary>
    ''' The device address is only stored in pSys; it reaches the device only through the write
    ''' button.
    ''' </summary>
    Private Sub TxtPgsIp_Leave(sender As Object, e As EventArgs) Handles TxtPgsIp4.Leave, TxtPgsIp3.Leave, TxtPgsIp2.Leave, TxtPgsIp1.Leave
        Call InIPCheck(sender)
        mApp.pSys.PegasusAddr = String.Format(String.Format("{0}.{1}.{2}.{3}", Me.TxtPgsIp1.Text, Me.TxtPgsIp2.Text, Me.TxtPgsIp3.Text, Me.TxtPgsIp4.Text))
    End Sub

    Private Sub TxtPgsIp_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles TxtPgsIp4.PreviewKeyDown, TxtPgsIp3.PreviewKeyDown, TxtPgsIp2.PreviewKeyDown, TxtPgsIp1.PreviewKeyDown
        If e.KeyCode = Keys.Return Then
            Call InIPCheck(sender)
            mApp.pSys.PegasusAddr = String.Format(String.Format("{0}.{1}.{2}.{3}", Me.TxtPgsIp1.Text, Me.TxtPgsIp2.Text, Me.TxtPgsIp3.Text, Me.TxtPgsIp4.Text))
        End If

    End Sub

    ''' <summary>
    ''' The master/PC address is only stored here; BtnComm2Tx_Click sends it.
    ''' </summary>
    Private Sub TxtPcIp_Leave(sender As Object, e As EventArgs) Handles TxtPcIp4.Leave, TxtPcIp3.Leave, TxtPcIp2.Leave, TxtPcIp1.Leave
        Call InIPCheck(sender)
        mApp.pSys.MelsecAddr = String.Format(String.Format("{0}.{1}.{2}.{3}", Me.TxtPcIp1.Text, Me.TxtPcIp2.Text, Me.TxtPcIp3.Text, Me.TxtPcIp4.Text))
    End Sub

    Private Sub TxtPcIp_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles TxtPcIp4.PreviewKeyDown, TxtPcIp3.PreviewKeyDown, TxtPcIp2.PreviewKeyDown, TxtPcIp1.PreviewKeyDown
        If e.KeyCode = Keys.Return Then
            Call InIPCheck(sender)
            mApp.pSys.MelsecAddr = String.Format(String.Format("{0}.{1}.{2}.{3}", Me.TxtPcIp1.Text, Me.TxtPcIp2.Text, Me.TxtPcIp3.Text, Me.TxtPcIp4.Text))
        End If

    End Sub

    ''' <summary>
    ''' Netmask octets get the same 0..255 clamp as addresses; the bit pattern of the mask is not
    ''' checked.
    ''' </summary>
    Private Sub TxtMask_Leave(sender As Object, e As EventArgs) Handles TxtMask4.Leave, TxtMask3.Leave, TxtMask2.Leave, TxtMask1.Leave
        Call InIPCheck(sender)
        mApp.pSys.NetMask = String.Format(String.Format("{0}.{1}.{2}.{3}", Me.TxtMask1.Text, Me.TxtMask2.Text, Me.TxtMask3.Text, Me.TxtMask4.Text))
    End Sub

    Private Sub TxtMask_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles TxtMask4.PreviewKeyDown, TxtMask3.PreviewKeyDown, TxtMask2.PreviewKeyDown, TxtMask1.PreviewKeyDown
        If e.KeyCode = Keys.Return Then
            Call InIPCheck(sender)
            mApp.pSys.NetMask = String.Format(String.Format("{0}.{1}.{2}.{3}", Me.TxtMask1.Text, Me.TxtMask2.Text, Me.TxtMask3.Text, Me.TxtMask4.Text))
        End If
    End Sub

    ''' <summary>
    ''' Clamps the box to 0..65535, writes the normalised text back and returns the number.
    ''' Examples: "70000" gives 65535 and "80x" gives 80.
    ''' </summary>
    Private Function CheckPortNumber(ByRef sender As Object) As Integer
        Dim ival As Integer

        ival = CInt(Val(DirectCast(sender, TextBox).Text))
        If ival < 0 Then
            ival = 0
        ElseIf ival > 65535 Then
            ival = 65535
        End If
        DirectCast(sender, TextBox).Text = ival.ToString
        CheckPortNumber = ival
    End Function

    Private Sub TxtConPort_Leave(sender As Object, e As EventArgs) Handles TxtConPort.Leave
        ' The port is stored as text first. Any exception from the SendPort setter is then
        ' ignored, so pSys keeps the new value either way.
        mApp.pSys.ConnectPort = CStr(CheckPortNumber(sender))
        Try
            mApp.mConnLan.SendPort = CInt(Val(mApp.pSys.ConnectPort))
        Catch
        End Try

    End Sub

    Private Sub TxtConPort_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles TxtConPort.PreviewKeyDown
        If e.KeyCode = Keys.Return Then
            mApp.pSys.ConnectPort = CStr(CheckPortNumber(sender))
            Try
                mApp.mConnLan.SendPort = CInt(Val(mApp.pSys.ConnectPort))
            Catch
            End Try
        End If
    End Sub

    ''' <summary>
    ''' This is the receive-side counterpart of the link port above, with the same store-then-apply
    ''' order.
    ''' </summary>
    Private Sub TxtMyPort_Leave(sender As Object, e As EventArgs) Handles TxtMyPort.Leave
        mApp.pSys.ConnectMyPort = CStr(CheckPortNumber(sender))
        Try
            mApp.mConnLan.RecvPort = CInt(Val(mApp.pSys.ConnectMyPort))
        Catch
        End Try

    End Sub

    Private Sub TxtMyPort_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles TxtMyPort.PreviewKeyDown
        If e.KeyCode = Keys.Return Then
            mApp.pSys.ConnectMyPort = CStr(CheckPortNumber(sender))
            Try
                mApp.mConnLan.RecvPort = CInt(Val(mApp.pSys.ConnectMyPort))
            Catch
            End Try
        End If
    End Sub

    ''' <summary>
    ''' The device port is only stored here; it is sent in bytes 18..19 by the write button.
    ''' </summary>
    Private Sub TxtPgsPort_Leave(sender As Object, e As EventArgs) Handles TxtPgsPort.Leave
        mApp.pSys.PegasusPort = CStr(CheckPortNumber(sender))
    End Sub

    Private Sub TxtPgsPort_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles TxtPgsPort.PreviewKeyDown
        If e.KeyCode = Keys.Return Then
            mApp.pSys.PegasusPort = CStr(CheckPortNumber(sender))
        End If
    End Sub

    ''' <summary>
    ''' The master/PC port is only stored here; it is sent by BtnComm2Tx_Click.
    ''' </summary>
    Private Sub TxtPcPort_Leave(sender As Object, e As EventArgs) Handles TxtPcPort.Leave
        mApp.pSys.MelsecPort = CStr(CheckPortNumber(sender))
    End Sub


    Private Sub TxtPcPort_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles TxtPcPort.PreviewKeyDown
        If e.KeyCode = Keys.Return Then
            mApp.pSys.MelsecPort = CStr(CheckPortNumber(sender))
        End If
    End Sub

    ''' <summary>
    ''' After showing the values and asking for confirmation, a negative FMain.msgRet stops the
    ''' handler before anything is sent.
    ''' </summary>
    Private Sub BtnComm1Tx_Click(sender As Object, e As EventArgs) Handles BtnCom1Write.Click

        Dim ip0 As Integer

        Dim strMess As String

        strMess = mApp.GetCulcString("The following contents are written to Pegasus.", "jpn_下記の内容をPegasusに書き込みます") + vbCrLf
        strMess += String.Format(String.Format(" {0} {1}.{2}.{3}.{4}", mApp.GetCulcString("Pegasus IP address", "jpn_Pegasus_IPアドレス"), Me.TxtPgsIp1.Text, Me.TxtPgsIp2.Text, Me.TxtPgsIp3.Text, Me.TxtPgsIp4.Text)) + " :" + vbCrLf
        strMess += String.Format(String.Format(" {0} {1}", mApp.GetCulcString("Pegasus Port number", "jpn_Pegasus_ポート番号"), Me.TxtPgsPort.Text)) + ":" + vbCrLf
        strMess += String.Format(String.Format(" {0} {1}.{2}.{3}.{4}", mApp.GetCulcString("Pegasus Netmask", "jpn_Pegasus_ネットマスク"), Me.TxtMask1.Text, Me.TxtMask2.Text, Me.TxtMask3.Text, Me.TxtMask4.Text)) + "    :" + vbCrLf
        FMain.OpenMess(strMess, 0, 0, False, True, 1)

        If FMain.msgRet < 0 Then Exit Sub

        ' mG(TXLENGTH) declares 23 bytes, indices 0..22, which is the frame length used for every
        ' command here.
        Dim mG(mApp.pSys.TXLENGTH) As Byte
        ' The box was clamped to 0..65535, so the port fits in two bytes.
        ip0 = CType(Val(Me.TxtPgsPort.Text), Integer)

        mG(0) = mApp.pSys.EC_COMM1
        ' Each octet goes in the odd byte of its pair and the even byte stays 0, matching the
        ' high/low decoding in the timer. The address uses bytes 3, 5, 7 and 9, and the mask uses
        ' 11, 13, 15 and 17.
        mG(3) = CType(Me.TxtPgsIp1.Text, Byte)
        mG(5) = CType(Me.TxtPgsIp2.Text, Byte)
        mG(7) = CType(Me.TxtPgsIp3.Text, Byte)
        mG(9) = CType(Me.TxtPgsIp4.Text, Byte)
        mG(11) = CType(Me.TxtMask1.Text, Byte)
        mG(13) = CType(Me.TxtMask2.Text, Byte)
        mG(15) = CType(Me.TxtMask3.Text, Byte)
        mG(17) = CType(Me.TxtMask4.Text, Byte)
        ' The port is stored high byte first: 5000 gives 19 in byte 18 and 136 in byte 19.
        mG(18) = CByte(ip0 >> 8)
        mG(19) = CByte(ip0 And 255)

        Call CommandOut(mG)

        ' Restart zeroes the stopwatch, so the 10 s limit counts from this send.
        swResponse.Restart()


    End Sub

    ''' <summary>
    ''' Only the first command is read here; the timer sends the second read once this reply
    ''' arrives.
    ''' </summary>
    Private Sub BtnComm1Rx_Click(sender As Object, e As EventArgs) Handles BtnComConfirm.Click
        '	送信バッファ設定

        Dim mG(mApp.pSys.TXLENGTH) As Byte
        mG(0) = mApp.pSys.EC_COMM1 Or &H80

        Call CommandOut(mG)

        swResponse.Restart()

    End Sub

    ''' <summary>
    ''' The frame uses the same layout as BtnComm1Tx_Click but carries only the master/PC address
    ''' and port, with the mask bytes left at 0.
    ''' </summary>
    Private Sub BtnComm2Tx_Click(sender As Object, e As EventArgs) Handles BtnCom2Write.Click

        Dim ip0 As Integer

        Dim strMess As String

        strMess = mApp.GetCulcString("The following contents are written to Pegasus.", "jpn_書き込みます") + vbCrLf
        strMess += String.Format(String.Format(" {0} {1}.{2}.{3}.{4}", mApp.GetCulcString("Master/PC IP address", "jpn_MELSEC_PCIPアドレス"), Me.TxtPcIp1.Text, Me.TxtPcIp2.Text, Me.TxtPcIp3.Text, Me.TxtPcIp4.Text)) + vbCrLf
        strMess += String.Format(String.Format(" {0} {1}", mApp.GetCulcString("Master/PC Port number", "jpn_MELSEC_PCポート番号"), Me.TxtPcPort.Text)) + ":" + vbCrLf
        FMain.OpenMess(strMess, 0, 0, False, True, 1)

        If FMain.msgRet < 0 Then Exit Sub


        Dim mG(mApp.pSys.TXLENGTH) As Byte
        ip0 = CType(Val(Me.TxtPcPort.Text), Integer)

        mG(0) = mApp.pSys.EC_COMM2
        mG(3) = CType(Me.TxtPcIp1.Text, Byte)
        mG(5) = CType(Me.TxtPcIp2.Text, Byte)
        mG(7) = CType(Me.TxtPcIp3.Text, Byte)
        mG(9) = CType(Me.TxtPcIp4.Text, Byte)
        mG(18) = CByte(ip0 >> 8)
        mG(19) = CByte(ip0 And 255)
        ' The last byte is filled by mFpga.GetSumCheck, called with a length of mG.Length - 1,
        ' after all data bytes are set.
        mG(mApp.pSys.TXLENGTH) = mFpga.GetSumCheck(mG, mG.Length - 1, -1)
        Call CommandOut(mG)

        swResponse.Restart()

    End Sub

    ''' <summary>
    ''' Sends a read request for the second command alone, with the same stopwatch restart as the
    ''' other sends.
    ''' </summary>
    Private Sub BtnComm2Rx_Click(sender As Object, e As EventArgs)
        Dim mG(mApp.pSys.TXLENGTH) As Byte
        mG(0) = mApp.pSys.EC_COMM2 Or &H80
        Call CommandOut(mG)

        swResponse.Restart()

    End Sub

    ''' <summary>
    ''' Both radios share this handler, which runs for the one being unchecked and the one being
    ''' checked. Only the checked one assigns mApp.mConn, which is the connection the timer polls.
    ''' </summary>
    Private Sub RbConn_CheckedChanged(sender As Object, e As EventArgs) Handles RbConnLan.CheckedChanged, RbConnUsb.CheckedChanged
        If RbConnLan.Checked = True Then mApp.mConn = mApp.mConnLan
        If RbConnUsb.Checked = True Then mApp.mConn = mApp.mConnUsb
    End Sub


End Class
