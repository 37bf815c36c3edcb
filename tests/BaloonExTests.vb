' 003_BaloonEx: the polygon-balloon dialog (fmMain), its sequence editor and colour dialog,
' and placement through the host stand-in.
Imports System.Reflection
Imports BaloonEx
Imports MDrafWin
Imports Microsoft.Win32

Public Class BaloonExTests
    Private ReadOnly ini As String

    Public Sub New()
        Host.Reset()
        Host.Install()
        ini = Path.Combine(CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\Sybelix\Spirit\2016\General", "StylePath", "")), "DrawEx.ini")
        ' With the ini deleted, a test that passes no lines to Open loads the dialog's defaults,
        ' the same values CloseUnlocksHostAndSavesSettings sees written back.
        File.Delete(ini)
    End Sub

    ''' <summary>Shows the dialog (its Load runs) over the given [Baloon] lines of DrawEx.ini.</summary>
    Private Function Open(ParamArray bal As String()) As fmMain
        If bal.Length > 0 Then File.WriteAllLines(ini, {"[Baloon]"}.Concat(bal))
        Dim f As New fmMain()
        f.Show()
        ' DoEvents lets the shown form's Load and any pending messages run before an assertion
        ' reads its controls.
        System.Windows.Forms.Application.DoEvents()
        Return f
    End Function

    Private Shared Sub Place(f As fmMain, ParamArray picks As String())
        ' The picks are queued before the click because placement takes its points from Host.Picks
        ' once OK is pressed.
        For Each p In picks : Host.Picks.Enqueue(p) : Next
        Ui.Run(Sub() f.btn_ok.PerformClick())
    End Sub

    Private Function Key(name As String) As String
        ' Returns the text after the first "name=" line, so on "Array=1,4,1,2,0,A,1,1,No.,番"
        ' Key("Array") gives "1,4,1,2,0,A,1,1,No.,番". A missing key makes First throw.
        Return File.ReadAllLines(ini).First(Function(l) l.StartsWith(name & "=")).Substring(name.Length + 1)
    End Function

    <Fact>
    Public Sub OpenRestoresSettingsAndLocksHost()
        Dim f = Open("MODE=1", "POLY=5", "SIZE=20", "TEXT=溶接", "ChSymb=1", "LColor=2", "TColor=22")
        Assert.True(f.InputMode1.Checked)
        Assert.False(f.BText.Enabled)
        Assert.True(f.cmdSetUp.Enabled)
        Assert.Equal("5", f.SetPoly.Text)
        Assert.Equal("20", f.BSize.Text)
        Assert.Equal("溶接", f.BText.Text)
        Assert.True(f.chkSymbol.Checked)
        Assert.Equal(1, f.CmbLineColor.SelectedIndex)
        ' LColor=2 lands on index 1, but TColor=22 lands on 17, the same index the colour dialog
        ' leaves after a pick from its swatches.
        Assert.Equal(17, f.CmbMojiColor.SelectedIndex)
        Assert.False(Host.Enable)
        f.Close()
    End Sub

    <Fact>
    Public Sub PlaceDrawsPolygonLeaderAndNextNumber()
        Dim f = Open("MODE=1", "POLY=4", "SIZE=20", "Array=1,3,1,2,0,A,1,1,No.,番", "ChSymb=1", "LColor=2", "TColor=17")
        Place(f, "0,0", "30,0")
        ' With SIZE=20 the square's corners lie 10 from the first pick, starting at (0,10) and
        ' going anticlockwise. The leader leaves from the corner (10,0) that faces the second pick
        ' (30,0). The number 3 is padded to the two digits given by the fourth field, between
        ' prefix "No." and suffix "番".
        Assert.Equal({"line 0 10 -10 0  c2", "line -10 0 0 -10  c2", "line 0 -10 10 0  c2", "line 10 0 0 10  c2", "line 10 0 30 0  c2", "text 0 0 No.03番 c1", "block   c1"}, Ents())
        Assert.Equal({1, 2, 3, 4, 5, 6}, Host.Entities(6).Members)
        ' After drawing, the default colour is back at 0.
        Assert.Equal(0, Host.DefColor)
        Assert.True(f.Visible)
        Assert.False(Host.Enable)
        Host.Entities.Clear()
        f.InputMode0.Checked = True
        f.BText.Text = "Q"
        f.SetPoly.Text = "3"
        f.chkSymbol.Checked = False
        ' Free-text mode with the symbol box cleared: "Q" is drawn as typed, and no block follows.
        Place(f, "0,0", "0,3")
        ' The triangle's corners sit at radius 10: 10·cos 210° ≈ -8.66 and 10·sin 210° = -5. The
        ' pick (0,3) lies inside the triangle, and no leader line is drawn.
        Assert.Equal({"line 0 10 -8.66 -5  c2", "line -8.66 -5 8.66 -5  c2", "line 8.66 -5 0 10  c2", "text 0 0 Q c1"}, Ents())
        f.Close()
        ' The counter went from 3 to 4 after the numbered placement only; the free-text placement
        ' left it alone.
        Assert.Equal("1,4,1,2,0,A,1,1,No.,番", Key("Array"))
    End Sub

    <Fact>
    Public Sub RefusedCommandOrCancelledPickDrawsNothing()
        Dim f = Open()
        Host.CmdEnable = False
        Place(f, "0,0", "1,1")
        Assert.Equal({"多角形バルーン: コマンドを実行できません。"}, Ui.Messages)
        Host.CmdEnable = True
        ' The refused command left both picks queued, so they are cleared before the cancel case.
        Host.Picks.Clear()
        Place(f, "cancel")
        Assert.Empty(Host.Entities)
        Assert.True(f.Visible)
        Assert.False(Host.Enable)
        f.Close()
    End Sub

    <Fact>
    Public Sub ModeAndSetupEditTheSequence()
        Dim f = Open()
        f.InputMode1.Checked = True
        Assert.False(f.BText.Enabled)
        Assert.True(f.cmdSetUp.Enabled)
        Ui.Run(Sub() f.cmdSetUp.PerformClick(), onDialog:=
            Sub(d)
                Dim s = CType(d, fmSetup)
                ' optType1 and the letter K come back as the first field 0 and the sixth field K
                ' of Array.
                s.optType1.Checked = True
                s.txtsFNum.Text = "K"
                s.btn_ok.PerformClick()
            End Sub)
        Assert.True(f.Visible)
        f.InputMode0.Checked = True
        Assert.True(f.BText.Enabled)
        Assert.False(f.cmdSetUp.Enabled)
        f.Close()
        Assert.Equal("0,1,1,0,0,K,1,0,,", Key("Array"))
        Assert.Equal("0", Key("MODE"))
    End Sub

    <Fact>
    Public Sub ColourPickerSetsChosenColour()
        Dim f = Open()
        Ui.Run(Sub() f.CmbMojiColor.SelectedIndex = 16, onDialog:=
            Sub(d)
                Dim c = CType(d, fmCOLOR_DLG)
                ' a click on the first swatch of the second row
                GetType(Control).GetMethod("OnMouseDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c.picColor, {New MouseEventArgs(MouseButtons.Left, 1, 3, 16 + 3, 0)})
                c.btn_ok.PerformClick()
            End Sub)
        Assert.Equal(17, f.CmbMojiColor.SelectedIndex)
        Assert.Equal(41, f.G_DEF_COLOR_Moji)
        f.Close()
        Assert.Equal("41", Key("TColor"))
    End Sub

    <Fact>
    Public Sub SizeAndTextChecksRestoreOrCut()
        Dim f = Open("SIZE=8")
        f.BSize.Text = "x"
        Leave(f, "BSize_Leave")
        Assert.Equal("8", f.BSize.Text)
        Assert.Equal({"多角形バルーン: 数値を入力してください。"}, Ui.Messages)
        f.BSize.Text = "200000"
        Leave(f, "BSize_Leave")
        Assert.Equal({"多角形バルーン: 入力範囲は1.0E-6≦サイズ≦100000です。"}, Ui.Messages)
        f.BSize.Text = "5"
        Leave(f, "BSize_Leave")
        ' After the valid 5, a bad entry restores 5: the value put back is the last accepted one,
        ' not the loaded 8.
        f.BSize.Text = "x"
        Leave(f, "BSize_Leave")
        Assert.Equal("5", f.BSize.Text)
        f.BText.Text = New String("y"c, 300)
        Leave(f, "BText_Leave")
        Assert.Equal(254, f.BText.Text.Length)
        f.Close()
    End Sub

    <Fact>
    Public Sub CloseUnlocksHostAndSavesSettings()
        Dim f = Open()
        f.SetPoly.Text = "6"
        f.BText.Text = "Z"
        f.chkSymbol.Checked = True
        f.btn_can.PerformClick()
        Assert.True(Host.Enable)
        ' Blank lines are dropped before comparing. MODE, SIZE, Array and the colours keep their
        ' defaults, since only POLY, TEXT and ChSymb were changed.
        Assert.Equal({"[Baloon]", "MODE=0", "POLY=6", "SIZE=10", "TEXT=Z", "Array=1,1,1,0,0,65,1,0,,,", "ChSymb=1", "LColor=1", "TColor=1"},
                     File.ReadAllLines(ini).Where(Function(l) l.Trim() <> "").ToArray())
    End Sub
End Class
