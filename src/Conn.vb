''' <summary>
''' 通信基本クラス
''' </summary>
Public MustInherit Class Conn
#Region "プロパティ"
    ''' <summary>
    ''' 接続形態
    ''' </summary>
    Public Type As ConnType = ConnType.USB
    ''' <summary>
    ''' 接続可否を返す
    ''' </summary>
    Public MustOverride ReadOnly Property IsOpen As Boolean
#End Region

#Region "抽象メソッド"
    ''' <summary>
    ''' Contract used by Proc: Open is called whenever IsOpen is False, and a False result makes
    ''' Proc wait 3 seconds before retrying. Recv returns Nothing when no packet is waiting, and
    ''' Send reports whether the bytes went out.
    ''' </summary>
    Protected MustOverride Function Open() As Boolean
    Protected MustOverride Sub Close()
    Protected MustOverride Function Send(Buffer As Byte()) As Boolean
    Protected MustOverride Function Recv() As Byte()
    Protected MustOverride Sub Clear()
#End Region

#Region "パブリックメソッド"
    ''' <summary>
    ''' 接続する
    ''' </summary>
    ''' <returns></returns>
    Public Function Connect() As Boolean
        ' Only starts the background loop and always returns True. Proc opens the link later and
        ' keeps retrying, so True does not mean the device is connected.
        Me.RunProcess()
        Return True
    End Function
    ''' <summary>
    ''' 切断する
    ''' </summary>
    Public Sub Disconnect()
        ' The loop is stopped before closing so Proc cannot reopen the link between the two steps.
        Me.StopProcess()
        Me.Close()
    End Sub

    ''' <summary>
    ''' コマンドを送信する
    ''' </summary>
    ''' <param name="buf">コマンドデータを格納した配列（サイズはL2Configパラメータで指定する）</param>
    ''' <returns>送信可否</returns>
    Public Function SendCommand(buf As Byte()) As Boolean
        ' Writes the checksum into the caller's last byte, so buf must already be full length with
        ' the command in byte 0.
        Call SetSum(buf)
        SyncLock mLock
            Dim cmd As Byte = buf(0)
            Dim rsp1 As Byte() = Nothing
            Dim rsp2 As Byte() = Nothing
            ' Takes out and clears any stored response for the command and for its partner code
            ' with bit 7 flipped (e.g. &H70 and &HF0). A later GetResponse then sees only a reply
            ' that arrives after this send. If the send fails, the old responses are put back.
            Call GetResponse(cmd, rsp1)
            Call GetResponse(cmd Xor &H80, rsp2)

            Dim ret As Boolean = Me.Send(buf)
            If Not ret Then
                mRspTable(cmd) = rsp1
                mRspTable(cmd Xor &H80) = rsp2
            End If
            ' Every sent command except the state request is logged to the console with a
            ' millisecond timestamp.
            Select Case buf(0)
                Case mApp.pSys.EC_STATE
                Case Else
                    System.Console.WriteLine($"{DateTime.Now.ToString("HH:mm:ss.fff")} -> {BitConverter.ToString(buf)}")
            End Select

            Return ret

        End SyncLock
    End Function
    ''' <summary>
    ''' 受信パケットをすべて消去する
    ''' </summary>
    Public Sub ClearPacket()
        SyncLock mLock
            ' Empties the local queue and then the transport's own buffer, under the same lock
            ' SendCommand holds, so no send runs in between.
            mRecvQueue.Clear()
            Me.Clear()
        End SyncLock
    End Sub
    ''' <summary>状態要求コマンド送信</summary>
    Public Sub RequestState()
        ' Upper bound TXLENGTH (22) gives 23 bytes, with the command in byte 0 and the
        ' checksum in byte 22.
        Dim buf(mApp.pSys.TXLENGTH) As Byte
        buf(0) = mApp.pSys.EC_STATE
        Me.SendCommand(buf)
    End Sub
#End Region

