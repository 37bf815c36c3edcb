' 010_SpiritDwgExec: hands a drawing to the host, or opens every drawing of a folder (Form1).
' Main ends with End, so its jobs run the part's exe as a child process and read the host's call log.
Imports System.Reflection

Public Class SpiritDwgExecTests
    Private Shared ReadOnly OutDir As String = Path.Combine(Path.GetDirectoryName(GetType(SpiritDwgExecTests).Assembly.Location), "..", "SpiritDwgExec")
    Private ReadOnly dir As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
    Private ReadOnly dwg As String = Path.Combine(dir, "a.mdg")
    Private ReadOnly env As New Dictionary(Of String, String) From {
        {"MDRAF_LOG", Path.Combine(dir, "calls.log")}, {"MDRAF_PIDFILE", Path.Combine(dir, "host.pid")},
        {"HOME", Path.Combine(dir, "home")}, {"MONO_REGISTRY_PATH", Path.Combine(dir, "registry")}}

    Public Sub New()
        File.WriteAllText(dwg, "drawing")
    End Sub

    Private Function Run(program As String, args As String) As Process
        Dim psi As New ProcessStartInfo(program, args) With {.UseShellExecute = False}
        psi.EnvironmentVariables("MONO_IOMAP") = "all"
        For Each kv In env
            psi.EnvironmentVariables(kv.Key) = kv.Value
        Next
        Return Process.Start(psi)
    End Function

    Private Function StartMono(exe As String, args As String) As Process
        Return Run("mono", """" & Path.Combine(OutDir, exe) & """ " & args)
    End Function

    Private Shared Sub WaitFor(cond As Func(Of Boolean))
        Dim sw = Stopwatch.StartNew()
        Do Until cond() OrElse sw.ElapsedMilliseconds > 30000
            Threading.Thread.Sleep(200)
        Loop
    End Sub

    Private Function Calls() As String()
        Return If(File.Exists(env("MDRAF_LOG")), File.ReadAllLines(env("MDRAF_LOG")), {})
    End Function

    <Fact>
    Public Sub HandsTheFileToTheRunningHost()
        Using host = StartMono("MDrafSpr64.exe", "")
            Try
                WaitFor(Function() File.Exists(env("MDRAF_PIDFILE")))
                Using p = StartMono("SpiritDwgExec.exe", dwg)
                    Assert.True(p.WaitForExit(60000))
                End Using
            Finally
                host.Kill()
            End Try
        End Using
        Assert.Contains(Calls(), Function(c) c.StartsWith("Caption()"))
        Assert.Contains("OpenFile(""" & dwg & """) = True", Calls())
    End Sub

    <Fact>
    Public Sub StartsTheHostWithTheFileWhenNoneRuns()
        ' The host program, once run, leaves the registry of an installed host (its server command too).
        Using host = StartMono("MDrafSpr64.exe", "")
            WaitFor(Function() File.Exists(env("MDRAF_PIDFILE")))
            host.Kill()
            host.WaitForExit()
        End Using
        ' The launcher runs where no other host process can be seen (a PID namespace of its own); the
        ' host it starts there ends with the namespace, once it has logged its calls or after 30 s.
        Dim script = Path.Combine(dir, "run.sh")
        File.WriteAllText(script, "mono ""$1"" ""$2""" & vbLf & "for i in $(seq 150); do grep -q OpenFile ""$MDRAF_LOG"" && break; sleep 0.2; done" & vbLf)
        Using p = Run("unshare", "-fp --mount-proc sh """ & script & """ """ & Path.Combine(OutDir, "SpiritDwgExec.exe") & """ " & dwg)
            Assert.True(p.WaitForExit(90000))
        End Using
        Assert.Contains("OpenFile(""" & dwg & """) = True", Calls())
        Assert.DoesNotContain(Calls(), Function(c) c.StartsWith("Caption()"))
    End Sub

    ' With no file the folder window lists the sample folder an installed host leaves (the host
    ' stand-in's Install, as `./start.sh host` runs it); 実行 is clicked as a user would.
    <Fact>
    Public Sub WithNoFileTheFolderWindowOpensTheSampleDrawings()
        MDrafWin.Host.Install()
        Dim drawings = {Path.GetRandomFileName() & ".mdg", Path.GetRandomFileName() & ".MDG"}
        Dim script = Path.Combine(dir, "click.sh")
        File.WriteAllText(script, "mono ""$1"" & p=$!" & vbLf &
            "for i in $(seq 100); do sleep 0.2; b=$(for w in $(xdotool search --onlyvisible --name . 2>/dev/null); do echo $w $(xdotool getwindowname $w 2>/dev/null); done | grep ' 実　行$' | cut -d' ' -f1 | head -1); [ -n ""$b"" ] && break; done" & vbLf &
            "xdotool mousemove --window ""$b"" 5 5 click 1" & vbLf &
            "for i in $(seq 100); do sleep 0.2; [ ""$(grep -c OpenFile ""$MDRAF_LOG"")"" = 2 ] && break; done 2>/dev/null; kill $p" & vbLf)
        Try
            For Each d In drawings
                File.WriteAllText(Path.Combine(MDrafWin.Host.SampleFolder, d), "drawing")
            Next
            Using p = Run("xvfb-run", "-a -s ""-screen 0 1280x1024x24"" bash """ & script & """ """ & Path.Combine(OutDir, "SpiritDwgExec.exe") & """")
                Assert.True(p.WaitForExit(90000))
            End Using
        Finally
            For Each d In drawings
                File.Delete(Path.Combine(MDrafWin.Host.SampleFolder, d))
            Next
        End Try
        For Each d In drawings
            Assert.Contains("OpenFile(""""" & MDrafWin.Host.SampleFolder & "\" & d & """"") = True", Calls())
        Next
    End Sub

    <Fact>
    Public Sub Form1OpensEveryDrawingOfTheFolder()
        MDrafWin.Host.Reset()
        File.WriteAllText(Path.Combine(dir, "b.MDG"), "drawing")
        Using f As New SpiritDwgExec.Form1()
            f.Dir1.Path = dir
            Assert.Equal({"a.mdg", "b.MDG"}, f.File1.Items.Cast(Of String))
            f.GetType().GetMethod("execCAD_Click", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, {f, EventArgs.Empty})
        End Using
        Assert.Equal({dir & "\a.mdg", dir & "\b.MDG"}, MDrafWin.Host.Opened)
    End Sub

End Class
