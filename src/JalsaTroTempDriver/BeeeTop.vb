''' <summary>
''' Fetches a web page from the configured URL and uses a regular expression to pull the temperature
''' and humidity of one numbered sensor out of its text. Init must run before GetTempData, because
''' it sets p_config either to defaults or to settings loaded from XML, and GetTempData reads
''' BeeeURL and BeeeSensorNumber from it. EditConfig opens the settings form, which writes the XML
''' file that Init later loads. Any failure while fetching or parsing is rethrown as one exception
''' that carries the original as its inner exception.
''' </summary>
Public Class BeeeTop
    Implements ITempDriver
    Public Const DriverNameC As String = "Beee現在の状態"
    Public Const DescriptionC As String = "Beeeのトップページから情報を取得します。"
    Public Const VersionC As String = "1.0.0.0"

    Public p_serial As System.IO.Ports.SerialPort
    Public p_config As Config

    Public ReadOnly Property Description() As String Implements ITempDriver.Description
        Get
            Return DescriptionC
        End Get
    End Property
    Public ReadOnly Property DriverName() As String Implements ITempDriver.DriverName
        Get
            Return DriverNameC
        End Get
    End Property

    Public ReadOnly Property DefaultConfigFile() As String Implements ITempDriver.DefaultConfigFile
        Get
            Return Config.DefaultXmlFileNameFullPath
        End Get
    End Property

    Public ReadOnly Property Version() As String Implements ITempDriver.Version
        Get
            Return VersionC
        End Get
    End Property

    Public Sub EditConfig() Implements ITempDriver.EditConfig
        Using configForm As New BeeeTopConfigForm
            configForm.Edit()
        End Using
    End Sub

    Public Sub EditConfig(ByVal file As String) Implements ITempDriver.EditConfig
        Using configForm As New BeeeTopConfigForm
            configForm.Edit(file)
        End Using
    End Sub

    ''' <summary>
    ''' If no line on the page matches, the returned TempData keeps its default 0 for both Temp and
    ''' Hum, and no error is raised.
    ''' </summary>
    Public Function GetTempData() As Core.TempData Implements ITempDriver.GetTempData
        Dim retData As New Core.TempData
        Try

            Dim webreq As System.Net.HttpWebRequest

            webreq = CType(System.Net.HttpWebRequest.Create(p_config.BeeeURL), System.Net.HttpWebRequest)
            Dim webres As System.Net.HttpWebResponse = Nothing

            webres = CType(webreq.GetResponse(), System.Net.HttpWebResponse)

            ' StreamReader uses its default encoding, UTF-8 unless a byte order mark says
            ' otherwise, so the Japanese labels in the pattern match only when the page arrives in
            ' that form.
            Dim st As New System.IO.StreamReader(webres.GetResponseStream)

            Dim src As String = st.ReadToEnd
            webres.Close()

            ' 正規表現パターンをコンパイルする
            Dim regex As New System.Text.RegularExpressions.Regex("温湿度センサ" & p_config.BeeeSensorNumber & " \> 温度：(?<temp>.*)\[℃\] 湿度：(?<hum>.*)\[\%\] 露点温度：(?<dew>.*)\[℃\]", _
            System.Text.RegularExpressions.RegexOptions.Multiline)

            ' With BeeeSensorNumber 1 the pattern looks for "温湿度センサ1 > 温度：…". The space and ">"
            ' after the number keep sensor 1 from matching sensor 10's line. Because "." stops at
            ' line breaks, each group stays within its own line.
            Dim mc As System.Text.RegularExpressions.MatchCollection = regex.Matches(src)
            If mc.Count > 0 Then
                ' Only the first match is used, and the dew group is captured but never read. CDbl
                ' follows the current culture and throws on text that is not a number, which the
                ' handler below wraps.
                retData.Temp = CDbl(mc(0).Groups("temp").Value)
                retData.Hum = CDbl(mc(0).Groups("hum").Value)
            End If
            Return retData
        Catch ex As Exception
            Throw New Exception("Beeeと正しく通信ができませんでした", ex)
        End Try
    End Function

    ''' <summary>
    ''' Defaults are set first, so p_config is never Nothing even when the default XML file does not
    ''' exist.
    ''' </summary>
    Public Sub Init() Implements ITempDriver.Init
        p_config = New Config
        If My.Computer.FileSystem.FileExists(Config.DefaultXmlFileNameFullPath) Then
            Init(Config.DefaultXmlFileNameFullPath)
        End If
    End Sub

    Public Sub Init(ByVal xmlFile As String) Implements ITempDriver.Init
        ' Whatever LoadConfig returns must be a Config, or this cast throws.
        p_config = CType(Core.ConfigBase.LoadConfig(GetType(Config), xmlFile), Config)
    End Sub

    ''' <summary>
    ''' Its public fields are what gets written to and read from the XML file. The values given here
    ''' are the defaults used when no file exists.
    ''' </summary>
    Public Class Config
        Inherits Core.ConfigBase
        Public Const DriverName As String = BeeeTop.DriverNameC
        Public Const DefaultXmlFileName As String = "BeeeTop.xml"
        Public BeeeURL As String = "http://192.168.0.14/"
        Public BeeeSensorNumber As Integer = 1
        Public Shared ReadOnly Property DefaultXmlFileNameFullPath As String
            Get

                Dim s As String = My.Application.Info.DirectoryPath

                ' The directory is joined directly to the file name, so this helper must return
                ' the path with a trailing separator.
                s = BaseUtil.File.GetDirectoryWithSeparatpr(s)

                s = s & DefaultXmlFileName

                Return s
            End Get
        End Property
    End Class


End Class
