' 006_SPDataTrans: export and import of a user's settings.
Imports Microsoft.Win32
Imports SPDataTrans

Public Class SPDataTransTests

    Private Shared Function NewDir() As String
        Return Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "spdt" & Guid.NewGuid().ToString("N").Substring(0, 10))).FullName
    End Function

    <Fact>
    Public Sub GetFileListListsTheTopFilesOfTheStyleFolder()
        Dim dir = NewDir()
        File.WriteAllText(Path.Combine(dir, "a.ini"), "x")
        Directory.CreateDirectory(Path.Combine(dir, "sub"))
        Dim files() As String = Nothing
        Assert.True(SPDataTrans.MdGlobal.getFileList(dir, files))
        Assert.Equal({Path.Combine(dir, "a.ini")}, files)
    End Sub

    ' A key written through cIniFile (kernel32 profile functions) reads back the same.
    <Fact>
    Public Sub IniValueWrittenReadsBack()
        Dim ini = NewDir() & "\SPDataTransRegistoryBkup.csu"
        Assert.True(cIniFile.SetINIString("MixEnviron", "DefValFile", "D:\旧PC\Style\設定.Deu", ini))
        Assert.True(cIniFile.SetINIString("MixEnviron", "LayerFile", "D:\Old\MDrafWin.Lcu", ini))
        Assert.Equal("D:\旧PC\Style\設定.Deu", cIniFile.GetINIString("MixEnviron", "DefValFile", ini))
        Assert.Equal("D:\Old\MDrafWin.Lcu", cIniFile.GetINIString("MixEnviron", "LayerFile", ini))
    End Sub

    <Fact>
    Public Sub IniFollowsWindowsRules()
        Dim dir = NewDir(), ini = Path.Combine(dir, "MIXWORK.INI")
        File.WriteAllText(ini, "[Other]" & vbCrLf & "DataPath=keep" & vbCrLf & "[LastPath]" & vbCrLf &
                          "  DataPath = ""C:\Data""  " & vbCrLf & "SymPath=x" & vbCrLf & vbCrLf & "[Next]" & vbCrLf & "N=1" & vbCrLf)
        ' Section and key match without case; the value is trimmed and loses one pair of quotes.
        Assert.Equal("C:\Data", cIniFile.GetINIString("lastpath", "DATAPATH", ini))
        Assert.Equal("none", cIniFile.GetINIString("LastPath", "Missing", ini, "none"))
        Assert.Equal(1, cIniFile.GetINIInt("Next", "N", ini))
        Assert.Equal(7, cIniFile.GetINIInt("Next", "Missing", ini, 7))
        ' A key is replaced in place, a new one goes at the end of its section, the rest stays.
        Assert.True(cIniFile.SetINIString("LastPath", "DataPath", "", ini))
        Assert.True(cIniFile.SetINIString("LastPath", "ImagePath", "img", ini))
        Assert.True(cIniFile.SetINIString("New", "K", "v", ini))
        Assert.Equal("[Other]|DataPath=keep|[LastPath]|DataPath=|SymPath=x|ImagePath=img||[Next]|N=1|[New]|K=v|",
                     File.ReadAllText(ini).Replace(vbCrLf, "|"))
        ' No folder, no file.
        Assert.False(cIniFile.SetINIString("S", "K", "v", Path.Combine(dir, "none", "x.ini")))
    End Sub

    Private Shared Function Check(box As TextBox, button As Button, folder As String) As String
        box.Text = folder
        Ui.Run(Sub() button.PerformClick())
        Return String.Join("|", Ui.Messages)
    End Function

    ' The checks of both dialogs stop before any work (their paths never reach End).
    <Fact>
    Public Sub ExportAndImportCheckTheFolder()
        Dim dir = NewDir(), t = gTitleName & ": "
        Using ex As New frmExport, im As New frmImport
            ex.Show() : im.Show()
            Assert.Equal(t & "フォルダ名が正しくありません。", Check(ex.TxtOutputFolder, ex.Button1, "x"))
            Assert.Equal(t & "[" & dir & "/no] は存在しません。", Check(ex.TxtOutputFolder, ex.Button1, dir & "/no"))
            Assert.Equal(t & "フォルダ名が正しくありません。", Check(im.TxtInputFolder, im.Button1, ""))
            Assert.Equal(t & "[" & dir & "/no] は存在しません。", Check(im.TxtInputFolder, im.Button1, dir & "/no"))
            Assert.Equal(t & "旧PC環境の保存ファイルが見つかりません。", Check(im.TxtInputFolder, im.Button1, dir))
        End Using
    End Sub

    ' Browse: the chosen folder and its free space (real, through the free-space stand-in).
    <Fact>
    Public Sub ExportBrowseShowsTheFreeSpace()
        Dim dir = NewDir()
        Using ex As New frmExport
            ex.Show()
            ex.TxtOutputFolder.Text = dir
            Ui.Run(Sub() ex.BtnRef.PerformClick(), , Sub(f) f.DialogResult = DialogResult.OK)
            Assert.Empty(Ui.Messages)
            Assert.Equal(dir, ex.TxtOutputFolder.Text)
            Assert.Matches("^\d[\d,]*\.\d (KB|MB|GB)$", ex.d_Size.Text)
        End Using
    End Sub

    ' Cancel in either dialog returns to the main window (no host running).
    <Fact>
    Public Sub CancelReturnsToTheMainWindow()
        Environment.SetEnvironmentVariable("MDRAF_PIDFILE", Path.Combine(NewDir(), "none.pid"))
        Dim seen As New List(Of String)
        Using m As New frmMain
            m.Show()
            For Each b In {m.Button1, m.Button2}
                Ui.Run(Sub() b.PerformClick(), , Sub(f)
                                                     seen.Add(f.Name)
                                                     CType(f.Controls.Find("Button2", True)(0), Button).PerformClick()
                                                 End Sub)
                Assert.True(m.Visible)
            Next
        End Using
        Environment.SetEnvironmentVariable("MDRAF_PIDFILE", Nothing)
        Assert.Equal({"frmExport", "frmImport"}, seen)
    End Sub

    ' ---- Jobs that end with End run in a child process (the part's exe), driven by keys sent
    ' through X to its newest window titled gTitleName (main window, dialog or message box).

    Private Declare Function XOpenDisplay Lib "libX11.so.6" (name As IntPtr) As IntPtr
    Private Declare Function XDefaultRootWindow Lib "libX11.so.6" (d As IntPtr) As IntPtr
    Private Declare Function XQueryTree Lib "libX11.so.6" (d As IntPtr, w As IntPtr, ByRef root As IntPtr, ByRef parent As IntPtr, ByRef children As IntPtr, ByRef n As Integer) As Integer
    Private Declare Function XFetchName Lib "libX11.so.6" (d As IntPtr, w As IntPtr, ByRef name As IntPtr) As Integer
    Private Declare Function XKeysymToKeycode Lib "libX11.so.6" (d As IntPtr, sym As IntPtr) As Byte
    Private Declare Function XSendEvent Lib "libX11.so.6" (d As IntPtr, w As IntPtr, propagate As Integer, mask As IntPtr, ev As Long()) As Integer
    Private Declare Function XFlush Lib "libX11.so.6" (d As IntPtr) As Integer
    Private Declare Function XFree Lib "libX11.so.6" (p As IntPtr) As Integer

    ''' <summary>The app's windows (newest last).</summary>
    Private Shared Function Windows(d As IntPtr) As List(Of IntPtr)
        Dim r, p, c As IntPtr, n As Integer, found As New List(Of IntPtr)
        XQueryTree(d, XDefaultRootWindow(d), r, p, c, n)
        For i = 0 To n - 1
            Dim w = Runtime.InteropServices.Marshal.ReadIntPtr(c, i * IntPtr.Size), name As IntPtr
            If XFetchName(d, w, name) <> 0 Then
                If Runtime.InteropServices.Marshal.PtrToStringAnsi(name).StartsWith("M-Draf Spirit 2016") Then found.Add(w)
                XFree(name)
            End If
        Next
        If c <> IntPtr.Zero Then XFree(c)
        Return found
    End Function

    ''' <summary>Types keys (vbTab, vbCr or plain ASCII) into the newest window, once the app
    ''' shows one and has settled.</summary>
    Private Shared Sub Keys(text As String)
        Dim d = XOpenDisplay(IntPtr.Zero)
        Dim until = Now.AddSeconds(30)
        While Windows(d).Count = 0 AndAlso Now < until
            Threading.Thread.Sleep(200)
        End While
        Threading.Thread.Sleep(1500)
        Dim w = Windows(d).Last()
        For Each ch In text
            Dim sym = If(ch = vbTab, &HFF09, If(ch = vbCr, &HFF0D, AscW(ch)))
            Dim ev(23) As Long
            ev(3) = d.ToInt64() : ev(4) = w.ToInt64() : ev(5) = XDefaultRootWindow(d).ToInt64() : ev(11) = 1
            ev(10) = CLng(XKeysymToKeycode(d, New IntPtr(sym))) << 32
            For Each type In {2, 3}
                ev(0) = type
                XSendEvent(d, w, 0, New IntPtr(If(type = 2, 1, 2)), ev)
            Next
            XFlush(d)
            Threading.Thread.Sleep(50)
        Next
    End Sub

    ''' <summary>Starts exe (beside the part's) with the host's pid file pidFile.</summary>
    Private Shared Function Child(Optional pidFile As String = Nothing, Optional exe As String = "SPDataTrans.exe") As Process
        Dim info As New ProcessStartInfo("mono", """" & Path.Combine(Path.GetDirectoryName(GetType(frmMain).Assembly.Location), exe) & """") With {.UseShellExecute = False}
        info.EnvironmentVariables("MDRAF_PIDFILE") = If(pidFile, Path.Combine(NewDir(), "none.pid"))
        Return Process.Start(info)
    End Function

    Private Shared Function Ends(p As Process) As Boolean
        If p.WaitForExit(30000) Then Return True
        p.Kill()
        p.WaitForExit()
        Return False
    End Function

    <Fact>
    Public Sub QuitEndsTheProgram()
        Using p = Child()
            Keys(vbTab & vbTab & vbCr)     ' focus starts on Import; Tab: Export, Quit
            Assert.True(Ends(p))
        End Using
    End Sub

    ' Job 1: while the host runs, the message box's OK ends the program; without the host the
    ' same key would open the import dialog.
    <Fact>
    Public Sub RefusesToRunWhileTheHostRuns()
        Dim pidFile = Path.Combine(NewDir(), "host.pid")
        Using host = Child(pidFile, "MDrafSpr64.exe")
            Dim until = Now.AddSeconds(30)
            While Not File.Exists(pidFile) AndAlso Now < until
                Threading.Thread.Sleep(200)
            End While
            Using p = Child(pidFile)
                Keys(vbCr)
                Dim ended = Ends(p)
                host.Kill()
                host.WaitForExit()
                Assert.True(ended)
            End Using
        End Using
    End Sub

    Private Const Base = "Software\Sybelix\Spirit\2016\"

    ''' <summary>A user's settings on one PC: style folder files, StylePath, MixEnviron (and,
    ''' when asked, a Workspace subtree with a value of each kind the export knows, and three it keeps as text).</summary>
    Private Shared Function SeedOldPc(workspace As Boolean) As String
        Dim style = NewDir()
        File.WriteAllText(Path.Combine(style, "MDrafWin.Deu"), "defaults")
        File.WriteAllText(Path.Combine(style, "MIXCUSTM.INI"), "[MixSys]" & vbCrLf & "SysDataDir1=D:\Old\Data" & vbCrLf)
        File.WriteAllText(Path.Combine(style, "MIXOUTCM.INI"), "[OutsideCmd]" & vbCrLf & "Command1=""C:\Old\Bin\tool.exe""" & vbCrLf)
        File.WriteAllText(Path.Combine(style, "MIXWORK.INI"), "[LastPath]" & vbCrLf & "DataPath=D:\Old\Work" & vbCrLf & "SymPath=" & style & vbCrLf)
        Registry.CurrentUser.DeleteSubKeyTree(Base & "MDrafSpr", False)
        Using k = Registry.CurrentUser.CreateSubKey(Base & "General")
            k.SetValue("StylePath", style)
        End Using
        Using k = Registry.CurrentUser.CreateSubKey(Base & "MDrafSpr\MixEnviron")
            k.SetValue("DefValFile", "D:\Old\Style\MDrafWin.Deu")
            k.SetValue("LayerFile", "D:\Old\Style\Mine.Lcu")
        End Using
        If workspace Then
            Using k = Registry.CurrentUser.CreateSubKey(Base & "MDrafSpr\Workspace\toolbar1")
                k.SetValue("Name", "作図")
                k.SetValue("Count", 3)
                k.SetValue("Home", "%HOME%", RegistryValueKind.ExpandString)
                k.SetValue("Stamp", 5L, RegistryValueKind.QWord)
                k.SetValue("Lines", {"a", "b"}, RegistryValueKind.MultiString)
                k.SetValue("Layout", New Byte() {1, 2, 255})
            End Using
        End If
        Return style
    End Function

    ''' <summary>Runs Export (main window: Tab to it) or Import (focused first) into / from folder.</summary>
    Private Shared Sub RunJob(export As Boolean, folder As String)
        Using p = Child()
            Keys(If(export, vbTab, "") & vbCr)
            Keys(folder & vbTab & vbTab & vbCr)   ' folder, then Tab: browse, run
            Assert.True(Ends(p))
        End Using
    End Sub

    ' Job 2: the style files, MixEnviron (INI form) and Workspace (binary; here missing, which
    ' gives an empty list) land in <folder>\2016BKUP.
    <Fact>
    Public Sub ExportSavesTheSettings()
        Dim style = SeedOldPc(False), out = NewDir()
        RunJob(True, out)
        Dim bk = Path.Combine(out, "2016BKUP")
        For Each f In {"MDrafWin.Deu", "MIXCUSTM.INI", "MIXOUTCM.INI", "MIXWORK.INI"}
            Assert.Equal(File.ReadAllText(Path.Combine(style, f)), File.ReadAllText(Path.Combine(bk, f)))
        Next
        Assert.Equal("[MixEnviron]|DefValFile=D:\Old\Style\MDrafWin.Deu|LayerFile=D:\Old\Style\Mine.Lcu|",
                     File.ReadAllText(Path.Combine(bk, gRegistoryBkupName)).Replace(vbCrLf, "|"))
        Assert.Equal(New Byte(3) {}, File.ReadAllBytes(Path.Combine(bk, gTBRegistoryBkupName)))
    End Sub

    ' Jobs 2 and 3: what one PC exported comes back on a fresh one, paths repaired.
    <Fact>
    Public Sub ImportRestoresWhatWasExported()
        Dim oldStyle = SeedOldPc(True), out = NewDir()
        RunJob(True, out)
        ' The new PC: empty registry and style folder, the host installed with its exec and sample folders.
        Registry.CurrentUser.DeleteSubKeyTree(Base & "MDrafSpr", False)
        Dim style = NewDir(), exec = NewDir(), sample = NewDir()
        File.WriteAllText(Path.Combine(exec, "tool.exe"), "")
        Using k = Registry.CurrentUser.CreateSubKey(Base & "General")
            k.SetValue("StylePath", style)
        End Using
        Using k = Registry.LocalMachine.CreateSubKey(Base & "General")
            k.SetValue("ExecPath", exec)
            k.SetValue("SamplePath", sample)
        End Using
        RunJob(False, out)
        Assert.Equal("defaults", File.ReadAllText(Path.Combine(style, "MDrafWin.Deu")))
        Dim ini = Function(f As String) File.ReadAllText(Path.Combine(style, f)).Replace(vbCrLf, "|")
        Assert.Equal("[MixSys]|SysDataDir1=" & sample & "\|SysDataDir2=" & sample & "\|SysDataDir3=" & sample & "\|SysDataDir4=" & sample &
                     "\|SysDataDir5=" & sample & "\|SysAutoSvDir=" & style & "\|[SymbMan]|SymbMan_MstDir=" & style & "\|", ini("MIXCUSTM.INI"))
        Assert.Equal("[OutsideCmd]|Command1=""" & exec & "\tool.exe""|", ini("MIXOUTCM.INI"))
        Assert.Equal("[LastPath]|DataPath=|SymPath=" & oldStyle & "|", ini("MIXWORK.INI"))
        Using k = Registry.CurrentUser.OpenSubKey(Base & "MDrafSpr\MixEnviron")
            Assert.Equal(style & "\MDrafWin.Deu", k.GetValue("DefValFile"))
            Assert.Equal(style & "\MDrafWin.Lcu", k.GetValue("LayerFile"))
        End Using
        Using k = Registry.CurrentUser.OpenSubKey(Base & "MDrafSpr\Workspace\toolbar1")
            Assert.Equal("作図", k.GetValue("Name"))
            Assert.Equal(3, k.GetValue("Count"))
            Assert.Equal(New Byte() {1, 2, 255}, k.GetValue("Layout"))
            Assert.Equal(Environment.GetEnvironmentVariable("HOME"), k.GetValue("Home"))
            Assert.Equal("5", k.GetValue("Stamp"))
            Assert.Equal("a" & vbNullChar & "b", k.GetValue("Lines"))
        End Using
        Assert.False(File.Exists(Path.Combine(style, gRegistoryBkupName)))
    End Sub

End Class
