' Modal dialog that offers a link to the authorize URL and collects the PIN the user types after
' granting access.
Imports System.Windows.Forms

Friend Class frmPinInput
    Public PIN As String

    Dim url As String

    Public Overridable Overloads Function ShowDialog(ByVal url_ As String) As Windows.Forms.DialogResult
        url = url_
        MyBase.ShowDialog()
        ' The PIN is read whatever button closed the dialog; StartOAuth only uses it when the
        ' result is OK.
        PIN = TextBox1.Text
        Return Me.DialogResult
    End Function

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        ' Opens the stored URL with the system's default handler, normally a web browser.
        System.Diagnostics.Process.Start(url)
    End Sub

End Class
