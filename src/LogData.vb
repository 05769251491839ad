' Builds one CSV line per call from the current mFpga readings and writes the lines out in
' numbered files of at most 12,000 data rows in a per-run folder. It also saves a summary CSV
' decoded from raw byte arrays. The first AddLogData of a run fixes the start time used in every
' file name of that run. FlushLogFile writes the remaining lines and ends the run. SaveSummaryFile
' reuses the file title set by the latest SetNewFile.
Imports System.IO

Module LogData
    ''' <summary>
    ''' Nothing means no run is open; otherwise it holds the header plus the rows not yet written.
    ''' </summary>
    Private mLogList As List(Of String) = Nothing
    Private mLogFolder As String
    Private mLogFileTitle As String
    Private mLogFilePath As String
    ''' <summary>
    ''' Sequence number of the current file within the run, written as five digits in its name.
    ''' </summary>
    Private mCount As Integer
    Private mStartDate As DateTime
    Private mLogHeader As String = "Time(h:mm:ss.000),Amplitude(mV),Energy,RMS(mV),Counts,Interval(ms),Wire,Power,Gain(dB),LPF(kHz),HPF(kHz),Threshold(%),Apportion,Version"

    ''' <summary>
    ''' ログデータ追加
    ''' </summary>
    ''' <remarks>1.1.0.7</remarks>
    Public Sub AddLogData()
        If (mLogList Is Nothing) Then
            mStartDate = DateTime.Now
            mCount = 1
            SetNewFile()
        End If

        'ログデータ作成
        Dim strLogData = $"{mFpga.rTime.ToString("HH:mm:ss.fff")},{mFpga.rAmp},{mFpga.rEng},{mFpga.rRms},{mFpga.rCounts},{mApp.TABLETIME(mFpga.rEdgeTime)},{GetErrorString(mFpga.rWire)},{GetErrorString(mFpga.rPower)},{mApp.TABLEGAIN(mFpga.rGain)},{mApp.TABLELPF(mFpga.rLpf)},{mApp.TABLEHPF(mFpga.rHpf)},{mApp.pSys.Threshold},{mFpga.rApportion},{mFpga.rVer.ToString()}"

        ''ログデータ追加
        mLogList.Add(strLogData)

        '一定行数で新規ファイル作成
        If (mLogList.Count > 12000) Then
            ' A count above 12000 means the header plus 12,000 data rows. The write runs on a
            ' background task holding this list, and SetNewFile then assigns a fresh list, so
            ' later rows go to the next file, e.g. _00002.
            FlushFile(mLogFilePath, mLogList)
            mCount += 1
            SetNewFile()
        End If
    End Sub

    ''' <summary>
    ''' ログデータ保存
    ''' </summary>
    ''' <remarks>1.1.0.7</remarks>
    Public Sub FlushLogFile()
        ' A list holding only the header is neither written nor cleared, so the next AddLogData
        ' keeps the same run and file name.
        If (mLogList IsNot Nothing AndAlso mLogList.Count > 1) Then
            FlushFile(mLogFilePath, mLogList)
            mLogList = Nothing
        End If
    End Sub

    ''' <summary>
    ''' サマリーファイル保存
    ''' </summary>
    ''' <param name="smr"></param>
    ''' <param name="thres"></param>
    ''' <remarks>1.1.0.7</remarks>
    Public Sub SaveSummaryFile(smr() As Byte, thres() As Byte)
        Dim SmryFilePath As String = $"{mLogFileTitle}_summary.csv"

        Dim dataList As New List(Of SummaryData)()
        dataList.Add(New SummaryData("Amplitude-Maximum(mV)", BytesToLong(smr, 2, 2)))
        dataList.Add(New SummaryData("Amplitude-Average(mV)", BytesToLong(smr, 4, 2)))
        dataList.Add(New SummaryData("Amplitude-Variation(mV)", BytesToLong(smr, 6, 2)))
        dataList.Add(New SummaryData("Energy-Maximum", BytesToLong(smr, 8, 6)))
        dataList.Add(New SummaryData("Energy-Total", BytesToLong(smr, 14, 6)))
        dataList.Add(New SummaryData("RMS-Maximum", BytesToLong(smr, 20, 2)))
        dataList.Add(New SummaryData("RMS-Total", BytesToLong(smr, 22, 4)))

        ' When thresholds are given, every row gets the three threshold columns, left as 0 unless
        ' marked below.
        If (thres IsNot Nothing) Then
            'Th初期化
            For Each data In dataList
                data.ThFlag = 0
            Next

            'Th Energy
            If (Not (thres(2) < 5)) Then
                ' thres(2) picks a row by its position plus 5: 5 is Amplitude-Maximum, 8
                ' Energy-Maximum, 11 RMS-Total, so it must stay within 5 to 11. If the RMS entry
                ' names the same row, its values replace these.
                Dim dt As SummaryData = dataList(thres(2) - 5)
                dt.ThFlag = 1
                dt.ThValue = BytesToLong(thres, 3, 6)
                dt.ThResult = thres(9)
            End If

            'Th RMS
            If (Not (thres(10) < 5)) Then
                Dim dt As SummaryData = dataList(thres(10) - 5)
                dt.ThFlag = 2
                dt.ThValue = BytesToLong(thres, 11, 6)
                dt.ThResult = thres(17)
            End If
        End If


        'CSVデータ作成
        Dim contentsList As New List(Of String)()

        For Each data As SummaryData In dataList
            contentsList.Add(data.ToString())
        Next

        ' Bytes 26 and 27 are powers of ten, so a byte of 3 writes 1000.
        contentsList.Add(String.Format($"Energy-Apportionment,{10 ^ smr(26)}"))
        contentsList.Add(String.Format($"RMS-Apportionment,{10 ^ smr(27)}"))
        contentsList.Add(String.Format($"HPF(kHz),{mApp.TABLEHPF(smr(28))}"))
        contentsList.Add(String.Format($"LPF(kHz),{mApp.TABLELPF(smr(29))}"))
        FlushFile(SmryFilePath, contentsList)
    End Sub

    ''' <summary>
    ''' ファイル作成
    ''' </summary>
    ''' <remarks>1.1.0.7</remarks>
    Private Sub SetNewFile()
        ' フォルダが無ければフォルダも作成
        mLogFolder = $"{mApp.pSys.FOLDER}\{mApp.IpNum:D3}\{mStartDate.ToString("yyyyMMdd")}\{mApp.fSettingNo}"
        Try
            My.Computer.FileSystem.CreateDirectory(mLogFolder)
        Catch
        End Try
        mLogFileTitle = $"{mLogFolder}\{mApp.FileHeader}{mApp.fSettingNo}-{mStartDate.ToString("yyyyMMdd")}-{mStartDate.ToString("HHmmss")}"
        ' DisplayGraph writes its own summary at stop to SaveFolName & SaveFileTitle & "summary.csv",
        ' beside this run's files and apart from the one SaveSummaryFile writes.
        mApp.SaveFolName = mLogFolder
        ' The folder part is stripped, so the stored title starts with the backslash separator and
        ' ends with a dash.
        mApp.SaveFileTitle = mLogFileTitle.Substring(mLogFolder.Length) & "-"
        ' The first file of a run ends in _00001.csv, and the header is always its first line.
        mLogFilePath = $"{mLogFileTitle}_{mCount:D5}.csv"
        mLogList = New List(Of String)
        mLogList.Add(mLogHeader)
    End Sub

    ''' <summary>
    ''' ファイル保存
    ''' </summary>
    ''' <param name="LogFilePath"></param>
    ''' <param name="LogList"></param>
    ''' <remarks></remarks>
    Private Sub FlushFile(logFilePath As String, logList As List(Of String))
        ' すべての行データを書き込む
        Task.Factory.StartNew(Sub()
                                  ' This runs asynchronously, so the caller returns before the
                                  ' file exists. The list must not change afterward: AddLogData
                                  ' and FlushLogFile drop their reference, and SaveSummaryFile's
                                  ' list is local.
                                  File.WriteAllLines(logFilePath, logList)
                              End Sub)
    End Sub

    Private Function GetErrorString(stt As Integer) As String
        If (stt <> 0) Then
            ' A nonzero status such as 3 gives NG(3); zero gives OK.
            Return String.Format($"NG({stt})")
        End If
        Return "OK"
    End Function

    Private Class SummaryData
        Public Title As String
        Public Value As Long

        Public ThFlag As Integer
        Public ThValue As Long
        Public ThResult As Integer

        Public Sub New(_title As String, _value As Long)
            Title = _title
            Value = _value
            ThFlag = -1
            ThValue = 0
            ThResult = 0
        End Sub

        Public Overrides Function ToString() As String
            ' -1 is set only by the constructor and means no threshold data was supplied, so only
            ' two columns are written.
            If ThFlag = -1 Then
                Return $"{Title},{Value}"
            Else
                Return $"{Title},{Value},{ThFlag},{ThValue},{ThResult}"
            End If
        End Function
    End Class

    Public Function BytesToLong(ByVal data As Byte(), ByVal index As Integer, ByVal len As Integer) As Long
        Dim i As Integer
        Dim ret As Long = 0
        For i = index To index + len - 1
            ' The bytes are read big-endian: 01 02 gives 1*256+2 = 258. The six-byte fields used
            ' here fit in a Long.
            ret = ret * 256 + data(i)
        Next

        Return ret
    End Function
End Module
