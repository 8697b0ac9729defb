' Reads temperature and humidity from a device over a serial port. Init builds p_config from
' defaults or an XML file, and initCommon then creates an unopened SerialPort from those settings;
' Init must therefore run before GetTempData. GetTempData opens the port, sends one request byte,
' collects the reply up to a zero byte, parses "temperature/humidity" from its first line and
' closes the port again. EditConfig opens the settings form that writes the XML file Init loads.
Imports System.IO
Imports System.IO.Ports
Imports System.Threading
Imports JalsaTro.TempDriver

Public Class Onshitukun
    Implements ITempDriver

    Public Const DriverNameC As String = "温湿くん"
    Public Const DescriptionC As String = "「温湿くん」からシリアル通信で温度/湿度を読み取ります。"
    Public Const VersionC As String = "1.0.0.0"

    Public p_serial As SerialPort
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

    ''' <summary>
    ''' When the default file exists, Init(file) already calls initCommon, and the call below builds
    ''' the port again from the same settings.
    ''' </summary>
    Public Sub Init() Implements ITempDriver.Init
        p_config = New Config
        If My.Computer.FileSystem.FileExists(Config.DefaultXmlFileNameFullPath) Then
            Init(Config.DefaultXmlFileNameFullPath)
        End If
        initCommon()
    End Sub

    Public Sub Init(ByVal xmlFile As String) Implements ITempDriver.Init
        p_config = CType(Core.ConfigBase.LoadConfig(GetType(Config), xmlFile), Config)
        initCommon()
    End Sub

    ''' <summary>
    ''' The 5000 ms timeouts make Read and Write throw TimeoutException instead of waiting forever.
    ''' GetTempData turns that exception into its connection error.
    ''' </summary>
    Private Sub initCommon()
        With p_config
            p_serial = New SerialPort(.ComPort)
            p_serial.DtrEnable = .DtrEnable
            p_serial.RtsEnable = .RtsEnable
            p_serial.BaudRate = .BaudRate
            p_serial.DataBits = .DataBits
            p_serial.StopBits = .StopBits
            p_serial.Parity = .Parity
            p_serial.ReadTimeout = 5000
            p_serial.WriteTimeout = 5000
        End With
    End Sub

    Public Function GetTempData() As Core.TempData Implements ITempDriver.GetTempData
        Try
            ' The port is closed after each reading, so every call normally reopens it and waits
            ' SerialOpenWait milliseconds before writing.
            If Not p_serial.IsOpen Then
                p_serial.Open()
                Thread.Sleep(p_config.SerialOpenWait)
            End If
            Dim retData As Core.TempData = New Core.TempData
            Dim readRequestArray As Byte() = New Byte() {&H7F}

            p_serial.Write(readRequestArray, 0, 1)
            Dim ms As MemoryStream = New MemoryStream
            Dim ar As Byte()
            ' Each pass reads up to 256 bytes and appends them to the buffer. Read blocks until at
            ' least one byte arrives or the timeout expires, so the loop ends on a zero last byte,
            ' on a zero-length read, or by throwing.
            Do
                ar = New Byte(255) {}
                Dim r As Integer = p_serial.Read(ar, 0, ar.Length)
                If Not r = 0 Then
                    ms.Write(ar, 0, r)
                    ' Only the last byte of the data collected so far is checked, so a zero in the
                    ' middle of a chunk does not end the loop.
                    If ms.ToArray(ms.Length - 1) = 0 Then   '0終端文字だから。
                        Exit Do
                    End If
                Else
                    Exit Do
                End If
            Loop
            Dim sr As StreamReader
            Dim s As String
            Dim tep As Double
            Dim hum As Double
            ms.Seek(0, SeekOrigin.Begin)
            sr = New StreamReader(ms)
            Using sr
                s = sr.ReadLine
                ' A first line of "23.5/41.0" yields Temp 23.5 and Hum 41.0. A line without "/"
                ' makes sv(1) throw IndexOutOfRangeException.
                Dim sv As String() = Split(s, "/")
                tep = CDbl(sv(0))
                hum = CDbl(sv(1))
            End Using

            retData.Temp = tep
            retData.Hum = hum
            ' Only TimeoutException is caught and wrapped. Any other error, for example from
            ' parsing, propagates as it is and skips this Close.
            p_serial.Close()
            Return retData
        Catch ex As TimeoutException
            Throw New Exception("温湿くんと通信できませんでした。接続を確認してください。", ex)
        End Try
    End Function

    Public Sub EditConfig() Implements ITempDriver.EditConfig
        Using configForm As New OnshitukunConfigForm
            configForm.Edit()
        End Using
    End Sub

    Public Sub EditConfig(ByVal file As String) Implements ITempDriver.EditConfig
        Using configForm As New OnshitukunConfigForm
            configForm.Edit(file)
        End Using
    End Sub

    ''' <summary>
    ''' Its public fields are what gets stored in the XML file. The values given here are the
    ''' defaults: COM1, 2400 baud, 7 data bits, one stop bit, no parity, with DTR and RTS on.
    ''' </summary>
    Public Class Config
        Inherits Core.ConfigBase
        Public Const DriverName As String = Onshitukun.DriverNameC
        Public Const DefaultXmlFileName As String = "Onshitukun.xml"

        Public ComPort As String = "COM1"
        Public BaudRate As Integer = 2400
        Public DataBits As Integer = 7
        Public StopBits As StopBits = StopBits.One
        Public Parity As Parity = Parity.None
        Public DtrEnable As Boolean = True
        Public RtsEnable As Boolean = True
        ''' <summary>
        ''' Milliseconds, since it is passed straight to Thread.Sleep after the port opens.
        ''' </summary>
        Public SerialOpenWait As Integer = 100

        Public Shared ReadOnly Property DefaultXmlFileNameFullPath As String
            Get

                Dim s As String = My.Application.Info.DirectoryPath

                ' As in BeeeTop, the directory must come back with a trailing separator, because
                ' the file name is appended directly.
                s = BaseUtil.File.GetDirectoryWithSeparatpr(s)

                s = s & DefaultXmlFileName

                Return s
            End Get
        End Property
    End Class
End Class
