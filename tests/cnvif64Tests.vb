' 002_cnvif64: the batch converter. Its start ends at the protector (as it must), so the tests build
' Form1 without running its Load (and its gate): not shown, or shown with Load left out; set what Load sets after the gate, and drive
' the form's own handlers.
Imports System.Reflection
Imports cnvif64

Public Class cnvif64Tests
    ''' <summary>
    ''' A new test-class instance is made for each xUnit test, so every test gets its own empty home
    ''' folder, and so its own convert.log.
    ''' </summary>
    Private ReadOnly home As String = NewDir()

    ''' <summary>
    ''' Makes a folder with a random name under the temp path. Each name may hold "/" sub-folders,
    ''' which are created first. Each file's text is "drawing " plus its name, e.g. "drawing
    ''' sub/deep/c2.dxf", so a test can tell an untouched file from a converted one.
    ''' </summary>
    Private Shared Function NewDir(ParamArray files As String()) As String
        Dim d = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
        For Each f In files
            Directory.CreateDirectory(Path.GetDirectoryName(Path.Combine(d, f)))
            File.WriteAllText(Path.Combine(d, f), "drawing " & f)
        Next
        Return d
    End Function

    ''' <summary>Answers Form3: types the new name, clicks 了解, then 上書き (which ends it) where 了解 was refused.</summary>
    Private Shared Function Form3Answer(name As Func(Of String), Optional thenOverwrite As Boolean = False) As Action(Of Form)
        ' The name is a Func, so it is read only when the dialog appears. A test can therefore
        ' build it from state of that moment, such as Module1.srcFile.
        Return Sub(d)
                   Dim f3 = DirectCast(d, Form3)
                   f3.newFileName.Text = name()
                   ' BeginInvoke queues the clicks on the dialog's thread, so they run once the
                   ' dialog's own message loop is pumping rather than before it is shown.
                   f3.BeginInvoke(Sub()
                                      f3.Command1.PerformClick()
                                      ' 上書き is clicked only after 了解, so it acts on the name 了解
                                      ' refused.
                                      If thenOverwrite Then f3.Command2.PerformClick()
                                  End Sub)
               End Sub
    End Function

    ''' <summary>The default Form1, set up as Load leaves it after the gate: source and output folders,
    ''' MDG to DXF, the host object, the home folder that holds convert.log.</summary>
    Private Function NewForm(src As String, dst As String) As Form1
        ' Setting the My.Forms defaults to Nothing makes the next access build fresh forms, so no
        ' form or field carries over from an earlier test.
        MDrafWin.Host.Reset()
        cnvif64.My.MyProject.Forms.Form1 = Nothing
        cnvif64.My.MyProject.Forms.Form3 = Nothing
        cnvif64.My.MyProject.Forms.Form5 = Nothing
        Module1.dstFile = ""
        Dim f = cnvif64.My.MyProject.Forms.Form1
        GLOBAL_Renamed.pHomeDir = home
        ' Binds the global application object through its ProgID before any handler uses it.
        GLOBAL_Renamed.m_AppObj = Interaction.GetObject("", "MDrafWin.Application")
        f.srcDirPath.Text = src
        f.srcDirList.Path = src
        f.dstDirPath.Text = dst
        f.Combo1.SelectedIndex = 0
        ' The parameter path starts as a buffer of NUL characters, not a folder. The last test
        ' checks that it becomes the chosen folder.
        Module1.dxfParamPath = New String(ControlChars.NullChar, 260)
        Module1.dxfParamFile = "A2K.pry"
        f.btnDxf.Checked = True
        ' Handle calls handlers through reflection, so a disabled cnvExec does not stop the
        ' conversion tests.
        f.cnvExec.Enabled = False
        f.ChkRelPath.CheckState = CheckState.Unchecked
        Return f
    End Function

    Private Shared Sub Handle(f As Form, handler As String, Optional e As EventArgs = Nothing)
        ' Fails with a NullReferenceException if no private instance method has that name. An
        ' exception thrown by the handler itself arrives wrapped in a TargetInvocationException.
        f.GetType().GetMethod(handler, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, {f, If(e, EventArgs.Empty)})
    End Sub

    <Fact>
    Public Sub TheProgramEndsAtTheProtector()
        ' The executable is expected in a cnvif64 folder beside the test assembly's folder.
        Dim exe = Path.Combine(Path.GetDirectoryName(GetType(cnvif64Tests).Assembly.Location), "..", "cnvif64", "cnvif64.exe")
        Dim psi As New ProcessStartInfo("mono", """" & exe & """") With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True}
        psi.EnvironmentVariables("MONO_IOMAP") = "all"
        ' The pid file is named inside the fresh home folder, which holds no such file.
        psi.EnvironmentVariables("MDRAF_PIDFILE") = Path.Combine(home, "no-host.pid")
        Using p = Process.Start(psi)
            ' Both pipes are read asynchronously before waiting, so a full output buffer cannot
            ' block the child process while the test waits.
            Dim output = p.StandardOutput.ReadToEndAsync(), errors = p.StandardError.ReadToEndAsync()
            Dim ended = p.WaitForExit(30000)
            ' Killed after 30 seconds, so a hung run fails the test instead of outliving it.
            If Not ended Then p.Kill()
            ' The refusal ends it silently (End): no window holds it open, and no exception (which Mono
            ' prints before closing the form) came first.
            Assert.True(ended)
            Assert.Equal(0, p.ExitCode)
            Assert.DoesNotContain("Exception", output.Result & errors.Result)
        End Using
    End Sub

    <Fact>
    Public Sub ConvertsTheSelectedFilesAndShowsTheLog()
        ' c.dxf does not match the MDG source pattern, so only a.mdg and b.mdg give outputs.
        Dim src = NewDir("a.mdg", "b.mdg", "c.dxf"), dst = Path.Combine(NewDir(), "out")
        Dim f = NewForm(src, dst)
        f.logCheck.Checked = True
        Handle(f, "CmdFlAll_Click")
        Ui.Run(Sub() Handle(f, "cnvExec_Click"))
        Assert.Empty(Ui.Messages)
        Assert.Equal({"a.dxf", "b.dxf"}, Directory.GetFiles(dst).Select(AddressOf Path.GetFileName).OrderBy(Function(n) n))
        Assert.StartsWith("converted from " & src & "\a.mdg, mode 4", File.ReadAllText(Path.Combine(dst, "a.dxf")))
        Dim log = cnvif64.My.MyProject.Forms.Form5.logDisplay.Text
        ' One log line per converted file: two files give two non-empty lines.
        Assert.Equal(2, log.Split({vbLf}, StringSplitOptions.RemoveEmptyEntries).Length)
        Assert.Contains(src & "\b.mdg -> " & dst & "\b.dxf mode 4 OK", log)
    End Sub

    <Fact>
    Public Sub ConvertsAFolderTreeIntoTheSameSubFolders()
        ' The output tree already holds sub/deep/c.dxf and c2.dxf. After the run the four files
        ' are a.dxf, sub/b.dxf, sub/deep/c.dxf (overwritten) and the untouched c2.dxf, while
        ' sub/x.dxf is never converted.
        Dim src = NewDir("a.mdg", "sub/b.mdg", "sub/deep/c.mdg", "sub/x.dxf"), dst = NewDir("sub/deep/c.dxf", "sub/deep/c2.dxf")
        Dim f = NewForm(src, dst)
        f.CheckMkDirAuto.Checked = True
        f.ChkRelPath.CheckState = CheckState.Checked
        ' With relative paths checked, the MDG files of the whole tree are listed: a, sub/b and
        ' sub/deep/c.
        Assert.Equal(3, f.dumFileList.Items.Count)
        ' c.dxf exists: Yes, then Form3 refuses c2.dxf, which exists in that sub-folder, and 上書き overwrites c.dxf.
        Ui.Run(Sub() Handle(f, "cnvExec_Click"), DialogResult.Yes,
               Form3Answer(Function() "c2.dxf", True))
        ' Two messages: the question about c.dxf, then Form3's refusal of c2.dxf.
        Assert.Equal(2, Ui.Messages.Count)
        Assert.Contains("c2.dxf は存在します。", Ui.Messages(1))
        Assert.Equal("drawing sub/deep/c2.dxf", File.ReadAllText(Path.Combine(dst, "sub/deep/c2.dxf")))
        For Each name In {"a.dxf", "sub/b.dxf", "sub/deep/c.dxf"}
            Assert.StartsWith("converted from", File.ReadAllText(Path.Combine(dst, name)))
        Next
        Assert.Equal(4, Directory.GetFiles(dst, "*", SearchOption.AllDirectories).Length)
    End Sub

    <Fact>
    Public Sub ATreeWithoutMatchingFilesConvertsNothing()
        Dim src = NewDir("sub/x.dxf"), dst = NewDir()
        Dim f = NewForm(src, dst)
        f.ChkRelPath.CheckState = CheckState.Checked
        Ui.Run(Sub() Handle(f, "cnvExec_Click"))
        ' Each message is compared from its first colon onward, so whatever precedes the colon
        ' does not matter.
        Assert.Equal({": 変換対象ファイルが見つかりませんでした。変換元フォルダを確認してください。"}, Ui.Messages.Select(Function(m) m.Substring(m.IndexOf(":"))))
        Assert.Empty(Directory.GetFileSystemEntries(dst))
    End Sub

    <Fact>
    Public Sub AnExistingOutputIsRenamedThroughForm3()
        ' a.dxf already exists. After Yes, Form3 diverts the output to a2.dxf, leaving the old
        ' a.dxf as it was.
        Dim src = NewDir("a.mdg"), dst = NewDir("a.dxf")
        Dim f = NewForm(src, dst)
        Handle(f, "CmdFlAll_Click")
        Ui.Run(Sub() Handle(f, "cnvExec_Click"), DialogResult.Yes,
               Form3Answer(Function() "a2.dxf"))
        Assert.Single(Ui.Messages)
        Assert.Contains("a.dxf は存在します。", Ui.Messages(0))
        Assert.Equal("drawing a.dxf", File.ReadAllText(Path.Combine(dst, "a.dxf")))
        Assert.StartsWith("converted from", File.ReadAllText(Path.Combine(dst, "a2.dxf")))
    End Sub

    <Fact>
    Public Sub EverySelectedFileWithAnExistingOutputIsAskedAboutAndConverted()
        Dim src = NewDir("a.mdg", "b.mdg", "c.mdg"), dst = NewDir("a.dxf", "b.dxf")
        Dim f = NewForm(src, dst)
        ' Shown, as its user sees it (without its Load, which ends at the protector): dialogs then disable it.
        RemoveHandler f.Load, DirectCast([Delegate].CreateDelegate(GetType(EventHandler), f, "Form1_Load"), EventHandler)
        f.Show()
        ' Only a and b are selected. c.mdg is neither asked about nor converted, which is why no
        ' c.dxf appears.
        f.srcFileList.SetSelected(0, True)
        f.srcFileList.SetSelected(1, True)
        Ui.Run(Sub() Handle(f, "cnvExec_Click"), DialogResult.Yes,
               Form3Answer(Function() Path.GetFileNameWithoutExtension(Module1.srcFile) & "2.dxf"))
        cnvif64.My.MyProject.Forms.Form3 = Nothing  ' disposed while Form1, its owner, stands; then Form1 too
        cnvif64.My.MyProject.Forms.Form1 = Nothing
        Assert.Equal(2, Ui.Messages.Count)
        Assert.Equal({"a.dxf", "a2.dxf", "b.dxf", "b2.dxf"}, Directory.GetFiles(dst).Select(AddressOf Path.GetFileName).OrderBy(Function(n) n))
    End Sub

    <Fact>
    Public Sub Form3ChecksANewLayoutNameInTheOutputFolder()
        ' The typed name "new" plus dstLayName "_Model.mdg" gives new_Model.mdg, which exists.
        ' Form3 refuses it, and 上書き then closes the dialog with dstFile still "plan".
        Dim dst = NewDir("new_Model.mdg")
        NewForm(NewDir(), dst)
        Module1.dstPath = dst & "\"
        Module1.dstFile = "plan"
        Module1.dstLayName = "_Model.mdg"
        Module1.srcFile = "plan.dxf"
        Ui.Run(Sub() dispChildForm(2), DialogResult.OK,
               Form3Answer(Function() "new", True))
        Assert.Single(Ui.Messages)
        Assert.Contains("new_Model.mdg は存在します。", Ui.Messages(0))
        Assert.Equal("plan", Module1.dstFile)
    End Sub

    <Fact>
    Public Sub OutputExtensionFollowsTheSourceAndTheTargetButtons()
        Dim f = NewForm(NewDir(), NewDir())
        ' Source extensions match regardless of case. An unknown one such as .txt gives "". An MDG
        ' source takes the target chosen by the buttons: dxf under btnDxf, piw under btnPiw.
        Assert.Equal("mdg", CheckExtType("PLAN.DP2"))
        Assert.Equal("syd", CheckExtType("a.sp2"))
        Assert.Equal("", CheckExtType("a.txt"))
        Assert.Equal("dxf", CheckExtType("a.mdg"))
        f.btnPiw.Checked = True
        Assert.Equal("piw", CheckExtType("a.MDG"))
    End Sub

    <Fact>
    Public Sub ConversionKindListsAndButtonsStayInStep()
        Dim f = NewForm(NewDir("a.mdg", "b.dxf"), NewDir())
        ' The two kind selectors follow each other: Combo1 4 selects fileTypeList 2, and
        ' fileTypeList 0 selects Combo1 1. The list pattern and the enabled buttons follow the
        ' kind.
        f.Combo1.SelectedIndex = 4
        Assert.Equal(2, f.fileTypeList.SelectedIndex)
        Assert.Equal("*.dxf", f.srcFileList.Pattern)
        Assert.Equal({"b.dxf"}, f.srcFileList.Items.Cast(Of String))
        Assert.False(f.btnDxf.Enabled)
        f.btnDwg.Checked = True
        f.fileTypeList.SelectedIndex = 0
        Assert.Equal(1, f.Combo1.SelectedIndex)
        Assert.Equal({"a.mdg"}, f.srcFileList.Items.Cast(Of String))
        Assert.Equal("dwg", CheckExtType("a.mdg"))
    End Sub

    <Fact>
    Public Sub ATypedSourceFolderMustExist()
        Dim src = NewDir("a.mdg"), other = NewDir("b.mdg")
        Dim f = NewForm(src, NewDir())
        ' A folder that does not exist: the handler warns and disables BtnSetSameDir until a real
        ' folder is entered.
        f.srcDirPath.Text = other & "/missing"
        Ui.Run(Sub() Handle(f, "srcDirPath_Leave"))
        Assert.Single(Ui.Messages)
        Assert.EndsWith(": 変換元フォルダが存在しません。再入力をお願いします。", Ui.Messages(0))
        Assert.False(f.BtnSetSameDir.Enabled)
        f.srcDirPath.Text = other
        Ui.Run(Sub() Handle(f, "srcDirPath_Leave"))
        Assert.Empty(Ui.Messages)
        Assert.Equal({"b.mdg"}, f.srcFileList.Items.Cast(Of String))
        Assert.True(f.BtnSetSameDir.Enabled)
        ' A folder and pattern typed into the name box, then Enter, list that folder.
        f.srcFileName.Text = src & "\*.mdg"
        Handle(f, "srcFileName_KeyDown", New KeyEventArgs(Keys.Enter))
        Assert.Equal(src, f.srcDirPath.Text)
        Assert.Equal({"a.mdg"}, f.srcFileList.Items.Cast(Of String))
    End Sub

    <Fact>
    Public Sub TheLogIsDeletedOnlyWhenConfirmed()
        Dim f = NewForm(NewDir(), NewDir())
        ' convert.log lives in the home folder that NewForm sets as pHomeDir.
        Dim log = Path.Combine(home, "convert.log")
        File.WriteAllText(log, "x")
        ' Answering No leaves the log in place, and only Yes deletes it.
        Ui.Run(Sub() Handle(f, "logDel_Click"), DialogResult.No)
        Assert.True(File.Exists(log))
        Ui.Run(Sub() Handle(f, "logDel_Click"), DialogResult.Yes)
        Assert.False(File.Exists(log))
    End Sub

    <Fact>
    Public Sub TheParameterDialogChoiceIsLoadedByTheNextConversion()
        Dim prm = NewDir("mine.pry")
        Dim f = NewForm(NewDir("a.mdg"), NewDir())
        ' The variable is set only around the first click and cleared after it. The conversion and
        ' the second click then see no choice from it, and later tests are unaffected.
        Environment.SetEnvironmentVariable("MDRAF_DXFPARAM", prm & "\mine.pry")
        Handle(f, "dxfParam_Click")
        Environment.SetEnvironmentVariable("MDRAF_DXFPARAM", Nothing)
        Assert.Equal("mine.pry", f.dispPrmName.Text)
        Handle(f, "CmdFlAll_Click")
        Ui.Run(Sub() Handle(f, "cnvExec_Click"))
        Handle(f, "dxfParam_Click")  ' opened again without a choice, the dialog names the file in use
        ' After a conversion, the remembered path holds the chosen folder with a trailing
        ' backslash, kept apart from the file name.
        Assert.Equal(prm & "\", Module1.dxfParamPath)
        Assert.Equal("mine.pry", Module1.dxfParamFile)
    End Sub

End Class
