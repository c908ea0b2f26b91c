Public Class UpdaterTests
    Implements IDisposable

    Const MainProgram As String = "Populous Value Studio 2012.exe"

    <Fact>
    Public Sub FormLoadsAndSplitsWords()
        Using form As New Form1()
            Assert.Equal("Client Updating...", form.Text)
            Assert.Equal("b", form.wordquest(",", "a,b,c", 1))
            Assert.Null(form.wordquest(",", "a,b,c", 3))
        End Using
    End Sub

    <Fact>
    Public Sub NewVersionReplacesOldFilesAndStartsUnpackedProgram()
        Dim run = RunUpdater("2.0", "1.0", True, "Online old.exe", "Online update.exe", "update.zip")
        For Each name In {"Online old.exe", "Online update.exe", "update.zip"}
            Assert.False(File.Exists(Path.Combine(run.App, name)), name)
        Next
        Assert.Equal(400 * 1024, New FileInfo(Path.Combine(run.App, MainProgram)).Length)
        Assert.Contains("runs in " & run.App, run.Output)
        Assert.Contains("/releases/PopVals/update.zip", run.Requests)
    End Sub

    <Fact>
    Public Sub SameVersionStartsInstalledProgramWithoutDownload()
        Dim run = RunUpdater("2.0", "2.0", True)
        Assert.Contains("runs in " & run.App, run.Output)
        Assert.Contains("/releases/PopVals/version.php", run.Requests)
        Assert.DoesNotContain("update.zip", run.Requests)
    End Sub

    ' No version on the server, or one but no update.zip: the installed program stays, and the updater ends after the message,
    ' without asking for the download when it could not read the version.
    <Theory>
    <InlineData(Nothing)>
    <InlineData("2.0")>
    Public Sub FailedUpdateKeepsInstalledProgramAndEnds(served As String)
        Dim run = RunUpdater(served, "1.0", False)
        Assert.True(run.Ended)
        Assert.True(File.Exists(Path.Combine(run.App, MainProgram)))
        Assert.DoesNotContain("runs in", run.Output)
        Assert.Equal(served IsNot Nothing, run.Requests.Contains("update.zip"))
    End Sub

    ' Runs the updater in a new folder, with the test's build output (the stand-in main program among it) and
    ' the given leftovers, against the stand-in update server serving a version and, if zip, an update.zip holding
    ' the main program padded to the size the check expects; with no version served, no version.php. The
    ' installed version goes into a registry under a new HOME, so the user's own stays as it was. Presses Enter on
    ' each message box. Returns the folder, whether the updater ended by itself and what it and the server printed.
    Private Function RunUpdater(served As String, installed As String, zip As Boolean, ParamArray leftovers As String()) As (App As String, Ended As Boolean, Output As String, Requests As String)
        Dim bin = AppDomain.CurrentDomain.BaseDirectory
        Dim app = Directory.CreateDirectory(Path.Combine(root, "app")).FullName
        For Each file In Directory.GetFiles(bin)
            IO.File.Copy(file, Path.Combine(app, Path.GetFileName(file)))
        Next
        For Each name In leftovers
            File.WriteAllText(Path.Combine(app, name), "")
        Next
        Dim releases = Directory.CreateDirectory(Path.Combine(root, "server", "releases", "PopVals")).FullName
        If served IsNot Nothing Then File.WriteAllText(Path.Combine(releases, "version.php"), served)
        Dim zipped = Directory.CreateDirectory(Path.Combine(root, "zip")).FullName
        File.Copy(Path.Combine(bin, MainProgram), Path.Combine(zipped, MainProgram))
        Using padded = File.OpenWrite(Path.Combine(zipped, MainProgram))
            padded.SetLength(400 * 1024)
        End Using
        If zip Then Call New ICSharpCode.SharpZipLib.Zip.FastZip().CreateZip(Path.Combine(releases, "update.zip"), zipped, False, "")
        Dim key = Directory.CreateDirectory(Path.Combine(root, "home", ".mono", "registry", "CurrentUser", "software", "exampledev", "pop game vals")).FullName
        File.WriteAllText(Path.Combine(key, "values.xml"), "<values><value name=""Version"" type=""string"">" & installed & "</value></values>")

        Dim probe As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        probe.Start()
        Dim port = CType(probe.LocalEndpoint, Net.IPEndPoint).Port
        probe.Stop()
        Dim server = StartMono(bin, port, "UpdateServer.exe", port.ToString(), Path.Combine(root, "server"))
        Dim ended As Boolean, output As String
        Try
            server.StandardOutput.ReadLine()
            Dim updater = StartMono(app, port, "DorneNor.exe")
            For wait = 1 To 30
                ended = updater.WaitForExit(1000)
                If ended Then Exit For
                Process.Start("xdotool", "search --name ^DorneNor$ windowfocus key Return").WaitForExit()
            Next
            If Not ended Then updater.Kill()
            output = updater.StandardOutput.ReadToEnd()
        Finally
            server.Kill()
        End Try
        Return (app, ended, output, server.StandardOutput.ReadToEnd())
    End Function

    Private Function StartMono(folder As String, port As Integer, ParamArray args As String()) As Process
        Dim info As New ProcessStartInfo("mono", String.Join(" ", args.Select(Function(arg) """" & arg & """"))) With {
            .WorkingDirectory = folder, .UseShellExecute = False, .RedirectStandardOutput = True}
        info.EnvironmentVariables("HOME") = Path.Combine(root, "home")
        info.EnvironmentVariables("http_proxy") = "http://127.0.0.1:" & port
        Return Process.Start(info)
    End Function

    Private ReadOnly root As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(root, True)
    End Sub
End Class
