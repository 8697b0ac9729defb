Imports System.IO
Imports JalsaTro.MultiMouse
Imports JalsaTro.MultiMouse.Setting
Imports MouseDevice = JalsaTro.MultiMouse.MultiMouse.DeviceName

Public Class MultiMouseTests
    Implements IDisposable

    ''' <summary>
    ''' A sorts before B by ordinal order, which the ordering by DeviceID below relies on.
    ''' </summary>
    Private Const A As String = "HID#VID_046D&PID_C52B#A"
    Private Const B As String = "HID#VID_1234&PID_0002#B"
    Private ReadOnly folder As String = NewTempFolder()

    Public Sub New()
        ' Each test gets its own folder through MULTIMOUSE_DIR, and Dispose deletes it.
        Environment.SetEnvironmentVariable("MULTIMOUSE_DIR", folder)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(folder, True)
    End Sub

    ''' <summary>One movement of a stand-in mouse, then the form's messages until done says so.</summary>
    Private Sub Move(device As String, x As Integer, y As Integer, buttons As Integer, done As Func(Of Boolean))
        ' One run of the script sends one movement of the given device with the given position and
        ' buttons; it must finish with exit code 0 before the wait starts.
        Dim p = StartStub("mouse.py", device, CStr(x), CStr(y), "0", CStr(buttons)).Process
        p.WaitForExit()
        Assert.Equal(0, p.ExitCode)
        ' DoEvents lets the form handle the input while the test holds the UI thread; the wait
        ' gives up after 30 s and the final assert reports the failure.
        Dim until = Now.AddSeconds(30)
        Do Until done() OrElse Now > until
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        Assert.True(done())
    End Sub

    Private Shared Function Rows(f As Form) As List(Of ctlDeviceSetting)
        ' Find searches nested controls, so the panel is found wherever it sits on the page.
        Return Find(Of Panel)(f, "DevicePanel").Controls.OfType(Of ctlDeviceSetting)().ToList()
    End Function

    <Fact>
    Public Sub DetectPageAddsARowForEachMouseThatMovesAndMarksTheActiveOne()
        Using f As New frm020_detect
            ' The settings already name B as "right" and in use, before either mouse has moved.
            f.Init(New Setting.SettingDefine With {.DeviceNames = {New MouseDevice(B, "right", True)}})
            f.Show()
            Move(A, 1, 1, 0, Function() Rows(f).Count = 1)
            ' A second movement of A must not add a row; that the count is still two after B moves
            ' shows it.
            Move(A, 2, 2, 0, Function() True)
            Move(B, 1, 1, 0, Function() Rows(f).Count = 2)
            Dim names = f.GetDeviceNames()
            Assert.Equal({A, B}, names.Select(Function(d) d.ID))
            ' A was not in the settings, so its name is its ID and it is not marked for use, while
            ' B keeps the name and use from the settings.
            Assert.Equal({A, "right"}, names.Select(Function(d) d.Name))
            Assert.Equal({False, True}, names.Select(Function(d) d.Use))
            ' After B's movement only B's row is active.
            Assert.Equal({False, True}, Rows(f).OrderBy(Function(r) r.DeviceID).Select(Function(r) r.IsActive))
        End Using
    End Sub

    <Fact>
    Public Sub ConfirmPageShowsOnlyMiceMarkedUse()
        Using f As New frm040_confirm
            f.Init(New Setting.SettingDefine With {.DeviceNames = {New MouseDevice(A, "left", True), New MouseDevice(B, "right", False)}})
            f.Show()
            Dim shownX As New List(Of String)
            ' TextChanged records each new X value, so a movement from B would show up in the
            ' list.
            AddHandler Find(Of Label)(f, "lblX").TextChanged, Sub(s, e) shownX.Add(DirectCast(s, Label).Text)
            Move(A, 5, -3, 120, Function() shownX.Contains("5"))
            Move(B, 77, 77, 0, Function() True)
            Move(A, 6, 4, 0, Function() shownX.Contains("6"))
            ' Only the two movements of A changed the label; B, not marked for use, changed
            ' nothing.
            Assert.Equal({"5", "6"}, shownX)
            Assert.Equal("4", Find(Of Label)(f, "lblY").Text)
            Assert.Equal(A, Find(Of Label)(f, "lblMouseNameID").Text)
            ' The labels name the mouse that moved last, A, with its ID and its name from the
            ' settings.
            Assert.Equal("left", Find(Of Label)(f, "lblMouseName").Text)
        End Using
    End Sub

    <Fact>
    Public Sub HookSwallowsTheMovementOfAUseMouseAndPassesAnothers()
        Using f As New Form
            f.Show()
            Dim setting As New Setting.SettingDefine With {.IsHook = True, .DeviceNames = {New MouseDevice(A, "left", True)}}
            ' With IsHook set, the factory builds the hook variant.
            Dim mm = setting.CreateMultiMouseObject(f)
            Assert.IsType(Of MultiMouseHook)(mm)
            Dim seen As New List(Of String)
            AddHandler mm.MouseStatusChanged, Sub(i) seen.Add(i.DeviceName.ID)
            mm.Start()
            ' The hook procedure is read through reflection; cursorMoves reports whether it
            ' returns zero for this message, which the test takes as passing the movement on.
            Dim hook = DirectCast(GetType(MultiMouseHook).GetField("m_proc", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(mm), [Delegate])
            Dim cursorMoves = Function() CType(hook.DynamicInvoke(0, New IntPtr(&H200), IntPtr.Zero), IntPtr) = IntPtr.Zero
            Move(A, 1, 1, 0, Function() seen.Count = 1)
            ' Right after A, marked for use, moved, the hook does not pass the movement on; after
            ' B it does.
            Assert.False(cursorMoves())
            Move(B, 1, 1, 0, Function() seen.Count = 2)
            Assert.True(cursorMoves())
            mm.Dispose()
            ' Without IsHook the factory builds another type.
            Assert.False(New Setting.SettingDefine().CreateMultiMouseObject(f).GetType() Is GetType(MultiMouseHook))
        End Using
    End Sub

    <Fact>
    Public Sub BackGoesToThePreviousPageAndAbortReturnsTheGivenSetting()
        Dim current As New Setting.SettingDefine With {.IsHook = True}
        Dim pages As New List(Of String)
        Dim answer As Action(Of Form) = Nothing
        ' Each answered page records its name and queues the handler again for the next page, up
        ' to five; Button1 on the first two pages, Button2 on the rest.
        answer = Sub(f)
                     pages.Add(f.Name)
                     If pages.Count < 5 Then WhenShown(Function(x) x.Visible AndAlso x.Name.StartsWith("frm0"), answer)
                     Select Case pages.Count
                         Case 1, 2 : Click(f, "Button1")
                         Case Else : Click(f, "Button2")
                     End Select
                 End Sub
        WhenShown(Function(x) x.Name.StartsWith("frm0"), answer)
        ' Going back from welcome – detect – hookConf – detect to welcome and pressing Button2
        ' there returns the very object passed in, not a copy.
        Assert.Same(current, Setting.ShowWizard(current))
        Assert.Equal({"frm010_welcome", "frm020_detect", "frm030_hookConf", "frm020_detect", "frm010_welcome"}, pages)
    End Sub

    <Fact>
    Public Sub WizardReturnsTheNamesUseAndHookModeChosen()
        ' Every page's handler is queued before ShowWizard, and each runs once because WhenShown
        ' removes its handler after the first match.
        WhenShown(Of frm010_welcome)(Sub(f) Click(f, "Button1"))
        WhenShown(Of frm020_detect)(
            Sub(f)
                Move(A, 1, 1, 0, Function() Rows(f).Count = 1)
                Dim row = Rows(f)(0)
                ' btnNameChange opens the name box, and the Enter key passed to OnKeyPress commits
                ' "left hand" as the device name.
                Click(row, "btnNameChange")
                Dim box = Find(Of TextBox)(row, "txtDeviceName")
                box.Text = "left hand"
                Dim enter As New KeyPressEventArgs(ChrW(Keys.Enter))
                box.GetType().GetMethod("OnKeyPress", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(box, {enter})
                Find(Of CheckBox)(row, "chkUse").Checked = True
                Click(f, "Button1")
            End Sub)
        WhenShown(Of frm030_hookConf)(Sub(f)
                                          f.IsHook = True
                                          Click(f, "Button1")
                                      End Sub)
        WhenShown(Of frm040_confirm)(Sub(f) Click(f, "Button1"))
        ' The result holds the one detected mouse with the name, use mark and hook mode chosen on
        ' the pages.
        Dim result = Setting.ShowWizard(New Setting.SettingDefine)
        Assert.True(result.IsHook)
        Assert.Equal(A, result.DeviceNames.Single().ID)
        Assert.Equal("left hand", result.DeviceNames.Single().Name)
        Assert.True(result.DeviceNames.Single().Use)
    End Sub
End Class
