''' <summary>
''' Modal settings dialog for the text driver. It loads TextLine.Config from an XML file, or a new
''' default Config if reading fails, and shows the full data-file path in one text box. On OK it
''' splits that path back into FileName and FilePath and writes the config to the same XML file. The
''' browse button only fills the text box.
''' </summary>
Public Class TextLineConfigForm
    Public Sub Edit()
        Dim file As String = TextLine.Config.DefaultXmlFileNameFullPath
        Edit(file)
    End Sub

    Public Sub Edit(ByVal file As String)
        Me.Text = "【テキスト読み取り】設定"

        Dim conf As TextLine.Config
        Try
            conf = _
                CType(BaseUtil.XmlText.ReadXmlFie( _
                            GetType(TextLine.Config), _
                            file), _
                      TextLine.Config)
        Catch ex As Exception
            conf = New TextLine.Config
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

    Private Sub setGUI(ByVal conf As TextLine.Config)
        ' The resolved path is shown, so a config with an empty FilePath appears with the program
        ' directory and is saved back with that directory written out.
        txtFile.Text = conf.FileFullPath
    End Sub
    Private Sub getGUI(ByRef conf As TextLine.Config)
        ' Splits the typed path: "C:\Data\t.txt" gives FileName "t.txt" and FilePath "C:\Data". A
        ' bare "t.txt" gives FilePath "", read as the program directory. An empty box saves both
        ' empty.
        Dim fn As String = System.IO.Path.GetFileName(txtFile.Text)
        Dim fp As String = If(txtFile.Text = "", "", System.IO.Path.GetDirectoryName(txtFile.Text))
        conf.FileName = fn
        conf.FilePath = fp
    End Sub

    Private Sub btnFileBrows_Click( _
                    ByVal sender As System.Object, _
                    ByVal e As System.EventArgs) Handles btnFileBrows.Click
        Using ofd As New OpenFileDialog()
            If ofd.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' A cancelled file dialog leaves the current text unchanged.
                txtFile.Text = ofd.FileName
            End If
        End Using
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
