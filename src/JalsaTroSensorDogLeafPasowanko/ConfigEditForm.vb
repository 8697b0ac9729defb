''' <summary>
''' Lets the user view and change the saved configuration in a modal dialog. Edit calls init to fill
''' the driver and threshold lists, loads the stored Config into the controls, shows the form, and
''' writes the controls back and saves only when the dialog returns OK. The selected item of the
''' driver combo box is shared state: it drives the description label, the driver settings editor
''' and the sensor test.
''' </summary>
Public Class ConfigEditForm

    Public Sub Edit()

        init()

        Dim c As Config = Config.LoadConfig

        'select driver
        Dim info As TempDriver.Core.TempDriverInfo

        ' Finds the stored driver by FullName; if none matches, the selection made by the data
        ' binding is kept.
        For Each info In cboTempDriver.Items
            If info.FullName = c.TempDriverFullName Then
                cboTempDriver.SelectedItem = info
                Exit For
            End If
        Next

        'それ以外のデータ
        txtInterval.Text = c.IntervalSec.ToString
        txtTwitterMsg.Text = c.TwitterMessage
        cboThreshold.SelectedItem = c.Threshold
        txtOsiraseTimerMinute.Text = c.OsiraseTimerMinute.ToString
        chkTwitterDisable.Checked = c.DisableTwitter

        If cboThreshold.SelectedIndex = -1 Then cboThreshold.SelectedIndex = 0

        '表示
        If Me.ShowDialog() = Windows.Forms.DialogResult.OK Then

            ' The text is converted implicitly, so non-numeric input throws here and SaveConfig
            ' never runs.
            c.IntervalSec = txtInterval.Text
            c.TempDriverFullName = DirectCast(cboTempDriver.SelectedItem, TempDriver.Core.TempDriverInfo).FullName
            c.TwitterMessage = Me.txtTwitterMsg.Text
            c.Threshold = cboThreshold.SelectedItem
            c.OsiraseTimerMinute = CInt(txtOsiraseTimerMinute.Text)
            c.DisableTwitter = Me.chkTwitterDisable.Checked


            'save
            c.SaveConfig()
        End If

    End Sub
    Private Sub init()
        Dim info As TempDriver.Core.TempDriverInfo() = TempDriver.Core.TempDriverInfo.GetTempDriverInfo
        cboTempDriver.DataSource = info

        ' The two values named in the Case are not offered, so they can't be chosen as the
        ' threshold here.
        For Each h As clsHeat.Heat In [Enum].GetValues(GetType(clsHeat.Heat))
            Select Case h
                Case clsHeat.Heat.測定範囲外, clsHeat.Heat.特に無し
                    '選択不能
                Case Else
                    cboThreshold.Items.Add(h)
            End Select
        Next
    End Sub

    Private Sub cboTempDriver_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboTempDriver.SelectedIndexChanged
        Try
            ' With no selection the cast yields Nothing and reading Description throws, so the
            ' Catch clears the label.
            Dim info As TempDriver.Core.TempDriverInfo = DirectCast(cboTempDriver.SelectedItem, TempDriver.Core.TempDriverInfo)
            Me.lblDescription.Text = info.Description
        Catch ex As Exception
            Me.lblDescription.Text = ""
        End Try
    End Sub


    Private Sub btnDrvConfEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDrvConfEdit.Click
        Dim info As TempDriver.Core.TempDriverInfo = DirectCast(cboTempDriver.SelectedItem, TempDriver.Core.TempDriverInfo)
        info.CreateTempDriverInstans.EditConfig()
    End Sub

    Private Sub btnDrvTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDrvTest.Click
        Try
            Dim info As TempDriver.Core.TempDriverInfo = DirectCast(cboTempDriver.SelectedItem, TempDriver.Core.TempDriverInfo)

            Dim driver As TempDriver.ITempDriver
            driver = info.CreateTempDriverInstans
            ' The test uses a new instance of the selected driver, even if the dialog is never
            ' saved.
            driver.Init()

            Dim data As TempDriver.Core.TempData = driver.GetTempData

            Dim sb As New System.Text.StringBuilder
            sb.Append("現在の気温：")
            sb.Append(data.Temp)
            sb.AppendLine()
            sb.Append("現在の湿度：")
            sb.Append(data.Hum)
            MessageBox.Show(sb.ToString)

        Catch ex As Exception

            Dim msg As New System.Text.StringBuilder

            msg.AppendLine("温湿度取得中にエラーが発生しました。")
            msg.AppendLine("センサーの設定を確認してください。")
            msg.AppendLine()
            msg.AppendLine("【エラー内容】")
            msg.AppendLine(ex.Message)

            MessageBox.Show(msg.ToString, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Try
    End Sub


    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Setting DialogResult closes the modal form, so ShowDialog in Edit returns OK.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAbout.Click
        Dim frm As New InfoForm
        frm.ShowDialog()
    End Sub

    Private Sub btnTwitterConfig_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTwitterConfig.Click
        Dim cli As New TwitterPw.Client("YOUR_TWITTER_CONSUMER_KEY", "YOUR_TWITTER_CONSUMER_SECRET")
        cli.StartOAuth()
    End Sub
End Class
