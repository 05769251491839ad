' Holds the application's global state and startup logic: message texts, enumerations, lookup
' tables, connection and graph fields, the settings object pSys, and nine per-setting StPLUS
' records. AppInitial must run before anything reads pSys, because it creates the object, fills it
' through SetDefaultValue, and then overlays values from a comma-separated settings file kept
' under the user's Documents folder. AccessDefaultFile both writes and reads that file, using
' GetCulcString to produce its keys in English or Japanese, so the keys written and the keys
' matched both depend on AppCulture at the time of the call. A file that fails to read is replaced
' by one holding the defaults. The remaining helpers show a connection-error dialog and clamp
' values before they are placed into combo boxes and numeric up-down controls.
Imports System.Math
Imports System.Text
Imports System.IO
Imports System.ComponentModel
Imports System.IO.Ports
Imports System.Threading
Imports System.Globalization
Imports System.Drawing.Drawing2D

Module mApp
    ''' <summary>
    ''' Read by GetCulcString to choose the label language; only the exact name ja-JP selects the
    ''' Japanese resource strings, and every other culture, plain "ja" included, gets the English
    ''' text passed in.
    ''' </summary>
    Public AppCulture As CultureInfo

#Region "<< 定数定義 >>"
    '// ホームディレクトリ
    '// ファイル管理
    Public DEFFOLDER As String = Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\" & Application.CompanyName _
                    & "\" & Application.ProductName
    ''' <summary>
    ''' File name only; AppInitial joins it to DEFFOLDER with a backslash, and DEFFOLDER is the
    ''' Documents folder followed by the company and product names from the assembly.
    ''' </summary>
    Public DEFFILE As String = "pegasus_settings.csv"
    ''' <summary>
    ''' Initialised from DEFFOLDER, so it must stay declared below it: module fields initialise in
    ''' textual order, and moving it above would leave only "\SaveData". It is the default data
    ''' folder and also the fallback when the configured folder cannot be created.
    ''' </summary>
    Private ReadOnly DEFSAVEFOLDER As String = DEFFOLDER & "\SaveData"
    ''' <summary>
    ''' Written as the first line of the settings file and compared exactly on read; editing this
    ''' text makes every existing file fail that check, after which AppInitial overwrites it with
    ''' defaults.
    ''' </summary>
    Private Const FILEVERSION As String = "AE SYSTEM SUPPORT TOOL(PEGASUS) PARAMETER FILE 2025.06.04"       'AE SYSTEM SUPPORT TOOL(PEGASUS) PARAMETER FILE 2025.06.04 : Time表示単位をusに変更
    ''' <summary>
    ''' SetDefaultValue also uses this as the amplitude graph maximum, pSys.MAXVALUE(AMPLITUDE).
    ''' </summary>
    Public Const VOLTMAX As Double = 5000.0  '最大電圧(mV)
    ''' <summary>
    ''' Holds the same literal as COEF_THRES; the two are separate constants, so changing one leaves
    ''' the other as it is.
    ''' </summary>
    Public Const MCOEF As Double = 0.6104260774020266          '=0.6104260774×g電圧を与えると一致する値
    '//エラーメッセージ
    Public ERR_001 As String
    ''' <summary>
    ''' ERR_001, ERR_002, ERR_014, ERR_101 and INF_001 have no initializer and stay Nothing until
    ''' something assigns them; the others are fixed texts.
    ''' </summary>
    Public ERR_002 As String
    Public ERR_002A As String = "The given port name does not start with COM/com or does not resolve to a valid serial port."
    Public ERR_002B As String = "The given port name does not start with COM/com, or it is not a valid serial port."
    Public Const ERR_003 As String = "[ポート]COMポート番号が不正です。(E003)"
    Public Const ERR_004 As String = "[ポート]COMポートが使用できません。(E004)" & vbCrLf & vbCrLf & "センサが接続されているか確認して下さい。"
    Public Const ERR_011 As String = "[計測]受信したデータが無効です。(E011)"
    Public Const ERR_012 As String = "[計測]データの受信中にエラーが発生しました。(E012)" & vbCrLf & vbCrLf & "再接続試行中です。計測を中止する場合は「OK」を押して下さい。"
    Public Const ERR_013 As String = "[計測]パラメータの設定に失敗しました。(E013)"
    Public ERR_014 As String
    Public Const ERR_015 As String = "[計測]センサとの接続に失敗しました。(E015)" & vbCrLf & vbCrLf & "センサのバッテリ状態を確認した後に、センサを再起動して下さい。"
    Public Const ERR_021 As String = "[波形]コマンドの送信に失敗しました。(E021)"
    Public Const ERR_022 As String = "[波形]計測を開始する事が出来ません。(E022)"
    Public Const ERR_023 As String = "[波形]データの取得に失敗しました。(E023)"
    Public Const ERR_031 As String = "[Zigbee]DIOの設定に失敗しました。(E031)"
    Public Const ERR_041 As String = "[WiFi]使用できるネットワークアダプタがありません。(E041)"
    Public ERR_101 As String
    Public Const ERR_102 As String = "[ファイル]データの読込に失敗しました。(E102)"
    Public Const ERR_103 As String = "[ファイル]データがありません。(E103)"
    Public Const ERR_201 As String = "[グラフ]グラフ表示に、同じ計測データが設定されています。(E201)" & vbCrLf & vbCrLf & "上側と下側は別の計測データを設定してください。"
    '//インフォメーションメッセージ
    Public INF_001 As String
    Public Const INF_010 As String = "センサを起動しています。" & vbCrLf & "しばらくお待ちください。"
    Public Const INF_011 As String = "センサを待機状態にしています。" & vbCrLf & "しばらくお待ちください。"

    '//閾値_波形換算
    Public Const COEF_THRES As Double = 0.6104260774020266      '換算係数
    ''' <summary>
    ''' Equals 1/128 exactly.
    ''' </summary>
    Public Const COEF_ENGTHRES As Double = 0.0078125            '換算係数

    '//CPU間通信制御コマンド
    Public Enum ECON
        ''' <summary>
        ''' Separate from ConnType, which is the enum SetDefaultValue uses for pSys.ConnectType.
        ''' </summary>
        USB = 0
        LAN = 1
    End Enum
    '//グラフ
    Public Enum EGRAPH
        ''' <summary>
        ''' The values double as array indices into pSys.MAXVALUE, GColor, GDispHi and GDispLo in
        ''' SetDefaultValue; TIME gets a maximum there but no colour or display flag.
        ''' </summary>
        AMPLITUDE = 0
        ENERGY = 1
        RMS = 2
        DB = 3
        COUNTS = 4
        TIME = 5
    End Enum

    '//ロギングモード
    Public Enum LOGGING_MODE
        ''' <summary>
        ''' sPlus().LoggingMode is an Integer, so this enum is stored, and written to the file, as
        ''' its number 0 or 1; CROSS_MODE is handled the same way for Cross.
        ''' </summary>
        CONT = 0       '//連続
        TIMER = 1      '//タイマー
    End Enum
    '//カウントモード
    Public Enum CROSS_MODE
        ZERO = 0      '//ゼロクロス
        THRES = 1     '//閾値
    End Enum
    '//計測種別()
    Public Const TypePEGASUS As Integer = 0  '//PEGASUS
    Public Const TypePLUS As Integer = 1     '//PEGASUS PLUS
    Public TypeEO As Integer
    Public FileHeader As String

    '//エネルギー・カウント倍率
    Private ReadOnly BAITABLE() As Double = {10.0, 2.0, 2.5, 2.0, 5.0, 2.0, 2.0, 2.0, 2.5, 2.0, 1.5, 2.0, 2.0, 2.0, 2.0, 2.0, 2.0}
