' Dialog that edits BeeeTop settings. Edit reads the XML file into a BeeeTop.Config, copies its
' values into the text boxes and shows the form modally. Only when the form closes with OK does it
' copy the boxes back into the Config and write the file.
Imports JalsaTro
Public Class BeeeTopConfigForm

    Public Sub New()
        InitializeComponent()
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.StartPosition = FormStartPosition.CenterParent
    End Sub
    Public Sub Edit()
        Dim xmlFile As String = BeeeTop.Config.DefaultXmlFileNameFullPath
        Edit(xmlFile)
    End Sub

    Public Sub Edit(ByVal file As String)
        Me.Text = "【Beee現在の状態】設定"

        Dim conf As BeeeTop.Config
        Try
            ' Any read failure, a missing file included, falls back to a Config with default
            ' values.
            conf = CType(BaseUtil.XmlText.ReadXmlFie(GetType(BeeeTop.Config), file), BeeeTop.Config)
        Catch ex As Exception
            conf = New BeeeTop.Config
        End Try

        setGUI(conf)

        Me.ShowDialog()
        If Me.DialogResult = System.Windows.Forms.DialogResult.OK Then
            getGUI(conf)

            BaseUtil.XmlText.WriteXmlFile(conf, file)
        End If

    End Sub


    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Setting DialogResult on a modal form closes it, and ShowDialog in Edit then returns.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub setGUI(ByVal conf As BeeeTop.Config)
        txtBeeeUrl.Text = conf.BeeeURL
        txtSensorNum.Text = conf.BeeeSensorNumber.ToString
    End Sub
    Private Sub getGUI(ByRef conf As BeeeTop.Config)
        conf.BeeeURL = txtBeeeUrl.Text
        ' CInt throws on text that is not a whole number, so the file is not written in that case.
        conf.BeeeSensorNumber = CInt(txtSensorNum.Text)
    End Sub
End Class
