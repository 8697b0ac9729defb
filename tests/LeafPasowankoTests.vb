Imports System.IO
Imports JalsaTro.SensorDog.LeafPasowanko
Imports Heat = JalsaTro.SensorDog.LeafPasowanko.clsHeat.Heat

Public Class LeafPasowankoTests
    Implements IDisposable

    ''' <summary>
    ''' Calling Dispose here removes files an earlier run left behind, so each test starts with no
    ''' temp.txt and no saved settings.
    ''' </summary>
    Public Sub New()
        Dispose()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' temp.txt in the program folder is the file the main window reads when no settings file
        ' exists, as the first test relies on.
        DeleteFiles("temp.txt", "LeafPasowanko.xml", "TextLine.xml")
    End Sub

    Private Sub WriteTemp(temp As String, hum As String)
        ' Two lines: temperature first, humidity second.
        File.WriteAllLines(Path.Combine(ProgramDir, "temp.txt"), {temp, hum})
    End Sub

    <Fact>
    Public Sub MainWindowShowsTheValuesOfTheTextFile()
        WriteTemp("31.5", "70")
        Using frm As New frmMain
            frm.Show()
            Assert.Equal("31.5", Find(Of Label)(frm, "lblTemp").Text)
            ' The file holds "70", but the label always shows one decimal.
            Assert.Equal("70.0", Find(Of Label)(frm, "lblHum").Text)
            ' 83.6 is 0.81×31.5 + 0.01×70×(0.99×31.5 − 14.3) + 46.3 = 83.63 rounded to one
            ' decimal; the same formula gives 65.25 for 20 °C and 50 %.
            Assert.Equal("83.6", Find(Of Label)(frm, "lblDiscomfortindex").Text)
            Assert.Equal("暑くて汗が出る", Find(Of Label)(frm, "lbllblDiscomfortMsg").Text)
            Assert.StartsWith("温度31.5℃ 湿度70.0% 熱射病の可能性がある", Find(Of Label)(frm, "lblHeatMessage").Text)
            Assert.True(Find(Of Button)(frm, "btnInput").Visible)
            Assert.NotNull(Find(Of PictureBox)(frm, "picValralix").Image)
        End Using
    End Sub

    <Fact>
    Public Sub InputDialogWritesTheFileAndTheWindowShowsItAtOnce()
        Using frm As New frmMain
            frm.Show()
            ' With no temp.txt the window shows zero.
            Assert.Equal("0.0", Find(Of Label)(frm, "lblTemp").Text)
            ' Registered before the click because frmInput opens modally; Click returns only after
            ' the dialog closes, so the asserts below see the written file and the refreshed
            ' labels.
            WhenShown(Of frmInput)(Sub(f)
                                       Find(Of TextBox)(f, "txtTemp").Text = "25.5"
                                       Find(Of TextBox)(f, "txtHum").Text = "40"
                                       Click(f, "btnOK")
                                   End Sub)
            Click(frm, "btnInput")
            Assert.Equal({"25.5", "40"}, File.ReadAllLines(Path.Combine(ProgramDir, "temp.txt")))
            Assert.Equal("25.5", Find(Of Label)(frm, "lblTemp").Text)
            Assert.Equal("40.0", Find(Of Label)(frm, "lblHum").Text)
            ' After the dialog the window must be enabled again and able to open the dialog a
            ' second time; this time the handler only closes it.
            Assert.True(frm.Enabled)
            Dim again = False
            WhenShown(Of frmInput)(Sub(f)
                                       again = True
                                       f.Close()
                                   End Sub)
            Click(frm, "btnInput")
            Assert.True(again)
        End Using
    End Sub

    <Fact>
    Public Sub DriverErrorShowsTheProgramsMessage()
        ' Contents that are not numbers make reading fail.
        WriteTemp("warm", "wet")
        Dim shown = AnswerMessageBox()
        Using frm As New frmMain
            ' The error box appears while the form is being constructed, before any Show, so
            ' AnswerMessageBox is set up first.
            Assert.StartsWith("実行中にエラーが発生しました。", shown())
        End Using
    End Sub

    ''' <summary>
    ''' The handler is queued before Edit because Edit shows the form modally; ok chooses between
    ''' pressing OK and closing without saving.
    ''' </summary>
    Private Sub EditSettings(change As Action(Of ConfigEditForm), ok As Boolean)
        WhenShown(Of ConfigEditForm)(Sub(f)
                                         change(f)
                                         If ok Then Click(f, "btnOK") Else f.Close()
                                     End Sub)
        Using frm As New ConfigEditForm
            frm.Edit()
        End Using
    End Sub

    <Fact>
    Public Sub SettingsSavedWithOkComeBackAndAreUsed()
        Dim thresholds As New List(Of Object)
        EditSettings(Sub(f)
                         ' The threshold choices are copied out before one of them is selected.
                         thresholds.AddRange(Find(Of ComboBox)(f, "cboThreshold").Items.Cast(Of Object))
                         Find(Of TextBox)(f, "txtInterval").Text = "5"
                         Find(Of TextBox)(f, "txtTwitterMsg").Text = "[温度]/[湿度]"
                         Find(Of ComboBox)(f, "cboThreshold").SelectedItem = Heat.熱疲労の可能性があるこの場合適切な処置が行われないとやがて熱射病へと移行する
                         Find(Of TextBox)(f, "txtOsiraseTimerMinute").Text = "15"
                         Find(Of CheckBox)(f, "chkTwitterDisable").Checked = False
                     End Sub, True)
        ' The out-of-range and "none" values are left out of the list, leaving four thresholds.
        Assert.DoesNotContain(Heat.測定範囲外, thresholds)
        Assert.DoesNotContain(Heat.特に無し, thresholds)
        Assert.Equal(4, thresholds.Count)

        Dim c = Config.LoadConfig()
        Assert.Equal(5, c.IntervalSec)
        Assert.Equal("[温度]/[湿度]", c.TwitterMessage)
        Assert.Equal(Heat.熱疲労の可能性があるこの場合適切な処置が行われないとやがて熱射病へと移行する, c.Threshold)
        Assert.Equal(15, c.OsiraseTimerMinute)
        Assert.False(c.DisableTwitter)
        ' The driver was never chosen in the form, yet the saved settings name the text driver.
        Assert.Equal("JalsaTro.TempDriver.TextLine", c.TempDriverFullName)

        WriteTemp("20", "50")
        Using frm As New frmMain
            ' The message template "[温度]/[湿度]" comes out as "20.0/50.0 ", so the placeholders are
            ' replaced by the one-decimal values from temp.txt.
            Assert.StartsWith("20.0/50.0 ", Find(Of Label)(frm, "lblHeatMessage").Text)
        End Using
    End Sub

    <Fact>
    Public Sub SettingsClosedWithoutOkSaveNothing()
        EditSettings(Sub(f) Find(Of TextBox)(f, "txtInterval").Text = "5", False)
        ' Closing without OK writes no file, and loading falls back to the 60 s interval.
        Assert.False(File.Exists(Config.DefaultXmlFileNameFullPath))
        Assert.Equal(60, Config.LoadConfig().IntervalSec)
    End Sub

    <Fact>
    Public Sub SettingsRefuseLettersInTheIntegerBoxesAndShowAbout()
        ' typed starts as True, so the later False shows the key handler really ran and refused
        ' the letter.
        Dim typed As Boolean = True
        Dim about As String = Nothing
        WhenShown(Of InfoForm)(Sub(f)
                                   about = Find(Of Label)(f, "lblName").Text & " " & Find(Of Label)(f, "lblVersion").Text
                                   Click(f, "btnClose")
                               End Sub)
        EditSettings(Sub(f)
                         Dim e As New KeyPressEventArgs("x"c)
                         Dim box = Find(Of TextBox)(f, "txtInterval")
                         ' OnKeyPress is protected, so it is called through reflection on the
                         ' box's own type.
                         box.GetType().GetMethod("OnKeyPress", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(box, {e})
                         typed = Not e.Handled
                         ' The About button opens InfoForm modally, where the handler registered
                         ' above reads the name and version and closes it.
                         Click(f, "btnAbout")
                     End Sub, False)
        Assert.False(typed)
        Assert.Equal("リーフパソわんこ Version 1.0.0.0", about)
    End Sub

    Private Shared Function Rate(celsius As Double, humidity As Double) As clsHeat
        Return New clsHeat With {.Celsius = celsius, .Humidity = humidity}
    End Function

    <Fact>
    Public Sub DiscomfortIndexAndItsBands()
        ' The last argument compares to six decimals.
        Assert.Equal(65.25, Rate(20, 50).Discomfortindex, 6)
        ' One reading per band, ordered from coldest to hottest, matched against the messages in
        ' the same order.
        Dim bands = {Rate(10, 50), Rate(15, 50), Rate(18, 50), Rate(20, 50), Rate(24, 50), Rate(27, 60), Rate(31.5, 70), Rate(35, 80)}
        Assert.Equal({"寒い", "肌寒い", "何も感じない", "快い", "暑くない", "やや暑い", "暑くて汗が出る", "暑くてたまらない"},
                     bands.Select(Function(h) h.DiscomfortMessage).ToArray())
    End Sub

    <Fact>
    Public Sub HeatBandsChangeWhereTheHeatIndexCrossesItsEdges()
        ' Heat index table: 90 F at 50 % reads 95 F.
        Assert.Equal(35.0, Rate(32.2222, 50).HeatIndex, 0)
        ' The sweep from 20 to 60 °C at 45 % expects the band to be 特に無し plus the number of edges
        ' the heat index has reached; an index of 35 has passed 27 and 32, giving 特に無し + 2, so the
        ' Heat values must follow each other in this order.
        Dim edges = {27.0, 32.0, 41.0, 54.0}
        For t As Double = 20 To 60 Step 0.05
            Dim h = Rate(t, 45)
            Dim expected As Heat = Heat.特に無し + edges.Count(Function(edge) h.HeatIndex >= edge)
            Assert.Equal(expected, h.HeatMessageIndex)
        Next
        ' A reading of 0 °C and 0 % has no warning.
        Assert.Equal(Heat.特に無し, Rate(0, 0).HeatMessageIndex)
        Assert.Equal("長時間の活動による疲労蓄積に注意してください", Rate(28, 40).HeatMessage)
    End Sub

    <Fact>
    Public Sub ReadingsTheIndexCannotRateAreOutOfRange()
        ' Humidity above 100 or below 0, and a temperature that is NaN, can't be rated.
        Assert.Equal(Heat.測定範囲外, Rate(30, 120).HeatMessageIndex)
        Assert.Equal(Heat.測定範囲外, Rate(30, -1).HeatMessageIndex)
        Assert.Equal(Heat.測定範囲外, Rate(Double.NaN, 50).HeatMessageIndex)
    End Sub
End Class
