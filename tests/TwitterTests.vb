Imports System.IO
Imports System.Net
Imports System.Reflection
Imports System.Text.RegularExpressions
Imports JalsaTro.TwitterPw
Imports JalsaTro.SensorDog.LeafPasowanko

''' <summary>
''' Each test gets a running stub service on its own port and a fresh JSON post store. Both are set
''' up in the constructor and removed in Dispose, so no state carries over between tests.
''' </summary>
Public Class TwitterTests
    Implements IDisposable

    Private ReadOnly service As Process
    Private ReadOnly port As Integer
    ''' <summary>
    ''' The GUID keeps each instance's post store apart from every other run's file in the temp
    ''' folder.
    ''' </summary>
    Private ReadOnly store As String = Path.Combine(Path.GetTempPath(), "posts-" & Guid.NewGuid().ToString("N") & ".json")

    Public Sub New()
        ' At this point service is still Nothing, so this only deletes any config and temp.txt
        ' files left behind, letting each test start without saved tokens or settings.
        Dispose()
        ' Seeds one post by user 12345, dated ten minutes back and formatted with the invariant
        ' culture. Until a test posts, it is the only post in the store, so the proxy test reads
        ' "old post" as the newest home timeline entry.
        File.WriteAllText(store, "[{""id"": 1, ""created_at"": """ & Date.UtcNow.AddMinutes(-10).ToString("ddd MMM dd HH:mm:ss +0000 yyyy", Globalization.CultureInfo.InvariantCulture) &
                          """, ""source"": ""\u30ea\u30fc\u30d5\u30d1\u30bd\u308f\u3093\u3053"", ""user"": {""id"": 12345, ""screen_name"": ""wanko"", ""name"": ""old""}, ""text"": ""old post""}]")
        ' Each --consumer value is key:secret:application name, and --user is screen name:name:id.
        ' Posts() signs with the first consumer, Authorize() with the second, and the banner test
        ' posts with the third as the other application.
        Dim started = StartStub("twitter.py", "0", "--consumer", "YOUR_CONSUMER_KEY:YOUR_CONSUMER_SECRET:リーフパソわんこ",
                                "--consumer", "YOUR_TWITTER_CONSUMER_KEY:YOUR_TWITTER_CONSUMER_SECRET:パソわんこ設定",
                                "--consumer", "OTHER_KEY:OTHER_SECRET:OtherApp", "--user", "wanko:わんこ:12345", "--store", store)
        service = started.Process
        ' The stub's printed output is read as the port it listens on.
        port = CInt(started.Output)
        Dim c As New Client("", "")
        ' Both the API URL and the web URL point at the stub. The saved config is what later
        ' Client("", "") instances load, as the assertions that read Config show.
        c.Config.ApiUrl = "http://127.0.0.1:" & port & "/"
        c.Config.WebUrl = c.Config.ApiUrl
        c.SaveConfig()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If service IsNot Nothing AndAlso Not service.HasExited Then service.Kill()
        File.Delete(store)
        DeleteFiles("TwitterPw.config.xml", "LeafPasowanko.xml", "temp.txt")
    End Sub

    ''' <summary>Answers the PIN dialog with the PIN that the service's authorize page shows (changed by alter).</summary>
    Private Sub AnswerPin(alter As Func(Of String, String))
        WhenShown(Function(f) f.GetType().Name = "frmPinInput",
                  Sub(f)
                      ' The dialog keeps its authorize URL in a non-public instance field, so it
                      ' is read by reflection. The first run of seven digits on that page is taken
                      ' as the PIN.
                      Dim url = CStr(f.GetType().GetField("url", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f))
                      Dim page = New WebClient().DownloadString(url)
                      Find(Of TextBox)(f, "TextBox1").Text = alter(Regex.Match(page, "\d{7}").Value)
                      Click(f, "Button1")
                  End Sub)
    End Sub

    Private Sub Authorize()
        AnswerPin(Function(pin) pin)
        AnswerMessageBox()
        Assert.True(New Client("YOUR_TWITTER_CONSUMER_KEY", "YOUR_TWITTER_CONSUMER_SECRET").StartOAuth())
    End Sub

    Private Function Posts(Optional consumer As String = "YOUR_CONSUMER") As TweetDefine()
        Return New Client(consumer & "_KEY", consumer & "_SECRET").UserTimeline("wanko", 20)
    End Function

    <Fact>
    Public Sub SettingsTwitterButtonAuthorizesWithThePinAndSavesTheTokens()
        AnswerPin(Function(pin) pin)
        Dim shown = AnswerMessageBox()
        WhenShown(Of ConfigEditForm)(Sub(f)
                                         Click(f, "btnTwitterConfig")
                                         f.Close()
                                     End Sub)
        Using frm As New ConfigEditForm
            frm.Edit()
        End Using
        Assert.Equal("設定を保存しました", shown())
        Dim saved = New Client("", "").Config
        Assert.Equal("wanko", saved.screen_name)
        Assert.Equal("12345", saved.user_id)
        Assert.StartsWith("12345-", saved.oauth_token)
        Assert.NotEqual("", saved.oauth_token_secret)
    End Sub

    <Fact>
    Public Sub AWrongPinSavesNothing()
        ' Adding one modulo 10,000,000 and padding to seven digits always gives a different PIN of
        ' the same length. For example, 1234567 becomes 1234568 and 9999999 wraps to 0000000.
        AnswerPin(Function(pin) ((CInt(pin) + 1) Mod 10000000).ToString("0000000"))
        Dim shown = AnswerMessageBox()
        Assert.False(New Client("YOUR_TWITTER_CONSUMER_KEY", "YOUR_TWITTER_CONSUMER_SECRET").StartOAuth())
        Assert.Equal("設定中にエラーが発生しました", shown())
        Assert.Equal("", New Client("", "").Config.oauth_token)
    End Sub

    <Fact>
    Public Sub AuthorizingAgainSavesTheNewToken()
        Authorize()
        Dim first = New Client("", "").Config.oauth_token
        Authorize()
        Dim saved = New Client("", "").Config.oauth_token
        Assert.StartsWith("12345-", saved)
        Assert.NotEqual(first, saved)
    End Sub

    <Fact>
    Public Sub ARequestWithABadSignatureIsRefused()
        Authorize()
        ' The key is registered, but this secret is not its own, so the signature does not match
        ' and the stub answers 401.
        Dim ex = Assert.Throws(Of WebException)(Function() New Client("YOUR_CONSUMER_KEY", "NOT_ITS_SECRET").UserTimeline("wanko", 1))
        Assert.Equal(HttpStatusCode.Unauthorized, DirectCast(ex.Response, HttpWebResponse).StatusCode)
    End Sub

    Private Sub LeafSettings(minutes As Integer)
        Dim c = Config.LoadConfig()
        c.DisableTwitter = False
        c.OsiraseTimerMinute = minutes
        c.TwitterMessage = "[温度]/[湿度] [アドバイス]"
        c.SaveConfig()
    End Sub

    <Fact>
    Public Sub MainWindowPostsAtTheThresholdOnceInItsInterval()
        Authorize()
        LeafSettings(60)
        ' At 20 degrees and 50 percent, creating the main window adds no post. Posts() still holds
        ' only the seeded post.
        File.WriteAllLines(Path.Combine(ProgramDir, "temp.txt"), {"20", "50"})
        Using cool As New frmMain
        End Using
        Assert.Single(Posts())
        File.WriteAllLines(Path.Combine(ProgramDir, "temp.txt"), {"31.5", "70"})
        Using frm As New frmMain
            ' At 31.5 degrees and 70 percent the reading is over the threshold, so showing the
            ' window posts at once. The message fills the template from LeafSettings and adds a
            ' timestamp, and humidity is shown with one decimal place.
            frm.Show()
            Dim newest = Posts()(0)
            Assert.Matches("^31\.5/70\.0 熱射病の可能性がある\S+ \d{4}/\d\d/\d\d \d\d:\d\d:\d\d$", newest.text)
            Assert.Equal("リーフパソわんこ", newest.source)
            WhenShown(Of frmInput)(Sub(f) Click(f, "btnOK"))
            Click(frm, "btnInput")
            ' Two posts means the seeded one plus the post made on Show. The manual input inside
            ' the 60-minute interval added nothing.
            Assert.Equal(2, Posts().Length)
        End Using
        LeafSettings(0)
        Using frm As New frmMain
            frm.Show()
            WhenShown(Of frmInput)(Sub(f) Click(f, "btnOK"))
            Click(frm, "btnInput")
            ' With an interval of 0, the post on Show and the one from manual input are both made:
            ' 2 + 2 = 4.
            Assert.Equal(4, Posts().Length)
        End Using
    End Sub

    Private Function Banner() As String
        Using frm As New JalsaTro.SensorDog.TweetValralix.frmMain
            frm.Show()
            Dim label = Find(Of Label)(frm, "lblMessage")
            ' The label's right edge must sit 3 pixels inside the form's width.
            Assert.Equal(label.Left + label.Width + 3, frm.Width)
            Return label.Text
        End Using
    End Function

    <Fact>
    Public Sub BannerShowsOnlyARecentPostOfThePasowankoApplication()
        Authorize()
        ' Only the seeded post exists here, and it does not count for the banner.
        Assert.Equal("お知らせはありません。", Banner())
        Call New Client("OTHER_KEY", "OTHER_SECRET").Update("from another application")
        Assert.Equal("お知らせはありません。", Banner())
        Call New Client("YOUR_CONSUMER_KEY", "YOUR_CONSUMER_SECRET").Update("暑いわん")
        Call New Client("OTHER_KEY", "OTHER_SECRET").Update("newer, from another application")
        ' The post by the other application is newer, yet the banner shows the Pasowanko post.
        ' "0分前" is its age in minutes.
        Assert.Equal("0分前　わんこさんのパソわんこが吠えました！" & Environment.NewLine & "暑いわん", Banner())
        Using frm As New JalsaTro.SensorDog.TweetValralix.frmMain
            frm.Show()
            ' With the service stopped, both refresh timer handlers are invoked by reflection. The
            ' label must still end with the last message it had.
            service.Kill()
            service.WaitForExit()
            For Each tick In {"m_statusRefreshTimer_Tick", "m_messageRefreshTimer_Tick"}
                frm.GetType().GetMethod(tick, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm, {Nothing, EventArgs.Empty})
            Next
            Assert.EndsWith("暑いわん", Find(Of Label)(frm, "lblMessage").Text)
        End Using
    End Sub

    <Fact>
    Public Sub UserTimelineReturnsThatUsersNewestPosts()
        Authorize()
        Dim client As New Client("YOUR_CONSUMER_KEY", "YOUR_CONSUMER_SECRET")
        client.Update("一")
        client.Update("二 & three")
        ' The user timeline comes back newest first. The "&" in the text survives sending and
        ' reading back unchanged.
        Assert.Equal({"二 & three", "一"}, client.UserTimeline("wanko", 2).Select(Function(t) t.text))
        Assert.Empty(client.UserTimeline("nobody", 5))
        ' The user's display name comes from the --user argument given to the stub.
        Assert.Equal("わんこ", client.HomeTimeline(1)(0).user.name)
    End Sub

    <Fact>
    Public Sub RequestsGoThroughTheProxyWhenItIsSet()
        Authorize()
        Dim client As New Client("YOUR_CONSUMER_KEY", "YOUR_CONSUMER_SECRET")
        client.Config.ApiUrl = "http://api.twitter.invalid/"
        ' The ".invalid" top-level domain never resolves, so a direct request fails.
        Assert.ThrowsAny(Of WebException)(Function() client.HomeTimeline(1))
        client.Config.UseProxy = True
        client.Config.ProxyServer = "127.0.0.1"
        client.Config.ProxyPort = port
        ' Through the proxy at the stub's port, the same request reaches the stub and returns the
        ' seeded post.
        Assert.Equal("old post", client.HomeTimeline(1)(0).text)
    End Sub
End Class
