Option Strict On
Option Explicit On

Namespace My.Resources

    '''<summary>
    '''  ローカライズされた文字列などを検索するための、厳密に型指定されたリソース クラスです。
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "17.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Public Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        '''<summary>
        '''  このクラスで使用されているキャッシュされた ResourceManager インスタンスを返します。
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("COMPASS.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>
        '''  このリソースを使用して、すべての検索リソースに対し、現在のスレッドの CurrentUICulture プロパティをオーバーライドします。
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property

        Public ReadOnly Property err_001() As String
            Get
                Return ResourceManager.GetString("err_001", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property err_002() As String
            Get
                Return ResourceManager.GetString("err_002", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property err_014() As String
            Get
                Return ResourceManager.GetString("err_014", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property err_101() As String
            Get
                Return ResourceManager.GetString("err_101", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property inf_001() As String
            Get
                Return ResourceManager.GetString("inf_001", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_0V交点() As String
            Get
                Return ResourceManager.GetString("jpn_0V交点", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_Amp_しきい値() As String
            Get
                Return ResourceManager.GetString("jpn_Amp_しきい値", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_Amplitude_dB_描画() As String
            Get
                Return ResourceManager.GetString("jpn_Amplitude_dB_描画", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_Amplitude_dB_最大値() As String
            Get
                Return ResourceManager.GetString("jpn_Amplitude_dB_最大値", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_Amplitude_dB_表示色() As String
            Get
                Return ResourceManager.GetString("jpn_Amplitude_dB_表示色", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_Amplitude_dB_設定() As String
            Get
                Return ResourceManager.GetString("jpn_Amplitude_dB_設定", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_Amplitude描画() As String
            Get
                Return ResourceManager.GetString("jpn_Amplitude描画", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_Amplitude最大値() As String
            Get
                Return ResourceManager.GetString("jpn_Amplitude最大値", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_Amplitude表示色() As String
            Get
                Return ResourceManager.GetString("jpn_Amplitude表示色", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_Amplitude設定() As String
            Get
                Return ResourceManager.GetString("jpn_Amplitude設定", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_Ampしきい値() As String
            Get
                Return ResourceManager.GetString("jpn_Ampしきい値", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_Amp検出回数() As String
            Get
                Return ResourceManager.GetString("jpn_Amp検出回数", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_COMポート() As String
            Get
                Return ResourceManager.GetString("jpn_COMポート", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_COMポート一覧更新() As String
            Get
                Return ResourceManager.GetString("jpn_COMポート一覧更新", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_Countsしきい値() As String
            Get
                Return ResourceManager.GetString("jpn_Countsしきい値", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_Countsモード() As String
            Get
                Return ResourceManager.GetString("jpn_Countsモード", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_Counts描画() As String
            Get
                Return ResourceManager.GetString("jpn_Counts描画", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_Counts最大値() As String
            Get
                Return ResourceManager.GetString("jpn_Counts最大値", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_Counts表示色() As String
            Get
                Return ResourceManager.GetString("jpn_Counts表示色", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_Counts設定() As String
            Get
                Return ResourceManager.GetString("jpn_Counts設定", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_csvファイル() As String
            Get
                Return ResourceManager.GetString("jpn_csvファイル", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_EarlyObserverPegasus() As String
            Get
                Return ResourceManager.GetString("jpn_EarlyObserverPegasus", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_EarlyObserverPegasusCompass() As String
            Get
                Return ResourceManager.GetString("jpn_EarlyObserverPegasusCompass", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_EarlyObserverPegasusタイプ選択() As String
            Get
                Return ResourceManager.GetString("jpn_EarlyObserverPegasusタイプ選択", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_Energy描画() As String
            Get
                Return ResourceManager.GetString("jpn_Energy描画", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_Energy最大値() As String
            Get
                Return ResourceManager.GetString("jpn_Energy最大値", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_Energy表示色() As String
            Get
                Return ResourceManager.GetString("jpn_Energy表示色", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_Energy設定() As String
            Get
                Return ResourceManager.GetString("jpn_Energy設定", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_GAIN_HPF() As String
            Get
                Return ResourceManager.GetString("jpn_GAIN_HPF", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_HpfLpf() As String
            Get
                Return ResourceManager.GetString("jpn_HpfLpf", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_HPF選択() As String
            Get
                Return ResourceManager.GetString("jpn_HPF選択", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_iniファイル() As String
            Get
                Return ResourceManager.GetString("jpn_iniファイル", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_IPアドレス() As String
            Get
                Return ResourceManager.GetString("jpn_IPアドレス", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_LPF選択() As String
            Get
                Return ResourceManager.GetString("jpn_LPF選択", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_MELSEC_PCIPアドレス() As String
            Get
                Return ResourceManager.GetString("jpn_MELSEC_PCIPアドレス", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_MELSEC_PCポート番号() As String
            Get
                Return ResourceManager.GetString("jpn_MELSEC_PCポート番号", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_MELSEC_PC上記の通り() As String
            Get
                Return ResourceManager.GetString("jpn_MELSEC_PC上記の通り", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_MELSEC_PC側() As String
            Get
                Return ResourceManager.GetString("jpn_MELSEC_PC側", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_PC時間() As String
            Get
                Return ResourceManager.GetString("jpn_PC時間", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_PC時間書込み() As String
            Get
                Return ResourceManager.GetString("jpn_PC時間書込み", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_Pegasus_IPアドレス() As String
            Get
                Return ResourceManager.GetString("jpn_Pegasus_IPアドレス", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_Pegasus_ネットマスク() As String
            Get
                Return ResourceManager.GetString("jpn_Pegasus_ネットマスク", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_Pegasus_ポート番号() As String
            Get
                Return ResourceManager.GetString("jpn_Pegasus_ポート番号", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_PegasusPlus設定() As String
            Get
                Return ResourceManager.GetString("jpn_PegasusPlus設定", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_Pegasus側() As String
            Get
                Return ResourceManager.GetString("jpn_Pegasus側", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_Pegasus時間() As String
            Get
                Return ResourceManager.GetString("jpn_Pegasus時間", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_Quattro() As String
            Get
                Return ResourceManager.GetString("jpn_Quattro", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_RMS描画() As String
            Get
                Return ResourceManager.GetString("jpn_RMS描画", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_RMS最大値() As String
            Get
                Return ResourceManager.GetString("jpn_RMS最大値", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_RMS表示色() As String
            Get
                Return ResourceManager.GetString("jpn_RMS表示色", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_RMS設定() As String
            Get
                Return ResourceManager.GetString("jpn_RMS設定", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_SD情報() As String
            Get
                Return ResourceManager.GetString("jpn_SD情報", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_SD情報_上書き() As String
            Get
                Return ResourceManager.GetString("jpn_SD情報_上書き", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_SD情報_上書き禁止() As String
            Get
                Return ResourceManager.GetString("jpn_SD情報_上書き禁止", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_SD情報_上書き許可() As String
            Get
                Return ResourceManager.GetString("jpn_SD情報_上書き許可", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_SD情報_使用する() As String
            Get
                Return ResourceManager.GetString("jpn_SD情報_使用する", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_SD情報_使用率() As String
            Get
                Return ResourceManager.GetString("jpn_SD情報_使用率", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_Threshold() As String
            Get
                Return ResourceManager.GetString("jpn_Threshold", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_Uno() As String
            Get
                Return ResourceManager.GetString("jpn_Uno", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_アップロード() As String
            Get
                Return ResourceManager.GetString("jpn_アップロード", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_アップロード完了() As String
            Get
                Return ResourceManager.GetString("jpn_アップロード完了", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_エネルギーしきい値() As String
            Get
                Return ResourceManager.GetString("jpn_エネルギーしきい値", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_エラー情報_SD未装着() As String
            Get
                Return ResourceManager.GetString("jpn_エラー情報_SD未装着", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_エラー情報_SD空き容量なし() As String
            Get
                Return ResourceManager.GetString("jpn_エラー情報_SD空き容量なし", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_エラー情報_センサケーブル断線() As String
            Get
                Return ResourceManager.GetString("jpn_エラー情報_センサケーブル断線", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_エラー情報_センサケーブル短絡() As String
            Get
                Return ResourceManager.GetString("jpn_エラー情報_センサケーブル短絡", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_エラー情報_フィルタ設定異常() As String
            Get
                Return ResourceManager.GetString("jpn_エラー情報_フィルタ設定異常", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_エラー情報_電源異常1() As String
            Get
                Return ResourceManager.GetString("jpn_エラー情報_電源異常1", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_エラー情報_電源異常2() As String
            Get
                Return ResourceManager.GetString("jpn_エラー情報_電源異常2", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_カスタム() As String
            Get
                Return ResourceManager.GetString("jpn_カスタム", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_グラフ背景色設定() As String
            Get
                Return ResourceManager.GetString("jpn_グラフ背景色設定", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_ゲイン値() As String
            Get
                Return ResourceManager.GetString("jpn_ゲイン値", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_ケーブルを外して() As String
            Get
                Return ResourceManager.GetString("jpn_ケーブルを外して", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_コピー() As String
            Get
                Return ResourceManager.GetString("jpn_コピー", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_コピーしました() As String
            Get
                Return ResourceManager.GetString("jpn_コピーしました", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_しきい値() As String
            Get
                Return ResourceManager.GetString("jpn_しきい値", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_しきい値1按分値() As String
            Get
                Return ResourceManager.GetString("jpn_しきい値1按分値", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_しきい値1時間() As String
            Get
                Return ResourceManager.GetString("jpn_しきい値1時間", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_しきい値1設定() As String
            Get
                Return ResourceManager.GetString("jpn_しきい値1設定", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_しきい値2按分値() As String
            Get
                Return ResourceManager.GetString("jpn_しきい値2按分値", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_しきい値2時間() As String
            Get
                Return ResourceManager.GetString("jpn_しきい値2時間", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_しきい値2設定() As String
            Get
                Return ResourceManager.GetString("jpn_しきい値2設定", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_センサ交換() As String
            Get
                Return ResourceManager.GetString("jpn_センサ交換", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_センサ信号チェック() As String
            Get
                Return ResourceManager.GetString("jpn_センサ信号チェック", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_センサ信号チェック応答() As String
            Get
                Return ResourceManager.GetString("jpn_センサ信号チェック応答", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_センサ種別() As String
            Get
                Return ResourceManager.GetString("jpn_センサ種別", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_タイプを選択() As String
            Get
                Return ResourceManager.GetString("jpn_タイプを選択", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_タイマ() As String
            Get
                Return ResourceManager.GetString("jpn_タイマ", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_ダウンロード() As String
            Get
                Return ResourceManager.GetString("jpn_ダウンロード", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_ダウンロード完了() As String
            Get
                Return ResourceManager.GetString("jpn_ダウンロード完了", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_タッチしきい値() As String
            Get
                Return ResourceManager.GetString("jpn_タッチしきい値", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_タッチセンサ設定() As String
            Get
                Return ResourceManager.GetString("jpn_タッチセンサ設定", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_データ保存フォルダ() As String
            Get
                Return ResourceManager.GetString("jpn_データ保存フォルダ", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_トリガ情報() As String
            Get
                Return ResourceManager.GetString("jpn_トリガ情報", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_トリガ情報_PC() As String
            Get
                Return ResourceManager.GetString("jpn_トリガ情報_PC", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_トリガ情報_PIO() As String
            Get
                Return ResourceManager.GetString("jpn_トリガ情報_PIO", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_ネットマスク() As String
            Get
                Return ResourceManager.GetString("jpn_ネットマスク", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_ネットワーク() As String
            Get
                Return ResourceManager.GetString("jpn_ネットワーク", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_ネットワーク設定() As String
            Get
                Return ResourceManager.GetString("jpn_ネットワーク設定", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_バージョン() As String
            Get
                Return ResourceManager.GetString("jpn_バージョン", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_バイアス電圧() As String
            Get
                Return ResourceManager.GetString("jpn_バイアス電圧", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_ファイル() As String
            Get
                Return ResourceManager.GetString("jpn_ファイル", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_ヘッダ付加() As String
            Get
                Return ResourceManager.GetString("jpn_ヘッダ付加", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_ヘッダ文字列() As String
            Get
                Return ResourceManager.GetString("jpn_ヘッダ文字列", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_ヘルプ() As String
            Get
                Return ResourceManager.GetString("jpn_ヘルプ", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_ポート番号() As String
            Get
                Return ResourceManager.GetString("jpn_ポート番号", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_マニュアル() As String
            Get
                Return ResourceManager.GetString("jpn_マニュアル", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_ミリ秒() As String
            Get
                Return ResourceManager.GetString("jpn_ミリ秒", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_モニタ中() As String
            Get
                Return ResourceManager.GetString("jpn_モニタ中", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_モニタ停止() As String
            Get
                Return ResourceManager.GetString("jpn_モニタ停止", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_モニタ開始() As String
            Get
                Return ResourceManager.GetString("jpn_モニタ開始", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_ロギングタイマ() As String
            Get
                Return ResourceManager.GetString("jpn_ロギングタイマ", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_ロギング中() As String
            Get
                Return ResourceManager.GetString("jpn_ロギング中", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_ロギング種別() As String
            Get
                Return ResourceManager.GetString("jpn_ロギング種別", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_下記の内容をPegasusに書き込みます() As String
            Get
                Return ResourceManager.GetString("jpn_下記の内容をPegasusに書き込みます", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_保存フォルダ設定() As String
            Get
                Return ResourceManager.GetString("jpn_保存フォルダ設定", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_信号出力時間() As String
            Get
                Return ResourceManager.GetString("jpn_信号出力時間", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_全選択() As String
            Get
                Return ResourceManager.GetString("jpn_全選択", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_全選択取消() As String
            Get
                Return ResourceManager.GetString("jpn_全選択取消", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_共振周波数() As String
            Get
                Return ResourceManager.GetString("jpn_共振周波数", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_内部電圧() As String
            Get
                Return ResourceManager.GetString("jpn_内部電圧", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_分() As String
            Get
                Return ResourceManager.GetString("jpn_分", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_受信ポート番号() As String
            Get
                Return ResourceManager.GetString("jpn_受信ポート番号", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_基準値() As String
            Get
                Return ResourceManager.GetString("jpn_基準値", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_対象データ() As String
            Get
                Return ResourceManager.GetString("jpn_対象データ", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_履歴() As String
            Get
                Return ResourceManager.GetString("jpn_履歴", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_按分値() As String
            Get
                Return ResourceManager.GetString("jpn_按分値", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_接続_Pegasus側() As String
            Get
                Return ResourceManager.GetString("jpn_接続_Pegasus側", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_接続エラー1() As String
            Get
                Return ResourceManager.GetString("jpn_接続エラー1", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_接続エラー2() As String
            Get
                Return ResourceManager.GetString("jpn_接続エラー2", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_接続先アドレス() As String
            Get
                Return ResourceManager.GetString("jpn_接続先アドレス", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_接続先ポート番号() As String
            Get
                Return ResourceManager.GetString("jpn_接続先ポート番号", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_接続方法() As String
            Get
                Return ResourceManager.GetString("jpn_接続方法", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_描画Hi() As String
            Get
                Return ResourceManager.GetString("jpn_描画Hi", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_描画Lo() As String
            Get
                Return ResourceManager.GetString("jpn_描画Lo", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_描画種類() As String
            Get
                Return ResourceManager.GetString("jpn_描画種類", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_断線_短絡() As String
            Get
                Return ResourceManager.GetString("jpn_断線_短絡", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_日() As String
            Get
                Return ResourceManager.GetString("jpn_日", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_時() As String
            Get
                Return ResourceManager.GetString("jpn_時", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_時刻応答() As String
            Get
                Return ResourceManager.GetString("jpn_時刻応答", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_時刻設定() As String
            Get
                Return ResourceManager.GetString("jpn_時刻設定", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_時間_秒() As String
            Get
                Return ResourceManager.GetString("jpn_時間_秒", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_曜日() As String
            Get
                Return ResourceManager.GetString("jpn_曜日", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_書き込みました() As String
            Get
                Return ResourceManager.GetString("jpn_書き込みました", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_書き込みます() As String
            Get
                Return ResourceManager.GetString("jpn_書き込みます", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_書込み() As String
            Get
                Return ResourceManager.GetString("jpn_書込み", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_最大値() As String
            Get
                Return ResourceManager.GetString("jpn_最大値", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_最大計測時間() As String
            Get
                Return ResourceManager.GetString("jpn_最大計測時間", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_月() As String
            Get
                Return ResourceManager.GetString("jpn_月", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_検出回数() As String
            Get
                Return ResourceManager.GetString("jpn_検出回数", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_点() As String
            Get
                Return ResourceManager.GetString("jpn_点", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_画面数() As String
            Get
                Return ResourceManager.GetString("jpn_画面数", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_目盛り線色() As String
            Get
                Return ResourceManager.GetString("jpn_目盛り線色", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_確認() As String
            Get
                Return ResourceManager.GetString("jpn_確認", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_秒() As String
            Get
                Return ResourceManager.GetString("jpn_秒", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_終了() As String
            Get
                Return ResourceManager.GetString("jpn_終了", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_経過時間() As String
            Get
                Return ResourceManager.GetString("jpn_経過時間", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_線() As String
            Get
                Return ResourceManager.GetString("jpn_線", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_背景色() As String
            Get
                Return ResourceManager.GetString("jpn_背景色", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_自動Gain() As String
            Get
                Return ResourceManager.GetString("jpn_自動Gain", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_自動HpfLpf() As String
            Get
                Return ResourceManager.GetString("jpn_自動HpfLpf", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_自動調整() As String
            Get
                Return ResourceManager.GetString("jpn_自動調整", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_表示色() As String
            Get
                Return ResourceManager.GetString("jpn_表示色", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_西暦() As String
            Get
                Return ResourceManager.GetString("jpn_西暦", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_計測() As String
            Get
                Return ResourceManager.GetString("jpn_計測", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_計測ステータス() As String
            Get
                Return ResourceManager.GetString("jpn_計測ステータス", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_計測データ保存() As String
            Get
                Return ResourceManager.GetString("jpn_計測データ保存", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_計測トリガ() As String
            Get
                Return ResourceManager.GetString("jpn_計測トリガ", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_計測モード() As String
            Get
                Return ResourceManager.GetString("jpn_計測モード", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_計測中() As String
            Get
                Return ResourceManager.GetString("jpn_計測中", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_計測停止() As String
            Get
                Return ResourceManager.GetString("jpn_計測停止", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_計測停止応答() As String
            Get
                Return ResourceManager.GetString("jpn_計測停止応答", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_計測設定() As String
            Get
                Return ResourceManager.GetString("jpn_計測設定", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_計測開始() As String
            Get
                Return ResourceManager.GetString("jpn_計測開始", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_計測開始応答() As String
            Get
                Return ResourceManager.GetString("jpn_計測開始応答", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_設定() As String
            Get
                Return ResourceManager.GetString("jpn_設定", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_設定内容保存() As String
            Get
                Return ResourceManager.GetString("jpn_設定内容保存", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_設定内容読込() As String
            Get
                Return ResourceManager.GetString("jpn_設定内容読込", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_設定番号() As String
            Get
                Return ResourceManager.GetString("jpn_設定番号", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_読出し() As String
            Get
                Return ResourceManager.GetString("jpn_読出し", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_軸番号() As String
            Get
                Return ResourceManager.GetString("jpn_軸番号", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_送信間隔() As String
            Get
                Return ResourceManager.GetString("jpn_送信間隔", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_通信設定() As String
            Get
                Return ResourceManager.GetString("jpn_通信設定", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_通信設定1() As String
            Get
                Return ResourceManager.GetString("jpn_通信設定1", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_通信設定1応答() As String
            Get
                Return ResourceManager.GetString("jpn_通信設定1応答", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_通信設定2() As String
            Get
                Return ResourceManager.GetString("jpn_通信設定2", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_通信設定2応答() As String
            Get
                Return ResourceManager.GetString("jpn_通信設定2応答", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_通信設定確認() As String
            Get
                Return ResourceManager.GetString("jpn_通信設定確認", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_連続() As String
            Get
                Return ResourceManager.GetString("jpn_連続", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property jpn_閉じる() As String
            Get
                Return ResourceManager.GetString("jpn_閉じる", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property r() As String
            Get
                Return ResourceManager.GetString("Resources", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
