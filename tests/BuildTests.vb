Imports JalsaTro.BaseUtil

''' <summary>The start menu's form, TextBoxEx's numeric modes and the banner's drag.</summary>
Public Class BuildTests

    <Fact>
    Public Sub StartMenuFormIsBuiltWithItsResources()
        Using frm As New JalsaTro.SensorDog.RaldeZo.frmMain
            ' Controls holds only the form's direct children, so the count of 10 covers buttons
            ' placed straight on the form, and each of them must carry an image from the
            ' resources.
            Dim buttons = frm.Controls.OfType(Of Button)().ToList()
            Assert.Equal(10, buttons.Count)
            Assert.All(buttons, Sub(b) Assert.NotNull(b.Image))
            Assert.NotNull(frm.Icon)
        End Using
    End Sub

    ''' <summary>
    ''' Subclass that reaches the protected OnKeyPress; a character counts as typed when the key
    ''' handler leaves Handled false.
    ''' </summary>
    Private Class KeyedTextBox
        Inherits TextBoxEx
        Public Function Typed(ch As Char) As Boolean
            Dim e As New KeyPressEventArgs(ch)
            OnKeyPress(e)
            Return Not e.Handled
        End Function
    End Class

    <Fact>
    Public Sub IntegerModeRefusesThePointThatNumericTakesOnce()
        ' Both modes share the checks in the loop: digits, minus and backspace (ChrW(8)) pass,
        ' while letters, slash and space are refused.
        Using num As New KeyedTextBox With {.TextMode = TextBoxEx.TextModeEnum.Numeric}, int As New KeyedTextBox With {.TextMode = TextBoxEx.TextModeEnum.Integer}
            For Each box In {num, int}
                Assert.True(box.Typed("7"c))
                Assert.True(box.Typed("-"c))
                Assert.True(box.Typed(ChrW(8)))
                Assert.False(box.Typed("a"c))
                Assert.False(box.Typed("/"c))
                Assert.False(box.Typed(" "c))
            Next
            ' Numeric takes a point while the text has none; once the text is "1.5" a second point
            ' is refused, and Integer refuses a point even in an empty box.
            Assert.True(num.Typed("."c))
            num.Text = "1.5"
            Assert.False(num.Typed("."c))
            Assert.False(int.Typed("."c))
        End Using
    End Sub

    <Fact>
    Public Sub NumericModesFormatAndTurnTextIntoZero()
        Using int As New KeyedTextBox With {.TextMode = TextBoxEx.TextModeEnum.Integer, .TextFormat = "#,0"}, normal As New KeyedTextBox With {.TextMode = TextBoxEx.TextModeEnum.Normal}
            ' Setting Text runs through the mode's formatting: "1234567" with "#,0" reads back as
            ' "1,234,567", text that is not a number becomes "0", and with PrintZero off a zero
            ' reads back as "".
            int.Text = "1234567"
            Assert.Equal("1,234,567", int.Text)
            int.Text = "abc"
            Assert.Equal("0", int.Text)
            int.PrintZero = False
            int.Text = "0"
            Assert.Equal("", int.Text)
            ' Normal mode keeps any text as it is given.
            normal.Text = "abc"
            Assert.Equal("abc", normal.Text)
        End Using
    End Sub

    ''' <summary>
    ''' Subclass of the banner form that raises its MouseDown and MouseMove events through the
    ''' protected On methods, which reach the handlers that the form hooks up in New and through
    ''' Handles.
    ''' </summary>
    Private Class DraggedBanner
        Inherits JalsaTro.SensorDog.TweetValralix.frmMain
        Public Sub Drag(button As MouseButtons, fromX As Integer, fromY As Integer, toX As Integer, toY As Integer)
            OnMouseDown(New MouseEventArgs(button, 1, fromX, fromY, 0))
            OnMouseMove(New MouseEventArgs(button, 0, toX, toY, 0))
        End Sub
    End Class

    <Fact>
    Public Sub BannerMovesByTheDragOffset()
        Using frm As New DraggedBanner
            frm.Location = New Point(100, 100)
            ' A left drag from (10,10) to (30,25) is an offset of (20,15), so (100,100) becomes
            ' (120,115); a right-button drag passes neither handler's left-button test and leaves
            ' the form where it is.
            frm.Drag(MouseButtons.Left, 10, 10, 30, 25)
            Assert.Equal(New Point(120, 115), frm.Location)
            frm.Drag(MouseButtons.Right, 0, 0, 50, 50)
            Assert.Equal(New Point(120, 115), frm.Location)
        End Using
    End Sub
End Class
