''' <summary>
''' 引数 /s で設定画面、なければメイン画面を開く
''' </summary>
Module StartUp

    <STAThread()>
    Public Sub Main()
        Application.EnableVisualStyles()
        ' Contains compares whole arguments exactly, so only "/s" itself opens the settings form.
        If My.Application.CommandLineArgs.Contains("/s") Then
            ' Using disposes the settings form once Edit returns.
            Using frm As New ConfigEditForm
                frm.Edit()
            End Using
        Else
            Application.Run(New frmMain)
        End If
    End Sub

End Module
