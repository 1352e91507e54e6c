' Runs the built PhileasUpdate.exe as its users do: under mono on the X display, on a new app folder,
' with http_proxy at the update server stand-in, which serves a new folder; xdotool clicks.
Public Class UpdateTests
    Implements IDisposable

    Private ReadOnly appFolder As String = Directory.CreateTempSubdirectory().FullName
    Private ReadOnly served As String = Directory.CreateTempSubdirectory().FullName
    Private ReadOnly phileas As String = Path.Combine(appFolder, "Phileas.accde")
    Private server, program As Process

    ' Starts the stand-in and the program, clicks the button and returns the message box's OK button once it shows.
    Private Function ClickUpdate() As String
        ' Port 0 makes the OS pick a free loopback port. The listener is stopped right away so the
        ' server process can bind that same port, which it receives as its first argument.
        Dim probe As New TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Dim port = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
        server = Process.Start("dotnet", {Path.Combine(AppContext.BaseDirectory, "UpdateServer.dll"), port.ToString(), served})
        Dim exe = Path.Combine(AppContext.BaseDirectory, "../../../../../src/bin/Debug/net48/PhileasUpdate.exe")
        Dim start As New ProcessStartInfo("mono", {exe, appFolder})
        start.Environment("MONO_IOMAP") = "all"
        ' The program's HTTP requests go through this proxy, so the server gets proxy-form targets
        ' and maps only their path to files under served.
        start.Environment("http_proxy") = "http://127.0.0.1:" & port
        program = Process.Start(start)
        ' With --sync, xdotool waits until a window with exactly this title exists, and its first
        ' printed window id becomes form.
        Dim form = XDoTool("search", "--sync", "--name", "^Phileas Update$")
        ' The coordinates 130,140 are relative to the form's top-left corner.
        XDoTool("mousemove", "--window", form, "130", "140", "click", "1")
        Return XDoTool("search", "--sync", "--name", "^OK$")
    End Function

    Private Shared Function XDoTool(ParamArray args As String()) As String
        Using run = Process.Start(New ProcessStartInfo("xdotool", args) With {.RedirectStandardOutput = True})
            ' Output is read asynchronously before waiting so a full pipe cannot stall xdotool.
            ' After 30 s it is killed, and only the first output line is returned.
            Dim output = run.StandardOutput.ReadToEndAsync()
            If Not run.WaitForExit(30000) Then run.Kill()
            Return output.Result.Split(vbLf)(0)
        End Using
    End Function

    <Fact>
    Public Sub ClickReplacesPhileasWithTheServedUpdate()
        File.WriteAllText(phileas, "old")
        File.WriteAllText(Path.Combine(appFolder, "Phileas_alt.accde"), "stale")
        File.WriteAllText(Path.Combine(appFolder, "Phileas_tmp.accde"), "stale")
        ' Byte(99999) gives 100000 random bytes, because the upper bound is inclusive.
        Dim update = New Byte(99999) {}
        Random.Shared.NextBytes(update)
        ' The server answers a request for /update/Phileas_alt.accde with these bytes.
        File.WriteAllBytes(Directory.CreateDirectory(Path.Combine(served, "update")).FullName & "/Phileas_alt.accde", update)
        Dim ok = ClickUpdate()
        Assert.Equal(update, File.ReadAllBytes(phileas))
        Assert.Equal({phileas}, Directory.GetFiles(appFolder))
        XDoTool("mousemove", "--window", ok, "5", "5", "click", "1")
        Assert.True(program.WaitForExit(30000))
    End Sub

    <Fact>
    Public Sub FailedDownloadLeavesPhileasAndTheWindow()
        File.WriteAllText(phileas, "old")
        XDoTool("mousemove", "--window", ClickUpdate(), "5", "5", "click", "1")
        ' Nothing is served here, so the server answers 404. The window is expected to stay open
        ' and phileas to keep "old".
        Assert.False(program.WaitForExit(3000))
        Assert.Equal("old", File.ReadAllText(phileas))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Either process may be Nothing if the test stopped before starting it.
        For Each started In {program, server}
            If started IsNot Nothing AndAlso Not started.HasExited Then started.Kill()
        Next
        Directory.Delete(appFolder, True)
        Directory.Delete(served, True)
    End Sub
End Class
