' Runs the built autoupdater.exe with mono under Xvfb (DISPLAY is set by xvfb-run), in a
' temporary app folder and home, against the stand-in update server in stubs/, and answers
' its dialogs with xdotool as a user would. The updater trusts the server's certificate
' through the temporary home's Mono certificate store.
Public Class UpdaterTests
    Implements IDisposable

    Const Question As String = "Updating Fentenor Deskcom"
    ''' <summary>
    ''' Root is the nearest ancestor of the test's base directory that holds stubs/serve.sh, and the
    ''' bin folder and served files are found from it.
    ''' </summary>
    Shared ReadOnly Root As String = FindRoot(AppDomain.CurrentDomain.BaseDirectory)
    Shared ReadOnly Served As String = Path.Combine(Root, "stubs", "updateserver", "Deskcom")
    ''' <summary>
    ''' The "N" format gives 32 hex digits without hyphens, so each test instance gets its own
    ''' folder, which Dispose deletes.
    ''' </summary>
    ReadOnly tmp As String = Path.Combine(Path.GetTempPath(), "autoupdater-test-" & Guid.NewGuid().ToString("N"))
    ''' <summary>
    ''' The trailing slash lets later code build paths with &amp;, e.g. app &amp; "DeskCom.exe", and
    ''' makes the Dispose match on command lines stop at this folder.
    ''' </summary>
    ReadOnly app As String = Path.Combine(tmp, "app") & "/"
    ReadOnly config As String = Path.Combine(tmp, "home", ".config")
    ''' <summary>
    ''' Server stderr lines arrive on a reader thread while Requests reads them on the test thread,
    ''' so both sides lock this list.
    ''' </summary>
    ReadOnly log As New List(Of String)
    Dim server As Process

    ''' <summary>
    ''' Trimming first makes each pass climb one level: "/a/b/" becomes "/a/b", whose parent is
    ''' "/a". Without the trim, GetDirectoryName("/a/b/") returns "/a/b" and the loop makes no
    ''' progress.
    ''' </summary>
    Shared Function FindRoot(d As String) As String
        Do Until File.Exists(Path.Combine(d, "stubs", "serve.sh"))
            d = Path.GetDirectoryName(d.TrimEnd("/"c))
        Loop
        Return d
    End Function

    Sub New()
        ' Every test except the unreachable one listens on 443 itself, so a leftover listener
        ' would make the tests fail.
        Assert.False(PortOpen(), "port 443 is taken: stop the stand-in server before the tests")
        Directory.CreateDirectory(app)
        Directory.CreateDirectory(Path.Combine(config, "Deskcom"))
        ' The bar's own files are left out, so the only DeskCom.exe the updater sees is the marker
        ' written below.
        For Each f In Directory.GetFiles(Path.Combine(Root, "bin"))
            If Not Path.GetFileName(f).StartsWith("DeskCom") Then File.Copy(f, app & Path.GetFileName(f))
        Next
        ' The text "old bar" lets a test tell whether the download replaced the file.
        File.WriteAllText(app & "DeskCom.exe", "old bar")
        File.WriteAllText(Path.Combine(config, "Deskcom", "version.txt"), "143")
    End Sub

    <Fact>
    Sub NewerVersionAcceptedShowsChangelogAndReplacesTheBar()
        StartServer()
        Dim p = StartUpdater()
        ' The id returned here is used later to focus the box before pressing Return.
        Dim box = WaitWindow(Question)
        ' The changelog was fetched for the info box, and the form is up beside the question.
        Assert.Contains(Requests(), Function(r) r.Contains("/Deskcom/info.txt"))
        Assert.NotEqual("", Window("Deskcom Autoupdater"))
        AcceptAndExpectTheNewBar(p, box)
    End Sub

    <Fact>
    Sub SlowAnswerIsNoTimeout()
        StartServer()
        Dim p = StartUpdater()
        Dim box = WaitWindow(Question)
        ' The connection timeout is 100 ticks of one second; the server has answered.
        Dim sw = Stopwatch.StartNew()
        ' Running 5 seconds past the 100 second timeout shows that the timeout did not fire while
        ' the question was open.
        Do While sw.Elapsed.TotalSeconds < 105
            Assert.False(p.HasExited, "the updater closed while asking")
            Assert.Equal("", Window("Fail to Update"))
            Threading.Thread.Sleep(1000)
        Loop
        AcceptAndExpectTheNewBar(p, box)
    End Sub

    <Fact>
    Sub FailedDownloadKeepsTheOldBar()
        StartServer()
        Dim p = StartUpdater()
        Dim box = WaitWindow(Question)
        ' The server is killed only after the question appears, so the version check has already
        ' succeeded and just the download fails.
        server.Kill()
        server.WaitForExit()
        Xdo("windowfocus " & box & " key Return sleep 2")
        ' The download error, not the connection problem of the version check.
        Xdo("windowfocus " & WaitWindow("autoupdater") & " key Return")
        WaitFor(Function() p.HasExited, "the updater did not close")
        Assert.Equal("old bar", File.ReadAllText(app & "DeskCom.exe"))
    End Sub

    <Fact>
    Sub SameVersionClosesWithoutQuestion()
        StartServer()
        ' Copying the served version.txt over the installed one makes the two versions equal.
        File.Copy(Path.Combine(Served, "version.txt"), Path.Combine(config, "Deskcom", "version.txt"), True)
        Dim p = StartUpdater()
        Dim asked = False
        ' OrElse keeps asked True once set, so a box seen on any single poll still counts.
        WaitFor(Function()
                    asked = asked OrElse Window(Question) <> ""
                    Return p.HasExited
                End Function, "the form did not close by itself")
        Assert.False(asked)
        Assert.Equal("old bar", File.ReadAllText(app & "DeskCom.exe"))
        ' Every request being for version.txt shows that neither the changelog nor the bar was
        ' fetched.
        Assert.All(Requests(), Sub(r) Assert.Contains("/Deskcom/version.txt", r))
    End Sub

    <Fact>
    Sub DeclinedLeavesTheBarAlone()
        StartServer()
        Dim p = StartUpdater()
        WaitWindow(Question)
        ' The button is found as its own window titled "No", and the click lands 10 pixels in from
        ' its corner.
        Xdo("mousemove --window " & WaitWindow("No") & " 10 10 click 1")
        WaitFor(Function() p.HasExited, "the updater did not close")
        Assert.Equal("old bar", File.ReadAllText(app & "DeskCom.exe"))
        Assert.DoesNotContain(Requests(), Function(r) r.Contains("DeskCom.exe"))
    End Sub

    <Fact>
    Sub UnreachableServerShowsConnectionProblem()
        Dim p = StartUpdater()
        Xdo("windowfocus " & WaitWindow("Fail to Update") & " key Return")
        WaitFor(Function() p.HasExited, "the updater did not close")
    End Sub

    Sub AcceptAndExpectTheNewBar(p As Process, box As String)
        ' xdotool stays alive a while: the updater next reads the names of all processes and
        ' fails ("connection problem") if one ends meanwhile.
        Xdo("windowfocus " & box & " key Return sleep 2")
        ' After the download it starts DeskCom.exe; under Mono that may end in a box with the error.
        WaitFor(Function()
                    Dim err = Window("autoupdater")
                    If err <> "" Then Xdo("windowfocus " & err & " key Return")
                    Return p.HasExited
                End Function, "the updater did not finish")
        ' Byte equality with the served file proves a full replacement, not just any change.
        Assert.Equal(File.ReadAllBytes(Path.Combine(Served, "DeskCom.exe")), File.ReadAllBytes(app & "DeskCom.exe"))
    End Sub

    Sub StartServer()
        ' Only stderr is logged. Stdout is still read asynchronously so the server never blocks on
        ' a full pipe.
        server = Process.Start(New ProcessStartInfo("bash", Path.Combine(Root, "stubs", "serve.sh")) With {
            .UseShellExecute = False, .RedirectStandardError = True, .RedirectStandardOutput = True})
        AddHandler server.ErrorDataReceived, Sub(s, e)
                                                 SyncLock log
                                                     If e.Data IsNot Nothing Then log.Add(e.Data)
                                                 End SyncLock
                                             End Sub
        server.BeginErrorReadLine()
        server.BeginOutputReadLine()
        WaitFor(AddressOf PortOpen, "the stand-in server did not start")
        ' cert-sync gets the same XDG_CONFIG_HOME as the updater, so the certificate lands in the
        ' store the updater reads. Output is read to the end before WaitForExit so a full pipe
        ' cannot stall it.
        Dim trust As New ProcessStartInfo("cert-sync", "--user " & Path.Combine(Root, "stubs", "stand-in.crt")) With {.UseShellExecute = False, .RedirectStandardOutput = True}
        trust.EnvironmentVariables("XDG_CONFIG_HOME") = config
        Using c = Process.Start(trust)
            c.StandardOutput.ReadToEnd()
            c.WaitForExit()
        End Using
    End Sub

    Function Requests() As String()
        SyncLock log
            ' Only lines containing a quote followed by GET count as requests.
            Return log.Where(Function(l) l.Contains("""GET ")).ToArray()
        End SyncLock
    End Function

    Function StartUpdater() As Process
        ' MONO_IOMAP=all makes Mono tolerate Windows-style path separators and case differences.
        ' Both proxy variables are removed so requests go straight to 127.0.0.1.
        Dim psi As New ProcessStartInfo("mono", app & "autoupdater.exe") With {.UseShellExecute = False, .WorkingDirectory = app}
        psi.EnvironmentVariables("HOME") = Path.Combine(tmp, "home")
        psi.EnvironmentVariables("XDG_CONFIG_HOME") = config
        psi.EnvironmentVariables("MONO_IOMAP") = "all"
        psi.EnvironmentVariables.Remove("http_proxy")
        psi.EnvironmentVariables.Remove("HTTP_PROXY")
        Return Process.Start(psi)
    End Function

    Shared Function PortOpen() As Boolean
        Try
            ' Any exception, such as a refused connection, means nothing is listening.
            Using c As New Net.Sockets.TcpClient("127.0.0.1", 443)
                Return True
            End Using
        Catch ex As Exception
            Return False
        End Try
    End Function

    ' Id of the visible window with exactly this title, or "".
    Shared Function Window(title As String) As String
        ' xdotool prints one id per line, and only the first is kept. Empty output splits to a
        ' single empty string, so the result is "".
        Return Xdo("search --onlyvisible --name ""^" & title & "$""").Split(ControlChars.Lf)(0).Trim()
    End Function

    Shared Function WaitWindow(title As String) As String
        Dim id = ""
        WaitFor(Function()
                    id = Window(title)
                    Return id <> ""
                End Function, "no window """ & title & """")
        Return id
    End Function

    Shared Function Xdo(args As String) As String
        Using p = Process.Start(New ProcessStartInfo("xdotool", args) With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Dim out = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return out
        End Using
    End Function

    Shared Sub WaitFor(done As Func(Of Boolean), what As String, Optional seconds As Integer = 40)
        Dim sw = Stopwatch.StartNew()
        ' The condition is checked before any sleep, so one that already holds returns at once.
        ' Otherwise it is polled every 250 ms until the limit fails the test.
        Do Until done()
            If sw.Elapsed.TotalSeconds > seconds Then Assert.Fail(what)
            Threading.Thread.Sleep(250)
        Loop
    End Sub

    ' Ends the server and every process started from the temporary app folder.
    Sub Dispose() Implements IDisposable.Dispose
        If server IsNot Nothing AndAlso Not server.HasExited Then server.Kill() : server.WaitForExit()
        For Each d In Directory.GetDirectories("/proc")
            Dim pid As Integer
            Try
                ' Numeric /proc entries are process ids. Matching the app path in cmdline catches
                ' the updater and any DeskCom.exe it started. Processes that vanish or cannot be
                ' read are skipped.
                If Integer.TryParse(Path.GetFileName(d), pid) AndAlso File.ReadAllText(d & "/cmdline").Contains(app) Then Process.GetProcessById(pid).Kill()
            Catch ex As Exception
            End Try
        Next
        ' The folder is deleted only after those processes are killed.
        Directory.Delete(tmp, True)
    End Sub
End Class
