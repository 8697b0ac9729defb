''' <summary>
''' Modal settings dialog for the USBRH driver. It reads SL_USBRH.Config from an XML file, falls
''' back to a new Config when reading fails, and writes it back to the same path only when OK closes
''' the dialog.
''' </summary>
Public Class SL_USBRHConfigForm
   
    Public Sub Edit()
        Dim file As String = SL_USBRH.Config.DefaultXmlFileNameFullPath
        Edit(file)
    End Sub

    Public Sub Edit(ByVal file As String)
        Me.Text = "【ストロベリーリナックス USBRH】設定"

        Dim conf As SL_USBRH.Config
        Try
            conf = _
                CType(BaseUtil.XmlText.ReadXmlFie( _
                            GetType(SL_USBRH.Config), _
                            file), _
                      SL_USBRH.Config)
        Catch ex As Exception
            conf = New SL_USBRH.Config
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
        ' Setting DialogResult on a modal form closes it. Any other way of closing leaves a result
        ' other than OK, so Edit saves nothing.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub setGUI(ByVal conf As SL_USBRH.Config)
    End Sub
    Private Sub getGUI(ByRef conf As SL_USBRH.Config)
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
