' Shared helpers for the OAuth client: percent-encoding for signatures and queries, parsing
' form-encoded token replies, Unix timestamps and nonces, and turning JSON timeline arrays into
' TweetDefine arrays. ParameterEncoding just forwards to UrlEncode, so signature and query text
' are encoded the same way.
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Module Module1

    '戻り値の解析機能
    Friend Function SplitResult(ByVal str As String) As Dictionary(Of String, String)
        Dim result As New Dictionary(Of String, String)
        Dim values As String() = Split(str, "&")
        For Each value As String In values
            ' Values are not decoded; a pair without "=" or a repeated key makes this throw.
            Dim item As String() = Split(value, "=")
            result.Add(item(0), item(1))
        Next
        Return result
    End Function

    'パラメータエンコード
    Friend Function ParameterEncoding(ByVal str As String) As String
        '重要！
        '文字列は、半角英数字と.-_~の記号以外は
        'UTF-8 URLエンコードの後、英小文字をパーセントエンコードした英大文字に置きかえる
        Return UrlEncode(str)
    End Function

    Friend Function UrlEncode(ByVal stringToEncode As String) As String
        Dim sb As New System.Text.StringBuilder()
        Dim byteString As Byte() = System.Text.Encoding.UTF8.GetBytes(stringToEncode)
        For Each b As Byte In byteString
            ' Works byte by byte on UTF-8, so bytes of 128 and above never match and are always
            ' escaped; "é" becomes "%C3%A9" and a space "%20".
            If ("abcdefghijklmnopqrstuvwxyzABCDEFGHIJKLMNOPQRSTUVWXYZ0123456789-_.~").IndexOf(ChrW(b)) <> -1 Then
                sb.Append(ChrW(b))
            Else
                ' X2 gives two uppercase hex digits, as the signature base requires.
                sb.AppendFormat("%{0:X2}", b)
            End If
        Next
        Return sb.ToString()
    End Function

    'UnixTime
    Friend Function GetUnixTime() As Long
        Return GetUnixTime(Now)
    End Function

    Friend Function GetUnixTime(ByVal targetTime As Date) As Long
        Dim unixEpoch As New DateTime(1970, 1, 1, 0, 0, 0, 0)
        ' Now is local time, so converting to UTC first keeps the count independent of the
        ' machine's time zone.
        targetTime = targetTime.ToUniversalTime()

        ' The subtraction ignores DateTime kind; CLng rounds to the nearest second, so 10.6
        ' seconds after the epoch gives 11.
        Return CLng((targetTime - unixEpoch).TotalSeconds)
    End Function

    'Nonce
    Friend Function GetNonce() As String
        ' A GUID string holds only hex digits and hyphens, so encoding leaves it unchanged.
        Return System.Guid.NewGuid().ToString()
    End Function


    ''' <summary>
    ''' JSON文字列をTweetパラメータに変換する
    ''' </summary>
    ''' <param name="jsonStr">JSON文字列</param>
    ''' <returns>パースした結果の配列</returns>
    Friend Function JsonStrToArray(ByVal jsonStr As String) As TweetDefine()
        ' The late-bound assignment needs the reply to be a top-level JSON array.
        Dim ret As JArray = JsonConvert.DeserializeObject(jsonStr)
        Return JsonObjToArray(ret)
    End Function

    ''' <summary>
    ''' JSONオブジェクトをTweetパラメータ配列に変換する
    ''' </summary>
    ''' <param name="jsonArray">JSON配列</param>
    ''' <returns>変換した結果の配列</returns>
    Friend Function JsonObjToArray(ByVal jsonArray As JArray) As TweetDefine()
        Dim retList As New List(Of TweetDefine)
        For i As Integer = 0 To jsonArray.Count - 1
            Dim tw As New TweetDefine
            ' Every element must hold these keys; a missing one yields Nothing and ToString then
            ' throws.
            tw.id = jsonArray(i)("id").ToString()
            tw.created_at = jsonArray(i)("created_at").ToString()
            tw.source = jsonArray(i)("source").ToString()
            tw.user.name = jsonArray(i)("user")("name").ToString()
            tw.user.id = jsonArray(i)("user")("id").ToString()
            tw.user.screen_name = jsonArray(i)("user")("screen_name").ToString()
            tw.text = jsonArray(i)("text").ToString()
            retList.Add(tw)
        Next
        Return retList.ToArray()
    End Function

End Module
