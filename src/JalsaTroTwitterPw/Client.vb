' Signs and sends OAuth 1.0a requests with HMAC-SHA1 for a client built from a consumer key and
' secret, keeping the user's tokens and proxy settings in a ConfigDefine that is read from and
' written to an XML file. StartOAuth runs the PIN flow in a fixed order: GetOAuthToken fetches a
' temporary token held in private fields, the PIN dialog opens the authorize URL built from it,
' and GetAccessToken trades the PIN for the tokens stored in Config. Every API call follows the
' same path: createSignatureParam plus the request's own parameters feed createSignatureData, the
' signature goes through createHeaderParam and createHttpHeader, and createWebClient attaches the
' resulting Authorization header.
Imports System
Imports System.Collections.Generic
Imports System.Linq
Imports System.Text
Imports System.Net
Imports System.Security.Cryptography
Imports System.Collections.Specialized
Imports System.Windows.Forms

Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Public Class Client

    ''' <summary>
    ''' Set once by the constructor; CK is sent as oauth_consumer_key and CKS is percent-encoded
    ''' into the first half of the HMAC key.
    ''' </summary>
    Private CK As String
    Private CKS As String

    ''' <summary>
    ''' LoadConfig replaces this instance wholesale, so a reference taken before a reload keeps the
    ''' old settings.
    ''' </summary>
    Public Config As New ConfigDefine

    Public ReadOnly Property oauth_url() As String
        Get
            ' VB string comparison treats Nothing as equal to "", so this also returns "" before
            ' GetOAuthToken has ever run.
            If oauth_token_request = "" Then Return ""
            Return Config.WebUrl & "oauth/authorize?oauth_token=" & oauth_token_request
        End Get
    End Property

    Public Sub New(ByVal CK_ As String, ByVal CKS_ As String)
        CK = CK_
        CKS = CKS_
        ' Loading here means ApiUrl, WebUrl, saved tokens and proxy settings are in place before
        ' the first request.
        Call LoadConfig()
    End Sub

    Public Function StartOAuth() As Boolean
        Try
            ' Must run before oauth_url is read on the next lines, since the URL is built from the
            ' token this call stores.
            GetOAuthToken()

            Using frm As New frmPinInput
                ' Only an OK result exchanges the PIN and saves; closing the dialog any other way
                ' falls through to return False.
                If frm.ShowDialog(oauth_url) = Windows.Forms.DialogResult.OK Then
                    GetAccessToken(frm.PIN)
                    ' Saving after GetAccessToken writes the newly received tokens and user
                    ' details to the XML file.
                    Call SaveConfig()
                    MessageBox.Show("設定を保存しました", "確認", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return True
                End If
            End Using
        Catch ex As Exception
            ' Any exception, such as a network error or a response key that is missing, ends up
            ' here and the caller only sees False.
            MessageBox.Show("設定中にエラーが発生しました", "確認", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return False
    End Function

    Public Sub SaveConfig()
        JalsaTro.BaseUtil.XmlText.WriteXmlFile(Config, ConfigDefine.ConfigFile)
    End Sub

    Public Sub LoadConfig()
        Dim cfg As New ConfigDefine()
        ' With no file present, the defaults apply: empty tokens, no proxy and the built-in URLs.
        If My.Computer.FileSystem.FileExists(ConfigDefine.ConfigFile) Then
            cfg = CType(JalsaTro.BaseUtil.XmlText.ReadXmlFie(GetType(ConfigDefine), ConfigDefine.ConfigFile), ConfigDefine)
        End If
        Config = cfg
    End Sub

    ''' <summary>
    ''' The temporary token pair exists only in memory between GetOAuthToken and GetAccessToken and
    ''' is never saved.
    ''' </summary>
    Private oauth_token_request As String
    Private oauth_token_secret_request As String
    Public Sub GetOAuthToken()
        'OAuth1.0a

        'Get request_token
        'See Twitter Developers
        '<a href="https://dev.twitter.com/docs/auth/obtaining-access-tokens">Twitter Developers</a>

        Dim request_url As String = Config.ApiUrl & "oauth/request_token"
        Dim _nonceData As String = GetNonce()
        Dim _timestampData As String = GetUnixTime().ToString()

        Dim _signatureParam As SortedDictionary(Of String, String) = createSignatureParam(_nonceData, _timestampData)
        ' Setting "" rather than removing works because createSignatureData and createHttpHeader
        ' skip empty values, so the key drops out of both even when Config already holds an access
        ' token.
        _signatureParam.Item("oauth_token") = "" 'リクエストには不要！
        ' A fresh ConfigDefine has an empty token secret, so the HMAC key is just the encoded
        ' consumer secret followed by "&".
        Dim _signatureData As String = createSignatureData("GET", request_url, _signatureParam, New ConfigDefine())

        Dim _headerParam As Dictionary(Of String, String) = createHeaderParam(_signatureData, _nonceData, _timestampData)
        _headerParam.Item("oauth_token") = "" 'リクエストには不要！

        Dim _authHead As String = createHttpHeader("OAuth", _headerParam)

        Dim wc As WebClient = createWebClient(_authHead)
        ' The reply is form-encoded text such as "oauth_token=...&oauth_token_secret=...", which
        ' SplitResult breaks into pairs.
        Dim retStr As String = Encoding.ASCII.GetString(wc.DownloadData(request_url))
        Dim retParams As Dictionary(Of String, String) = SplitResult(retStr)

        ' Item throws if a key is absent; StartOAuth catches that and reports a failure.
        oauth_token_request = retParams.Item("oauth_token")
        oauth_token_secret_request = retParams.Item("oauth_token_secret")
    End Sub

    Public Sub GetAccessToken(ByVal pinData As String)
        '<a href="https://dev.twitter.com/docs/auth/obtaining-access-tokens">Twitter Developers</a>

        Dim request_url As String = Config.ApiUrl & "oauth/access_token"
        Dim _nonceData As String = GetNonce()
        Dim _timestampData As String = GetUnixTime().ToString()

        Dim _signatureParam As SortedDictionary(Of String, String) = createSignatureParam(_nonceData, _timestampData)
        _signatureParam.Item("oauth_token") = oauth_token_request
        ' The verifier is signed as well as sent, because it also travels as a query parameter and
        ' signed parameters must match what is sent.
        _signatureParam.Add("oauth_verifier", pinData)
        ' The signing key uses the temporary token secret rather than the one in Config.
        Dim _signatureData As String = createSignatureData("GET", request_url, _signatureParam, New ConfigDefine() With {.oauth_token_secret = oauth_token_secret_request})

        Dim _headerParam As Dictionary(Of String, String) = createHeaderParam(_signatureData, _nonceData, _timestampData)
        ' The header carries the temporary token in place of Config.oauth_token, matching what was
        ' signed above.
        _headerParam.Item("oauth_token") = oauth_token_request

        Dim _authHead As String = createHttpHeader("OAuth", _headerParam)

        Dim nvc As New NameValueCollection()
        nvc.Add("oauth_verifier", pinData)

        Dim wc = createWebClient(_authHead)
        ' WebClient appends this collection to the URL when DownloadData runs, while the signature
        ' used the bare URL.
        wc.QueryString = nvc
        Dim retStr As String = Encoding.ASCII.GetString(wc.DownloadData(request_url))
        Dim retParams As Dictionary(Of String, String) = SplitResult(retStr)

        ' These values overwrite Config in memory only; StartOAuth calls SaveConfig afterwards to
        ' persist them.
        Config.oauth_token = retParams.Item("oauth_token")
        Config.oauth_token_secret = retParams.Item("oauth_token_secret")
        Config.screen_name = retParams.Item("screen_name")
        Config.user_id = retParams.Item("user_id")
    End Sub

    Public Sub Update(ByVal statusData As String)
        Dim request_url As String = Config.ApiUrl & "1.1/statuses/update.json"
        Dim _nonceData As String = GetNonce()
        Dim _timestampData As String = GetUnixTime().ToString()

        Dim _signatureParam As SortedDictionary(Of String, String) = createSignatureParam(_nonceData, _timestampData)
        ' Body parameters sent as form data are part of the signature; the sorted dictionary puts
        ' "status" after the oauth_ keys.
        _signatureParam.Add("status", statusData)
        Dim _signatureData As String = createSignatureData("POST", request_url, _signatureParam)

        Dim _headerParam As Dictionary(Of String, String) = createHeaderParam(_signatureData, _nonceData, _timestampData)
        Dim _authHead As String = createHttpHeader("OAuth", _headerParam)

        Dim nvc As New NameValueCollection()
        nvc.Add("status", statusData)

        Dim wc = createWebClient(_authHead)
        ' Without this content type the server would not read the body as form fields, and the
        ' signed status would not match.
        wc.Headers.Add("Content-Type", "application/x-www-form-urlencoded")
        Dim qd As String = CreateQueryString(nvc)
        ' The response body is ignored; an HTTP error status surfaces as a WebException to the
        ' caller.
        wc.UploadData(request_url, Encoding.UTF8.GetBytes(qd))
    End Sub

    Public Function HomeTimeline(ByVal count As Integer) As TweetDefine()

        Dim request_url As String = Config.ApiUrl & "1.1/statuses/home_timeline.json"
        Dim _nonceData As String = GetNonce()
        Dim _timestampData As String = GetUnixTime().ToString()

        Dim _signatureParam As SortedDictionary(Of String, String) = createSignatureParam(_nonceData, _timestampData)
        ' The same count text is signed here and sent in the query below; both must be identical
        ' or the signature check fails.
        _signatureParam.Add("count", count.ToString())
        Dim _signatureData As String = createSignatureData("GET", request_url, _signatureParam)

        Dim _headerParam As Dictionary(Of String, String) = createHeaderParam(_signatureData, _nonceData, _timestampData)
        Dim _authHead As String = createHttpHeader("OAuth", _headerParam)

        Dim nvc As New NameValueCollection()
        nvc.Add("count", count.ToString())

        Dim wc = createWebClient(_authHead)
        ' The query is appended by hand because the signature base must use the URL without its
        ' query string.
        Dim retText As String = Encoding.UTF8.GetString(wc.DownloadData(request_url & "?" & CreateQueryString(nvc)))
        Dim retTweet = JsonStrToArray(retText)
        Return retTweet
    End Function

    Public Function UserTimeline(ByVal screennameData As String, ByVal count As Integer) As TweetDefine()

        Dim request_url As String = Config.ApiUrl & "1.1/statuses/user_timeline.json"
        Dim _nonceData As String = GetNonce()
        Dim _timestampData As String = GetUnixTime().ToString()

        Dim _signatureParam As SortedDictionary(Of String, String) = createSignatureParam(_nonceData, _timestampData)
        _signatureParam.Add("screen_name", screennameData)
        ' In sorted order "count" comes before the oauth_ keys and "screen_name" after them.
        _signatureParam.Add("count", count.ToString())
        Dim _signatureData As String = createSignatureData("GET", request_url, _signatureParam)

        Dim _headerParam As Dictionary(Of String, String) = createHeaderParam(_signatureData, _nonceData, _timestampData)
        Dim _authHead As String = createHttpHeader("OAuth", _headerParam)

        Dim nvc As New NameValueCollection()
        ' An empty screen name is dropped both here and in the signature, since both steps skip
        ' empty values.
        nvc.Add("screen_name", screennameData)
        nvc.Add("count", count.ToString())

        Dim wc = createWebClient(_authHead)
        Dim retText As String = Encoding.UTF8.GetString(wc.DownloadData(request_url & "?" & CreateQueryString(nvc)))
        Dim retTweet = JsonStrToArray(retText)
        Return retTweet
    End Function

    ''' <summary>
    ''' A new client per request, since each carries its own one-time nonce and timestamp in the
    ''' header.
    ''' </summary>
    Private Function createWebClient(ByVal authHead As String) As WebClient
        Dim wc = New WebClient()
        wc.Headers("Authorization") = authHead
        If Config.UseProxy Then
            wc.Proxy = New WebProxy(Config.ProxyServer, Config.ProxyPort)
        End If
        Return wc
    End Function

    Private Function createHeaderParam(ByVal signatureData As String, ByVal nonceData As String, ByVal timestampData As String) As Dictionary(Of String, String)
        Dim __headerParam As New Dictionary(Of String, String)
        __headerParam.Add("oauth_consumer_key", CK)                      'OAuthコンシューマキー
        __headerParam.Add("oauth_signature_method", "HMAC-SHA1")         '署名で使った方式
        __headerParam.Add("oauth_signature", signatureData)              '署名データ
        __headerParam.Add("oauth_timestamp", timestampData)              'アクセス時間(UnixTime)
        ' Appending "" turns Nothing into an empty string, which createHttpHeader then leaves out
        ' of the header.
        __headerParam.Add("oauth_token", Config.oauth_token & "")        'aouthトークンコード
        __headerParam.Add("oauth_nonce", nonceData)                      '乱数
        __headerParam.Add("oauth_version", "1.0")                        'OAuthバージョン
        Return __headerParam
    End Function

    ''' <summary>
    ''' The sorted dictionary keeps keys in order, which the signature base requires; callers add
    ''' their own parameters before signing.
    ''' </summary>
    Private Function createSignatureParam(ByVal nonceData As String, ByVal timestampData As String) As SortedDictionary(Of String, String)
        Dim _signatureParam As New SortedDictionary(Of String, String)
        _signatureParam.Add("oauth_consumer_key", CK)                        'OAuthコンシューマキー
        _signatureParam.Add("oauth_nonce", nonceData)                        '乱数
        _signatureParam.Add("oauth_signature_method", "HMAC-SHA1")           '署名で使った方式
        _signatureParam.Add("oauth_timestamp", timestampData)                'タイムスタンプ(UnixTime)
        _signatureParam.Add("oauth_token", Config.oauth_token & "")          'aouthトークンコード
        _signatureParam.Add("oauth_version", "1.0")                          'OAuthのバージョン
        Return _signatureParam
    End Function

    Private Function CreateQueryString(ByVal nvc As NameValueCollection) As String
        Dim qs As New List(Of String)()
        For Each key As String In nvc.Keys
            ' Empty values are left out, mirroring the signature step so query and signature stay
            ' consistent.
            If nvc.Item(key) <> "" Then qs.Add(key & "=" & UrlEncode(nvc.Item(key)))
        Next
        Return Join(qs.ToArray(), "&")
    End Function

    Private Function createHttpHeader(ByVal head As String, ByVal param As Dictionary(Of String, String)) As String
        Dim __qs As String = head & " "
        Dim _params As New List(Of String)
        For Each key As String In param.Keys
            ' Each value is encoded and quoted, giving for example: OAuth
            ' oauth_consumer_key="...",oauth_signature_method="HMAC-SHA1",...
            If param.Item(key) <> "" Then _params.Add(key & "=""" & ParameterEncoding(param.Item(key)) & """")
        Next
        __qs &= Join(_params.ToArray(), ",")
        Return __qs
    End Function

    Private Function createSignatureData(ByVal httpMethod As String, ByVal url As String, ByVal param As SortedDictionary(Of String, String)) As String
        ' Uses Config, so normal API calls sign with the saved access token secret.
        Return createSignatureData(httpMethod, url, param, Config)
    End Function

    Private Function createSignatureData(ByVal httpMethod As String, ByVal url As String, ByVal param As SortedDictionary(Of String, String), ByVal conf As ConfigDefine) As String
        'データ:HTTPメソッド + & + エンコードしたURL + & + エンコードしたパラメータの各々をエンコードしたものをキー順に結合
        Dim __signatureBase As String = ParameterEncoding(httpMethod) & "&" & ParameterEncoding(url) & "&"
        ' Example: for status "a b" the pair becomes "status=a%20b", and encoding the joined
        ' string again turns it into "status%3Da%2520b".
        Dim _params As New List(Of String)

        For Each key As String In param.Keys
            ' Empty values are skipped, which is how callers remove oauth_token from a request.
            If param.Item(key) <> "" Then _params.Add(key & "=" & ParameterEncoding(param.Item(key)))
        Next
        __signatureBase &= ParameterEncoding(Join(_params.ToArray(), "&"))

        'キー:エンコードしたコンシューマーシークレット + & + AuthトークンシークレットをASCIIコード
        Dim __hmac As New HMACSHA1(Encoding.ASCII.GetBytes(ParameterEncoding(CKS) & "&" & ParameterEncoding(conf.oauth_token_secret & "")))
        Dim __bSignatureData As Byte() = __hmac.ComputeHash(Encoding.ASCII.GetBytes(__signatureBase))

        ' The 20-byte SHA-1 digest becomes 28 Base64 characters, whose "+", "/" and "=" are
        ' percent-encoded later by createHttpHeader.
        Return Convert.ToBase64String(__bSignatureData)
    End Function
End Class
