Imports System.IO
Imports JalsaTro.BaseUtil
Imports JalsaTro.ImageButton
Imports Flag = JalsaTro.BaseUtil.FileModify.FileInfoEx.ModifyFlag

Public Class UtilTests
    Implements IDisposable

    ''' <summary>
    ''' Each test instance gets its own folder, which Dispose deletes recursively.
    ''' </summary>
    Private ReadOnly folder As String = NewTempFolder()

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(folder, True)
    End Sub

    Private Function InFolder(name As String) As String
        Return Path.Combine(folder, name)
    End Function

    <Fact>
    Public Sub FileModifyFindsNewChangedAndDeletedFilesAndItsFlagsLeaveSomeOut()
        For Each name In {"kept.txt", "changed.txt", "deleted.txt", "other.log"}
            System.IO.File.WriteAllText(InFolder(name), name)
        Next
        Dim fm As New FileModify With {.Path = folder}
        fm.WildCards.Add("*.txt")
        ' Each of the three comparisons below uses its own before and after lists, taken at the
        ' same moments.
        Dim before = {fm.GetList(), fm.GetList(), fm.GetList()}
        System.IO.File.WriteAllText(InFolder("new.txt"), "new")
        System.IO.File.WriteAllText(InFolder("new.log"), "new")
        System.IO.File.SetLastWriteTime(InFolder("changed.txt"), New Date(2020, 1, 1))
        System.IO.File.Delete(InFolder("deleted.txt"))
        Dim after = {fm.GetList(), fm.GetList(), fm.GetList()}

        ' Only *.txt files are listed, so new.log and other.log never appear. The unchanged
        ' kept.txt is left out, which leaves 3 entries.
        Dim all = FileModify.GetModify(before(0), after(0)).FileInfo
        Assert.Equal(3, all.Count)
        Assert.Equal(Flag.FileNew, all(InFolder("new.txt")).Modify)
        Assert.Equal(Flag.FileModify, all(InFolder("changed.txt")).Modify)
        Assert.Equal(Flag.FileDelete, all(InFolder("deleted.txt")).Modify)

        ' With the flags at their defaults, GetModifyWithSetting reports nothing at all.
        Assert.Empty(fm.GetModifyWithSetting(before(1), after(1)).FileInfo)
        fm.HasChange = True
        fm.HasAdd = True
        ' Setting HasChange and HasAdd brings back the changed and the new file. The deleted file
        ' is still left out.
        Assert.Equal({InFolder("changed.txt"), InFolder("new.txt")}, fm.GetModifyWithSetting(before(2), after(2)).FileInfo.Keys.OrderBy(Function(k) k))
    End Sub

    <Fact>
    Public Sub IniTextReadsTheKeyOfItsSectionOrTheDefault()
        Dim ini = String.Join(vbCrLf, {"[main]", "interval = 30", "on=1", "ratio=2.5", "[other]", "interval=5", "name=dog"})
        Assert.Equal("5", IniText.sReadIniText(ini, "other", "interval"))
        ' Section names match without regard to case. The key "interval " still matches with its
        ' trailing space, while the value keeps the space after "=".
        Assert.Equal(" 30", IniText.sReadIniText(ini, "MAIN", "interval"))
        Assert.Equal("none", IniText.sReadIniText(ini, "main", "name", "none"))
        Assert.Equal("none", IniText.sReadIniText(ini, "missing", "interval", "none"))
        Assert.Equal(30, IniText.iReadIniText(ini, "main", "interval"))
        ' "dog" is not a number, so the given default comes back.
        Assert.Equal(-1, IniText.iReadIniText(ini, "other", "name", -1))
        Assert.Equal(2.5, IniText.dReadIniText(ini, "main", "ratio"))
        Assert.True(IniText.bReadIniText(ini, "main", "on"))
        ' "2.5" reads as false even though the default is True. The default is used only for a
        ' missing key, as the next line shows.
        Assert.False(IniText.bReadIniText(ini, "main", "ratio", True))
        Assert.True(IniText.bReadIniText(ini, "main", "missing", True))
        ' The section "[mainx]" is not taken as "main" even though it comes first.
        Assert.Equal(" 30", IniText.sReadIniText("[mainx]" & vbCrLf & "interval=7" & vbCrLf & ini, "main", "interval"))
    End Sub

    <Fact>
    Public Sub RotationTakesTheNextFreeNumberBesideAnExistingFile()
        Dim log = InFolder("app.log")
        ' A path that does not exist yet is returned unchanged.
        Assert.Equal(log, JalsaTro.BaseUtil.File.GetRotateFileNameWithNumber(log))
        System.IO.File.WriteAllText(log, "")
        ' When the file exists, a ten-digit counter in parentheses goes before the extension. It
        ' takes the next number that is not in use.
        Assert.Equal(InFolder("app(0000000001).log"), JalsaTro.BaseUtil.File.GetRotateFileNameWithNumber(log))
        System.IO.File.WriteAllText(InFolder("app(0000000001).log"), "")
        Assert.Equal(InFolder("app(0000000002).log"), JalsaTro.BaseUtil.File.GetRotateFileNameWithNumber(log))
        Dim day As New Date(2026, 12, 15, 10, 20, 30)
        System.IO.File.WriteAllText(InFolder("app20261215102030.log"), "")
        ' The date form adds yyyyMMddHHmmss to the base name. That name exists here, so the
        ' counter is added after the stamp.
        Assert.Equal(InFolder("app20261215102030(0000000001).log"), JalsaTro.BaseUtil.File.GetRotateFileNameWithDate(log, day))
    End Sub

    <Fact>
    Public Sub CipherRoundTripsAndAWrongKeyGivesBackItsInput()
        Dim secret = Cipher.EncryptString("パソわんこ 25.5℃", "a long key of many bytes")
        Assert.NotEqual("パソわんこ 25.5℃", secret)
        Assert.Equal("パソわんこ 25.5℃", Cipher.DecryptString(secret, "a long key of many bytes"))
        ' Decrypting with the wrong key returns the input string as it was.
        Assert.Equal(secret, Cipher.DecryptString(secret, "another key"))
    End Sub

    ''' <summary>
    ''' Exposes the control's protected On* methods so keys, mouse and painting can be driven
    ''' without showing a window.
    ''' </summary>
    Private Class TestButton
        Inherits ImageButtonCtl
        Public Clicks As Integer
        Public Sub New()
            Size = New Size(20, 20)
            NormalImage = Solid(Color.Blue)
            AddHandler Click, Sub() Clicks += 1
        End Sub
        Public Sub Key(down As Boolean, k As Keys)
            If down Then OnKeyDown(New KeyEventArgs(k)) Else OnKeyUp(New KeyEventArgs(k))
        End Sub
        Public Sub Mouse(down As Boolean, x As Integer, y As Integer)
            Dim e As New MouseEventArgs(MouseButtons.Left, 1, x, y, 0)
            If down Then OnMouseDown(e) Else OnMouseUp(e)
        End Sub
        Public Sub Enter()
            OnMouseEnter(EventArgs.Empty)
        End Sub
        Public Function Shown() As Color
            ' Paints the button into a 20×20 bitmap and samples its centre pixel to tell which
            ' image was drawn.
            Using bmp As New Bitmap(20, 20), g = Graphics.FromImage(bmp)
                OnPaint(New PaintEventArgs(g, New Rectangle(0, 0, 20, 20)))
                Return bmp.GetPixel(10, 10)
            End Using
        End Function
    End Class

    Private Shared Function Solid(c As Color) As Bitmap
        Dim bmp As New Bitmap(20, 20)
        Using g = Graphics.FromImage(bmp)
            g.Clear(c)
        End Using
        Return bmp
    End Function

    <Fact>
    Public Sub ImageButtonClicksOnlyWhenEnabledOnSpaceUpAndOnAReleaseInside()
        Using b As New TestButton
            b.Key(True, Keys.Space)
            Assert.Equal(0, b.Clicks)
            ' Space clicks on key up, not on key down.
            b.Key(False, Keys.Space)
            Assert.Equal(1, b.Clicks)
            b.Key(False, Keys.Enter)
            b.Mouse(True, 5, 5)
            ' Releasing at x = 30 is outside the 20-pixel-wide button, so no click is counted.
            b.Mouse(False, 30, 5)
            Assert.Equal(1, b.Clicks)
            b.Mouse(True, 5, 5)
            b.Mouse(False, 6, 6)
            Assert.Equal(2, b.Clicks)
            b.PerformClick()
            Assert.Equal(3, b.Clicks)
            Dim changed = 0
            AddHandler b.EnabledChanged, Sub() changed += 1
            ' Once the button is disabled, PerformClick, the Space key and a release inside all
            ' leave the count at 3.
            b.Enabled = False
            Assert.Equal(1, changed)
            b.PerformClick()
            b.Key(False, Keys.Space)
            b.Mouse(False, 6, 6)
            Assert.Equal(3, b.Clicks)
        End Using
    End Sub

    <Fact>
    Public Sub ImageButtonClosesItsDialogWithItsDialogResult()
        Using dlg As New Form, b As New TestButton With {.DialogResult = DialogResult.Yes}
            dlg.Controls.Add(b)
            dlg.AcceptButton = b
            WhenShown(Function(f) f Is dlg, Sub(f)
                                                f.AcceptButton.PerformClick()
                                                ' Closes the form if the click did not set its
                                                ' DialogResult, so ShowDialog returns instead of
                                                ' waiting.
                                                If f.DialogResult = DialogResult.None Then f.Close()
                                            End Sub)
            Assert.Equal(DialogResult.Yes, dlg.ShowDialog())
        End Using
    End Sub

    <Fact>
    Public Sub ImageButtonShowsTheImageOfItsState()
        Using b As New TestButton With {.HoverImage = Solid(Color.Green), .PressedImage = Solid(Color.Red), .DisabledImage = Solid(Color.Gray)}
            Assert.Equal(Color.Blue.ToArgb(), b.Shown().ToArgb())
            b.Enter()
            Assert.Equal(Color.Green.ToArgb(), b.Shown().ToArgb())
            ' Holding Space down shows the pressed image even while the mouse is over the button.
            b.Key(True, Keys.Space)
            Assert.Equal(Color.Red.ToArgb(), b.Shown().ToArgb())
            b.Enabled = False
            Assert.Equal(Color.Gray.ToArgb(), b.Shown().ToArgb())
        End Using
        Using tinted As New TestButton With {.IsAutoButtonImage = True}
            tinted.NormalImage = Solid(Color.FromArgb(100, 100, 100))
            tinted.Enter()
            ' With automatic images, hovering turns the grey (100, 100, 100) into (105, 120, 150).
            Assert.Equal(Color.FromArgb(105, 120, 150).ToArgb(), tinted.Shown().ToArgb())
        End Using
        Using keyed As New TestButton With {.TransparencyKeyColor = Color.Blue}
            ' The blue normal image matches TransparencyKeyColor, so the painted pixel's alpha is
            ' 0.
            Assert.Equal(0, keyed.Shown().A)
        End Using
    End Sub
End Class