#End Region

#Region "<< 使用可能静的プロパティ宣言 >>"
    '//計測用LANクラス
    Public mConnLan As ConnLan
    '//計測用USBクラス
    Public mConnUsb As ConnUsb
    Public mConn As Conn

    '//起動時引数
    Public IpNum As Integer      'IP-NO

    '//データセーブ中
    Public DataSaveFlag As Boolean
    Public dat1mstr As String

    ''' <summary>
    ''' A variable rather than a constant, but gData, lastDrawx and lastDrawy take their size from
    ''' it when the module initialises (upper bound 8, so nine elements). Assigning a new value
    ''' later does not resize those arrays.
    ''' </summary>
    Public GRAPH_MAX As Integer = 8
    Public SaveLimitBytes As Integer

    Public SerReadCt As Integer

    Public gAreaHi As Graphics
    Public gAreaLo As Graphics
    Public gData(GRAPH_MAX) As Double
    Public YWorkData As Integer
    Public XPos As Single

#End Region

#Region "<< その他の変数 >>"
    Public pSys As ClsVar               '//パラメータクラス
    Public PlusNumber As Integer        '//設定番号
    '//ファイル操作用
    Public SaveFolName As String            '//計測データ保存ファオルダ名
    Public SaveFileTitle As String          'タイトル名
    Public LoadFileName As String           '//ロードするファイル名
    Public APPBUILD As String               'ビルド日時
    Public sTitleName As String             '//タイトルバーに表示する文字列

    Public dbgString As String              '//デバッグ情報
    Public melVer As Integer
    '//+++ PEGASUS導入
    Public Structure StPLUS
        ''' <summary>
        ''' One record per numbered setting. AccessDefaultFile writes and reads every field of it as
        ''' a line prefixed with the setting number, while SetDefaultValue resets all fields except
        ''' the Appr and Time fields of both outputs.
        ''' </summary>
        Public Number As Integer         '//設定番号(0,1,2...)
        Public Thres1Data As Integer     '//出力１に対応する項目
        Public Thres1Value As Integer    '//出力１の閾値
        Public Thres1Appr As Integer     '//出力１の分配
        Public Thres1Time As Integer     '//出力１の実時間
        Public Thres2Data As Integer     '//出力２に対応する項目
        Public Thres2Value As Integer    '//出力２の閾値
        Public Thres2Appr As Integer     '//出力２の分配
        Public Thres2Time As Integer     '//出力２の実時間
        Public Gain As Integer           '//ゲイン値
        Public Threshold As Integer      '//Counts閾値
        Public Hpf As Integer            '//HPF選択
        Public Lpf As Integer            '//LPF選択
        Public AxisSel As Integer        '//軸番号
        Public Cross As Integer          '//Countsモード
        Public Apportion As Integer      '//按分値
        Public TxInterval As Integer     '//送信間隔
        Public LoggingMode As Integer    '//ロギング種別
        Public Logging As Integer        '//ロギングタイマー
        Public TouchCount As Integer     '//検出回数
        Public TouchThres As Integer     '//タッチしきい値
        Public TouchEngThres As Integer  '//エネルギーしきい値
        Public TouchOut As Integer       '//信号出力時間
    End Structure
    ''' <summary>
    ''' Upper bound 8 gives indices 0 to 8. SetDefaultValue fills all nine, but the settings file
    ''' holds only 1 to 8, so entry 0 is never written to or read from it.
    ''' </summary>
    Public sPlus(8) As StPLUS       '//設定番号(0,1,2...8)
    '//PEGASUS PLUS用
    Public TABLEGAIN() As String = {"0", "10", "20", "30", "40", "50"}
    Public TABLEHPF() As String = {"20", "30", "50", "80", "100", "150", "200", "240"}
    Public TABLELPF() As String = {"80", "100", "180", "200", "360", "400", "600", "1000"}
    Public TABLEFRQ() As String = {"60kHz", "150kHz", "300kHz"}       '//フィルタ設定値(kHz)
    Public TABLETIME() As String = {"1", "10", "20", "50", "100", "500", "1000", "2000", "5000", "10000", "15000", "20000"}        '//ロギングタイマー
    ''' <summary>
    ''' Index-aligned with TABLEPLUSE: both hold twelve entries, giving the Japanese and English
    ''' text for the same choice at the same position.
    ''' </summary>
    Public TABLEPLUSJ() As String = {"使用しない", "Amplitude", "Energy", "RMS", "Counts", "* Amp.最大", "* Amp.平均", "* Amp.ばらつき", "* Energy最大", "* Energy総和", "* RMS最大", "* RMS総和"}
    Public TABLEPLUSE() As String = {"Not use", "Amplitude", "Energy", "RMS", "Counts", "* Amp-Max", "* Amp-Ave", "Amp-Var", "* Energy-Max", "Energy-Total*", "RMS-Max*", "RMS-Total*"}
    '//+++ PEGASUS導入

    Public TxAELEN As Integer = 23            '//送信データ長
    Public RxAELEN As Integer = 33            '//受信データ長 (RxAELEN:2023.05.01)


    Public datstr As String = ""

    Public fSettingNo As Integer             'コンボボックスにて選択した設定番号を保存
    Public fCount As Integer                  '受信データ数
    Public fMeasFlag As Boolean = False    '//データ計測開始フラグ
    Public fLineCt As Integer
    Public fDatBrk As Boolean = True       '//データ途中フラグ
    Public IsReceiveStop As Boolean = False
    Public IsRequestStop As Boolean = False

    Public DataReadFlag As Boolean = False
    Public fDataActive As Boolean = False       '//計測データあり
    Public IsLogging As Boolean = False
    ''' <summary>
    ''' Assigning Nothing to a DateTime gives DateTime.MinValue, not a null, so a "not started" test
    ''' has to compare against that value.
    ''' </summary>
    Public LoggingStartTime As DateTime = Nothing
    Public OneScreen As Boolean = False
    ''' <summary>
    ''' A plain object instance whose identity is all that matters, as is usual for a SyncLock
    ''' target.
    ''' </summary>
    Public GraphLock As Object = New Object
    Public lastDrawx(GRAPH_MAX) As Single
    Public lastDrawy(GRAPH_MAX) As Single

    '//色定義
    Public COLNORMAL As Color = SystemColors.Window         '//通信不能
    Public COLACTIVE As Color = Color.LightGreen            '//通信中
    Public COLLOGGING As Color = Color.LightSalmon          '//ロギング中
    Public COLMONITOR As Color = Color.LightSkyBlue         '//単独センサモード中
    Public COLERROR As Color = Color.Red                    '//接続異常

    Public bAppClose As Boolean = False                     '//アプリケーション終了(再起動)中

    '//LAN通信タイムアウト判定
    Public LANSTARTTIME As DateTime = CDate("2024/05/13 12:34:56")     'LAN通信開始 timeout timer
    ''' <summary>
    ''' Created but not started; Elapsed stays zero until Start or Restart is called.
    ''' </summary>
    Public swStartTimeout As New Stopwatch              '//データ取得時間(デバッグ表示用)
#End Region

#Region "<< 初期化（FMain_Load) >>"
    ''' <summary>
    ''' Startup sequence. It must run before any other member touches pSys, because it is the only
    ''' place here that creates it. Defaults are applied first, so any key missing from the file
    ''' keeps its default value. APPBUILD is then set from the executable's last write time as month
    ''' and day, a dot, then hour and minute on a 24-hour clock. Finally the settings file and the
    ''' data folder are made to exist.
    ''' </summary>
    Public Sub AppInitial()
        pSys = New ClsVar()                         '//共有変数クラス生成
        SetDefaultValue()                            '//デフォルト値設定

        '//ビルド情報を保存
        APPBUILD = IO.File.GetLastWriteTime(Application.ExecutablePath).ToString("MMdd.HHmm")

        '//初期設定ファイル読込
        '//設定フォルダ無ければ作成
        If My.Computer.FileSystem.DirectoryExists(DEFFOLDER) = False Then
            My.Computer.FileSystem.CreateDirectory(DEFFOLDER)
        End If
        sTitleName = Application.ProductName _
            & String.Format($" Ver.{Application.ProductVersion}")
        ' First run: there is no file yet, so the defaults just applied are written out to create
        ' one.
        If My.Computer.FileSystem.FileExists(DEFFOLDER & "\" & DEFFILE) = False Then
            SetDefaultValue()
            AccessDefaultFile(DEFFOLDER & "\" & DEFFILE, True)     '//設定ファイル無ければ作成
        Else
            ' A failed read, including a first line that differs from FILEVERSION, can leave pSys
            ' partly filled. Everything is therefore reset and the file is overwritten with
            ' defaults, and the previous file contents are replaced at this point.
            If AccessDefaultFile(DEFFOLDER & "\" & DEFFILE, False) = False Then           '//パラメータ読込
                SetDefaultValue()
                AccessDefaultFile(DEFFOLDER & "\" & DEFFILE, True)     '//設定ファイル無ければ作成
            End If
            If pSys.PegasusAddr Is Nothing Then                                      'パラメータ値不足の場合=古いパラメータ読み込み
                SetDefaultValue()
                AccessDefaultFile(DEFFOLDER & "\" & DEFFILE, True)      '//設定ファイル無ければ作成
            End If
        End If

        '//データフォルダ存在しなければ作成
        Try
            ' pSys.FOLDER can come straight from the file, so it may name any path, and
            ' CreateDirectory throws for one that is invalid or inaccessible.
            If My.Computer.FileSystem.DirectoryExists(pSys.FOLDER) = False Then
                My.Computer.FileSystem.CreateDirectory(pSys.FOLDER)
            End If
        Catch ex As Exception
            Console.WriteLine("AppInitial:" & ex.Message)                           'デバックメッセージ
            ' The fallback path replaces the value in memory only; the file keeps the old path
            ' until the next write. The CreateDirectory call that follows is outside the Try, so a
            ' failure there propagates out of AppInitial.
            pSys.FOLDER = DEFSAVEFOLDER                                              'フォルダを初期値に変更
            My.Computer.FileSystem.CreateDirectory(pSys.FOLDER)
        End Try

    End Sub
    '//言語選択
    Public Function GetCulcString(rstr As String, selstr As String) As String
        ' Returns rstr unchanged for any non-Japanese culture. Under ja-JP it looks selstr up as a
        ' resource name and returns that text instead, ignoring rstr, and any exception during the
        ' lookup gives an empty string.
        Dim [cStr] As String = ""
        If AppCulture.Name <> "ja-JP" Then
            Return rstr
        End If            '日本語以外はリターン

        Try
            ' The result also serves as the settings file key, so writing and reading must run
            ' under the same culture. A file saved with English labels is not matched under ja-JP:
            ' every line falls through to Case Else, and the defaults remain.
            [cStr] = CStr(My.Resources.ResourceManager.GetObject(selstr))
        Catch ex As Exception
            '例外が発生した時の処理
            [cStr] = ""
        End Try

        Return [cStr]
    End Function
    Public Function GetIpAddr(ipstr As String) As String
        Dim ipstr2 As String
        Dim ipstrArray() As String = ipstr.Split(".")
        ipstr2 = CInt(ipstrArray(0)).ToString & "." &
                    CInt(ipstrArray(1)).ToString & "." &
                    CInt(ipstrArray(2)).ToString & "." &
                    CInt(ipstrArray(3)).ToString
        Return ipstr2
    End Function
    '//iniファイル入出力
    Public Function AccessDefaultFile(fname As String, sel As Boolean) As Boolean
        ' When sel is True, pSys, PlusNumber and sPlus(1 to 8) are written to fname; when it is
        ' False they are read back from it. Returns False if an exception was caught or if the
        ' version line did not match, and True otherwise.
        Dim rtnFlag As Boolean = True
        If sel = True Then                              '//Trueの場合ファイル書き込み
            Try
                ' Writing and reading both use code page 0, the system default, so the labels
                ' round-trip as long as both run with the same default code page. The False
                ' argument overwrites any existing file rather than appending to it.
                Using writer As New StreamWriter(fname, False, System.Text.Encoding.GetEncoding(0))
                    ' Must stay the first line, because the reader compares it before parsing
                    ' anything else.
                    writer.WriteLine(FILEVERSION)
                    Dim sNo As Integer
                    ' Each line has the form label,value. The label comes from GetCulcString, so
                    ' its language follows AppCulture, and the reader repeats the same calls to
                    ' recognise each field.
                    writer.WriteLine($"{GetCulcString("GainValue", "jpn_ゲイン値")},{pSys.Gain}")
                    writer.WriteLine($"{GetCulcString("ThresholdValue", "jpn_Countsしきい値")},{pSys.Threshold}")
                    writer.WriteLine($"{GetCulcString("HPFValue", "jpn_HPF選択")},{pSys.Hpf}")
                    writer.WriteLine($"{GetCulcString("LPFValue", "jpn_LPF選択")},{pSys.Lpf}")
                    writer.WriteLine($"{GetCulcString("AxisNumber", "jpn_軸番号")},{pSys.AxisSel}")
                    writer.WriteLine($"{GetCulcString("CountsMode", "jpn_Countsモード")},{pSys.Cross}")
                    writer.WriteLine($"{GetCulcString("SensorCheck", "jpn_センサ交換")},{pSys.SensCheck}")
                    writer.WriteLine($"{GetCulcString("Apportion", "jpn_按分値")},{pSys.Apportion}")
                    writer.WriteLine($"{GetCulcString("TxInterval", "jpn_送信間隔")},{pSys.TxInterval}")
                    writer.WriteLine($"{GetCulcString("LoggingMode", "jpn_ロギング種別")},{pSys.LoggingMode}")
                    writer.WriteLine($"{GetCulcString("Logging", "jpn_ロギングタイマ")},{pSys.Logging}")
                    writer.WriteLine($"{GetCulcString("PegasusAddress", "jpn_Pegasus_IPアドレス")},{pSys.PegasusAddr}")
                    writer.WriteLine($"{GetCulcString("PegasusPort", "jpn_Pegasus_ポート番号")},{pSys.PegasusPort}")
                    writer.WriteLine($"{GetCulcString("NetMask", "jpn_ネットマスク")},{pSys.NetMask}")
                    writer.WriteLine($"{GetCulcString("MelsecAddress", "jpn_MELSEC_PCIPアドレス")},{pSys.MelsecAddr}")
                    writer.WriteLine($"{GetCulcString("MelsecPort", "jpn_MELSEC_PCポート番号")},{pSys.MelsecPort}")
                    writer.WriteLine($"{GetCulcString("DataFolder", "jpn_データ保存フォルダ")},{pSys.FOLDER}")
                    writer.WriteLine($"{GetCulcString("HeaderAdd", "jpn_ヘッダ付加")},{pSys.HeaderAdd}")
                    writer.WriteLine($"{GetCulcString("HeaderString", "jpn_ヘッダ文字列")},{pSys.HeaderString}")
                    writer.WriteLine($"{GetCulcString("Bias", "jpn_バイアス電圧")},{pSys.Bias}")
                    writer.WriteLine($"{GetCulcString("AutoGain", "jpn_自動Gain")},{pSys.AutoGain}")
                    writer.WriteLine($"{GetCulcString("AutoHpfLpf", "jpn_自動HpfLpf")},{pSys.AutoHpfLpf}")
                    writer.WriteLine($"{GetCulcString("TouchCount", "jpn_検出回数")},{pSys.TouchCount}")
                    writer.WriteLine($"{GetCulcString("TouchThres", "jpn_タッチしきい値")},{pSys.TouchThres}")
                    writer.WriteLine($"{GetCulcString("TouchEngThres", "jpn_エネルギーしきい値")},{pSys.TouchEngThres}")
                    writer.WriteLine($"{GetCulcString("TouchOut", "jpn_信号出力時間")},{pSys.TouchOut}")
                    writer.WriteLine($"{GetCulcString("MeasurementTrigger", "jpn_計測トリガ")},{pSys.MeasurementTrigger}")
                    writer.WriteLine($"{GetCulcString("SdOverw", "jpn_SD情報_上書き")},{pSys.SdOverw}")                      'パラメーターファイルに「SD情報_上書き」を追加した。
                    '//+++ PEGASUS導入
                    writer.WriteLine($"{GetCulcString("PlusNumber", "jpn_設定番号")},{PlusNumber}")
                    ' Only settings 1 to 8 are saved. Each label is prefixed with the number and
                    ' an underscore, for example "3_GainValue,2" for setting 3 under a
                    ' non-Japanese culture, which keeps these keys distinct from the unprefixed
                    ' global ones.
                    For sNo = 1 To 8
                        writer.WriteLine($"{sNo}_{GetCulcString("PluNumber", "jpn_設定番号")},{sPlus(sNo).Number}")
                        ' The TargetData label is shared by both outputs, so 1 or 2 is appended
                        ' after it to tell them apart, for example 1_TargetData1 and
                        ' 1_TargetData2.
                        writer.WriteLine($"{sNo}_{GetCulcString("TargetData", "jpn_対象データ")}1,{sPlus(sNo).Thres1Data}")
                        writer.WriteLine($"{sNo}_{GetCulcString("Target1Threshold", "jpn_しきい値1設定")},{sPlus(sNo).Thres1Value}")
                        writer.WriteLine($"{sNo}_{GetCulcString("Target1Apportion", "jpn_しきい値1按分値")},{sPlus(sNo).Thres1Appr}")
                        writer.WriteLine($"{sNo}_{GetCulcString("Target1Time", "jpn_しきい値1時間")},{sPlus(sNo).Thres1Time}")
                        writer.WriteLine($"{sNo}_{GetCulcString("TargetData", "jpn_対象データ")}2,{sPlus(sNo).Thres2Data}")
                        writer.WriteLine($"{sNo}_{GetCulcString("Target2Threshold", "jpn_しきい値2設定")},{sPlus(sNo).Thres2Value}")
                        writer.WriteLine($"{sNo}_{GetCulcString("Target2Apportion", "jpn_しきい値2按分値")},{sPlus(sNo).Thres2Appr}")
                        writer.WriteLine($"{sNo}_{GetCulcString("Target2Time", "jpn_しきい値2時間")},{sPlus(sNo).Thres2Time}")
                        writer.WriteLine($"{sNo}_{GetCulcString("GainValue", "jpn_ゲイン値")},{sPlus(sNo).Gain}")
                        writer.WriteLine($"{sNo}_{GetCulcString("ThresholdValue", "jpn_Countsしきい値")},{sPlus(sNo).Threshold}")
                        writer.WriteLine($"{sNo}_{GetCulcString("HPFValue", "jpn_HPF選択")},{sPlus(sNo).Hpf}")
                        writer.WriteLine($"{sNo}_{GetCulcString("LPFValue", "jpn_LPF選択")},{sPlus(sNo).Lpf}")
                        writer.WriteLine($"{sNo}_{GetCulcString("AxisNumber", "jpn_軸番号")},{sPlus(sNo).AxisSel}")
                        writer.WriteLine($"{sNo}_{GetCulcString("CountsMode", "jpn_Countsモード")},{sPlus(sNo).Cross}")
                        writer.WriteLine($"{sNo}_{GetCulcString("Apportion", "jpn_按分値")},{sPlus(sNo).Apportion}")
                        writer.WriteLine($"{sNo}_{GetCulcString("TxInterval", "jpn_送信間隔")},{sPlus(sNo).TxInterval}")
                        writer.WriteLine($"{sNo}_{GetCulcString("LoggingMode", "jpn_ロギング種別")},{sPlus(sNo).LoggingMode}")
                        writer.WriteLine($"{sNo}_{GetCulcString("Logging", "jpn_ロギングタイマ")},{sPlus(sNo).Logging}")
                        writer.WriteLine($"{sNo}_{GetCulcString("TouchCount", "jpn_検出回数")},{sPlus(sNo).TouchCount}")
                        writer.WriteLine($"{sNo}_{GetCulcString("TouchThres", "jpn_タッチしきい値")},{sPlus(sNo).TouchThres}")
                        writer.WriteLine($"{sNo}_{GetCulcString("TouchEngThres", "jpn_エネルギーしきい値")},{sPlus(sNo).TouchEngThres}")
                        writer.WriteLine($"{sNo}_{GetCulcString("TouchOut", "jpn_信号出力時間")},{sPlus(sNo).TouchOut}")
                    Next
                    '//+++
                End Using
                'AppSettings
                AppSettings.AppSettings.Save(DEFFOLDER & "\appsettings.ini")
            Catch ex As Exception
                ' Any failure, including the appsettings.ini save that runs after the CSV is
                ' closed, is only printed to the console and reported through the return value.
                ' The CSV may already be complete when the second save fails.
                Console.WriteLine("AccessDefaultFile(Write):" & ex.Message)                           'デバックメッセージ
                rtnFlag = False
            End Try

        Else    '//Falseの場合ファイル読込
            ' Declared outside the Try so the Catch can print the last line that was read.
            Dim smbuf As String = ""

            Try
                Using reader As StreamReader = New StreamReader(fname, System.Text.Encoding.GetEncoding(0))
                    ' If the first line is missing or differs from FILEVERSION, the read ends with
                    ' False before any field is touched.
                    smbuf = reader.ReadLine
                    If smbuf <> FILEVERSION Then                '//ファイルバージョン確認
                        rtnFlag = False
                        ' The GoTo leaves the Using block, so the reader is still disposed, and it
                        ' also skips loading appsettings.ini.
                        GoTo Lb_Ret
                    End If
                    Dim sNo As Integer
                    Dim csvArray() As String
                    Do
                        ' ReadLine returns Nothing at end of file, and in VB Nothing = "" is True.
                        ' The test below therefore ends the loop both at end of file and at the
                        ' first blank line, and any lines after a blank line are never read.
                        smbuf = reader.ReadLine()    ','の行ごとに読み込んでデータグリットにセットする。
                        If smbuf = "" Then
                            Exit Do                         '//データ終了
                        End If
                        ' Split at the first comma only, so a value that contains a comma, such
                        ' as a folder path or header string, is read back whole.
                        csvArray = smbuf.Split({","c}, 2)
                        ' A line without a comma gives a single element and also ends the read, so
                        ' the lines after it are ignored while the function still returns True.
                        If UBound(csvArray) < 1 Then
                            Exit Do
                        End If
                        ' Unknown labels are skipped, and a label that appears twice takes the
                        ' later value.
                        Select Case csvArray(0)
                            Case GetCulcString("GainValue", "jpn_ゲイン値")
                                ' Val reads the leading number and returns 0 for text that does
                                ' not start with one, so "12abc" becomes 12 and "abc" becomes 0.
                                ' CInt then rounds half to even, so "2.5" becomes 2.
                                pSys.Gain = CInt(Val(csvArray(1)))
                            Case GetCulcString("ThresholdValue", "jpn_Countsしきい値")
                                pSys.Threshold = CInt(Val(csvArray(1)))
                            Case GetCulcString("HPFValue", "jpn_HPF選択")
                                pSys.Hpf = CInt(Val(csvArray(1)))
                            Case GetCulcString("LPFValue", "jpn_LPF選択")
                                pSys.Lpf = CInt(Val(csvArray(1)))
                            Case GetCulcString("AxisNumber", "jpn_軸番号")
                                pSys.AxisSel = CInt(Val(csvArray(1)))
                            Case GetCulcString("CountsMode", "jpn_Countsモード")
                                pSys.Cross = CInt(Val(csvArray(1)))
                            Case GetCulcString("SensorCheck", "jpn_センサ交換")
                                pSys.SensCheck = CInt(Val(csvArray(1)))
                            Case GetCulcString("Apportion", "jpn_按分値")
                                pSys.Apportion = CInt(Val(csvArray(1)))
                            Case GetCulcString("TxInterval", "jpn_送信間隔")
                                pSys.TxInterval = CInt(Val(csvArray(1)))
                            Case GetCulcString("LoggingMode", "jpn_ロギング種別")
                                pSys.LoggingMode = CInt(Val(csvArray(1)))
                            Case GetCulcString("Logging", "jpn_ロギングタイマ")
                                pSys.Logging = CInt(Val(csvArray(1)))
                            Case GetCulcString("PegasusAddress", "jpn_Pegasus_IPアドレス")
                                ' GetIpAddr throws on a malformed address, which aborts the whole
                                ' read and makes the function return False.
                                pSys.PegasusAddr = GetIpAddr(csvArray(1))
                            Case GetCulcString("PegasusPort", "jpn_Pegasus_ポート番号")
                                ' Ports are kept as the raw text after the comma, with no numeric
                                ' check.
                                pSys.PegasusPort = csvArray(1)
                            Case GetCulcString("NetMask", "jpn_ネットマスク")
                                pSys.NetMask = GetIpAddr(csvArray(1))
                            Case GetCulcString("MelsecAddress", "jpn_MELSEC_PCIPアドレス")
                                pSys.MelsecAddr = GetIpAddr(csvArray(1))
                            Case GetCulcString("MelsecPort", "jpn_MELSEC_PCポート番号")
                                pSys.MelsecPort = csvArray(1)
                            Case GetCulcString("DataFolder", "jpn_データ保存フォルダ")
                                ' Taken verbatim; the two-part split keeps a path containing
                                ' commas whole, and AppInitial later checks whether the folder can
                                ' be created.
                                pSys.FOLDER = csvArray(1)
                            Case GetCulcString("HeaderAdd", "jpn_ヘッダ付加")
                                ' Unlike the other numeric fields, this uses CInt without Val, so
                                ' non-numeric text throws and the whole read returns False.
                                pSys.HeaderAdd = CInt(csvArray(1))
                            Case GetCulcString("HeaderString", "jpn_ヘッダ文字列")
                                pSys.HeaderString = csvArray(1)
                            Case GetCulcString("Bias", "jpn_バイアス電圧")
                                pSys.Bias = CInt(Val(csvArray(1)))
                            Case GetCulcString("AutoGain", "jpn_自動Gain")
                                pSys.AutoGain = CInt(Val(csvArray(1)))
                            Case GetCulcString("AutoHpfLpf", "jpn_自動HpfLpf")
                                pSys.AutoHpfLpf = CInt(Val(csvArray(1)))
                            Case GetCulcString("TouchCount", "jpn_検出回数")
                                pSys.TouchCount = CInt(Val(csvArray(1)))
                            Case GetCulcString("TouchThres", "jpn_タッチしきい値")
                                pSys.TouchThres = CInt(Val(csvArray(1)))
                            Case GetCulcString("TouchEngThres", "jpn_エネルギーしきい値")
                                pSys.TouchEngThres = CInt(Val(csvArray(1)))
                            Case GetCulcString("TouchOut", "jpn_信号出力時間")
                                pSys.TouchOut = CInt(Val(csvArray(1)))
                            Case GetCulcString("MeasurementTrigger", "jpn_計測トリガ")
                                pSys.MeasurementTrigger = CInt(Val(csvArray(1)))
                            Case GetCulcString("SdOverw", "jpn_SD情報_上書き")
                                pSys.SdOverw = CInt(Val(csvArray(1)))                                           'パラメーターファイルに「SD情報_上書き」を追加した。
                            '//+++ PEGASUS導入
                            Case GetCulcString("PlusNumber", "jpn_設定番号")
                                ' Stored in the module field, not in pSys.
                                PlusNumber = CInt(Val(csvArray(1)))
                            ' Every label not matched above, including all number-prefixed
                            ' per-setting lines, arrives here and is compared against each
                            ' prefixed label for settings 1 to 8.
                            Case Else
                                For sNo = 1 To 8
                                    '//行の文字列の先頭が一致したら値を保存()
                                    If csvArray(0) = $"{sNo}_{GetCulcString("PluNumber", "jpn_設定番号")}" Then sPlus(sNo).Number = CInt(Val(csvArray(1)))
                                    If csvArray(0) = $"{sNo}_{GetCulcString("TargetData", "jpn_対象データ")}1" Then sPlus(sNo).Thres1Data = CInt(Val(csvArray(1)))
                                    If csvArray(0) = $"{sNo}_{GetCulcString("Target1Threshold", "jpn_しきい値1設定")}" Then sPlus(sNo).Thres1Value = CInt(Val(csvArray(1)))
                                    If csvArray(0) = $"{sNo}_{GetCulcString("Target1Apportion", "jpn_しきい値1按分値")}" Then sPlus(sNo).Thres1Appr = CInt(Val(csvArray(1)))
                                    If csvArray(0) = $"{sNo}_{GetCulcString("Target1Time", "jpn_しきい値1時間")}" Then sPlus(sNo).Thres1Time = CInt(Val(csvArray(1)))
                                    If csvArray(0) = $"{sNo}_{GetCulcString("TargetData", "jpn_対象データ")}2" Then sPlus(sNo).Thres2Data = CInt(Val(csvArray(1)))
                                    If csvArray(0) = $"{sNo}_{GetCulcString("Target2Threshold", "jpn_しきい値2設定")}" Then sPlus(sNo).Thres2Value = CInt(Val(csvArray(1)))
                                    If csvArray(0) = $"{sNo}_{GetCulcString("Target2Apportion", "jpn_しきい値2按分値")}" Then sPlus(sNo).Thres2Appr = CInt(Val(csvArray(1)))
                                    If csvArray(0) = $"{sNo}_{GetCulcString("Target2Time", "jpn_しきい値2時間")}" Then sPlus(sNo).Thres2Time = CInt(Val(csvArray(1)))
                                    If csvArray(0) = $"{sNo}_{GetCulcString("GainValue", "jpn_ゲイン値")}" Then sPlus(sNo).Gain = CInt(Val(csvArray(1)))
                                    If csvArray(0) = $"{sNo}_{GetCulcString("ThresholdValue", "jpn_Countsしきい値")}" Then sPlus(sNo).Threshold = CInt(Val(csvArray(1)))
                                    If csvArray(0) = $"{sNo}_{GetCulcString("HPFValue", "jpn_HPF選択")}" Then sPlus(sNo).Hpf = CInt(Val(csvArray(1)))
                                    If csvArray(0) = $"{sNo}_{GetCulcString("LPFValue", "jpn_LPF選択")}" Then sPlus(sNo).Lpf = CInt(Val(csvArray(1)))
                                    If csvArray(0) = $"{sNo}_{GetCulcString("AxisNumber", "jpn_軸番号")}" Then sPlus(sNo).AxisSel = CInt(Val(csvArray(1)))
                                    If csvArray(0) = $"{sNo}_{GetCulcString("CountsMode", "jpn_Countsモード")}" Then sPlus(sNo).Cross = CInt(Val(csvArray(1)))
                                    If csvArray(0) = $"{sNo}_{GetCulcString("Apportion", "jpn_按分値")}" Then sPlus(sNo).Apportion = CInt(Val(csvArray(1)))
                                    If csvArray(0) = $"{sNo}_{GetCulcString("TxInterval", "jpn_送信間隔")}" Then sPlus(sNo).TxInterval = CInt(Val(csvArray(1)))
                                    If csvArray(0) = $"{sNo}_{GetCulcString("LoggingMode", "jpn_ロギング種別")}" Then sPlus(sNo).LoggingMode = CInt(Val(csvArray(1)))
                                    If csvArray(0) = $"{sNo}_{GetCulcString("Logging", "jpn_ロギングタイマ")}" Then sPlus(sNo).Logging = CInt(Val(csvArray(1)))
                                    If csvArray(0) = $"{sNo}_{GetCulcString("TouchCount", "jpn_検出回数")}" Then sPlus(sNo).TouchCount = CInt(Val(csvArray(1)))
                                    If csvArray(0) = $"{sNo}_{GetCulcString("TouchThres", "jpn_タッチしきい値")}" Then sPlus(sNo).TouchThres = CInt(Val(csvArray(1)))
                                    If csvArray(0) = $"{sNo}_{GetCulcString("TouchEngThres", "jpn_エネルギーしきい値")}" Then sPlus(sNo).TouchEngThres = CInt(Val(csvArray(1)))
                                    If csvArray(0) = $"{sNo}_{GetCulcString("TouchOut", "jpn_信号出力時間")}" Then sPlus(sNo).TouchOut = CInt(Val(csvArray(1)))
                                Next
                                '//+++
                        End Select
                    Loop
                End Using

                '//+++ 互換性用
                'AppSettings
                AppSettings.AppSettings.Load(DEFFOLDER & "\appsettings.ini")
            Catch ex As Exception
                ' smbuf shows the line being handled when the exception was raised, or the last
                ' line read if the appsettings.ini load failed.
                Console.WriteLine($"AccessDefaultFile(read:[{smbuf}]" & ex.Message)                           'デバックメッセージ
                rtnFlag = False
            End Try

        End If
' Reached both along the normal path and from the version-mismatch GoTo.
Lb_Ret:
        Return rtnFlag

    End Function

    '//パラメータデフォルト値設定
    Private Sub SetDefaultValue()
        ' Called first in AppInitial so that fields missing from the file keep these values, and
        ' called again before the file is rewritten after a failed read.
        pSys.Gain = 2
        pSys.Threshold = 0
        pSys.Hpf = 1
        pSys.Lpf = 7
        pSys.AxisSel = 0
        pSys.Cross = CROSS_MODE.ZERO
        pSys.SensCheck = 0
        pSys.Apportion = 0
        pSys.TxInterval = 1
        pSys.LoggingMode = LOGGING_MODE.CONT
        pSys.Logging = 10
        ' ConnType is a different enum from the ECON enum declared above.
        pSys.ConnectType = ConnType.USB
        pSys.ConnectCom = "COM1"
        pSys.ConnectIp = "192.168.0.100"
        pSys.ConnectPort = "10342"                  '10342
        pSys.ConnectMyPort = "10342"

        pSys.PegasusAddr = pSys.ConnectIp
        pSys.PegasusPort = pSys.ConnectPort        'PEGASUS設定値に"10342"になっていること()
        pSys.NetMask = "255.255.255.0"
        pSys.MelsecAddr = "192.168.0.200"
        pSys.MelsecPort = pSys.ConnectPort        'PEGASUS設定値に"10342"になっていること()

        pSys.MAXVALUE(EGRAPH.AMPLITUDE) = VOLTMAX          '(mV)
        pSys.MAXVALUE(EGRAPH.ENERGY) = 10000000.0       'Energyの最大値 ()
        pSys.MAXVALUE(EGRAPH.RMS) = 2500             'RMSの最大値 ()
        pSys.MAXVALUE(EGRAPH.DB) = 100              'dBの最大値 ()
        pSys.MAXVALUE(EGRAPH.COUNTS) = 2000             'Countsの最大値 ()
        pSys.MAXVALUE(EGRAPH.TIME) = 15.0             '時間の最大値 ()

        '//1023<< Energyの値範囲を14bit化 >>1023
        '//Byte0:D13～D8、Byte1:D7～D0、FE:エネルギー倍率設定(00/01/10/11)
        pSys.MAXENERGY(0) = pSys.MAXVALUE(EGRAPH.ENERGY)
        ' Entry 0 of MAXENERGY and MAXCOUNTS is the base graph maximum; each following entry is
        ' the previous one times the next BAITABLE factor.
        pSys.MAXCOUNTS(0) = pSys.MAXVALUE(EGRAPH.COUNTS)
        ' Uses the first 16 BAITABLE factors and fills indices 1 to 16. Energy runs 1e7, then ×10
        ' = 1e8, ×2 = 2e8, ×2.5 = 5e8; counts run 2000, 20000, 40000, 100000.
        For sNo As Integer = 0 To 15
            pSys.MAXENERGY(sNo + 1) = pSys.MAXENERGY(sNo) * BAITABLE(sNo)
            pSys.MAXCOUNTS(sNo + 1) = pSys.MAXCOUNTS(sNo) * BAITABLE(sNo)
        Next
        ' Only AMPLITUDE through COUNTS receive a colour and display flags; the TIME slot is left
        ' as it was.
        pSys.GColor(EGRAPH.AMPLITUDE) = Color.Blue       'ch1 old Color.Blue
        pSys.GColor(EGRAPH.ENERGY) = Color.Red        'ch2
        pSys.GColor(EGRAPH.RMS) = Color.Green      'ch3
        pSys.GColor(EGRAPH.DB) = Color.Yellow     'ch4
        pSys.GColor(EGRAPH.COUNTS) = Color.Cyan       'ch5
        ' By default, amplitude is shown in the upper graph and energy in the lower one.
        pSys.GDispHi(EGRAPH.AMPLITUDE) = 1               'ch1 Old=1
        pSys.GDispHi(EGRAPH.ENERGY) = False           'ch2
        pSys.GDispHi(EGRAPH.RMS) = False           'ch3
        pSys.GDispHi(EGRAPH.DB) = False           'ch4
        pSys.GDispHi(EGRAPH.COUNTS) = False           'ch5
        pSys.GDispLo(EGRAPH.AMPLITUDE) = 0               'ch1 Old=1
        pSys.GDispLo(EGRAPH.ENERGY) = 1               'ch2
        pSys.GDispLo(EGRAPH.RMS) = 0               'ch3
        pSys.GDispLo(EGRAPH.DB) = 0               'ch4
        pSys.GDispLo(EGRAPH.COUNTS) = 0               'ch5
        pSys.GLine = 0
        pSys.BackColor = Color.White
        pSys.ScaleColor = Color.Gray
        pSys.FOLDER = DEFSAVEFOLDER
        pSys.HeaderAdd = 0                 '//ヘッダー情報
        pSys.HeaderString = ""             '//ヘッダー情報文字列
        pSys.Bias = 2             '//Bias()
        pSys.Screen = 1           '//表示間隔:2秒
        pSys.AutoGain = 0         'Auto Gain Adjustment()
        pSys.AutoHpfLpf = 0       'Auto HPF/LPF switching()
        pSys.SensorFreq = 1       'センサー選択(0:150kHz/1:60kHz/2:300kHz)
        pSys.TouchCount = 0       '検出回数性
        pSys.TouchThres = 246     'Touchしきい値 () 0.6V * 6000/100 * 6 = 1.8V  0.6V = 246/4096*1000  0.3V = 128/4096*1000
        pSys.TouchEngThres = 512  'Touchエネルギー閾() 0.6V * 6000/100 * 6 = 1.8V  0.6V = 246/4096*1000  0.3V = 128/4096*1000
        pSys.TouchOut = 1         '信号出力時間() 0.6V * 6000/100 * 6 = 1.8V  0.6V = 246/4096*1000  0.3V = 128/4096*1000
        '//+++ PEGASUS導入
        PlusNumber = 1      '//設定番号
        ' Resets all nine entries, index 0 included, and sets each Number to its own index; the
        ' Appr and Time fields of both outputs are not reset here.
        For sNo = 0 To 8
            sPlus(sNo).Number = sNo
            sPlus(sNo).Thres1Data = 0
            sPlus(sNo).Thres1Value = 3000
            sPlus(sNo).Thres2Data = 1
            sPlus(sNo).Thres2Value = 50000000
            sPlus(sNo).Gain = 2
            sPlus(sNo).Threshold = 0
            sPlus(sNo).Hpf = 1
            sPlus(sNo).Lpf = 7
            sPlus(sNo).AxisSel = 0
            sPlus(sNo).Cross = CROSS_MODE.ZERO
            sPlus(sNo).Apportion = 0
            sPlus(sNo).TxInterval = 1
            sPlus(sNo).LoggingMode = LOGGING_MODE.CONT
            sPlus(sNo).Logging = 10
            sPlus(sNo).TouchCount = 0
            sPlus(sNo).TouchThres = 246
            sPlus(sNo).TouchEngThres = 512
            sPlus(sNo).TouchOut = 1
        Next
    End Sub
    ''' <summary>
    ''' Shows a modal message with two localised lines. CenterParent places it over the owning
    ''' window, and Using disposes the form once ShowDialog returns.
    ''' </summary>
    Public Sub ShowCommError()
        Using oFm As FMessage = New FMessage
            Dim Mstr As String = GetCulcString("Communication with Pegasus failed.", "jpn_接続エラー1")
            Dim Mstr2 As String = GetCulcString("Please check communication settings.", "jpn_接続エラー2")
            oFm.Mess = Mstr & vbCrLf & Mstr2
            oFm.Button1.Visible = True
            oFm.StartPosition = FormStartPosition.CenterParent
            oFm.ShowDialog()
        End Using
    End Sub


    ''' <summary>
    ''' Clamps index into the combo's range, writes it back through ByRef so the caller sees the
    ''' value actually used, and then selects it. For example, 9 with six items becomes 5; with no
    ''' items, Max gives 0 and Min then gives -1, which clears the selection.
    ''' </summary>
    Public Sub SetCmb(cmb As ComboBox, ByRef index As Integer)
        index = Math.Max(index, 0)
        index = Math.Min(index, cmb.Items.Count - 1)
        cmb.SelectedIndex = index
    End Sub

    ''' <summary>
    ''' Clamps to the control's Minimum and Maximum before assigning, because setting Value outside
    ''' that range throws ArgumentOutOfRangeException; for example, 250 on a 0 to 100 control shows
    ''' 100. The limits are Decimal, so this overload compares in Decimal and converts the result
    ''' back to Integer.
    ''' </summary>
    Public Sub SetNud(nud As NumericUpDown, value As Integer)
        value = Math.Max(value, nud.Minimum)
        value = Math.Min(value, nud.Maximum)
        nud.Value = value
    End Sub

    ''' <summary>
    ''' Same clamp as the Integer overload, except that here the Decimal limits widen to Double for
    ''' the comparison, and the final assignment converts the value back to Decimal.
    ''' </summary>
    Public Sub SetNud(nud As NumericUpDown, value As Double)
        value = Math.Max(value, nud.Minimum)
        value = Math.Min(value, nud.Maximum)
        nud.Value = value
    End Sub

    ''' <summary>
    ''' Long overload; as with Integer, the value widens to Decimal for the comparison.
    ''' </summary>
    Public Sub SetNud(nud As NumericUpDown, value As Long)
        value = Math.Max(value, nud.Minimum)
        value = Math.Min(value, nud.Maximum)
        nud.Value = value
    End Sub
#End Region

End Module
