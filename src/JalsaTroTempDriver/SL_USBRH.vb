' Reads temperature and humidity from a USBRH device through USBMeter.dll and exposes them through
' ITempDriver. Either Init overload loads Config into p_config and then calls initCommon.
' initCommon finds the device and keeps its identifying string in m_device, which GetTempData and
' the LED calls all pass, so Init must run before GetTempData. EditConfig opens SL_USBRHConfigForm
' on the given or default XML path.
Imports System.Runtime.InteropServices
Imports System.IO

Public Class SL_USBRH
    Implements ITempDriver

    'ドライバー定数
    Public Const DriverNameC As String = "ストロベリーリナックス USBRH"
    Public Const DescriptionC As String = "USBRHから温度/湿度を読み取ります。"
    Public Const VersionC As String = "1.0.0.0"

    '初期化時に
    Private m_device As String


    'LED定数
    Private Const LED_RED As Integer = 1
    Private Const LED_GREEN As Integer = 0

    ''' <summary>
    ''' Replaced on every Init and Nothing until Init runs.
    ''' </summary>
    Public p_config As Config

    ''' <summary>
    ''' Each Declare binds to a decorated stdcall export name, where the number after @ is the byte
    ''' size of the arguments. Declare marshals the String arguments as ANSI.
    ''' </summary>
    Private Declare Function GetVers Lib "USBMeter.dll" Alias "_GetVers@4" (ByVal dev As String) As String
    Private Declare Function FindUSB Lib "USBMeter.dll" Alias "_FindUSB@4" (ByRef index As Integer) As String
    Private Declare Function GetTempHumid Lib "USBMeter.dll" Alias "_GetTempHumid@12" (ByVal dev As String, ByRef temp As Double, ByRef humid As Double) As Integer
    Private Declare Function ControlIO Lib "USBMeter.dll" Alias "_ControlIO@12" (ByVal dev As String, ByVal port As Integer, ByVal val As Integer) As Integer
    Private Declare Function SetHeater Lib "USBMeter.dll" Alias "_SetHeater@8" (ByVal dev As String, ByVal val As Integer) As Integer
    Private Declare Function GetTempHumidTrue Lib "USBMeter.dll" Alias "_GetTempHumidTrue@12" (ByVal dev As String, ByRef temp As Double, ByRef humid As Double) As Integer


#Region "ITempDriver メンバの実装"
    Public ReadOnly Property Description() As String Implements ITempDriver.Description
        Get
            Return SL_USBRH.DescriptionC
        End Get
    End Property

    Public ReadOnly Property DriverName() As String Implements ITempDriver.DriverName
        Get
            Return SL_USBRH.DriverNameC
        End Get
    End Property

    Public ReadOnly Property Version() As String Implements ITempDriver.Version
        Get
            Return SL_USBRH.VersionC
        End Get
    End Property

    Public ReadOnly Property DefaultConfigFile() As String Implements ITempDriver.DefaultConfigFile
        Get
            Return Config.DefaultXmlFileNameFullPath
        End Get
    End Property


    Public Sub Init() Implements ITempDriver.Init
        ' The defaults stay when no file exists at the default path. Otherwise the overload below
        ' replaces them and also runs initCommon.
        p_config = New Config
        If My.Computer.FileSystem.FileExists( _
                         Config.DefaultXmlFileNameFullPath) Then
            Me.Init(Config.DefaultXmlFileNameFullPath)
        End If
        '共通処理
        initCommon()
    End Sub

    Public Sub Init(ByVal xmlFile As String) Implements ITempDriver.Init
        p_config = Core.ConfigBase.LoadConfig( _
                        GetType(Config), _
                        xmlFile)
        'ここからは初期化共通
        initCommon()
    End Sub
    Private Sub initCommon()
        Dim index As Integer = 0
        ' The search starts at device index 0, and the returned string identifies the device in
        ' every later DLL call.
        m_device = FindUSB(index)

        '念のためLEDリセット
        ControlIO(m_device, LED_GREEN, 1)
        ' Switching the green LED on and then straight off leaves it in a known off state.
        ControlIO(m_device, LED_GREEN, 0)

    End Sub

    Public Function GetTempData() As JalsaTro.TempDriver.Core.TempData Implements ITempDriver.GetTempData
        '見づらくなるので、成功チェックはしないような気がする
        Dim temp As Double
        Dim humid As Double
        Dim ret As Integer

        ' The red LED stays lit while the reading is taken and is switched off before returning.
        ControlIO(m_device, LED_RED, 1)
        Dim data As New Core.TempData()

        ' temp and humid start at 0 and the DLL fills them by reference.
        ret = GetTempHumidTrue(m_device, temp, humid)
        data.Temp = temp
        data.Hum = humid
        ControlIO(m_device, LED_RED, 0)

        Return data
    End Function

    Public Sub EditConfig() Implements ITempDriver.EditConfig
        ' Using disposes the form once its modal Edit call returns.
        Using f As New SL_USBRHConfigForm()
            f.Edit()
        End Using
    End Sub

    Public Sub EditConfig(ByVal file As String) Implements ITempDriver.EditConfig
        Using f As New SL_USBRHConfigForm()
            f.Edit(file)
        End Using
    End Sub

#End Region


    '設定ファイル
    Public Class Config
        Inherits Core.ConfigBase

        'ドライバー名
        Public Const DriverName As String = SL_USBRH.DriverNameC
        'デフォルトの名称
        Public Const DefaultXmlFileName As String = "SL_USBRH.xml"

        '標準のXMLファイル名称(フルパス・初期化時にCurentDirectoryは設定されていないことに注意)
        Public Shared ReadOnly Property DefaultXmlFileNameFullPath() As String
            Get
                ' The file name is concatenated directly onto this result, so
                ' GetDirectoryWithSeparatpr must supply the trailing separator.
                Dim file As String = JalsaTro.BaseUtil.File.GetDirectoryWithSeparatpr( _
                            My.Application.Info.DirectoryPath)
                file = file & SL_USBRH.Config.DefaultXmlFileName
                Return file
            End Get
        End Property

    End Class

End Class
