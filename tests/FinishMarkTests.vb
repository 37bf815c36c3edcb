' 008_FinishMark: the surface-finish symbol dialog (frmShiageEx) and its placement in the host.
Imports System.Text
Imports FinishMark
Imports MDrafWin

Public Class FinishMarkTests
    ''' <summary>
    ''' Code page 932 is Shift-JIS, the encoding in which the history .DAT files are written and
    ''' read.
    ''' </summary>
    Private Shared ReadOnly Sjis As Encoding = Encoding.GetEncoding(932)
    Private ReadOnly styleDir As String

    Public Sub New()
        Host.Reset()
        Host.Install()
        styleDir = MkitGlobal.GetM_DrafStPath()
        ' Every file in the style folder is removed, so no ini, history or style file carries over
        ' between tests.
        For Each f In Directory.GetFiles(styleDir) : File.Delete(f) : Next
    End Sub

    ''' <summary>Shows the dialog (its Load runs) over the given [Siage] lines of DrawEx.INI.
    ''' Tests hide it, never close it: closing ends the process.</summary>
    Private Function Open(ParamArray siage As String()) As frmShiageEx
        If siage.Length > 0 Then File.WriteAllLines(Path.Combine(styleDir, "DrawEx.INI"), {"[Siage]"}.Concat(siage))
        Dim f As New frmShiageEx()
        f.Show()
        System.Windows.Forms.Application.DoEvents()
        Return f
    End Function

    ''' <summary>Clicks 配置 with the given picks queued; True when the dialog came back.</summary>
    Private Function Place(f As frmShiageEx, ParamArray picks As String()) As Boolean
        For Each p In picks : Host.Picks.Enqueue(p) : Next
        ' The dialog is shown again because each call ends by hiding it. Visibility after the
        ' click then tells whether the command returned to the dialog.
        f.Show()
        Ui.Run(Sub() f.cmdOK.PerformClick())
        Place = f.Visible
        f.Hide()
    End Function

    Private Shared Function R(p As Double()) As Double()
        ' Rounding to six decimals absorbs floating-point error before exact comparison.
        Return p.Select(Function(v) Math.Round(v, 6)).ToArray()
    End Function

    Private Shared Function Texts() As String()
        Return Host.Entities.Where(Function(e) e.Kind = "text").Select(Function(e) e.Text).ToArray()
    End Function

    Private Shared Function Descendants(c As Control) As IEnumerable(Of Control)
        ' Walks the control tree depth first, each control before its children, to reach controls
        ' nested inside a dialog.
        Return c.Controls.Cast(Of Control).SelectMany(Function(k) {k}.Concat(Descendants(k)))
    End Function

    <Fact>
    Public Sub OpenRestoresSettingsAndShiftJisHistory()
        File.WriteAllLines(Path.Combine(styleDir, "SiageEx3.DAT"), {"Ra 1.6", "研削"}, Sjis)
        Dim f = Open("Type=1", "Mode=1", "RITU=2", "TXH=3.5", "SUR=0.2", "PRM1=研削")
        Assert.True(f.Option1_1.Checked)
        Assert.True(f.Option2_1.Checked)
        Assert.Equal("2", f.TxB.Text)
        Assert.Equal("3.5", f.TxH.Text)
        Assert.Equal("0.2", f.CmbKezuri.Text)
        Assert.Equal("研削", f.CmbPrm1.Text)
        ' The history file's two lines follow one empty item at the top of the list.
        Assert.Equal({"", "Ra 1.6", "研削"}, f.CmbPrm1.Items.Cast(Of String).ToArray())
        ' Opening the dialog creates SiageEx5.DAT even though the test wrote none.
        Assert.True(File.Exists(Path.Combine(styleDir, "SiageEx5.DAT")))
        Assert.Contains("cmdEnable() = True", Host.Calls)
        f.Hide()
    End Sub

    <Fact>
    Public Sub PreviewFollowsTypeRequirementsAndTriangles()
        Dim f = Open()
        Dim field = GetType(frmShiageEx).GetField("vBitmap", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        ' A pixel counts as drawn when its alpha is above 0, so untouched parts of the preview
        ' bitmap read as empty.
        Dim ink = Function(x As Integer, y As Integer) CType(field.GetValue(f), System.Drawing.Bitmap).GetPixel(x, y).A > 0
        Assert.False(ink(150, 40))
        f.Option2_1.Checked = True          ' requirement bar (90,40)-(180,40), labels a-e shown
        Assert.True(ink(150, 40))
        Assert.True(f.labelA.Visible)
        Assert.False(ink(77, 90))
        f.Option1_3.Checked = True          ' triangles: two from x 70
        f.TANG2.Checked = True
        Assert.True(f.GBTANG.Enabled)
        Assert.True(ink(77, 90))
        Assert.False(ink(150, 40))
        Assert.False(f.labelA.Visible)
        Assert.True(f.LabelF.Visible)
        f.Hide()
    End Sub

    <Fact>
    Public Sub StyleFileSetsTextSizes()
        Dim style = Path.Combine(styleDir, "std.teU")
        File.WriteAllLines(style, {"[TEXT]", "Height=7", "Width=6", "XInc=2", "Font=gothic"})
        Dim f = Open()
        Ui.Run(Sub() f.btnStyle.PerformClick(), onDialog:=
            Sub(d)
                ' Finds the still-empty combo of exact type ComboBox in the file dialog, types the
                ' style path into it, then presses Open.
                Descendants(d).OfType(Of ComboBox).First(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.Text = "").Text = style
                Descendants(d).OfType(Of Button).First(Function(b) b.Text.Replace("&", "") = "Open").PerformClick()
            End Sub)
        Assert.Equal({"7", "6", "2"}, {f.TxH.Text, f.Txw.Text, f.TXHH.Text})
        Assert.Equal("std.teU", f.TxStyle.Text)
        ' The width box is disabled once a style file supplies the sizes.
        Assert.False(f.Txw.Enabled)
        f.Hide()
    End Sub

    <Fact>
    Public Sub PlaceDrawsCheckMarkWithRequirementsAsBlock()
        Dim f = Open("Mode=1", "ChSymb=1", "ChAllFace=1", "JIS=2", "RITU=3", "PRM1=Ra 1.6", "MTD=研削", "SUR=0.5")
        Assert.True(Place(f, "100,50"))
        Dim ents = Host.Entities
        ' Both legs meet at the pick (100,50). Their offsets (-4.5,6) and (10.5,18) are 0.3 times
        ' the preview offsets (-15,-20) and (35,-60) from a tip at (55,100), with y reversed.
        Assert.Equal({95.5, 56, 100, 50}, R(ents(0).P))               ' short leg from (40,80), 0.3 per dot
        Assert.Equal({100, 50, 110.5, 68}, R(ents(1).P))              ' long leg to (90,40)
        Assert.Equal({110.5, 68, 144.75, 68}, R(ents(2).P))           ' bar lengthened to hold "Ra 1.6"
        Assert.Equal({110.5, 68, 1.95}, R(ents(3).P))                 ' all-around circle
        Assert.Equal({"研削", "Ra 1.6", "0.5"}, Texts())
        Assert.Equal(5, Host.DefJust)                                 ' justification put back after the texts
        Dim block = ents.Last()
        Assert.Equal("block", block.Kind)
        ' The block comes last and lists every entity before it, 1 through Count-1.
        Assert.Equal(Enumerable.Range(1, ents.Count - 1), block.Members)
        Assert.Contains("Mode=1", File.ReadAllLines(Path.Combine(styleDir, "DrawEx.INI")))
        ' The method text is kept as history in SiageEx2.DAT, written in Shift-JIS.
        Assert.Equal({"研削"}, File.ReadAllLines(Path.Combine(styleDir, "SiageEx2.DAT"), Sjis))
    End Sub

    <Fact>
    Public Sub PlaceDrawsTypesTrianglesWaveAndLeader()
        Dim f = Open("Type=2", "JIS=1")
        Place(f, "0,0", "20,-5")
        Assert.Contains(Host.Entities, Function(e) e.Kind = "circle" AndAlso R(e.P).SequenceEqual({-0.45, 3.45, 1.95}))
        ' Only one GetPoint is called, so the second queued pick is never used.
        Assert.Single(Host.Calls, Function(c) c.StartsWith("GetPoint"))  ' 要求事項 無し: no leader, though JIS is on
        Assert.DoesNotContain(Host.Entities, Function(e) e.Kind = "block")

        ' Host.Reset between scenarios clears the entities and calls left by the previous
        ' placement.
        Host.Reset()
        f = Open("Type=3", "Mode=1", "JIS=2", "RITU=1", "JOKYO=G", "MTD=M")
        f.TANG2.Checked = True
        Place(f, "0,0")
        ' Each triangle takes three lines, and the leader and the base line add one line each.
        Assert.Equal(6 + 2 + 1, Host.Entities.Where(Function(e) e.Kind = "line").Count)    ' two triangles, leader, base
        Assert.Equal({"G", "M"}, Texts())

        Host.Reset()
        ' The same dialog is reused after the reset, now with the wave type and the leader
        ' switched on.
        f.TANG5.Checked = True
        f.OpJISON.Checked = True
        Place(f, "0,0", "20,-5")
        Dim arcs = Host.Entities.Where(Function(e) e.Kind = "arc").ToList()
        Assert.Equal({2.5, 4, 2, 0, 180}, R(arcs(0).P))
        ' Semicircles of radius 2 with centres 4 apart alternate between upper (0–180) and lower
        ' (180–360) halves.
        Assert.Equal({6.5, 4, 2, 180, 360}, R(arcs(1).P))
        ' The leader is taken as the three lines that follow the base line starting at x -4.5.
        Dim leader = Host.Entities.SkipWhile(Function(e) e.Kind <> "line" OrElse R(e.P)(0) <> -4.5).Skip(1).Take(3).ToList()
        Assert.Equal({13.5, 0, 20, -5}, R(leader(0).P))               ' from the base line's right end
        For Each a In leader.Skip(1)                                  ' arrow strokes 1 long at the tip
            ' Each arrow stroke ends exactly 1 from the tip (20,-5).
            Assert.Equal(1, Math.Round(Math.Sqrt((a.P(2) - 20) ^ 2 + (a.P(3) + 5) ^ 2), 6))
        Next
    End Sub

    <Fact>
    Public Sub PlaceChecksInputAndCancelledPickDrawsNothing()
        Dim f = Open("JIS=2")
        For Each c In {({"", "5", "5", "1"}, "倍率"), ({"0", "5", "5", "1"}, "倍率"), ({"1", "0", "5", "1"}, "文字高"),
                       ({"1", "5", "", "1"}, "文字幅"), ({"1", "5", "5", "-1"}, "字間")}
            ' Each row sets rate, height, width and spacing, and only the named field holds a bad
            ' value.
            f.TxB.Text = c.Item1(0) : f.TxH.Text = c.Item1(1) : f.Txw.Text = c.Item1(2) : f.TXHH.Text = c.Item1(3)
            Place(f)
            Assert.Contains(c.Item2 & "が正しく入力されていません。", Ui.Messages.Single())
        Next
        ' Failed checks save nothing: the ini still holds only what Open wrote.
        Assert.Equal({"[Siage]", "JIS=2"}, File.ReadAllLines(Path.Combine(styleDir, "DrawEx.INI")))
        f.TxB.Text = "1" : f.TXHH.Text = "0"
        ' Spacing 0 passes where -1 failed. The pick "x" makes GetPoint fail, so nothing is drawn,
        ' no message appears and the dialog comes back.
        Assert.True(Place(f, "x"))
        Assert.Empty(Host.Entities)
        Assert.Contains("GetPoint(""x"") = False", Host.Calls)
        Assert.Empty(Ui.Messages)
    End Sub

    <Fact>
    Public Sub QuitClosesTheDialog()
        Dim f = Open()
        Dim closing As Boolean
        AddHandler f.FormClosing, Sub(s, e)
                                      closing = True
                                      e.Cancel = True               ' FormClosed would End the test run
                                  End Sub
        ' cmdCan starts the form's closing, which the handler above records and cancels.
        f.cmdCan.PerformClick()
        f.Hide()
        Assert.True(closing)
    End Sub

End Class
