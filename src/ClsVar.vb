''' <summary>
''' Holds the shared program state used through mApp.pSys: the command codes of the device protocol,
''' the command packet size, graph scales and colors, connection settings, sensor and logging
''' parameters, and the measurement state. Conn uses TXLENGTH as the array upper bound, so each
''' outgoing packet is 23 bytes, and puts an EC_ code in byte 0. It uses the same codes to sort
''' received packets and to update StdState. AppSettings fills and saves the graph and connection
''' fields. The graph arrays are indexed by EGRAPH values up to mApp.GRAPH_MAX; MAXENERGY and
''' MAXCOUNTS have 17 slots, of which AppSettings uses indices 0 to 15.
''' </summary>
Public Class ClsVar
    Public EC_STATE As Integer = &H6
    Public EC_ASK As Integer = &H7
    Public EC_START As Byte = &H70
    Public EC_STOP As Byte = &H72
    Public EC_LOGGING As Byte = &H73
    Public EC_TIME As Byte = &H60
    Public EC_COMM1 As Byte = &H50
    Public EC_COMM2 As Byte = &H52
    Public EC_SENSOR As Byte = &H20
    Public EC_AUTOSET As Byte = &H8
    Public EC_TOUCH As Byte = &H30
    Public EC_PLUS1 As Byte = &H62
    Public EC_PLUS2 As Byte = &H64
    Public EC_PLUS3 As Byte = &H66
    Public EC_MDATA As Byte = &H74
    Public EC_MDATA1M As Byte = &H75
    Public EC_SUMMARY As Byte = &H78
    Public EC_THRES As Byte = &H79

    Public TXLENGTH As Integer = 22
    Public Disable1ms As Boolean = True

    ' 波形関係
    Public MAXVALUE(mApp.GRAPH_MAX) As Double

    Public MAXENERGY(16) As Double
    Public MAXCOUNTS(16) As Double

    Public GColor(mApp.GRAPH_MAX) As Color
    Public GDispHi(mApp.GRAPH_MAX) As Integer
    Public GDispLo(mApp.GRAPH_MAX) As Integer
    Public GLine As Integer
    Public BackColor As Color
    Public ScaleColor As Color
    Public Gain As Integer
    Public Threshold As Integer
    Public Hpf As Integer
    Public Lpf As Integer
    Public AxisSel As Integer
    Public Cross As Integer
    Public SensCheck As Integer
    Public Apportion As Integer
    Public TxInterval As Integer
    Public LoggingMode As Integer
    Public Logging As Integer

    ' 接続形態
    Public ConnectType As Integer
    Public ConnectCom As String
    Public ConnectIp As String
    Public ConnectPort As String
    Public ConnectMyPort As String
    Public PegasusAddr As String
    Public PegasusPort As String
    Public NetMask As String
    Public MelsecAddr As String
    Public MelsecPort As String
    Public FOLDER As String
    Public HeaderAdd As Integer
    Public HeaderString As String
    Public Bias As Integer
    Public Screen As Integer
    Public AutoGain As Integer
    Public AutoHpfLpf As Integer

    Public SensorFreq As Integer    'センサー周波数

    Public TouchCount As Integer    'タッチセンサ反応回数
    Public TouchThres As Integer    'タッチセンサスレッショルド
    Public TouchEngThres As Integer 'タッチセンサーのエネルギー判定値
    Public TouchOut As Integer      'タッチセンサー出力判定回数

    Public MeasurementTrigger As Integer    '計測のトリガ

    Public UseSd As Integer
    Public SdOverw As Integer

    Public rxBuf(48) As Byte
    Public SelectNo As Integer = -1
    Public Plus2Changed As Boolean = False
    Public Plus2Buf(48) As Byte
    Public State As MeasState = MeasState.Init
    Public StdState As Byte = 0


End Class
