' 001_DatumTarget: the datum-target dialog (fmMain), its sequence editor (fmSetup), the colour dialog,
' placement through the host stand-in, and the host helper class CsMdraf.
Imports System.Reflection
Imports DatumTarget
Imports MDrafWin
Imports Microsoft.Win32

Public Class DatumTargetTests
    ''' <summary>
    ''' One random temp folder is created per run of the class and shared by its tests, for the pid
    ''' file and the drawing files.
    ''' </summary>
    Private Shared ReadOnly Tmp As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
    Private ReadOnly ini As String

    Public Sub New()
        Host.Reset()
        Host.Install()
        ' The test that starts the host waits for this file and reads the host's process id from
        ' it.
        Environment.SetEnvironmentVariable("MDRAF_PIDFILE", Path.Combine(Tmp, "host.pid"))
        ' This test reads its ini path from the 2022 registry key, while the Baloon tests use the
        ' 2016 key.
        ini = Path.Combine(CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\Sybelix\Spirit\2022\General", "StylePath", "")), "DrawEx.ini")
        File.Delete(ini)
    End Sub

    ''' <summary>Shows the dialog (its Load runs) over the given [2BAL] lines of DrawEx.ini.</summary>
    Private Function Open(ParamArray bal As String()) As fmMain
        If bal.Length > 0 Then File.WriteAllLines(ini, {"[2BAL]"}.Concat(bal))
        Dim f As New fmMain()
        f.Show()
        System.Windows.Forms.Application.DoEvents()
        Return f
    End Function

    ''' <summary>Clicks OK with the given picks queued.</summary>
    Private Shared Sub Place(f As fmMain, ParamArray picks As String())
        For Each p In picks : Host.Picks.Enqueue(p) : Next
        Ui.Run(Sub() f.btn_ok.PerformClick())
    End Sub

    Private Function Key(name As String) As String
        Return File.ReadAllLines(ini).First(Function(l) l.StartsWith(name & "=")).Substring(name.Length + 1)
    End Function

    <Fact>
    Public Sub OpenRestoresSettingsAndLocksHost()
        Dim colr = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "Sybelix", "M-DrafSpirit 2024", "Style")
        Directory.CreateDirectory(colr)
        ' The user colour Color1 written here comes back as colour number 256 from GET_COLOR2.
        File.WriteAllLines(Path.Combine(colr, "mdcolr.INI"), {"[UserColor]", "Color1=255 128 0"})
        ' A stored Opt1=0 selects Option1_1, and Opt2=1 selects Option2_0. The selected option
        ' decides whether its text box is enabled.
        Dim f = Open("Opt1=0", "Opt2=1", "TextU=上", "TextD=B", "SIZE=7", "ChSymb=1", "LColor=21", "TColor=3")
        Assert.Equal(System.Drawing.Color.FromArgb(255, 128, 0), f.GET_COLOR2(256))
        Assert.True(f.Option1_1.Checked)
        Assert.True(f.Text1.Enabled)
        Assert.True(f.Option2_0.Checked)
        Assert.False(f.Text2.Enabled)
        Assert.Equal("上", f.Text1.Text)
        Assert.Equal("7", f.MakrSize.Text)
        Assert.True(f.chkSymbol.Checked)
        ' LColor=21 puts the combo on index 17 and keeps 21 itself in G_DEF_COLOR_Line, while
        ' TColor=3 maps straight to index 2.
        Assert.Equal(17, f.CmbLineColor.SelectedIndex)
        Assert.Equal(21, f.G_DEF_COLOR_Line)
        Assert.Equal(2, f.CmbMojiColor.SelectedIndex)
        Assert.False(Host.Enable)
        f.Close()
    End Sub

    <Fact>
    Public Sub PlaceDrawsMarkerNumbersOnAndComesBack()
        Dim f = Open("Opt1=1", "Opt2=1", "SIZE=10", "Bal2T=1,7,2,3,1,A,1,1,<,》", "Bal2U=0,1,1,0,0,X,2,0,,,", "ChSymb=1", "LColor=21", "TColor=9")
        Place(f, "0,0", "20,0")
        ' SIZE=10 gives a circle of radius 5 at the second pick (20,0) with a bar across it from
        ' 15 to 25. A leader runs from the circle's point (15,0) back to the first pick, and the
        ' two texts sit 2.5 above and below the centre. The 7 is written with three digits, as the
        ' fourth field says, between "<" and "》".
        Assert.Equal({"circle 20 0 5  c5", "line 15 0 25 0  c5", "line 15 0 0 0  c5", "text 20 2.5 <００７》 c256", "text 20 -2.5 X c256", "block   c256"}, Ents())
        ' The block at index 5 groups the five entities drawn before it.
        Assert.Equal({1, 2, 3, 4, 5}, Host.Entities(5).Members)
        Assert.Equal(0, Host.DefColor)
        Assert.True(f.Visible)
        Assert.False(Host.Enable)
        Host.Entities.Clear()
        f.Option2_1.Checked = True
        f.Text2.Text = "B"
        f.chkSymbol.Checked = False
        ' With picks (20,50) and then (20,30), the leader leaves from the circle's top (20,35),
        ' the point facing the first pick.
        Place(f, "20,50", "20,30")
        Assert.Equal({"circle 20 30 5  c5", "line 15 30 25 30  c5", "line 20 35 20 50  c5", "text 20 32.5 <００９》 c256", "text 20 27.5 B c256"}, Ents())
        f.Close()
        ' Two numbered placements with step 2 in the third field took the counter from 7 to 9 to
        ' 11.
        Assert.Equal("1,11,2,3,1,A,1,1,<,》", Key("Bal2T"))
        ' In the first placement the lower letter X advanced by its seventh field, 2, to Z. The
        ' free text B in the second placement left it unchanged.
        Assert.Equal("0,1,1,0,0,Z,2,0,,,", Key("Bal2U"))
    End Sub

    <Fact>
    Public Sub CancelledPickDrawsNothing()
        Dim f = Open()
        ' The second pick is cancelled, so nothing may be drawn.
        Place(f, "0,0", "cancel")
        Assert.Empty(Host.Entities)
        Assert.True(f.Visible)
        Assert.False(Host.Enable)
        f.Close()
    End Sub

    <Fact>
    Public Sub SetupEditsRowSequenceWithItsChecks()
        Dim f = Open("Bal2T=1,5,2,3,1,C,1,1,<,>")
        Ui.Run(Sub() f.cmdSetUp1.PerformClick(), onDialog:=
            Sub(d)
                ' txtnANum sets the third field, turning 2 into 4. The cancelled second edit
                ' leaves that value.
                CType(d, fmSetup).txtnANum.Text = "4"
                CType(d, fmSetup).btn_ok.PerformClick()
            End Sub)
        Assert.True(f.Visible)
        Ui.Run(Sub() f.cmdSetUp1.PerformClick(), onDialog:=Sub(d) CType(d, fmSetup).btn_can.PerformClick())
        f.Close()
        Assert.Equal("1,5,4,3,1,C,1,1,<,>", Key("Bal2T"))
        ' A fmSetup shown on its own: the first field 0 of strArray selects optType1.
        Dim s As New fmSetup With {.strArray = "0,1,1,0,0,A,1,0,,"}
        s.Show()
        Assert.True(s.optType1.Checked)
        s.txtnFNum.Text = "0"
        ' 0 is outside 1 to 100, so the field reverts to 1 and a message is shown.
        Leave(s, "txtnFNum_Leave")
        Assert.Equal({"連続値設定: 数値の入力は 1 から 100までです。"}, Ui.Messages)
        Assert.Equal("1", s.txtnFNum.Text)
        s.txtsFNum.Text = "ABCDEFGHI"
        ' Nine characters exceed the limit of 8, so the letter reverts to A. The header checked
        ' next is instead cut to its first 8 characters.
        Leave(s, "txtsFNum_Leave")
        Assert.Equal({"連続値設定: 8文字以内で入力してください"}, Ui.Messages)
        Assert.Equal("A", s.txtsFNum.Text)
        s.txtHed.Text = "123456789"
        Leave(s, "txtHed_Leave")
        Assert.Equal("12345678", s.txtHed.Text)
        s.btn_ok.PerformClick()
        ' The header ends up in the ninth field.
        Assert.Equal("0,1,1,0,0,A,1,0,12345678,", s.strArray)
    End Sub

    <Fact>
    Public Sub ColourPickerSetsChosenColour()
        Dim f = Open()
        Ui.Run(Sub() f.CmbLineColor.SelectedIndex = 16, onDialog:=
            Sub(d)
                Dim c = CType(d, fmCOLOR_DLG)
                ' a click on the fifth swatch of the first row
                GetType(Control).GetMethod("OnMouseDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c.picColor, {New MouseEventArgs(MouseButtons.Left, 1, 4 * 16 + 3, 3, 0)})
                c.btn_ok.PerformClick()
            End Sub)
        Assert.Equal(17, f.CmbLineColor.SelectedIndex)
        Assert.Equal(21, f.G_DEF_COLOR_Line)
        Ui.Run(Sub() f.CmbMojiColor.SelectedIndex = 16, onDialog:=Sub(d) CType(d, fmCOLOR_DLG).btn_can.PerformClick())
        ' Cancelling the dialog puts the combo back on index 0 with colour 1.
        Assert.Equal(0, f.CmbMojiColor.SelectedIndex)
        Assert.Equal(1, f.G_DEF_COLOR_Moji)
        f.Close()
        Assert.Equal("21", Key("LColor"))
    End Sub

    <Fact>
    Public Sub SizeAndTextChecksRestoreOrCut()
        Dim f = Open("SIZE=8")
        f.MakrSize.Text = "abc"
        Leave(f, "MakrSize_Leave")
        Assert.Equal("8", f.MakrSize.Text)
        ' 0 lies below the lower bound 1.0E-6, so the last accepted 8 comes back.
        f.MakrSize.Text = "0"
        Leave(f, "MakrSize_Leave")
        Assert.Equal("8", f.MakrSize.Text)
        Assert.EndsWith("入力範囲は　1.0E-6≦ サイズ ≦100000　です", Ui.Messages.Single())
        f.Text2.Text = New String("x"c, 300)
        Leave(f, "Text2_Leave")
        Assert.Equal(254, f.Text2.Text.Length)
        Assert.StartsWith("データムターゲット: 入力文字列の最大長は254文字までです。", Ui.Messages.Single())
        f.Close()
    End Sub

    <Fact>
    Public Sub CloseUnlocksHostAndSavesSettings()
        Dim f = Open()
        f.Option1_1.Checked = True
        f.Text1.Text = "T"
        f.MakrSize.Text = "12"
        f.chkSymbol.Checked = True
        Assert.False(Host.Enable)
        f.btn_can.PerformClick()
        ' Cancel unlocks the host and writes every key, with the unchanged ones at their defaults.
        Assert.True(Host.Enable)
        Assert.Equal({"[2BAL]", "Opt1=0", "Opt2=1", "TextU=T", "TextD=1", "SIZE=12", "Bal2T=1,1,1,0,0,A,1,0,,,", "Bal2U=1,1,1,0,0,A,1,0,,,", "ChSymb=1", "LColor=1", "TColor=1"},
                     File.ReadAllLines(ini).Where(Function(l) l.Trim() <> "").ToArray())
    End Sub

    <Fact>
    Public Sub CsMdrafReadsAndSetsDrawingState()
        Dim c As New CsMdraf()
        Dim dwg = Path.Combine(Tmp, "part-7.mdr")
        File.WriteAllLines(dwg, {"図番=D-7", "数量=3", "日付=2024/05/01"})
        ' Open reports whether the drawing file exists.
        Assert.True(c.Open(dwg))
        Assert.False(c.Open(Path.Combine(Tmp, "missing.mdr")))
        Dim name = "", comment = "x"
        ' GET_DW_NAME gives the file name without its extension and clears the comment.
        Assert.True(c.GET_DW_NAME(name, comment))
        Assert.Equal("part-7", name)
        Assert.Equal("", comment)
        Dim no = "", code = "keep", n1 = "", n2 = "", n3 = "", sc = "", n4 = "", cnt = 0, dt = Date.MinValue
        Assert.True(c.GET_PROP(dwg, no, code, n1, n2, cnt, n3, dt, sc, n4))
        ' code keeps "keep" because the file has no key that fills it.
        Assert.Equal({"D-7", "keep"}, {no, code})
        Assert.Equal(3, cnt)
        Assert.Equal(New Date(2024, 5, 1), dt)
        File.WriteAllLines(dwg, {"数量=多数"})
        ' A non-numeric 数量 gives 0 while the call still succeeds; only the missing file makes it
        ' fail.
        Assert.True(c.GET_PROP(dwg, no, code, n1, n2, cnt, n3, dt, sc, n4))
        Assert.Equal(0, cnt)
        Assert.False(c.GET_PROP(Path.Combine(Tmp, "missing.mdr"), no, code, n1, n2, cnt, n3, dt, sc, n4))
        Assert.True(c.SET_SCALE(2.5))
        Assert.Equal(2.5, c.GET_SCALE())
        ' A negative scale is refused, and the earlier 2.5 stays.
        Assert.False(c.SET_SCALE(-1))
        Assert.Equal(2.5, c.GET_SCALE())
        Assert.False(c.COM_DEF())
        ' COM_DEF returns False even though it reached OpToDefault on the host.
        Assert.Contains("OpToDefault()", Host.Calls)
    End Sub

    <Fact>
    Public Sub CsMdrafLocksHostAndWritesStatus()
        Dim c As New CsMdraf()
        c.Lock(True)
        Assert.False(Host.Enable)
        c.Lock(False)
        Assert.True(Host.Enable)
        ' The first argument becomes the prompt, and the third and fourth go to SetCmdName.
        c.MdrafSetStber("点を指示", "状態", "コマンド", "説明")
        Assert.Equal("点を指示", Host.Prompt)
        Assert.Contains("SetCmdName(""コマンド"", ""説明"")", Host.Calls)
        c.MDrafRectReDraw(1, 2, 3, 4)
        ' Both corners are passed on with z set to 0.
        Assert.Contains("RedrawRect({1,2,0}, {3,4,0})", Host.Calls)
    End Sub

    <Fact>
    Public Sub CsMdrafStartsAndFindsTheHost()
        Dim c As New CsMdraf()
        Dim pidFile = Path.Combine(Tmp, "host.pid")
        ' Before Load, neither Serch nor Child finds a host.
        Assert.False(c.Serch())
        Assert.False(c.Child(0))
        Assert.True(c.Load())
        Dim until = Date.Now.AddSeconds(30)
        ' Polls for up to 30 seconds until the started host has written its pid file.
        Do Until File.Exists(pidFile) OrElse Date.Now > until
            Threading.Thread.Sleep(100)
        Loop
        Try
            Assert.True(c.Serch())
            Assert.True(c.Child(0))
        Finally
            Process.GetProcessById(CInt(File.ReadAllText(pidFile))).Kill()
            File.Delete(pidFile)
        End Try
    End Sub
End Class
