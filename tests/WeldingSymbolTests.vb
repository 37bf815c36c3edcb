' 012_WeldingSymbol: the welding-symbol dialog and its placing in the host.
Imports System.Reflection
Imports MDrafWin
Imports WS = WeldingSymbol

Public Class WeldingSymbolTests

    ' A fresh host and settings; the dialog opened as the program opens it (Show runs Load).
    Private Shared Function Open(Optional ini As String = "") As WS.WeldingSymbol
        ' Install comes after Reset, and the settings file is overwritten after both. Without
        ' that, Load would read what an earlier test saved, such as LColor=46.
        Host.Reset()
        Host.Install()
        File.WriteAllText(IniPath(), ini)
        Dim f As New WS.WeldingSymbol
        f.Show()
        ' Pumps the messages queued by Show before the caller reads control visibility or
        ' selections.
        System.Windows.Forms.Application.DoEvents()
        Return f
    End Function

    Private Shared Function IniPath() As String
        Return Path.Combine(WS.mdMkitGlobal.GetM_DrafStPath(), "DrawEx.ini")
    End Function

    ''' <summary>
    ''' Looks up the protected Control.OnXxx method on the base type and invokes it on the control,
    ''' so an override still runs. Handlers then fire with no display input.
    ''' </summary>
    Private Shared Sub Raise(c As Control, name As String, e As EventArgs)
        GetType(Control).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {e})
    End Sub

    Private Shared Sub Down(c As Control)
        ' Left button, one click at (1,1), wheel delta 0. Many picture buttons react to MouseDown,
        ' not Click.
        Raise(c, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0))
    End Sub

    Private Shared Sub Click(c As Control)
        Raise(c, "OnClick", EventArgs.Empty)
    End Sub

    ' 配置 with the arrow tip and the reference-line place given as picks.
    Private Shared Sub Place(f As WS.WeldingSymbol, ParamArray picks As String())
        ' The host hands out these strings in order to its pick calls: first the arrow tip, then
        ' the reference-line place. A "cancel" entry ends placing.
        Host.Picks = New Queue(Of String)(picks)
        ' Cleared so that assertions see only what this placement draws.
        Host.Entities.Clear()
        Click(f.btn_yousetu)
    End Sub

    ''' <summary>
    ''' Text entities in the order they were drawn.
    ''' </summary>
    Private Shared Function Texts() As List(Of String)
        Return Host.Entities.Where(Function(e) e.Kind = "text").Select(Function(e) e.Text).ToList()
    End Function

    ' y values an entity reaches (arcs sampled counter-clockwise from start to end).
    Private Shared Function Ys(e As Entity) As IEnumerable(Of Double)
        Dim p = e.P
        Select Case e.Kind
            ' Line P is x1 y1 x2 y2, and a circle is centre x, centre y, radius.
            Case "line" : Return {p(1), p(3)}
            Case "circle" : Return {p(1) - p(2), p(1) + p(2)}
            Case Else
                ' Arc P(3) and P(4) are start and end angles in degrees. VB Mod keeps the
                ' dividend's sign, hence the added 360. For start 350 and end 10: (−340 Mod 360) =
                ' −340, plus 360 gives 20, so the sweep is 20.
                Dim sweep = ((p(4) - p(3)) Mod 360 + 360) Mod 360
                ' Nine samples at eighths of the sweep, both ends included.
                Return Enumerable.Range(0, 9).Select(Function(i) p(1) + p(2) * Math.Sin((p(3) + sweep * i / 8) * Math.PI / 180))
        End Select
    End Function

    <Fact>
    Public Sub LoadShowsTheYousetuSettingsAndTheUserColours()
        ' The path is kept with backslashes, so they are turned into slashes for the file system
        ' used here.
        Dim mdcolr = WS.mdMkitGlobal.G_U_FILE2.Replace("\", "/")
        Directory.CreateDirectory(Path.GetDirectoryName(mdcolr))
        File.WriteAllText(mdcolr, "[UserColor]" & vbLf & "Color1=10 20 30" & vbLf)
        Dim f = Open("[yousetu]" & vbLf & "LColor=3" & vbLf & "TColor=21" & vbLf & "SColor=9" & vbLf & "Tsize=4" & vbLf & "ChSymb=2" & vbLf)
        ' LColor 3 and SColor 9 land on index number − 1. TColor 21 lands on index 17, the same
        ' entry a colour chosen in the dialog ends on.
        Assert.Equal(2, f.CmbLineColor.SelectedIndex)
        Assert.Equal(8, f.CmbKigouColor.SelectedIndex)
        Assert.Equal(17, f.CmbMojiColor.SelectedIndex)
        Assert.Equal("4", f.txtSize.Text)
        Assert.Equal(2, f.CmbSymbol.SelectedIndex)
        ' Colour number 256 yields the first [UserColor] entry from the file written above.
        Assert.Equal(Drawing.Color.FromArgb(10, 20, 30).ToArgb(), f.GET_COLOR2(256).ToArgb())
        Assert.Equal(13, f.Txt_Moji3.Items.Count)
        ' Before any choice, the empty upper symbol shows while the picker frame and the
        ' staggered-weld box stay hidden.
        Assert.True(f._Btn_Ue_0.Visible And Not f.Frame1.Visible And Not f.ChChidori.Visible)
        ' the colours read are the ones drawn: line 3, symbol user colour 1 (256), text dialog colour 5
        Down(f._Btn_Ue_0) : Click(f._Btn_Ue_kigo_4)
        f.Txt_Ue_Moji1.Text = "6"
        Place(f, "100,100", "200,150")
        Assert.Equal(3, Host.Entities.First(Function(e) e.Kind = "line").Color)
        Assert.Equal(256, Host.Entities.Last(Function(e) e.Kind = "line").Color)
        Assert.Equal(5, Host.Entities.Single(Function(e) e.Kind = "text").Color)
        f.Hide()
    End Sub

    <Fact>
    Public Sub SymbolsAreChosenFromTheirFramesWithTheirFields()
        Dim f = Open()
        Down(f._Btn_Ue_0)
        ' While a picker frame is open, placing is disabled until a symbol is clicked.
        Assert.True(f.Frame1.Visible And Not f.btn_yousetu.Enabled)
        Click(f._Btn_Ue_kigo_4)
        ' Upper symbol 4 brings both the angle and pitch fields; lower symbol 11 below brings only
        ' the angle.
        Assert.True(f._Btn_Ue_4.Visible And f.Txt_Ue_Kakudo.Visible And f.Txt_Ue_Kankaku.Visible)
        Assert.True(Not f.Frame1.Visible And f.btn_yousetu.Enabled)
        Down(f._Btn_Sita_0) : Click(f._Btn_Sita_kigo_11)
        Assert.True(f._Btn_Sita_11.Visible And f.Txt_Sita_Kakudo.Visible And Not f.Txt_Sita_Kankaku.Visible)
        ' the staggered fillet (lower 19) is offered only under an upper fillet and dropped with it
        Down(f._Btn_Ue_4) : Click(f._Btn_Ue_kigo_18)
        Down(f._Btn_Sita_11)
        Assert.True(f._Btn_Sita_kigo_19.Visible)
        Click(f._Btn_Sita_kigo_19)
        Down(f._Btn_Ue_18) : Click(f._Btn_Ue_kigo_3)
        ' Changing the upper symbol away from 18 returns the lower side to its empty symbol.
        Assert.True(f._Btn_Sita_0.Visible And Not f._Btn_Sita_19.Visible)
        f.Hide()
    End Sub

    <Fact>
    Public Sub SupplementaryMarksAreDrawnWithTheSymbol()
        Dim f = Open()
        Down(f._Btn_Ue_0) : Click(f._Btn_Ue_kigo_4)
        f.Txt_Ue_Kakudo.Text = "60" : f.Txt_Ue_Kankaku.Text = "2" : f.Cmb_Ue_Siage.Text = "G"
        Down(f._Btn_Ue_Bar_0)                      ' contour: flat
        Down(f._Btn_Hata_1)                        ' field-weld flag
        Down(f._Btn_Muki_1)                        ' tail to the left
        Down(f._Btn_Bunki_1)                       ' branch
        Assert.True(f._Btn_Bunki_0.Visible And Not f._Btn_Bunki_1.Visible)
        f.Txt_Moji3.Text = "スポット溶接"
        Place(f, "100,100", "200,150")
        ' Order of drawing: pitch, angle, finish, then the note.
        Assert.Equal({"2", "60", "G", "スポット溶接"}, Texts().ToArray())
        Dim lines = Host.Entities.Where(Function(e) e.Kind = "line").Select(Function(e) e.P).ToList()
        Assert.Contains(lines, Function(p) p(0) = 200 And p(1) = 150 And p(2) = 168 And p(3) = 150)   ' reference line, 32 to the left
        Assert.Contains(lines, Function(p) p(0) = 200 And p(1) = 162 And p(2) = 192)                ' flag points left
        Assert.Contains(lines, Function(p) p(1) = 163 And p(3) = 163)                                ' flat contour at TU2
        ' Two lines leave the reference line's far end at x 168 and reach back to x 158.
        Assert.Equal(2, lines.Where(Function(p) p(0) = 168 And p(1) = 150 And p(2) = 158).Count())   ' branch
        Assert.Contains("SetDefJust(8) = 5", Host.Calls)                                             ' note right-aligned
        f.Hide()
    End Sub

    <Fact>
    Public Sub ColoursComeFromTheColourDialogAndAreSaved()
        Dim f = Open()
        ' Index 16 opens the modal colour dialog. The handler sets colour 30 and confirms, which
        ' puts the combo on index 17.
        Ui.Run(Sub() f.CmbLineColor.SelectedIndex = 16, , Sub(d)
                                                             CType(d, WS.fmCOLOR_DLG).COLOR_NO = 30
                                                             CType(d, WS.fmCOLOR_DLG).btn_ok.PerformClick()
                                                         End Sub)
        Assert.Equal(17, f.CmbLineColor.SelectedIndex)
        ' Cancelling leaves the text colour on index 1.
        Ui.Run(Sub() f.CmbMojiColor.SelectedIndex = 16, , Sub(d) CType(d, WS.fmCOLOR_DLG).btn_can.PerformClick())
        Assert.Equal(1, f.CmbMojiColor.SelectedIndex)
        Place(f, "100,100", "200,150")
        ' With no symbol chosen, only the arrow and reference line are drawn, all in the chosen
        ' line colour 30. The host's default colour is left at 0.
        Assert.All(Host.Entities, Sub(e) Assert.Equal(30, e.Color))
        Assert.Equal(0, Host.DefColor)
        ' Dialog colour 30 is saved under this number.
        Assert.Contains("LColor=46", File.ReadAllText(IniPath()))
        f.Hide()
    End Sub

    <Fact>
    Public Sub ClearResetsTheChoices()
        Dim f = Open()
        Down(f._Btn_Ue_0) : Click(f._Btn_Ue_kigo_4)
        f.Txt_Ue_Moji1.Text = "6" : f.Txt_Moji3.Text = "たいら"
        Down(f._Btn_Hata_1) : Down(f._Btn_Bunki_1)
        Down(f.Btn_Reset)
        Assert.True(f._Btn_Ue_0.Visible And Not f._Btn_Ue_4.Visible And Not f.Txt_Ue_Kakudo.Visible)
        Assert.Equal("", f.Txt_Ue_Moji1.Text)
        Place(f, "100,100", "200,150")
        Assert.Equal(4, Host.Entities.Count)                ' arrow (3 lines) and reference line only
        f.Hide()
    End Sub

    <Fact>
    Public Sub PlacingDrawsTheSymbolGroupsItAndSavesTheSettings()
        Dim f = Open()
        f.txtSize.Text = "2" : f.CmbSymbol.SelectedIndex = 1
        Down(f._Btn_Ue_0) : Click(f._Btn_Ue_kigo_4)
        Down(f._Btn_Sita_0) : Click(f._Btn_Sita_kigo_18)
        f.Txt_Ue_Moji1.Text = "12" : f.Txt_Ue_Moji2.Text = "溶接" : f.Txt_Ue_Kakudo.Text = "45" : f.chTAll.Checked = True
        Place(f, "100,100", "200,150")
        Dim lines = Host.Entities.Where(Function(e) e.Kind = "line").Select(Function(e) e.P).ToList()
        ' reference line: 16*Bai + "12" (2 half widths) + "溶接" (2 full widths) = 38
        Assert.Contains(lines, Function(p) p(0) = 200 And p(2) = 238 And p(1) = 150 And p(3) = 150)
        ' V: two lines from the symbol point kgp (200 + 8*Bai + 2) upwards
        Assert.Equal(2, lines.Where(Function(p) p(0) = 218 And p(1) = 150 And p(3) = 160).Count())
        Assert.Equal({"12", "溶接", "４５"}, Texts().ToArray())      ' symbol letters full-width (chTAll)
        ' One block groups every other entity, listed in drawing order.
        Dim block = Host.Entities.Single(Function(e) e.Kind = "block")
        Assert.Equal(Host.Entities.Where(Function(e) e.Kind <> "block").Select(Function(e) e.Id).ToArray(), block.Members)
        Assert.Equal(0, block.Kind2)
        ' The symbol-combo choice of index 1 is written back to the settings file on placing.
        Assert.Contains("ChSymb=1", File.ReadAllText(IniPath()))
        Assert.True(f.Left < 5000)                          ' back from off-screen
        ' a cancelled pick draws nothing
        Place(f, "100,100", "cancel")
        ' Place clears the entities first, and a cancelled second pick leaves none.
        Assert.Empty(Host.Entities)
        f.Hide()
    End Sub

    ' Every symbol routine draws on its own side of the reference line (mirrored by joge).
    <Fact>
    Public Sub EachSymbolIsDrawnOnItsSideOfTheLine()
        ' Symbol colour 4 tells the symbol's entities apart from the arrow and reference line.
        Dim f = Open("[yousetu]" & vbLf & "SColor=4" & vbLf)
        For Each side In {"Ue", "Sita"}
            ' The closing 0 puts the side back to its empty symbol before the other side is tried.
            ' The loop leaves there without placing.
            For Each n In {3, 4, 5, 6, 7, 8, 9, 10, 11, 12, 15, 18, 20, 21, 22, 23, 24, 0}
                ' Of the 25 buttons of a side, the one visible is the current symbol's.
                Dim pic = Enumerable.Range(0, 25).Select(Function(i) f.Controls.Find("_Btn_" & side & "_" & i, True)(0)).First(Function(b) b.Visible)
                ' Buttons numbered 20 and above answer Click; lower ones answer MouseDown.
                If CInt(pic.Name.Split("_"c).Last()) >= 20 Then Click(pic) Else Down(pic)
                Click(f.Controls.Find("_Btn_" & side & "_kigo_" & n, True)(0))
                If n = 0 Then Exit For
                Place(f, "100,100", "200,150")
                Dim yv = Host.Entities.Where(Function(e) e.Color = 4).SelectMany(AddressOf Ys).ToList()
                Assert.True(yv.Count > 0, side & n)
                ' The pick 200,150 puts the reference line at y 150. Upper symbols must stay above
                ' it and lower ones below, with 0.01 allowed for rounding.
                If side = "Ue" Then Assert.True(yv.Min() > 149.99, side & n) Else Assert.True(yv.Max() < 150.01, side & n)
            Next
        Next
        f.Hide()
    End Sub

    <Fact>
    Public Sub LeavingAFieldChecksNumbersAndLength()
        Dim f = Open("[yousetu]" & vbLf & "Tsize=3" & vbLf)
        Ui.Run(Sub()
                   f.txtSize.Text = "abc" : Raise(f.txtSize, "OnLeave", EventArgs.Empty)
                   f.Txt_Ue_Kakudo.Text = "6x" : Raise(f.Txt_Ue_Kakudo, "OnLeave", EventArgs.Empty)
                   f.Txt_Ue_Moji2.Text = New String("a"c, 300) : Raise(f.Txt_Ue_Moji2, "OnLeave", EventArgs.Empty)
               End Sub)
        ' A non-number size returns to the loaded value 3, a bad angle is cleared, and overlong
        ' text is cut to 254 characters. Each case shows one message box.
        Assert.Equal("3", f.txtSize.Text)
        Assert.Equal("", f.Txt_Ue_Kakudo.Text)
        Assert.Equal(254, f.Txt_Ue_Moji2.Text.Length)
        Assert.Equal(3, Ui.Messages.Count)
        f.Hide()
    End Sub

    ' 終了 ends the program (VB End), so it runs as a child process on a display of its own, in a PID
    ' namespace of its own (it refuses to start beside another copy), and the button is clicked as a user would.
    <Fact>
    Public Sub EndUnlocksTheHostAndExits()
        ' Installed first so the child finds the host settings it reads at start.
        Host.Install()
        Dim log = Path.GetTempFileName(), script = Path.GetTempFileName()
        Dim exe = Path.Combine(Path.GetDirectoryName(GetType(WS.WeldingSymbol).Assembly.Location), "WeldingSymbol.exe")
        ' Finds the visible window named with the button caption, clicks inside it, then waits up
        ' to 20 s for the program to end and prints "ended".
        File.WriteAllText(script, "mono ""$1"" & p=$!" & vbLf &
            "for i in $(seq 100); do sleep 0.2; b=$(for w in $(xdotool search --onlyvisible --name . 2>/dev/null); do echo $w $(xdotool getwindowname $w 2>/dev/null); done | grep ' 終了$' | cut -d' ' -f1 | head -1); [ -n ""$b"" ] && break; done" & vbLf &
            "xdotool mousemove --window ""$b"" 5 5 click 1" & vbLf &
            "timeout 20 tail --pid=$p -f /dev/null && echo ended || kill $p" & vbLf)
        ' The -a option makes xvfb-run pick a free display number.
        Dim psi As New ProcessStartInfo("xvfb-run", "-a -s ""-screen 0 1280x1024x24"" unshare -fp --mount-proc bash """ & script & """ """ & exe & """") With {.UseShellExecute = False, .RedirectStandardOutput = True}
        psi.EnvironmentVariables("MDRAF_LOG") = log
        Using p = Process.Start(psi)
            ' Output is read to its end before waiting, so a full pipe cannot stall the child.
            Dim out = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Assert.Contains("ended", out)
        End Using
        ' The last Enable call the host logged re-enables it, so the host is not left locked.
        Assert.Equal("Enable(True)", File.ReadAllLines(log).Last(Function(l) l.StartsWith("Enable(")))
    End Sub

End Class
