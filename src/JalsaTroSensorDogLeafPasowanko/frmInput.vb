''' <summary>
''' Dialog that shows the temperature and humidity read through a TextLine driver, lets the user
''' edit them, and on OK overwrites the driver's configured file with the edited text.
''' </summary>
Public Class frmInput

    Public Sub New()
        ' この呼び出しはデザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

    End Sub
    ''' <summary>
    ''' Set only by the constructor that takes a driver; the OK handler relies on it for the file
    ''' path.
    ''' </summary>
    Private TextLineDrv As JalsaTro.TempDriver.TextLine

    Public Sub New(ByVal tempDrv As JalsaTro.TempDriver.TextLine)
        InitializeComponent()

        TextLineDrv = tempDrv

        'temp.txtの値をtxtに入れる
        Dim d As JalsaTro.TempDriver.Core.TempData = TextLineDrv.GetTempData

        txtTemp.Text = d.Temp.ToString
        txtHum.Text = d.Hum.ToString
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        'temp.txtに書き込む
        Using sw As New IO.StreamWriter(TextLineDrv.p_config.FileFullPath)
            ' Temperature goes on the first line and humidity on the second, replacing any earlier
            ' contents.
            sw.WriteLine(txtTemp.Text)
            sw.WriteLine(txtHum.Text)
        End Using

        ' Closes the dialog only after the file has been written and closed.
        Me.Close()
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Process.Start("http://www.jma.go.jp/jp/amedas_h/")
    End Sub
End Class
