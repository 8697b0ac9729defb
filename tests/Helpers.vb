Imports System.IO
Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Answers the modal dialogs that the code under test opens, and finds its controls.</summary>
Public Module Helpers

    ''' <summary>The programs' own folder in the tests (My.Application.Info.DirectoryPath).</summary>
    Public ReadOnly ProgramDir As String = My.Application.Info.DirectoryPath

    ''' <summary>Runs action once on the next shown form that match accepts.</summary>
    Public Sub WhenShown(match As Func(Of Form, Boolean), action As Action(Of Form))
        Dim handler As EventHandler = Nothing
        handler = Sub(s, e)
                      Dim f = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(x) x.Visible AndAlso match(x))
                      If f IsNot Nothing Then
                          RemoveHandler Application.Idle, handler
                          action(f)
                      End If
                  End Sub
        AddHandler Application.Idle, handler
    End Sub

    Public Sub WhenShown(Of T As Form)(action As Action(Of T))
        WhenShown(Function(f) TypeOf f Is T, Sub(f) action(DirectCast(f, T)))
    End Sub

    ''' <summary>Closes the next message box and hands back its text.</summary>
    Public Function AnswerMessageBox() As Func(Of String)
        Dim text As String = Nothing
        WhenShown(Function(f) f.GetType().Name = "MessageBoxForm",
                  Sub(f)
                      text = CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f))
                      f.Close()
                  End Sub)
        Return Function() text
    End Function

    Public Function Find(Of T As Control)(parent As Control, name As String) As T
        Return DirectCast(parent.Controls.Find(name, True).Single(), T)
    End Function

    Public Sub Click(parent As Control, name As String)
        Find(Of Button)(parent, name).PerformClick()
    End Sub

    Public ReadOnly RepoDir As String = Path.GetFullPath(Path.Combine(ProgramDir, "..", ".."))

    ''' <summary>Starts a stand-in of stubs/ and hands back that process and the first line it prints (its port or device).</summary>
    Public Function StartStub(script As String, ParamArray args As String()) As (Process As Process, Output As String)
        Dim quoted = {Path.Combine(RepoDir, "stubs", script)}.Concat(args).Select(Function(a) """" & a & """")
        Dim p = Process.Start(New ProcessStartInfo("python3", String.Join(" ", quoted)) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Return (p, p.StandardOutput.ReadLine())
    End Function

    ''' <summary>Waits (at most 30 s) until the file exists.</summary>
    Public Function WaitForFile(file As String) As Boolean
        Dim until = Now.AddSeconds(30)
        Do Until IO.File.Exists(file) OrElse Now > until
            Threading.Thread.Sleep(100)
        Loop
        Return IO.File.Exists(file)
    End Function

    ''' <summary>A new empty folder under the system's temporary folder.</summary>
    Public Function NewTempFolder() As String
        Return Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "jalsatro-" & Guid.NewGuid().ToString("N"))).FullName
    End Function

    Public Sub DeleteFiles(ParamArray names As String())
        For Each n In names
            File.Delete(Path.Combine(ProgramDir, n))
        Next
    End Sub
End Module
