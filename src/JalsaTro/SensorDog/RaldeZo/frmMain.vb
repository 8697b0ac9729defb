Namespace SensorDog.RaldeZo


    Public Class frmMain

        ''' <summary>
        ''' Set only in frmMain_Load and read by every launch button. Executable names are appended
        ''' to it directly, so it must end with a separator.
        ''' </summary>
        Dim DefPath As String


        Private ReadOnly Property CopyRightFile() As String
            Get
                Dim ret As String = My.Application.Info.DirectoryPath
                ret = JalsaTro.BaseUtil.File.GetDirectoryWithSeparatpr(ret)
                ret += Me.COPYRIGHT_FILE
                Return ret
            End Get
        End Property

        Private ReadOnly Property CopyRightURL() As String
            Get
                Dim ret As String = Me.COPYRIGHT_URI
                ret += Me.COPYRIGHT_FILE
                Return ret
            End Get
        End Property

        Const COPYRIGHT_URI As String = "http://www.valralix-software.example/html/pasowanko/update/"
        Const COPYRIGHT_FILE As String = "copyright.txt"

        Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

            ' The separator is applied twice: first so "bin" lands inside the application
            ' directory, then so later file names land inside "bin".
            DefPath = JalsaTro.BaseUtil.File.GetDirectoryWithSeparatpr(My.Application.Info.DirectoryPath)
            DefPath += "bin"
            DefPath = JalsaTro.BaseUtil.File.GetDirectoryWithSeparatpr(DefPath)

            Try
                ' Downloads only when the file is absent, so an existing local copy is never
                ' refreshed.
                If Not My.Computer.FileSystem.FileExists(Me.CopyRightFile) Then
                    Using web As New System.Net.WebClient()
                        ' Any exception from the check or the download is swallowed by the empty
                        ' Catch, so a network failure never stops the form from loading.
                        web.DownloadFile(Me.CopyRightURL, Me.CopyRightFile)
                    End Using
                End If
            Catch ex As Exception
            End Try

        End Sub

        Private Sub btnPasowanko_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPasowanko.Click
            ' Shell starts the program without waiting for it. The End that follows then
            ' terminates this launcher at once.
            Call Shell(DefPath & "sensordog.exe", AppWinStyle.NormalFocus)
            End
        End Sub

        Private Sub btnSetting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetting.Click
            ' The same executable with the "/s" switch. No End follows, so the launcher stays open
            ' after starting it.
            Call Shell(DefPath & "sensordog.exe /s", AppWinStyle.NormalFocus)
        End Sub

        Private Sub btnTwitter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTwitter.Click
            Call Shell(DefPath & "tweetwanko.exe", AppWinStyle.NormalFocus)
            End
        End Sub

        Private Sub btnTwitter2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTwitter2.Click
            Call Shell(DefPath & "tweetwanko2.exe", AppWinStyle.NormalFocus)
            End
        End Sub

        Private Sub btnLeafConf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLeafConf.Click
            Call Shell(DefPath & "LeafPasowanko.exe /s", AppWinStyle.NormalFocus)
        End Sub

        Private Sub btnLeaf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLeaf.Click
            Call Shell(DefPath & "LeafPasowanko.exe", AppWinStyle.NormalFocus)
            End
        End Sub

        Private Sub btnMouseConf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMouseConf.Click
            ' Like the other "/s" launches, this leaves the launcher running.
            Call Shell(DefPath & "SensorMouse.exe /s", AppWinStyle.NormalFocus)
        End Sub

        Private Sub btnMouse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMouse.Click
            ' Unlike the other main launch buttons, no End follows, so the launcher remains open.
            Call Shell(DefPath & "SensorMouse.exe", AppWinStyle.NormalFocus)
        End Sub

        Private Sub btnJalsatro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnJalsatro.Click
            ' Process.Start with a web address hands it to the system's default handler, normally
            ' the browser.
            Process.Start("http://www.valralix-software.example/html/pasowanko/info.html")
        End Sub

        Private Sub btnVerCheck_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVerCheck.Click

            Dim checkconnect As New JalsaTro.BaseUtil.Version.HttpChecker("http://www.valralix-software.example/html/pasowanko/update/version")

            Try
                ' Refresh must run before HasUpdate and RemoteVersion are read, since those
                ' reflect the fetched data.
                checkconnect.Refresh()

                If checkconnect.HasUpdate Then
                    Dim q_msg As New System.Text.StringBuilder
                    q_msg.AppendLine("新しいバージョンが公開されています。")
                    q_msg.Append("現在公開中の最新バージョンは")
                    q_msg.Append(checkconnect.RemoteVersion.Version)
                    q_msg.Append("です")
                    MessageBox.Show(q_msg.ToString, "最新版にアップデートしてください", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else

                    MessageBox.Show("更新はありませんでした。", "確認", MessageBoxButtons.OK, MessageBoxIcon.Information)

                End If

            Catch webex As Net.WebException

                ' Network failures get a communication-error line plus the exception text.
                Dim mbox_msg As New System.Text.StringBuilder
                mbox_msg.AppendLine("更新の確認中にエラーが発生しました。")
                mbox_msg.AppendLine()
                mbox_msg.AppendLine("【エラー内容】")
                mbox_msg.AppendLine("通信中にエラーが発生しました。")
                mbox_msg.AppendLine(webex.Message)
                MessageBox.Show(mbox_msg.ToString, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            Catch nofile As IO.FileNotFoundException

                ' A missing file is reported as a damaged installation and asks the user to
                ' reinstall. The exception text is not shown.
                Dim mbox_msg As New System.Text.StringBuilder
                mbox_msg.AppendLine("更新の確認中にエラーが発生しました。")
                mbox_msg.AppendLine()
                mbox_msg.AppendLine("【エラー内容】")
                mbox_msg.AppendLine("構成ファイルの一部が見つかりません。インストールしなおしてください。")
                MessageBox.Show(mbox_msg.ToString, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            Catch ex As Exception
                ' Any other failure shows only the exception message under the same heading.
                Dim mbox_msg As New System.Text.StringBuilder
                mbox_msg.AppendLine("更新の確認中にエラーが発生しました。")
                mbox_msg.AppendLine()
                mbox_msg.AppendLine("【エラー内容】")
                mbox_msg.AppendLine(ex.Message)
                MessageBox.Show(mbox_msg.ToString, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End Try
        End Sub
    End Class
End Namespace
