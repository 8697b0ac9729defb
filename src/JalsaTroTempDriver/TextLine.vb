''' <summary>
''' Driver that reads temperature and humidity from a text file whose first line holds the
''' temperature and whose second line holds the humidity. The nested Config is loaded by Init from
''' XML and names the data file through FileName and FilePath, which FileFullPath combines.
''' GetTempData opens that path afresh on each call. EditConfig passes the settings file to
''' TextLineConfigForm.
''' </summary>
Public Class TextLine
    Implements ITempDriver

    'ドライバー定数
    Public Const DriverNameC As String = "テキスト読み取り"
    Public Const DescriptionC As String = "1行目が温度(摂氏)、2行目が湿度のテキストファイルを読み取ります。"
    Public Const VersionC As String = "1.0.0.0"

    '設定ファイル
    Public Class Config
        Inherits Core.ConfigBase

        'ドライバー名
        Public Const DriverName As String = TextLine.DriverNameC
        'デフォルトの名称
        Public Const DefaultXmlFileName As String = "TextLine.xml"

        '標準のXMLファイル名称(フルパス・初期化時にCurentDirectoryは設定されていないことに注意)
        Public Shared ReadOnly Property DefaultXmlFileNameFullPath() As String
            Get
                Dim file As String = BaseUtil.File.GetDirectoryWithSeparatpr( _
                            My.Application.Info.DirectoryPath)
                file = file & DefaultXmlFileName
                Return file
            End Get
        End Property

        Public FileName As String
        Public FilePath As String

        ''' <summary>
        ''' The defaults point to temp.txt in the program directory, because FileFullPath resolves
        ''' an empty FilePath there.
        ''' </summary>
        Public Sub New()
            FileName = "temp.txt"
            FilePath = ""
        End Sub

        ''' <summary>
        ''' データファイル名(フルパス)
        ''' </summary>
        Public ReadOnly Property FileFullPath() As String
            Get
                Dim ret As String = ""
                ' For example, FilePath "" with FileName "temp.txt" gives the application
                ' directory followed by temp.txt. FileName is appended without adding a separator,
                ' so the helper's result has to end with one.
                If Me.FilePath = "" Then
                    ret = BaseUtil.File.GetDirectoryWithSeparatpr( _
                             My.Application.Info.DirectoryPath)
                Else
                    ret = BaseUtil.File.GetDirectoryWithSeparatpr(Me.FilePath)
                End If

                ret = ret & Me.FileName

                Return ret
            End Get
        End Property

    End Class

#Region "ITempDriver メンバの実装"
    Public ReadOnly Property Description() As String Implements ITempDriver.Description
        Get
            Return TextLine.DescriptionC
        End Get
    End Property

    Public ReadOnly Property DriverName() As String Implements ITempDriver.DriverName
        Get
            Return TextLine.DriverNameC
        End Get
    End Property

    Public ReadOnly Property Version() As String Implements ITempDriver.Version
        Get
            Return TextLine.VersionC
        End Get
    End Property

    Public ReadOnly Property DefaultConfigFile() As String Implements ITempDriver.DefaultConfigFile
        Get
            Return Config.DefaultXmlFileNameFullPath
        End Get
    End Property

    ''' <summary>
    ''' GetTempData dereferences p_config, so one of the Init overloads has to run first.
    ''' </summary>
    Public p_config As Config
    Public Sub Init() Implements ITempDriver.Init
        ' The defaults are used when no file exists at the default path. Otherwise the loaded
        ' config replaces them.
        p_config = New Config
        If My.Computer.FileSystem.FileExists( _
                            Config.DefaultXmlFileNameFullPath) Then
            Me.Init(Config.DefaultXmlFileNameFullPath)
        End If
    End Sub
    Public Sub Init(ByVal xmlFile As String) Implements ITempDriver.Init
        p_config = Core.ConfigBase.LoadConfig( _
                        GetType(Config), _
                        xmlFile)
    End Sub

    Public Function GetTempData() As Core.TempData Implements ITempDriver.GetTempData
        Dim data As New Core.TempData()
        ' When the data file is absent, the new TempData is returned with neither Temp nor Hum
        ' set.
        If My.Computer.FileSystem.FileExists( _
                            p_config.FileFullPath) Then
            Using sr As New System.IO.StreamReader( _
                                p_config.FileFullPath)
                ' CDbl parses with the current culture and throws InvalidCastException on text
                ' that is not a number.
                data.Temp = CDbl(sr.ReadLine())
                data.Hum = CDbl(sr.ReadLine())
            End Using
        End If

        Return data
    End Function

    Public Sub EditConfig() Implements ITempDriver.EditConfig
        Using f As New TextLineConfigForm()
            f.Edit()
        End Using
    End Sub

    Public Sub EditConfig(ByVal file As String) Implements ITempDriver.EditConfig
        Using f As New TextLineConfigForm()
            f.Edit(file)
        End Using
    End Sub

#End Region

End Class
