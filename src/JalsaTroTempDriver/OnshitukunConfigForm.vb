''' <summary>
''' Modal dialog that loads an Onshitukun.Config from an XML file, shows its ComPort in a text box
''' and writes the edited value back to the same file only when the dialog ends with OK. Edit with
''' no argument uses the default path; setGUI fills the controls before ShowDialog and getGUI copies
''' them back after.
''' </summary>
Public Class OnshitukunConfigForm
    Public Sub Edit()
        Dim file As String = Onshitukun.Config.DefaultXmlFileNameFullPath
        Edit(file)
    End Sub

    Public Sub Edit(ByVal file As String)
        Me.Text = "【温湿くん】設定"

        Dim conf As Onshitukun.Config
        Try
            conf = _
                CType(BaseUtil.XmlText.ReadXmlFie( _
                            GetType(Onshitukun.Config), _
                            file), _
                      Onshitukun.Config)
        Catch ex As Exception
            ' If the file is missing or cannot be read, a new default Config is used instead, so
            ' the dialog still opens and pressing OK creates the file.
            conf = New Onshitukun.Config
        End Try

        setGUI(conf)

        Me.ShowDialog()
        If Me.DialogResult = Windows.Forms.DialogResult.OK Then
            getGUI(conf)
            BaseUtil.XmlText.WriteXmlFile(conf, file)
        End If
    End Sub


    'OKボタンの場合
    Private Sub btnOK_Click( _
                        ByVal sender As System.Object, _
                        ByVal e As System.EventArgs) Handles btnOK.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub setGUI(ByVal conf As Onshitukun.Config)
        txtComPort.Text = conf.ComPort
    End Sub
    Private Sub getGUI(ByRef conf As Onshitukun.Config)
        conf.ComPort = txtComPort.Text
    End Sub

    '初期設定
    Public Sub New()

        'デザイナサポートに必要
        InitializeComponent()


        'ウィンドウサイズの設定禁止
        Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.StartPosition = FormStartPosition.CenterParent

    End Sub

End Class
