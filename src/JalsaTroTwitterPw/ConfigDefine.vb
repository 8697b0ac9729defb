Public Class ConfigDefine
    ''' <summary>
    ''' The file sits in the application's own directory.
    ''' </summary>
    Public Shared ReadOnly Property ConfigFile() As String
        Get
            Dim __result As String
            __result = JalsaTro.BaseUtil.File.GetDirectoryWithSeparatpr(My.Application.Info.DirectoryPath)
            __result &= "TwitterPw.config.xml"
            Return __result
        End Get
    End Property
    ''' <summary>
    ''' Fields default to "", and empty values are left out of every signed request.
    ''' </summary>
    Public oauth_token As String = ""
    Public oauth_token_secret As String = ""
    Public screen_name As String = ""
    Public user_id As String = ""
    Public UseProxy As Boolean = False
    Public ProxyServer As String = "localhost"
    Public ProxyPort As Integer = 8080
    ''' <summary>
    ''' The service's addresses: its API (oauth and 1.1 requests) and its web site (the authorize page).
    ''' </summary>
    Public ApiUrl As String = "https://api.twitter.com/"
    Public WebUrl As String = "https://twitter.com/"
End Class
