' 004_SpiritExec64: opens the drawing named on the command line in the host. Main always reaches End,
' so each run is a child process; mono's --trace records the message boxes it shows.
Imports System.Diagnostics

Public Class SpiritExec64Tests

    ''' <summary>A child run of a part's exe (or the host stand-in) with its own log, pid file and registry.</summary>
    Friend Class Run
        Public ReadOnly Dir As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
        Public ReadOnly Output As New Text.StringBuilder
        Public P As Process

        Public ReadOnly Property LogFile As String
            Get
                Return Path.Combine(Dir, "host.log")
            End Get
        End Property
        Public ReadOnly Property PidFile As String
            Get
                Return Path.Combine(Dir, "host.pid")
            End Get
        End Property
        Public ReadOnly Property Log As String
            Get
                Return If(File.Exists(LogFile), File.ReadAllText(LogFile), "")
            End Get
        End Property

        ''' <summary>Starts out/proj/exe under mono with args; registry: the run's own unless given. Given
        ''' shell lines to run after it, it runs in a PID namespace of its own, where no other process
        ''' can be seen; what it starts there ends with the namespace.</summary>
        Public Sub Start(proj As String, exe As String, args As String, Optional registry As String = Nothing, Optional aloneThen As String = Nothing)
            Dim root = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", ".."))
            Dim monoArgs = "--trace=M:Microsoft.VisualBasic.Interaction:MsgBox,M:Microsoft.VisualBasic.Interaction:CreateObject," &
                           "M:SpiritExec64.GetObjectStandIn:GetObject,M:System.Windows.Forms.MessageBox:Show """ & Path.Combine(root, "out", proj, exe) & """ " & args
            Dim si As New ProcessStartInfo("mono", monoArgs) With {
                .UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True}
            If aloneThen IsNot Nothing Then
                File.WriteAllText(Path.Combine(Dir, "run.sh"), "mono ""$@""" & vbLf & aloneThen & vbLf)
                si.FileName = "unshare"
                si.Arguments = "-fp --mount-proc --kill-child sh """ & Path.Combine(Dir, "run.sh") & """ " & monoArgs
            End If
            si.EnvironmentVariables("MONO_IOMAP") = "all"
            si.EnvironmentVariables("MDRAF_LOG") = LogFile
            si.EnvironmentVariables("MDRAF_PIDFILE") = PidFile
            si.EnvironmentVariables("MONO_REGISTRY_PATH") = If(registry, Path.Combine(Dir, "registry"))
            P = New Process With {.StartInfo = si}
            AddHandler P.OutputDataReceived, AddressOf Got
            AddHandler P.ErrorDataReceived, AddressOf Got
            P.Start()
            P.BeginOutputReadLine() : P.BeginErrorReadLine()
        End Sub

        Private Sub Got(s As Object, e As DataReceivedEventArgs)
            SyncLock Output
                Output.AppendLine(e.Data)
            End SyncLock
        End Sub

        ''' <summary>Waits until the process ends or text appears in its output (then ends it); the output.</summary>
        Public Function WaitFor(Optional text As String = Nothing, Optional seconds As Integer = 30) As String
            Dim until = Date.Now.AddSeconds(seconds)
            Do Until P.WaitForExit(100) OrElse Date.Now > until OrElse (text IsNot Nothing AndAlso Seen(text) IsNot Nothing)
            Loop
            If Not P.HasExited Then P.Kill() : P.WaitForExit(5000)
            Return Seen(Nothing)
        End Function

        Private Function Seen(text As String) As String
            SyncLock Output
                Dim s = Output.ToString()
                If text Is Nothing Then Return s
                Return If(s.Contains(text), s, Nothing)
            End SyncLock
        End Function

        ''' <summary>The pid the host stand-in program wrote, once it is there (0 after seconds).</summary>
        Public Function HostPid(Optional seconds As Integer = 20) As Integer
            Dim until = Date.Now.AddSeconds(seconds)
            Do Until File.Exists(PidFile) AndAlso File.ReadAllText(PidFile) <> "" OrElse Date.Now > until
                Threading.Thread.Sleep(100)
            Loop
            Return If(File.Exists(PidFile), CInt(File.ReadAllText(PidFile)), 0)
        End Function
    End Class

    Private Shared Function Drawing(r As Run) As String
        Dim f = Path.Combine(r.Dir, "a.mdg")
        File.WriteAllText(f, "drawing")
        Return f
    End Function

    <Fact>
    Public Sub OpensTheFileInANewHost()
        Dim r As New Run
        Dim f = Drawing(r)
        r.Start("SpiritExec64", "SpiritExec64.exe", f, , "")    ' where no host process can be seen
        Dim out = r.WaitFor()
        Assert.Equal(0, r.P.ExitCode)
        Assert.Contains("ENTER: Microsoft.VisualBasic.Interaction:CreateObject", out)    ' made, not attached to
        For Each c In {"Visible(True)", "Enable(True)", "GetOpenOmit() = False", "OpenInitDlg(True)", "OpenFile(""" & f & """) = True"}
            Assert.Contains(c, r.Log)
        Next
    End Sub

    <Fact>
    Public Sub StartsTheHostThroughItsServerCommand()
        Dim r As New Run
        Dim f = Drawing(r)
        Dim host As New Run      ' installs the server command in r's registry, then ends
        host.Start("MDrafWin", "MDrafSpr64.exe", "", Path.Combine(r.Dir, "registry"))
        Assert.NotEqual(0, host.HostPid())
        host.WaitFor("x", 0)
        ' where no host process can be seen; the host it starts there writes its pid and ends with the namespace
        r.Start("SpiritExec64", "SpiritExec64.exe", f, , "for i in $(seq 50); do kill -0 $(cat ""$MDRAF_PIDFILE"") && echo host runs && break; sleep 0.1; done 2>/dev/null")
        Assert.Contains("host runs", r.WaitFor())
        Assert.Contains("OpenFile(""" & f & """) = True", r.Log)
    End Sub

    <Fact>
    Public Sub AttachesToTheRunningHost()
        Dim r As New Run
        Dim f = Drawing(r)
        Dim host As New Run
        host.Start("MDrafWin", "MDrafSpr64.exe", "", Path.Combine(r.Dir, "registry"))
        Try
            Assert.NotEqual(0, host.HostPid())
            r.Start("SpiritExec64", "SpiritExec64.exe", f)
            Dim out = r.WaitFor()
            Assert.Equal(0, r.P.ExitCode)
            Assert.Contains("GetObjectStandIn:GetObject (string,string)((nil),", out)    ' attached to, with no path
            Assert.Contains("OpenFile(""" & f & """) = True", r.Log)
            Assert.False(File.Exists(r.PidFile))          ' no second host started
        Finally
            host.WaitFor("x", 0)
        End Try
    End Sub

    <Fact>
    Public Sub AMissingFileGivesItsMessage()
        Dim r As New Run
        Dim f = Path.Combine(r.Dir, "none.mdg")
        r.Start("SpiritExec64", "SpiritExec64.exe", f)
        Assert.Contains(f & "を開けませんでした。", r.WaitFor("を開けませんでした。"))
        Assert.Contains("OpenFile(""" & f & """) = False", r.Log)
    End Sub

End Class