#Region "プロテクテッドメソッド"
    ''' <summary>サム値を算出し、パケットにセットする</summary>
    ''' <param name="buf"></param>
    Protected Sub SetSum(buf As Byte())
        buf(buf.Length - 1) = Me.CalcSum(buf)
    End Sub
    ''' <summary>正規の番号が付与されているパケットかどうかを返す</summary>
    ''' <param name="buf">パケット</param>
    ''' <returns>正規かどうか</returns>
    Protected Function CheckSum(buf As Byte()) As Boolean
        ' A received packet passes when its last byte equals the sum computed over the bytes
        ' between its first and last.
        Return buf(buf.Length - 1) = Me.CalcSum(buf)
    End Function
    ''' <summary>サム値を算出する</summary>
    ''' <param name="buf">パケット</param>
    ''' <returns>算出値</returns>
    Protected Function CalcSum(buf As Byte()) As Byte
        ' Adds bytes 1 to Length-2, skipping the command byte and the checksum slot, keeps the low
        ' 8 bits and subtracts them from 255. If those bytes sum to 300 (&H12C), the low byte is
        ' 44 and the checksum is 211.
        Dim msum As Integer = 0
        For i As Integer = 1 To buf.Length - 2
            msum += buf(i)
        Next
        Return CByte(255 - CByte(msum And &HFF))
    End Function
    ''' <summary>応答を登録する</summary>
    ''' <param name="cmd">コマンドの種類（コマンドバイト）</param>
    ''' <param name="rsp">応答パケット</param>
    Public Sub SetResponse(cmd As Byte, rsp As Byte())
        SyncLock mRspTable
            mRspTable(cmd) = rsp

        End SyncLock

    End Sub
    ''' <summary>応答を取得する</summary>
    ''' <param name="cmd">コマンドの種類（コマンドバイト）</param>
    ''' <param name="rsp">応答パケット</param>
    Public Function GetResponse(cmd As Byte, ByRef rsp As Byte()) As Boolean
        SyncLock mRspTable
            ' Looks up the command's slot and falls back to the slot with bit 7 flipped. Only the
            ' slot for cmd is cleared, so a reply found through the fallback stays stored.
            rsp = mRspTable(cmd)
            If rsp Is Nothing Then rsp = mRspTable(cmd Xor &H80)
            mRspTable(cmd) = Nothing
            Return rsp IsNot Nothing
        End SyncLock
    End Function
    ''' <summary>応答をクリアする</summary>
    ''' <param name="cmd">コマンドの種類（SC2、L2、CRC）</param>
    Public Sub ClearResponse(cmd As Byte)
        SyncLock mRspTable
            mRspTable(cmd) = Nothing
        End SyncLock
    End Sub

#End Region

