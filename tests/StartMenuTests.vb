Imports System.IO
Imports System.Net
Imports JalsaTro.SensorDog.RaldeZo

Public Class StartMenuTests
    Implements IDisposable

    Private ReadOnly site As String = NewTempFolder()
    Private ReadOnly server As Process
    Private ReadOnly versionFile As String = Path.Combine(ProgramDir, "Version")

    Public Sub New()
        Directory.CreateDirectory(Path.Combine(site, "html", "pasowanko", "update"))
        File.WriteAllText(Path.Combine(site, "html", "pasowanko", "update", "copyright.txt"), "(C) JalsaTro")
        WriteLocalVersion()
        Dim started = StartStub("site.py", site)
        server = started.Process
        ' The script prints its port, and the default proxy sends the program's web requests to
        ' it.
        WebRequest.DefaultWebProxy = New WebProxy("127.0.0.1", CInt(started.Output))
        ' Removing the local copy makes starting the menu download it.
        DeleteFiles("copyright.txt")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not server.HasExited Then server.Kill()
        ' Restores a proxy with no address for later tests.
        WebRequest.DefaultWebProxy = New WebProxy()
        Directory.Delete(site, True)
        ' The Version file is written back because one test deletes it.
        WriteLocalVersion()
        DeleteFiles("copyright.txt")
    End Sub

    ''' <summary>The Version file as the build ships it.</summary>
    Private Sub WriteLocalVersion()
        ' Two lines: version, then date.
        File.WriteAllText(versionFile, "1.0.0" & vbCrLf & "2026/12/15" & vbCrLf)
    End Sub

    Private Sub SiteVersion(version As String, day As String)
        File.WriteAllText(Path.Combine(site, "html", "pasowanko", "update", "version"), version & vbCrLf & day)
    End Sub

    ''' <summary>
    ''' The message box opens modally inside the click; its text is read after the form is disposed.
    ''' </summary>
    Private Function CheckVersion() As String
        Dim shown = AnswerMessageBox()
        Using frm As New frmMain
            frm.Show()
            Click(frm, "btnVerCheck")
        End Using
        Return shown()
    End Function

    <Fact>
    Public Sub StartDownloadsTheMissingCopyrightFile()
        Using frm As New frmMain
            frm.Show()
        End Using
        Assert.Equal("(C) JalsaTro", File.ReadAllText(Path.Combine(ProgramDir, "copyright.txt")))
    End Sub

    <Fact>
    Public Sub StartIgnoresAFailedDownload()
        ' With the server stopped the download fails, and the menu must still open without writing
        ' the file.
        server.Kill()
        server.WaitForExit()
        Using frm As New frmMain
            frm.Show()
        End Using
        Assert.False(File.Exists(Path.Combine(ProgramDir, "copyright.txt")))
    End Sub

    <Fact>
    Public Sub VersionCheckFindsANewerDate()
        SiteVersion("1.0.1", "2027/01/10")
        ' The site's date of 2027/01/10 is later than the local 2026/12/15, so an update is
        ' reported with the site's version number.
        Assert.Equal("新しいバージョンが公開されています。" & Environment.NewLine & "現在公開中の最新バージョンは1.0.1です", CheckVersion())
    End Sub

    <Fact>
    Public Sub VersionCheckWithTheSameDateFindsNoUpdate()
        SiteVersion("1.0.0", "2026/12/15")
        ' Equal dates mean no update.
        Assert.Equal("更新はありませんでした。", CheckVersion())
    End Sub

    <Fact>
    Public Sub VersionCheckReportsAnUnreachableSite()
        server.Kill()
        server.WaitForExit()
        Dim message = CheckVersion()
        Assert.Contains("通信中にエラーが発生しました。", message)
        ' The error message must hold a non-empty fifth line.
        Assert.NotEqual("", message.Split({Environment.NewLine}, StringSplitOptions.None)(4))
    End Sub

    <Fact>
    Public Sub VersionCheckWithoutTheLocalFileAsksToReinstall()
        SiteVersion("1.0.1", "2027/01/10")
        ' Without the local Version file the check asks for a reinstall.
        File.Delete(versionFile)
        Assert.Contains("構成ファイルの一部が見つかりません。", CheckVersion())
    End Sub

    <Fact>
    Public Sub LaunchButtonStartsItsProgramWithItsArguments()
        Dim bin = Path.Combine(ProgramDir, "bin")
        Directory.CreateDirectory(bin)
        ' The script is copied in as bin/SensorMouse.exe and made executable with chmod, so the
        ' launch button starts it.
        File.Copy(Path.Combine(RepoDir, "stubs", "launched.py"), Path.Combine(bin, "SensorMouse.exe"), True)
        File.Delete(Path.Combine(bin, "launched.log"))
        Process.Start("chmod", "+x " & Path.Combine(bin, "SensorMouse.exe")).WaitForExit()
        Using frm As New frmMain
            frm.Show()
            Click(frm, "btnMouseConf")
            ' The menu stays visible after launching.
            Assert.True(frm.Visible)
        End Using
        ' The program runs on its own, so the test waits up to 30 s for its log, which must show
        ' it was started with "/s".
        Assert.True(WaitForFile(Path.Combine(bin, "launched.log")))
        Assert.Equal("SensorMouse.exe /s", File.ReadAllText(Path.Combine(bin, "launched.log")).Trim())
    End Sub
End Class
