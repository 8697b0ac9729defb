Imports System.IO
Imports JalsaTro.TempDriver
Imports JalsaTro.TempDriver.Core

''' <summary>
''' xUnit makes a new instance for each test, so the constructor and Dispose bracket every test with
''' a clean set of settings files and a new temporary folder.
''' </summary>
Public Class DriverTests
    Implements IDisposable

    ''' <summary>
    ''' Every process started through Start is kept here so Dispose can kill the ones a test left
    ''' running.
    ''' </summary>
    Private ReadOnly stubs As New List(Of Process)
    Private ReadOnly folder As String = NewTempFolder()

    Public Sub New()
        ' Clears settings files left in the program folder by an earlier run, so each driver
        ' starts from its defaults.
        DeleteSettings()
    End Sub

    Private Sub DeleteSettings()
        DeleteFiles("TextLine.xml", "BeeeTop.xml", "Onshitukun.xml", "SL_USBRH.xml", "LeafPasowanko.xml")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Processes a test already killed are skipped.
        For Each p In stubs.Where(Function(s) Not s.HasExited)
            p.Kill()
        Next
        DeleteSettings()
        Directory.Delete(folder, True)
    End Sub

    ''' <summary>
    ''' Hands back the first line the script prints, which is the port or the device name the test
    ''' then types into the settings.
    ''' </summary>
    Private Function Start(script As String, ParamArray args As String()) As String
        Dim started = StartStub(script, args)
        stubs.Add(started.Process)
        Return started.Output
    End Function

    ''' <summary>Types into the driver's own settings form and presses OK.</summary>
    Private Sub Configure(driver As ITempDriver, ParamArray typed As (Box As String, Text As String)())
        ' Registered before EditConfig because EditConfig shows the settings form modally; the
        ' Idle handler fills the boxes and presses OK while that modal loop runs, and the form is
        ' picked by its title starting with "【".
        WhenShown(Function(f) f.Text.StartsWith("【"), Sub(f)
                                                            For Each t In typed
                                                                Find(Of TextBox)(f, t.Box).Text = t.Text
                                                            Next
                                                            Click(f, "btnOK")
                                                        End Sub)
        driver.EditConfig()
        ' The settings file exists only if OK saved it.
        Assert.True(File.Exists(driver.DefaultConfigFile))
    End Sub

    Private Shared Function Read(driver As ITempDriver) As TempData
        ' Each read goes through a new driver instance, so Init loads the settings that Configure
        ' just wrote.
        driver.Init()
        Return driver.GetTempData()
    End Function

    <Fact>
    Public Sub DriverListHoldsTheFourDriversAndMakesEach()
        Dim infos = TempDriverInfo.GetTempDriverInfo()
        ' Sorting with the ordinal comparer makes the comparison independent of the order the
        ' drivers are found in; the expected array is already in ordinal order.
        Assert.Equal({"Beee現在の状態", "ストロベリーリナックス USBRH", "テキスト読み取り", "温湿くん"}, infos.Select(Function(i) i.DriverName).OrderBy(Function(n) n, StringComparer.Ordinal))
        For Each info In infos
            Assert.NotEqual("", info.Description)
            ' Every listed FullName must build an instance that reports the same DriverName.
            Assert.Equal(info.DriverName, TempDriverInfo.CreateTempDriverInstansByName(info.FullName).DriverName)
        Next
    End Sub

    <Fact>
    Public Sub TextLineReadsTheChosenFileAndZerosWithoutIt()
        Dim data = Path.Combine(folder, "t.txt")
        ' The path is set before the file exists, so the first read shows that a missing file
        ' yields zeros instead of an error.
        Configure(New TextLine, ("txtFile", data))
        Dim missing = Read(New TextLine)
        Assert.Equal({0.0, 0.0}, {missing.Temp, missing.Hum})
        ' The first line is read as temperature and the second as humidity: "22.5" and "48" give
        ' 22.5 and 48.0.
        File.WriteAllLines(data, {"22.5", "48"})
        Dim d = Read(New TextLine)
        Assert.Equal({22.5, 48.0}, {d.Temp, d.Hum})
        Configure(New TextLine, ("txtFile", ""))
        Dim cleared = Read(New TextLine)
        Assert.Equal({0.0, 0.0}, {cleared.Temp, cleared.Hum})
    End Sub

    <Fact>
    Public Sub BeeeTopReadsTheLineOfItsSensorAnewAtEveryRead()
        ' The script serves two sensor readings; setting the sensor number to 2 makes the driver
        ' return the second one, 25.3/45.2.
        Dim port = Start("beee.py", "0", "18.0/60.0", "25.3/45.2")
        Configure(New BeeeTop, ("txtBeeeUrl", "http://127.0.0.1:" & port & "/"), ("txtSensorNum", "2"))
        Dim driver As New BeeeTop
        driver.Init()
        ' more reads than the two connections that the runtime keeps to one host
        For i = 1 To 4
            Dim d = driver.GetTempData()
            Assert.Equal({25.3, 45.2}, {d.Temp, d.Hum})
        Next
        ' The server is stopped and started again on the same port with new readings, so the same
        ' driver instance must fetch 31.5/70.0 instead of a value kept from the earlier reads.
        stubs(0).Kill()
        stubs(0).WaitForExit()
        Start("beee.py", port, "20.0/50.0", "31.5/70.0")
        Dim changed = driver.GetTempData()
        Assert.Equal({31.5, 70.0}, {changed.Temp, changed.Hum})
    End Sub

    <Fact>
    Public Sub BeeeTopThatCannotBeReachedFailsWithItsOwnError()
        ' The script is stopped before configuring, so the URL points at a port where nothing
        ' answers.
        Dim port = Start("beee.py", "0", "18.0/60.0")
        stubs(0).Kill()
        stubs(0).WaitForExit()
        Configure(New BeeeTop, ("txtBeeeUrl", "http://127.0.0.1:" & port & "/"))
        ' Assert.Throws checks the exact type, so the driver must raise a plain Exception carrying
        ' its own message rather than let a network exception through.
        Dim ex = Assert.Throws(Of Exception)(Function() Read(New BeeeTop))
        Assert.Equal("Beeeと正しく通信ができませんでした", ex.Message)
    End Sub

    <Fact>
    Public Sub OnshitukunReadsItsSerialDevice()
        ' The printed line is the device the script answers on, typed in as the COM port.
        Configure(New Onshitukun, ("txtComPort", Start("onshitukun.py", "25.3/45.2")))
        Dim d = Read(New Onshitukun)
        Assert.Equal({25.3, 45.2}, {d.Temp, d.Hum})
    End Sub

    <Fact>
    Public Sub OnshitukunWithoutAnswerFailsWithItsOwnError()
        ' With "--silent" the script gives no reply; only the start of the message is checked, so
        ' more text may follow it.
        Configure(New Onshitukun, ("txtComPort", Start("onshitukun.py", "--silent")))
        Dim ex = Assert.Throws(Of Exception)(Function() Read(New Onshitukun))
        Assert.StartsWith("温湿くんと通信できませんでした", ex.Message)
    End Sub

    <Fact>
    Public Sub UsbrhReadsTheSensorAndLightsItsLedWhileReading()
        ' The environment variables point the USBRH reader at a file holding "23.4 56.7" and at a
        ' log of the commands it sends.
        Dim sensor = Path.Combine(folder, "usbmeter.txt"), log = Path.Combine(folder, "usbmeter.log")
        File.WriteAllText(sensor, "23.4 56.7")
        Environment.SetEnvironmentVariable("USBMETER_SENSOR", sensor)
        Environment.SetEnvironmentVariable("USBMETER_LOG", log)
        ' Nothing is typed; opening the form and pressing OK is enough to write the settings file.
        Configure(New SL_USBRH)
        Dim d = Read(New SL_USBRH)
        Assert.Equal({23.4, 56.7}, {d.Temp, d.Hum})
        ' Only the last four log lines are compared, and they must be these commands in this
        ' order.
        Assert.Equal({"ControlIO USBRH-0 0 1", "ControlIO USBRH-0 0 0", "ControlIO USBRH-0 1 1", "ControlIO USBRH-0 1 0"},
                     File.ReadAllLines(log).Skip(File.ReadAllLines(log).Length - 4))
    End Sub

    <Fact>
    Public Sub LeafPasowankoTestsAndShowsTheChosenDriver()
        Dim port = Start("beee.py", "0", "28.5/61.0")
        Configure(New BeeeTop, ("txtBeeeUrl", "http://127.0.0.1:" & port & "/"))
        Dim shown = AnswerMessageBox()
        ' Both handlers are registered before Edit; the message box opened by the driver test is
        ' modal inside this handler, and the Idle handler from AnswerMessageBox closes it and
        ' keeps its text.
        WhenShown(Of JalsaTro.SensorDog.LeafPasowanko.ConfigEditForm)(
            Sub(f)
                Find(Of ComboBox)(f, "cboTempDriver").SelectedItem = Find(Of ComboBox)(f, "cboTempDriver").Items.Cast(Of TempDriverInfo).Single(Function(i) i.FullName = GetType(BeeeTop).FullName)
                Click(f, "btnDrvTest")
                Click(f, "btnOK")
            End Sub)
        Using frm As New JalsaTro.SensorDog.LeafPasowanko.ConfigEditForm
            frm.Edit()
        End Using
        ' The test dialog prints the humidity as "61", while the main window shows one decimal,
        ' "61.0", from the driver saved with OK.
        Assert.Equal("現在の気温：28.5" & Environment.NewLine & "現在の湿度：61", shown())
        Using frm As New JalsaTro.SensorDog.LeafPasowanko.frmMain
            Assert.Equal("28.5", Find(Of Label)(frm, "lblTemp").Text)
            Assert.Equal("61.0", Find(Of Label)(frm, "lblHum").Text)
        End Using
    End Sub
End Class
