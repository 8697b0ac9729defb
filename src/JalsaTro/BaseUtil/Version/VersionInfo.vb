' Reads version text, with the version string on its first line and an update time on its second,
' either from a local file or over HTTP. Both sources go through the same parser.
Imports System.IO
Imports System.Net


Namespace BaseUtil.Version
Public Class VersionInfo
    Public Version As String  '版本号
    Public Update As Date     '更新时间

    '从文件读取版本信息
    Public Shared Function FromFile(ByVal file As String) As VersionInfo
        Dim strContent As String = ""
        Using writer As New StreamReader(file)
            strContent = writer.ReadToEnd
        End Using
        Dim ver As VersionInfo = createVerinfo(strContent)
        Return ver
    End Function

    '从Http中读取版本信息
    Public Shared Function FromHttp(ByVal url As String) As VersionInfo
        Dim wbc As New WebClient
        Dim strContent As String = wbc.DownloadString(url)
        Dim ver As VersionInfo = createVerinfo(strContent)
        Return ver
    End Function

    Private Shared Function createVerinfo(ByVal str As String) As VersionInfo
        ' Errors are skipped here, so text with fewer than two lines, with only LF line breaks, or
        ' with an unparsable date leaves Update at its default value.
        On Error Resume Next
        Dim retver As New VersionInfo
        Dim lines() As String = Split(str, vbCrLf)
        retver.Version = lines(0)
        retver.Update = CDate(lines(1))
        Return retver
    End Function

End Class
End Namespace