#Region "プライベートメソッド"
    ''' <summary>プロセスを開始する</summary>
    Public Sub RunProcess()
        ' A running loop is stopped first so only one Proc runs. The cancellation source is made
        ' inside the task, and the continuation clears mTask and disposes the source. mTask
        ' therefore refers to the continuation, so waiting on it also waits for this cleanup.
        If mTask IsNot Nothing Then Me.StopProcess()
        mTask = Task.Factory.StartNew(
            Sub()
                mCts = New Threading.CancellationTokenSource()
                Proc(mCts)
            End Sub).ContinueWith(
            Sub(t As Task)
                mTask = Nothing
                mCts.Dispose()
                mCts = Nothing
            End Sub)
    End Sub
    ''' <summary>プロセスを停止する</summary>
    Public Sub StopProcess()
        ' RunProcess makes mCts inside the task, so wait until the task has made it (or ended)
        ' before asking Proc to stop, then wait for the loop to end.
        Dim t As Task = mTask
        If t Is Nothing Then Return
        While mCts Is Nothing AndAlso Not t.IsCompleted
            Threading.Thread.Sleep(1)
        End While
        mCts?.Cancel()
        t.Wait()
    End Sub
    ''' <summary>プロセス処理</summary>
    ''' <param name="cts">停止要求通知用CancellationTokenSourceオブジェクト</param>
    Protected Sub Proc(cts As Threading.CancellationTokenSource)
        ' Each run starts from a closed link and empty queues. While not cancelled, it opens the
        ' link when needed, retrying every 3 seconds, and sends EC_ASK right after each successful
        ' open. It then polls Recv, sleeping 1 ms when nothing came.
        Me.Close()
        Me.ClearPacket()
        While Not cts.IsCancellationRequested

            If Not Me.IsOpen Then
                If Not Me.Open Then
                    Threading.Thread.Sleep(3000)
                    Continue While
                End If
                Dim buf1 As Byte() = New Byte(mApp.pSys.TXLENGTH) {}
                buf1(0) = mApp.pSys.EC_ASK

                Call Me.SendCommand(buf1)

            End If

            Dim r As Byte() = Me.Recv()
            If r Is Nothing Then
                Threading.Thread.Sleep(1)
                Continue While
            End If


            Select Case r(0)
                ' Measurement packets go only to the measurement queue. Every other packet is
                ' stored as the response for its command byte, replacing any earlier one.
                Case mApp.pSys.EC_MDATA, mApp.pSys.EC_MDATA1M
                    AddMeas(r)
                Case Else

                    Select Case r(0)
                        Case mApp.pSys.EC_LOGGING
                            ' For the STANDARD type, a start packet sets StdState bit 0, byte 2 of
                            ' a logging packet decides bit 1, and a stop packet clears both, so
                            ' StdState 3 becomes 0.
                            If mApp.TypeEO = TYPE_EO.STANDARD Then
                                If r(2) <> 0 Then
                                    mApp.pSys.StdState = mApp.pSys.StdState Or &H2
                                Else
                                    mApp.pSys.StdState = mApp.pSys.StdState And (Not &H2)
                                End If
                            End If

                        Case mApp.pSys.EC_START
                            If mApp.TypeEO = TYPE_EO.STANDARD Then
                                mApp.pSys.StdState = mApp.pSys.StdState Or &H1
                            End If

                        Case mApp.pSys.EC_STOP
                            If mApp.TypeEO = TYPE_EO.STANDARD Then
                                mApp.pSys.StdState = mApp.pSys.StdState And (Not &H3)
                            End If
                    End Select

                    Select Case r(0)
                        Case mApp.pSys.EC_STATE
                        Case Else
                            System.Console.WriteLine($"{DateTime.Now.ToString("HH:mm:ss.fff")} <- {BitConverter.ToString(r)}")
                    End Select


                    Call SetResponse(r(0), r)
            End Select

        End While
    End Sub

    Public Sub AddMeas(meas As Byte())
        SyncLock mLockMeas
            mMeasQueue.Enqueue(meas)
            ' measCnt counts every packet ever queued; ClearMeas and GetMeas do not lower it.
            measCnt += 1
        End SyncLock
    End Sub

    ''' <summary>
    ''' Returns False when the queue is empty or the dequeued entry is Nothing; otherwise meas holds
    ''' the oldest queued packet.
    ''' </summary>
    Public Function GetMeas(ByRef meas As Byte()) As Boolean
        SyncLock mLockMeas
            If mMeasQueue.Count = 0 Then Return False
            meas = mMeasQueue.Dequeue()
            Return Not meas Is Nothing
        End SyncLock
    End Function

    Public Sub ClearMeas()
        SyncLock mLockMeas
            mMeasQueue.Clear()
        End SyncLock
    End Sub

#End Region

#Region "プロテクテッドフィールド"
    ''' <summary>受信キュー</summary>
    Protected mRecvQueue As New List(Of Byte())
    ''' <summary>ロックオブジェクト</summary>
    Protected mLock As New Object()
    ''' <summary>プロセス開始前消去時刻</summary>
    Protected dtRecvState As DateTime = DateTime.MinValue
    ''' <summary>応答テーブルに対するロックオブジェクト</summary>
    Protected mLockRsp As New Object()
    ''' <summary>応答テーブル</summary>
    Protected mRspTable(256)() As Byte
    ''' <summary>処理タスク</summary>
    Protected mTask As Task = Nothing
    ''' <summary>処理タスク実行中Cancel通知オブジェクト</summary>
    Protected mCts As Threading.CancellationTokenSource = Nothing

    Public measCnt As Integer = 0
    ''' <summary>
    ''' Measurement packets from Proc wait here in arrival order until GetMeas takes them. All
    ''' access goes through mLockMeas because Proc runs on its own task.
    ''' </summary>
    Protected mMeasQueue As New Queue(Of Byte())
    Protected mLockMeas As New Object()

#End Region

End Class
