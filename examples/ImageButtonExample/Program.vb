Imports JalsaTro.ImageButton

''' <summary>
''' Shows ImageButtonCtl: one button with its own hover, pressed and disabled images, one that
''' tints its normal image (IsAutoButtonImage), both with magenta as the transparent colour.
''' Clicks (mouse or Space) are counted; the check box disables both buttons.
''' </summary>
Module Program

    ''' <summary>A round button of the given colour on a magenta background.</summary>
    Private Function Art(colour As Color, caption As String) As Bitmap
        Dim bmp As New Bitmap(96, 96)
        Using g = Graphics.FromImage(bmp)
            g.Clear(Color.Magenta)
            g.FillEllipse(New SolidBrush(colour), 4, 4, 88, 88)
            g.DrawString(caption, SystemFonts.DefaultFont, Brushes.White, 22, 40)
        End Using
        Return bmp
    End Function

    <STAThread()>
    Sub Main()
        Dim frm As New Form With {.Text = "ImageButtonCtl", .ClientSize = New Size(260, 170), .BackColor = Color.LightYellow}
        Dim own As New ImageButtonCtl With {.Location = New Point(20, 20), .Size = New Size(96, 96), .TransparencyKeyColor = Color.Magenta,
            .NormalImage = Art(Color.SteelBlue, "normal"), .HoverImage = Art(Color.SeaGreen, "hover"),
            .PressedImage = Art(Color.DarkRed, "pressed"), .DisabledImage = Art(Color.Gray, "disabled")}
        Dim tinted As New ImageButtonCtl With {.Location = New Point(140, 20), .Size = New Size(96, 96), .TransparencyKeyColor = Color.Magenta,
            .NormalImage = Art(Color.DarkOrange, "auto"), .IsAutoButtonImage = True}
        Dim clicks As New Label With {.Location = New Point(20, 125), .AutoSize = True, .Text = "Clicks: 0"}
        Dim disable As New CheckBox With {.Location = New Point(20, 143), .AutoSize = True, .Text = "Disabled"}
        Dim count As Integer = 0
        AddHandler own.Click, Sub()
                                  count += 1
                                  clicks.Text = "Clicks: " & count & " (own images)"
                              End Sub
        AddHandler tinted.Click, Sub()
                                     count += 1
                                     clicks.Text = "Clicks: " & count & " (tinted)"
                                 End Sub
        AddHandler disable.CheckedChanged, Sub()
                                               own.Enabled = Not disable.Checked
                                               tinted.Enabled = Not disable.Checked
                                           End Sub
        frm.Controls.AddRange({own, tinted, clicks, disable})
        Application.Run(frm)
    End Sub

End Module
