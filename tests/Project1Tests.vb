' 011_Project1: image conversion on the command line (a child process: it ends with Environment.Exit)
' and in the window (開く, 変換).
Imports System.Diagnostics
Imports System.Drawing
Imports System.Drawing.Imaging

Public Class Project1Tests

    Private ReadOnly Dir As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName

    Private Function NewImage(name As String, format As ImageFormat) As String
        Dim file = Path.Combine(Dir, name)
        Using bmp As New Bitmap(40, 30, PixelFormat.Format32bppArgb)
            bmp.SetPixel(1, 1, Color.Red)
            bmp.Save(file, format)
        End Using
        Return file
    End Function

    ' Runs out/Project1/Project1.exe with args until it ends or seconds pass; its output, with the
    ' message boxes it shows (traced by mono).
    Private Shared Function RunPart(args As String, seconds As Integer, ByRef exitCode As Integer?) As String
        Dim exe = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "Project1", "Project1.exe"))
        Dim si As New ProcessStartInfo("mono", "--trace=M:Microsoft.VisualBasic.Interaction:MsgBox """ & exe & """ " & args) With {
            .UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True}
        si.EnvironmentVariables("MONO_IOMAP") = "all"
        Dim output As New System.Text.StringBuilder
        Using p As New Process With {.StartInfo = si}
            AddHandler p.OutputDataReceived,
                Sub(s, e)
                    SyncLock output
                        output.AppendLine(e.Data)
                    End SyncLock
                End Sub
            p.Start()
            p.BeginOutputReadLine()
            If p.WaitForExit(seconds * 1000) Then
                p.WaitForExit()
                exitCode = p.ExitCode
            Else
                p.Kill()
                p.WaitForExit()
                exitCode = Nothing
            End If
        End Using
        SyncLock output
            Return output.ToString()
        End SyncLock
    End Function

    <Fact>
    Public Sub CommandLineConvertsTifPngAndGifToBmpAndJpg()
        Dim code As Integer?
        RunPart("""" & NewImage("a.png", ImageFormat.Png) & """ """ & Path.Combine(Dir, "a.bmp") & """", 60, code)
        Assert.Equal(1, code)
        RunPart(NewImage("b.tif", ImageFormat.Tiff) & " " & Path.Combine(Dir, "b.jpg"), 60, code)
        Assert.Equal(1, code)
        Dim gif = NewImage("c.gif", ImageFormat.Gif)
        RunPart(gif & " " & Path.Combine(Dir, "c.bmp"), 60, code)
        Assert.Equal(1, code)
        RunPart(gif, 30, code)  ' with no output file named, nothing is saved
        Assert.Equal(1, code)
        Using bmp = Image.FromFile(Path.Combine(Dir, "a.bmp")), jpg = Image.FromFile(Path.Combine(Dir, "b.jpg")),
              src As New Bitmap(gif), back As New Bitmap(Path.Combine(Dir, "c.bmp"))
            Assert.Equal(ImageFormat.Bmp, bmp.RawFormat)
            Assert.Equal(New Size(40, 30), bmp.Size)
            Assert.Equal(ImageFormat.Jpeg, jpg.RawFormat)
            Assert.Equal(New Size(40, 30), jpg.Size)
            Assert.Equal(New Size(40, 30), back.Size)
            Assert.Equal(src.GetPixel(1, 1), back.GetPixel(1, 1))
            Assert.Equal(src.GetPixel(2, 2), back.GetPixel(2, 2))
        End Using
    End Sub

    <Fact>
    Public Sub CommandLineShowsTheErrorOfAFileThatCannotBeLoaded()
        Dim code As Integer?
        Dim output = RunPart(Path.Combine(Dir, "none.tif") & " " & Path.Combine(Dir, "none.bmp"), 10, code)
        Assert.Null(code)  ' the window stays after the message
        Assert.Contains("MsgBox", output)
        Assert.Contains("none.tif", output)
        Assert.False(File.Exists(Path.Combine(Dir, "none.bmp")))
    End Sub

    <Fact>
    Public Sub WindowOpensAnImageAndSavesItAsPngBesideIt()
        Dim png = NewImage("c.png", ImageFormat.Png)
        Dim tif = Path.ChangeExtension(png, ".tif")
        File.Move(png, tif)
        Dim bad = Path.Combine(Dir, "bad.bmp")
        File.WriteAllText(bad, "not an image")
        Using f As New Project1.Form1()
            Ui.Run(Sub() Click(f.Button4), DialogResult.OK, Sub(d) Choose(d, bad))
            Assert.Single(Ui.Messages)
            Ui.Run(Sub() Click(f.Button4), DialogResult.OK, Sub(d) Choose(d, tif))
            Assert.Empty(Ui.Messages)
            Assert.Equal(tif, f.TX1.Text)
            Assert.NotEqual(0, f.ImageKit1.GetImageType())
            Click(f.Button3)
        End Using
        Using saved = Image.FromFile(png)
            Assert.Equal(ImageFormat.Png, saved.RawFormat)
            Assert.Equal(New Size(40, 30), saved.Size)
        End Using
    End Sub

    ' A click as the form's Handles clause receives it (the form is not shown: its Load reads the command line).
    Private Shared Sub Click(b As Button)
        GetType(Button).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(b, {EventArgs.Empty})
    End Sub

    ' Types file into the open-file dialog's name box and presses Open. Mono's dialog first makes
    ' thumbnails of the folder's images on a thread that holds a lock while it waits for this thread,
    ' and Open takes that lock: its messages are run for a second so that it ends first.
    Private Shared Sub Choose(dialog As Form, file As String)
        Dim sw = Stopwatch.StartNew()
        Do While sw.ElapsedMilliseconds < 1000
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        dialog.Controls.OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = file
        dialog.Controls.OfType(Of Button).First(Function(b) b.Text = "Open").PerformClick()
    End Sub

End Class
