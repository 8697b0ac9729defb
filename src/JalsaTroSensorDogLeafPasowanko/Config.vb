Imports JalsaTro.TempDriver

''' <summary>
''' リーフパソわんこの設定。プログラムのフォルダーにXMLで保存する。
''' </summary>
Public Class Config
    Inherits Core.ConfigBase

    Public Const DefaultXmlFileName As String = "LeafPasowanko.xml"

    ''' <summary>
    ''' By default the driver is looked up by the TextLine type's full name.
    ''' </summary>
    Public TempDriverFullName As String = GetType(TextLine).FullName
    Public IntervalSec As Integer = 60
    Public TwitterMessage As String = "温度[温度]℃ 湿度[湿度]% [アドバイス]"
    ''' <summary>
    ''' Compared against clsHeat.HeatMessageIndex by enum order; an advice at or above this level
    ''' can be posted.
    ''' </summary>
    Public Threshold As clsHeat.Heat = clsHeat.Heat.長時間の活動による疲労蓄積に注意してください
    Public OsiraseTimerMinute As Integer = 60
    ''' <summary>
    ''' Posting is off until the saved file sets this to False.
    ''' </summary>
    Public DisableTwitter As Boolean = True

    Public Shared ReadOnly Property DefaultXmlFileNameFullPath() As String
        Get
            ' The separator is ensured before the file name is appended, whether or not
            ' DirectoryPath ends in one.
            Return BaseUtil.File.GetDirectoryWithSeparatpr(My.Application.Info.DirectoryPath) & DefaultXmlFileName
        End Get
    End Property

    ''' <summary>
    ''' 設定ファイルがなければ既定値を返す
    ''' </summary>
    Public Overloads Shared Function LoadConfig() As Config
        ' When the file is missing, a new Config with the field defaults is returned and nothing
        ' is written to disk.
        If My.Computer.FileSystem.FileExists(DefaultXmlFileNameFullPath) Then
            Return CType(LoadConfig(GetType(Config), DefaultXmlFileNameFullPath), Config)
        End If
        Return New Config
    End Function

    Public Overloads Sub SaveConfig()
        ' Saves to the same path that LoadConfig reads from.
        SaveConfig(DefaultXmlFileNameFullPath)
    End Sub

End Class
