' Stand-in for the host CAD program itself: `mono MDrafSpr64.exe [file...]` is "the CAD running".
Imports System.Runtime.InteropServices
Imports System.Windows.Forms

Public Module Program
    <DllImport("libc")>
    Private Function execv(path As String, argv As String()) As Integer
    End Function

    Public Sub Main(args As String())
        RunAsMDrafSpr64(args)
        Host.Reset()
        Host.Install()
        Dim pidFile = Environment.GetEnvironmentVariable("MDRAF_PIDFILE")
        If String.IsNullOrEmpty(pidFile) Then pidFile = "/tmp/MDrafSpr64.pid"
        File.WriteAllText(pidFile, Process.GetCurrentProcess().Id.ToString())
        Try
            Dim app As New Application()
            For Each f In args
                app.OpenFile(f)
            Next
            app.Visible = True
            System.Windows.Forms.Application.Run(Window)
        Finally
            File.Delete(pidFile)
        End Try
    End Sub

    ''' <summary>Other processes see a Mono program under the name of the runtime's binary, so the
    ''' parts' Process.GetProcessesByName("MDrafSpr64") would miss the host: run again (same process id)
    ''' through a copy of that binary named MDrafSpr64, kept beside this exe.</summary>
    Private Sub RunAsMDrafSpr64(args As String())
        Dim cmd = File.ReadAllText("/proc/self/cmdline").Split(ChrW(0))
        If Path.GetFileName(cmd(0)) = "MDrafSpr64" Then Return
        Dim exe = GetType(Program).Assembly.Location
        Dim bin = Path.Combine(Path.GetDirectoryName(exe), "MDrafSpr64")
        Try
            If Not File.Exists(bin) Then
                File.Copy("/proc/self/exe", bin & ".tmp", True)
                File.Move(bin & ".tmp", bin)
            End If
        Catch ex As IOException
            Return
        End Try
        execv(bin, {bin, exe}.Concat(args).Concat({Nothing}).ToArray())
    End Sub
End Module
