''' <summary>
''' Contract for temperature and humidity drivers. The shown drivers load settings in Init, so call
''' Init before GetTempData. EditConfig only rewrites the file; a running driver keeps its loaded
''' settings.
''' </summary>
Public Interface ITempDriver
    '-----------------------公開関数-----------------------------------------
    ''' <summary>
    ''' ドライバーの説明
    ''' </summary>
    ReadOnly Property Description() As String
    ''' <summary>
    ''' ドライバー名
    ''' </summary>
    ReadOnly Property DriverName() As String
    ''' <summary>
    ''' ドライバーのバージョン
    ''' </summary>
    ReadOnly Property Version() As String
    ''' <summary>
    ''' デフォルト設定ファイル名(完全パス)
    ''' </summary>
    ReadOnly Property DefaultConfigFile() As String

    ''' <summary>
    ''' 初期化処理(設定ファイル名省略)
    ''' </summary>
    Sub Init()
    ''' <summary>
    ''' 初期化処理
    ''' </summary>
    ''' <param name="xmlFile">設定ファイル名</param>
    Sub Init(ByVal xmlFile As String)

    ''' <summary>
    ''' 設定画面を表示(設定ファイル名省略)
    ''' </summary>
    Sub EditConfig()
    ''' <summary>
    ''' 設定画面を表示(設定ファイル名指定)
    ''' </summary>
    ''' <param name="file">設定ファイル名</param>
    Sub EditConfig(ByVal file As String)

    ''' <summary>
    ''' 温湿度情報を取得する
    ''' </summary>
    Function GetTempData() As Core.TempData

    '------------------------------------------------------
End Interface
