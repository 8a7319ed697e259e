' Each test runs the built SYSUPDATE.exe as a user does: mono under Xvfb, in a folder of its own, against the
' update folder's stand-in stubs/update (served by python3 -m http.server on a free loopback port), with a time bound.
Public Class UpdateRunTests
    Implements IDisposable

    Private Shared ReadOnly Root As String = Path.GetFullPath(Path.Combine(AppContext.BaseDirectory, "..", "..", "..", "..", ".."))
    Private Shared ReadOnly Served As String = Path.Combine(Root, "stubs", "update")
    Private Const MainProgram As String = "TELROBEX-MIS-SYS"
    Private ReadOnly Folder As String = Directory.CreateTempSubdirectory("sysupdate").FullName

    Private Function RunUpdater(Optional target As String = Nothing) As Integer
        Dim build = Path.Combine(Root, "src", "bin", New DirectoryInfo(AppContext.BaseDirectory).Parent.Name, "net48")
        For Each built In Directory.GetFiles(build)
            File.Copy(built, Path.Combine(Folder, Path.GetFileName(built)))
        Next
        Dim serverStart As New ProcessStartInfo("python3", {"-u", "-m", "http.server", "--bind", "127.0.0.1", "--directory", Served, "0"}) With {
            .RedirectStandardOutput = True, .RedirectStandardError = True}
        Using server = Process.Start(serverStart)
            Try
                server.BeginErrorReadLine()
                ' "Serving HTTP on 127.0.0.1 port N (http://127.0.0.1:N/) ..."
                Dim serving = server.StandardOutput.ReadLine()
                ' Without -noreset (Xvfb resets when a client leaves), Mono at times found no display here.
                Dim updaterStart As New ProcessStartInfo("xvfb-run", {"-a", "-s", "-noreset", "mono", "SYSUPDATE.exe"}) With {.WorkingDirectory = Folder}
                updaterStart.Environment("MONO_IOMAP") = "all"
                updaterStart.Environment("SYS_UPDATE_TARGET") = If(target, serving.Split("("c, ")"c)(1))
                Using updater = Process.Start(updaterStart)
                    If Not updater.WaitForExit(60000) Then
                        updater.Kill(True)
                        Throw New TimeoutException("SYSUPDATE did not end within a minute")
                    End If
                    Return updater.ExitCode
                End Using
            Finally
                server.Kill()
            End Try
        End Using
    End Function

    <Fact>
    Public Sub StartEndsTheRunningMainProgram()
        ' Mono names managed processes mono-sgen, so the running main program is a native one under its name.
        Dim copy = Path.Combine(Folder, MainProgram)
        File.Copy("/bin/sleep", copy)
        Using running = Process.Start(copy, "120")
            RunUpdater()
            Dim ended = running.WaitForExit(5000)
            If Not ended Then running.Kill()
            Assert.True(ended)
        End Using
    End Sub

    <Fact>
    Public Sub MissingFilesAreFetchedAndPresentFilesKept()
        Dim present = {"CefSharp.dll", "icudtl.dat", "TelerikCommon.dll"}
        For Each name In present
            File.WriteAllText(Path.Combine(Folder, name), "own " & name)
        Next
        RunUpdater()
        For Each name In present
            Assert.Equal("own " & name, File.ReadAllText(Path.Combine(Folder, name)))
        Next
        Dim fetched = Directory.GetFiles(Served, "*", SearchOption.AllDirectories).Where(Function(f) Not present.Contains(Path.GetFileName(f))).ToArray()
        ' stubs/update holds 44 files, 55 locales/*.pak and the main program's exe.
        Assert.Equal(100 - present.Length, fetched.Length)
        For Each file In fetched
            Assert.Equal(IO.File.ReadAllBytes(file), IO.File.ReadAllBytes(Path.Combine(Folder, Path.GetRelativePath(Served, file))))
        Next
    End Sub

    <Fact>
    Public Sub MainProgramIsReplacedAndStartedAndUpdaterEnds()
        Dim exe = Path.Combine(Folder, MainProgram & ".exe")
        File.WriteAllText(exe, "old main program")
        Directory.CreateDirectory(Path.Combine(Folder, "locales"))
        Assert.Equal(0, RunUpdater())
        Assert.Equal(File.ReadAllBytes(Path.Combine(Served, MainProgram & ".exe")), File.ReadAllBytes(exe))
        Dim log = Path.Combine(Folder, MainProgram & ".log")
        Dim waited = Stopwatch.StartNew()
        Do Until File.Exists(log) OrElse waited.Elapsed.TotalSeconds > 10
            Threading.Thread.Sleep(100)
        Loop
        Assert.Equal(MainProgram & " started", File.ReadAllText(log).Trim())
    End Sub

    <Fact>
    Public Sub MainProgramIsKeptWhenItsDownloadFails()
        ' Every other file is present, so the main program is the only fetch; nothing listens on port 1.
        For Each file In Directory.GetFiles(Served, "*", SearchOption.AllDirectories)
            Dim copy = Path.Combine(Folder, Path.GetRelativePath(Served, file))
            Directory.CreateDirectory(Path.GetDirectoryName(copy))
            IO.File.Copy(file, copy)
        Next
        Dim exe = Path.Combine(Folder, MainProgram & ".exe")
        IO.File.WriteAllText(exe, "old main program")
        RunUpdater("http://127.0.0.1:1/")
        Assert.Equal("old main program", IO.File.ReadAllText(exe))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(Folder, True)
    End Sub
End Class
