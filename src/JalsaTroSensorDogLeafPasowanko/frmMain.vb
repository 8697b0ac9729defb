' Reads temperature and humidity from a driver chosen in the config. It shows them with a
' discomfort index and heat advice, and swaps a picture to match the heat level. The constructor
' loads the config, creates and initializes the driver, and does a first refresh. It then starts
' two timers: one repaints the picture box, and the other calls refreshTemp every configured
' number of seconds. refreshTemp is the one path that reads data, builds the status message, may
' post to Twitter and loads the image. The input button also calls it after its dialog closes, and
' twitterLastUpdate carries the last post time between calls.
Imports JalsaTro.BaseUtil
Imports JalsaTro.TempDriver
Imports JalsaTro.TempDriver.Core
Imports JalsaTro.TwitterPw

Public Class frmMain
    Public Conf As Config
    Public TempDrv As ITempDriver


    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        '設定値を読み込む
        Conf = Config.LoadConfig()
        'ドライバのインスタンスを生成する
        TempDrv = TempDriverInfo.CreateTempDriverInstansByName( _
                                                        Conf.TempDriverFullName)
        ' Init must run before refreshTemp asks the driver for data.
        TempDrv.Init()
        refreshTemp()
        ' The button appears only for the driver whose name matches TextLine.DriverNameC, and
        ' frmInput gets this same driver instance.
        If TempDrv.DriverName = TextLine.DriverNameC Then
            btnInput.Visible = True
        Else
            btnInput.Visible = False
        End If
        ' Converts seconds to milliseconds, so 30 becomes 30000.
        timTempRefresh.Interval = Conf.IntervalSec * 1000
        timValralixRefresh.Enabled = True
        timTempRefresh.Enabled = True

    End Sub


    ''' <summary>
    ''' タイマーUI
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub timValralixRefresh_Tick(ByVal sender As Object, _
                                    ByVal e As System.EventArgs) _
                                    Handles timValralixRefresh.Tick
        ' Forces a repaint of the picture box on every tick of its timer.
        picValralix.Refresh()
    End Sub


    ''' <summary>
    ''' タイマー：温度サービス
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub timTempRefresh_Tick(ByVal sender As Object, _
                                   ByVal e As System.EventArgs) _
                                   Handles timTempRefresh.Tick
        ' Stopping the timer during the refresh keeps later ticks from starting another refresh
        ' while the error message box is open, because that box pumps messages.
        timTempRefresh.Enabled = False
        refreshTemp()
        timTempRefresh.Enabled = True
    End Sub

    ''' <summary>
    ''' Starts at the default Date, so the first reading that meets the threshold is posted without
    ''' waiting.
    ''' </summary>
    Private twitterLastUpdate As Date

    ''' <summary>
    ''' 温度データを更新
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub refreshTemp()
        Try
            Dim td As TempData = TempDrv.GetTempData()
            Dim oHeat As New clsHeat

            'ドライバから値を取得
            oHeat.Celsius = td.Temp
            oHeat.Humidity = td.Hum
            'UIに設定
            lblTemp.Text = Format(oHeat.Celsius, "0.0")
            lblHum.Text = Format(oHeat.Humidity, "0.0")
            '画面サービス
            lblDiscomfortindex.Text = Format(oHeat.Discomfortindex, "0.0")
            lbllblDiscomfortMsg.Text = oHeat.DiscomfortMessage

            ' The timestamp appended below makes the message differ on every refresh.
            Dim message As String = Conf.TwitterMessage
            message = Replace(message, "[温度]", Format(oHeat.Celsius, "0.0"))
            message = Replace(message, "[湿度]", Format(oHeat.Humidity, "0.0"))
            message = Replace(message, "[アドバイス]", oHeat.HeatMessage)
            message &= " " & Format(Now, "yyyy/MM/dd HH:mm:ss")
            lblHeatMessage.Text = message

            'Conf設定があるならtwitterに書き込む
            If Conf.DisableTwitter = False _
                    AndAlso Conf.Threshold <= oHeat.HeatMessageIndex _
                    AndAlso DateDiff(DateInterval.Minute, twitterLastUpdate, Now) _
                        >= Conf.OsiraseTimerMinute Then
                ' Reached only when posting is enabled, the heat index is at or above Threshold
                ' and at least OsiraseTimerMinute whole minutes have passed. The time is stamped
                ' before posting, so a failed post still waits a full interval.
                twitterLastUpdate = Now
                Dim tp As New Client("YOUR_CONSUMER_KEY", "YOUR_CONSUMER_SECRET")
                tp.LoadConfig()
                tp.Update(message)

            End If

            '表情変化
            Dim level As Integer = 1
            ' Maps the heat index to image levels 1 to 5, and any other value keeps level 1.
            Select Case oHeat.HeatMessageIndex
                Case clsHeat.Heat.特に無し
                    level = 1
                Case clsHeat.Heat.長時間の活動による疲労蓄積に注意してください
                    level = 2
                Case clsHeat.Heat.熱射病の可能性がある屋外で多量の発汗を伴っている場合は森林病である可能性が高い
                    level = 3
                Case clsHeat.Heat.熱けいれんの可能性がある筋肉の硬直及び痛みを生ずる基本的にはこの症状が起きたら活動は中止すべきと考えられる
                    level = 4
                Case clsHeat.Heat.熱疲労の可能性があるこの場合適切な処置が行われないとやがて熱射病へと移行する
                    level = 5
            End Select
            'アプリケーションのディレクトリのサブディレクトリに画像置き場がある
            Dim imgPath As String = File.GetDirectoryWithSeparatpr( _
                My.Application.Info.DirectoryPath _
                )
            imgPath &= "valralix"


            imgPath = File.GetDirectoryWithSeparatpr(imgPath)
            ' For level 3 this gives the application folder, then valralix, then
            ' leaf_pasowanko_level3.gif.
            imgPath &= "leaf_pasowanko_level" & level.ToString & ".gif"
            ' The file is closed and the replaced picture released at once.
            Dim oldImage As Image = picValralix.Image
            Using img As Image = Bitmap.FromFile(imgPath)
                picValralix.Image = img.Clone
            End Using
            If oldImage IsNot Nothing Then oldImage.Dispose()
        Catch ex As Exception
            ' Any failure in reading, posting or loading the image ends the refresh here, and
            ' labels already set keep their new text.
            Dim sb As New System.Text.StringBuilder
            sb.AppendLine("実行中にエラーが発生しました。")
            sb.AppendLine()
            sb.AppendLine("【エラー内容】")
            sb.AppendLine(ex.Message)
            MessageBox.Show(sb.ToString(), "確認", _
                MessageBoxButtons.OK, _
                MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub btnInput_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInput.Click
        Dim frmInput As New frmInput(TempDrv)
        frmInput.ShowDialog()
        ' Refreshes at once so entered values show without waiting for the timer.
        refreshTemp()
    End Sub
End Class
