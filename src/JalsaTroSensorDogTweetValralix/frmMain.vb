' Shows a small draggable window reporting recent posts from a matching Twitter source. Every 30
' seconds, statusRefresh scans ten home-timeline posts and stores the first one whose source
' matches the pattern and which is under three minutes old. Every 10 seconds, messageRefresh
' renders that stored post and resizes the form to fit it. The two timers share only
' m_lastPasowankoStatus. The client's config must load before the first refresh.
Imports System.Text
Imports JalsaTro.TwitterPw

Public Class frmMain

  Const CK As String = "YOUR_CONSUMER_KEY"
  Const CKS As String = "YOUR_CONSUMER_SECRET"
  Private m_twitter As New Client(CK, CKS)

  Const mc_statusRefreshTimerInterval = 30000 '30sec
  Private WithEvents m_statusRefreshTimer As New Timer
  Const mc_twitterSourceName As String = "*パソわんこ*"
  Const mc_twitterSinceSec As Integer = 3 * 60 '3min
  Private m_lastPasowankoStatus As TweetDefine

  Private WithEvents m_messageRefreshTimer As New Timer

  Private mousePoint As Point

  Public Sub New()
    InitializeComponent()
    AddHandler MyBase.MouseDown, AddressOf frmMain_MouseDown
    AddHandler lblMessage.MouseDown, AddressOf frmMain_MouseDown
  End Sub

  Private Sub frmMain_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    ' Masking with And checks whether the left button is among the pressed buttons.
    If (e.Button And Windows.Forms.MouseButtons.Left) = Windows.Forms.MouseButtons.Left Then
      ' This is the grab offset inside whichever control was pressed, so the move handler keeps
      ' that point under the cursor.
      mousePoint = New Point(e.X, e.Y)
    End If
  End Sub

  Private Sub frmMain_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblMessage.MouseMove, Me.MouseMove
    If (e.Button And Windows.Forms.MouseButtons.Left) = Windows.Forms.MouseButtons.Left Then
      ' This shifts the form by the cursor's travel since the press, for example pressing at
      ' (10,5) and moving to (14,8) moves it by (4,3).
      Me.Location = New Point(Me.Location.X + e.X - mousePoint.X, Me.Location.Y + e.Y - mousePoint.Y)
    End If
  End Sub

  Private Sub frmMain_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
    Try
      m_twitter.LoadConfig()

      ' Both refreshes run once before the timers start, so the label is filled immediately
      ' instead of after the first tick.
      statusRefresh()
      messageRefresh()

      m_statusRefreshTimer.Interval = mc_statusRefreshTimerInterval
      m_messageRefreshTimer.Interval = 10000 '10sec
      m_statusRefreshTimer.Start()
      m_messageRefreshTimer.Start()

    Catch ex As Exception
      'タイムラインで失敗(認証つかれているのか未確認)
      Dim sbResult As New StringBuilder
      sbResult.AppendLine("起動に失敗しました")
      sbResult.AppendLine("パソわんこからTwitterの設定を行ってください。")
      MessageBox.Show(sbResult.ToString, "確認", MessageBoxButtons.OK, MessageBoxIcon.Error)
      End
    End Try
  End Sub

  Private Sub m_statusRefreshTimer_Tick(sender As System.Object, e As System.EventArgs) Handles m_statusRefreshTimer.Tick
    Try
      statusRefresh()
    Catch ex As Exception
      ' A failed refresh keeps the last post; the next tick tries again.
    End Try
  End Sub

  Private Sub statusRefresh()
    Dim result As TweetDefine = Nothing

    For Each stat As TweetDefine In m_twitter.HomeTimeline(10)
      If stat.source Like mc_twitterSourceName _
        AndAlso DateDiff(DateInterval.Second, stat.created_at_dt, Now) < mc_twitterSinceSec Then
        result = stat
        Exit For
      End If
    Next

    ' If nothing matched, this becomes Nothing, so an expired post disappears from the label on
    ' the next message tick.
    m_lastPasowankoStatus = result
  End Sub

  Private Sub m_messageRefreshTimer_Tick(sender As System.Object, e As System.EventArgs) Handles m_messageRefreshTimer.Tick
    messageRefresh()
  End Sub

  Private Sub messageRefresh()
    If IsNothing(m_lastPasowankoStatus) Then
      lblMessage.Text = "お知らせはありません。"
    Else
      lblMessage.Text = createMessage(m_lastPasowankoStatus)
    End If
    ' The form is resized to the label's bottom-right corner plus a small margin.
    Me.Width = lblMessage.Left + lblMessage.Width + 3
    Me.Height = lblMessage.Top + lblMessage.Height + 5
  End Sub

  Private Function createMessage(ByVal stat As TweetDefine) As String
    Dim result As New StringBuilder
    result.Append(DateDiff(DateInterval.Minute, stat.created_at_dt, Now) & "分前")
    result.Append("　") '全角スペース
    result.Append(stat.user.name)
    result.Append("さんのパソわんこが吠えました！")
    result.AppendLine()
    result.Append(stat.text)

    Return result.ToString
  End Function

  ''' <summary>
  ''' The End statement terminates the whole process immediately.
  ''' </summary>
  Private Sub btnClose_Click(sender As Object, e As System.EventArgs) Handles btnClose.Click
    End
  End Sub

End Class
