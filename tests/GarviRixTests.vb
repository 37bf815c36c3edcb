' 007_GarviRix: view arrows placed through the host stand-in, the help tip, and the geometry library.
Imports System.Diagnostics
Imports System.Drawing
Imports GarviRix
Imports V = GarviRix.mVecCalc.Vector

''' <summary>
''' Each test gets a fresh instance: the constructor resets the host, points MDRAF_PIDFILE at a pid
''' file that no test here creates in Tmp, and deletes the ini. Dispose puts the saved environment
''' back, so tests that change MDRAF_PICKS or the pid file do not leak into one another.
''' </summary>
Public Class GarviRixTests
    Implements IDisposable

    ''' <summary>
    ''' One random temporary folder for the whole class, created once when the type is first used;
    ''' it holds pid files, the ini, logs and the images the tests write.
    ''' </summary>
    Private Shared ReadOnly Tmp As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
    ''' <summary>
    ''' Folder named GarviRix beside the test output directory; both GarviRix.exe and MDrafSpr64.exe
    ''' are started from here.
    ''' </summary>
    Private Shared ReadOnly OutDir As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "GarviRix"))

    ''' <summary>
    ''' Captured when the instance is created, before any test changes these variables, so Dispose
    ''' can restore them. An unset variable is captured as Nothing, and restoring Nothing removes it
    ''' again.
    ''' </summary>
    Private ReadOnly Env As String() = {Environment.GetEnvironmentVariable("MDRAF_PIDFILE"), Environment.GetEnvironmentVariable("MDRAF_PICKS")}

    Public Sub New()
        MDrafWin.Host.Reset()
        Environment.SetEnvironmentVariable("MDRAF_PIDFILE", Path.Combine(Tmp, "none.pid"))
        MDSystem.G_INIFILE = Path.Combine(Tmp, "yashi.ini")
        File.Delete(MDSystem.G_INIFILE)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Environment.SetEnvironmentVariable("MDRAF_PIDFILE", Env(0))
        Environment.SetEnvironmentVariable("MDRAF_PICKS", Env(1))
        MDrafWin.Host.Reset()
    End Sub

    Private Shared Function Lines() As String()
        Return MDrafWin.Host.Entities.Select(Function(e) e.Kind & " " & String.Join(" ", e.P.Select(Function(d) Math.Round(d, 3))) & " " & e.Text).ToArray()
    End Function

    ''' <summary>Starts the host stand-in program with its pid file in dir; waits until it is "running".</summary>
    Private Shared Function StartHost(dir As String) As Process
        Dim psi As New ProcessStartInfo("mono", """" & Path.Combine(OutDir, "MDrafSpr64.exe") & """") With {.UseShellExecute = False}
        psi.EnvironmentVariables("MDRAF_PIDFILE") = Path.Combine(dir, "host.pid")
        ' HOME and the mono registry path are moved into the test folder, so the host's settings
        ' stay out of the real user profile.
        psi.EnvironmentVariables("HOME") = dir
        psi.EnvironmentVariables("MONO_REGISTRY_PATH") = Path.Combine(dir, "hklm")
        Dim p = Process.Start(psi)
        Dim until = Date.Now.AddSeconds(30)
        ' Polls every 100 ms for the pid file. After 30 s it returns the process anyway, so a host
        ' that never started shows up as a failed assert in the caller.
        Do Until File.Exists(psi.EnvironmentVariables("MDRAF_PIDFILE")) OrElse Date.Now > until
            Threading.Thread.Sleep(100)
        Loop
        Return p
    End Function

    <Fact>
    Public Sub StartWithoutHostRefusesAndCreatesNoIni()
        ' Deleted first, so that its absence afterwards shows Main wrote no ini when the host was
        ' not running.
        Dim ini = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "sybelix", "custom_mdraf", "yashi.ini")
        File.Delete(ini)
        Ui.Run(Sub() MDSystem.Main())
        Assert.Equal({"Spirit拡張コマンド: M-Drafが起動していません"}, Ui.Messages)
        Assert.False(File.Exists(ini))
        Assert.Empty(Application.OpenForms.OfType(Of fmMain))
    End Sub

    <Fact>
    Public Sub StartWithHostCreatesIniAndOpensTheLockedDialog()
        Dim dir = Directory.CreateDirectory(Path.Combine(Tmp, "start")).FullName
        Dim host = StartHost(dir)
        Dim psi As New ProcessStartInfo("mono", """" & Path.Combine(OutDir, "GarviRix.exe") & """") With {.UseShellExecute = False}
        ' With XDG_CONFIG_HOME removed, mono places the application data folder under
        ' HOME/.config, which is where the ini is read back at the end of this test.
        psi.EnvironmentVariables.Remove("XDG_CONFIG_HOME")
        ' Each entry is split at its first "=" only, so a value may itself contain "=".
        For Each kv In {"MDRAF_PIDFILE=" & Path.Combine(dir, "host.pid"), "MDRAF_LOG=" & Path.Combine(dir, "calls.log"), "HOME=" & dir, "MONO_IOMAP=all"}
            psi.EnvironmentVariables(kv.Split("="c)(0)) = kv.Substring(kv.IndexOf("="c) + 1)
        Next
        Using p = Process.Start(psi)
            Dim log = Path.Combine(dir, "calls.log"), until = Date.Now.AddSeconds(30)
            ' The wait ends as soon as the log records the host being locked, or the program
            ' exits, or 30 s pass.
            Do Until (File.Exists(log) AndAlso File.ReadAllText(log).Contains("Enable(False)")) OrElse p.HasExited OrElse Date.Now > until
                Threading.Thread.Sleep(100)
            Loop
            ' Whether the program was still running is read before both processes are killed. The
            ' kills come before the asserts, so a failing assert leaves no process behind.
            Dim running = Not p.HasExited
            If running Then p.Kill()
            host.Kill()
            Assert.True(running)
            Assert.StartsWith("Enable(False)", File.ReadAllLines(log)(0))
            Assert.Equal({"[SYSTEM]", "HELPMODE=0"}, File.ReadAllLines(Path.Combine(dir, ".config", "sybelix", "custom_mdraf", "yashi.ini")))
        End Using
    End Sub

    <Fact>
    Public Sub RunAndEnterPlaceViewArrowsWithTheHostUnlockedMeanwhile()
        ' Picks as "x,y" pairs, consumed two per arrow: (0,0) to (0,10) for the first and (10,0)
        ' to (0,0) for the second.
        Environment.SetEnvironmentVariable("MDRAF_PICKS", "0,0;0,10;10,0;0,0")
        MDrafWin.Host.Reset()
        Using f As New fmMain()
            f.Show()
            Assert.False(MDrafWin.Host.Enable)
            f.TX_1.Text = " A "
            f.btn_ok.PerformClick()
            ' The expected values trace the arrow. The head is at the first pick, with two strokes
            ' of length 3 at 30° either side of the shaft: (±3·sin30°, 3·cos30°) = (±1.5, 2.598).
            ' The text, trimmed from " A ", sits 3 past the second pick along the shaft, at
            ' (0,13).
            Assert.Equal({"line 0 0 0 10 ", "line 0 0 -1.5 2.598 ", "line 0 0 1.5 2.598 ", "text 0 13 A"}, Lines())
            ' Among the calls made before the first point request, the host was unlocked. It is
            ' locked again once the arrow is placed.
            Assert.Contains(MDrafWin.Host.Calls.TakeWhile(Function(c) Not c.StartsWith("GetPoint")), Function(c) c.StartsWith("Enable(True)"))
            Assert.False(MDrafWin.Host.Enable)
            Assert.True(f.Visible)
            Assert.Equal("A", f.TX_1.SelectedText.Trim())
            f.TX_1.Text = "B"
            Dim e As New KeyPressEventArgs(ChrW(Keys.Return))
            ' The handler is non-public, so it is invoked by reflection. Return places an arrow
            ' just as OK does and marks the key as handled.
            f.GetType().GetMethod("TX_1_KeyPress", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, {f.TX_1, e})
            Assert.True(e.Handled)
            ' Skip(4) drops the first arrow's four entities. The second arrow points from (10,0)
            ' toward (0,0), so its strokes end at x = 10 − 2.598 = 7.402, and its text lies 3 past
            ' (0,0), at (-3,0).
            Assert.Equal({"line 10 0 0 0 ", "line 10 0 7.402 -1.5 ", "line 10 0 7.402 1.5 ", "text -3 0 B"}, Lines().Skip(4))
        End Using
    End Sub

    <Fact>
    Public Sub BlankTextOrCancelledPickDrawsNothing()
        Environment.SetEnvironmentVariable("MDRAF_PICKS", "5,5")
        MDrafWin.Host.Reset()
        Using f As New fmMain()
            f.Show()
            f.TX_1.Text = "   "
            ' Text that trims to empty is refused with a message before any point is requested.
            Ui.Run(Sub() f.btn_ok.PerformClick())
            Assert.Equal({"Spirit拡張コマンド: 記号を入力してください"}, Ui.Messages)
            Assert.DoesNotContain(MDrafWin.Host.Calls, Function(c) c.StartsWith("GetPoint"))
            f.TX_1.Text = "C"
            ' The dialog that opens during the click is answered Cancel. No entity is drawn, and
            ' the form stays open with the host locked.
            Ui.Run(Sub() f.btn_ok.PerformClick(), onDialog:=Sub(d) d.DialogResult = DialogResult.Cancel)
            Assert.Empty(MDrafWin.Host.Entities)
            Assert.True(f.Visible)
            Assert.False(MDrafWin.Host.Enable)
        End Using
    End Sub

    <Fact>
    Public Sub HelpTipIsShownHiddenAndRememberedInTheIni()
        Using f As New fmMain()
            f.Show()
            f.chk1.Checked = True
            Assert.True(MDSystem.fhelp.Visible)
            ' Ticking the box shows the tip and saves HELPMODE=1 immediately, without waiting for
            ' the form to close.
            Assert.Equal(1, cIniFile.GetINIInt("SYSTEM", "HELPMODE", MDSystem.G_INIFILE, 0L))
            f.Close()
        End Using
        ' The shared flag is cleared, so the checked box on the second form reflects the value
        ' saved in the ini rather than the flag left by the first form.
        MDSystem.G_HELP = False
        Using f As New fmMain()
            f.Show()
            Assert.True(f.chk1.Checked)
            f.chk1.Checked = False
            Assert.False(MDSystem.fhelp.Visible)
            Assert.Equal("0", cIniFile.GetINIString("SYSTEM", "HELPMODE", MDSystem.G_INIFILE))
        End Using
    End Sub

    <Fact>
    Public Sub DraggingTheTipWithTheLeftButtonMovesIt()
        Dim h = MDSystem.fhelp
        h.Show()
        h.Location = New Point(100, 100)
        ' Calls a private mouse handler by reflection, with the given button and a position
        ' relative to the tip.
        Dim raise = Sub(name As String, b As MouseButtons, x As Integer, y As Integer) h.GetType().GetMethod(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(h, {h, New MouseEventArgs(b, 0, x, y, 0)})
        raise("fmhelp_MouseDown", MouseButtons.Left, 10, 5)
        raise("fmhelp_MouseMove", MouseButtons.Left, 30, 25)
        raise("fmhelp_MouseMove", MouseButtons.None, 90, 90)
        h.Hide()
        ' Pressing at (10,5) and moving with the left button to (30,25) shifts the tip by (20,20),
        ' from (100,100) to (120,120). The move with no button held changes nothing.
        Assert.Equal(New Point(120, 120), h.Location)
    End Sub

    <Fact>
    Public Sub EndUnlocksTheHost()
        ' No Using block here: the end button disposes the form itself.
        Dim f As New fmMain()
        f.Show()
        Assert.False(MDrafWin.Host.Enable)
        f.btn_end.PerformClick()
        Assert.True(f.IsDisposed)
        Assert.True(MDrafWin.Host.Enable)
    End Sub

    ' ---- CsMdraf's other calls to the host ----

    <Fact>
    Public Sub OpenOpensAnExistingFileInTheHost()
        Dim file = Path.Combine(Tmp, "a.mdz")
        IO.File.WriteAllText(file, "x")
        Assert.True(New CsMdraf().Open(file))
        Assert.False(New CsMdraf().Open(Path.Combine(Tmp, "missing.mdz")))
        ' Only the file that exists is passed on to the host; the missing one returns False and is
        ' not recorded.
        Assert.Equal({file}, MDrafWin.Host.Opened.ToArray())
    End Sub

    <Fact>
    Public Sub GetFileImageWritesAPictureOfTheDrawing()
        ' A line across x = 200 at y = 100 (y up): in the 400x300 picture only row 199 of column 200 is dark.
        Dim png = Path.Combine(Tmp, "a.png")
        Call New MDrafWin.Database().putLine(100, 100, 300, 100)
        Assert.True(New CsMdraf().GetFileImage(Path.Combine(Tmp, "a.mdz"), png))
        Using b As New Bitmap(png)
            Assert.Equal(New Size(400, 300), b.Size)
            Dim dark = Function(x As Integer) Enumerable.Range(0, 300).Where(Function(y) b.GetPixel(x, y).R < 128).ToArray()
            Assert.Equal({199}, dark(200))
            ' Column 50 lies left of where the line starts at x = 100, so no pixel in it is dark.
            Assert.Empty(dark(50))
        End Using
    End Sub

    <Fact>
    Public Sub CheckMdrafTellsWhetherTheHostTakesCommands()
        Assert.True(New CsMdraf().Check_Mdraf())
        MDrafWin.Host.CmdEnable = False
        Assert.False(New CsMdraf().Check_Mdraf())
    End Sub

    <Fact>
    Public Sub GetHwndIsTheHostWindowOrMinusOne()
        ' While the pid file named in the constructor is absent, the result is -1.
        Assert.Equal(-1, New CsMdraf().GET_HWND())
        Dim dir = Directory.CreateDirectory(Path.Combine(Tmp, "hwnd")).FullName
        Using host = StartHost(dir)
            Environment.SetEnvironmentVariable("MDRAF_PIDFILE", Path.Combine(dir, "host.pid"))
            Dim hwnd = New CsMdraf().GET_HWND()
            host.Kill()
            ' The value returned while the host ran equals its process Id. The host is killed
            ' before the comparison.
            Assert.Equal(host.Id, hwnd)
        End Using
    End Sub

    ' ---- geometry library (mCalCrs / mCalTgn): answers worked out by hand ----

    Private Shared Function P(x As Double, y As Double) As V
        Return New V With {.X = x, .Y = y}
    End Function
    ''' <summary>
    ''' ckType selects the entity kind used here: 1 for a line, 2 for a circle, 4 for an ellipse.
    ''' Each builder fills only the members for its kind.
    ''' </summary>
    Private Shared Function Line(x0 As Double, y0 As Double, x1 As Double, y1 As Double) As mVecCalc.CMxEnt
        Dim e As New mVecCalc.CMxEnt With {.ckType = 1}
        e.Line.m_vts0 = P(x0, y0) : e.Line.m_vts1 = P(x1, y1)
        Return e
    End Function
    Private Shared Function Circle(x As Double, y As Double, r As Double) As mVecCalc.CMxEnt
        Dim e As New mVecCalc.CMxEnt With {.ckType = 2}
        e.Circ.m_vtc = P(x, y) : e.Circ.m_dR = r
        Return e
    End Function
    Private Shared Function Oval(x As Double, y As Double, rl As Double, rs As Double, angle As Double) As mVecCalc.CMxEnt
        Dim e As New mVecCalc.CMxEnt With {.ckType = 4}
        e.Oval.m_vtc = P(x, y) : e.Oval.m_dRl = rl : e.Oval.m_dRs = rs : e.Oval.m_dAngle = angle
        Return e
    End Function
    ''' <summary>
    ''' Rounds to 3 places, and adding 0 turns -0 into 0. Sorting the strings ordinally makes the
    ''' expected text independent of the order the library returns points in; "(-" sorts before
    ''' "(0".
    ''' </summary>
    Private Shared Function S(v As IEnumerable(Of V)) As String
        Return String.Join(" ", v.Select(Function(q) $"({Math.Round(q.X, 3) + 0},{Math.Round(q.Y, 3) + 0})").OrderBy(Function(t) t, StringComparer.Ordinal))
    End Function

    <Fact>
    Public Sub CrossingsOfLinesAndCircles()
        ' c has 10 slots. The return value says how many of them were filled.
        Dim g As New mCalTgn(), c(9) As V
        Assert.Equal(1, g._kCalcCrossVts(Line(0, 0, 10, 10), Line(0, 10, 10, 0), c))
        Assert.Equal("(5,5)", S(c.Take(1)))
        Assert.Equal(2, g._kCalcCrossVts(Line(-10, 0, 10, 0), Circle(0, 0, 5), c))
        Assert.Equal("(-5,0) (5,0)", S(c.Take(2)))
        ' Two circles of radius 5 with centres 6 apart meet at x = 3, and y = ±√(25 − 9) = ±4.
        Assert.Equal(2, g._kCalcCrossVts(Circle(0, 0, 5), Circle(6, 0, 5), c))
        Assert.Equal("(3,-4) (3,4)", S(c.Take(2)))
        Assert.Equal(0, g._kCalcCrossVts(Circle(0, 0, 1), Circle(6, 0, 1), c))
    End Sub

    <Fact>
    Public Sub CrossingsWithEllipses()
        ' x²/16 + y²/4 = 1 against: the circle x² + (y-1)² = 52/3, tangent where y = -1/3 (a double root);
        ' x²/9 + y²/6.25 = 1 with the same centre, x² = 5.0625; the line (5,0)-(1,3) against x²/23.04 + y²/9 = 1,
        ' 39.04t² - 40t + 1.96 = 0; a tilted ellipse, its crossings found by bisection.
        Dim g As New mCalTgn(), c(9) As V
        Assert.Equal(2, g._kCalcCrossVts(Circle(0, 1, Math.Sqrt(52 / 3)), Oval(0, 0, 4, 2, 0), c))
        Assert.Equal("(-3.944,-0.333) (3.944,-0.333)", S(c.Take(2)))
        ' x = ±2.25; y² = 4·(1 − 5.0625/16) = 2.734, so y = ±1.654.
        Assert.Equal(4, g._kCalcCrossVts(Oval(0, 0, 4, 2, 0), Oval(0, 0, 3, 2.5, 0), c))
        Assert.Equal("(-2.25,-1.654) (-2.25,1.654) (2.25,-1.654) (2.25,1.654)", S(c.Take(4)))
        Assert.Equal(2, g._kCalcCrossVts(Line(5, 0, 1, 3), Oval(0, 0, 4.8, 3, 0), c))
        ' The roots t = 0.0516 and 0.9730, put into (5 − 4t, 3t), give (4.794, 0.155) and (1.108,
        ' 2.919).
        Assert.Equal("(1.108,2.919) (4.794,0.155)", S(c.Take(2)))
        Assert.Equal(2, g._kCalcCrossVts(Oval(0, 0, 4, 2, 0), Oval(1, 1, 3, 1.5, 0.5), c))
        Assert.Equal("(-0.239,1.996) (3.366,1.08)", S(c.Take(2)))
    End Sub

    <Fact>
    Public Sub TangentLineFromAPointToACircle()
        ' From (10,0) to the circle r=5 at the origin: the tangent point is (r²/d, r·√(1-(r/d)²)) = (2.5, 4.330).
        Dim t As V
        ' Both (2.5, ±4.330) are tangent points; the pick (2,4) lies near the upper one, which is
        ' the one expected.
        Assert.True(New mCalTgn()._kCalcTangentLinePT(P(10, 0), P(2, 4), Circle(0, 0, 5), t))
        Assert.Equal("(2.5,4.33)", S({t}))
    End Sub

    <Fact>
    Public Sub TangentLineBetweenTwoCircles()
        ' Two circles r=1 at (0,0) and (10,0): the upper outer tangent touches (0,1) and (10,1).
        Dim t(1) As V
        Assert.True(New mCalTgn()._kCalcTangentLineTT(P(0.2, 1), P(9.8, 1), Circle(0, 0, 1), Circle(10, 0, 1), t))
        Assert.Equal("(0,1) (10,1)", S(t))
    End Sub

    <Fact>
    Public Sub CircleFromACentreTouchingAnEntity()
        ' Centre (0,5) and the x axis: radius 5, touching at (0,0); centre (0,5) and the circle r=2 at (0,-5): radius 8 to (0,-3).
        Dim t As V, r As Double
        Assert.True(New mCalTgn()._kCalcTangentCircCT(P(0, 5), P(1, 0), Line(-10, 0, 10, 0), t, r))
        Assert.Equal("(0,0)", S({t}))
        Assert.Equal(5, r, 6)
        Assert.True(New mCalTgn()._kCalcTangentCircCT(P(0, 5), P(0.5, -3), Circle(0, -5, 2), t, r))
        Assert.Equal("(0,-3)", S({t}))
        Assert.Equal(8, r, 6)
        ' Centres on the axes of x²/25 + y²/9 = 1: the normal at (x,y) meets the x axis at 16x/25 and the y axis at -16y/9.
        Assert.True(New mCalTgn()._kCalcTangentCircCT(P(1, 0), P(1.6, 2.8), Oval(0, 0, 5, 3, 0), t, r))
        Assert.Equal({1.5625, 2.8498}, {Math.Round(t.X, 4), Math.Round(t.Y, 4)})
        ' Here −16y/9 = 1 gives y = −0.5625, and then x = 5·√(1 − 0.5625²/9) = 4.9113.
        Assert.True(New mCalTgn()._kCalcTangentCircCT(P(0, 1), P(4.9, -0.6), Oval(0, 0, 5, 3, 0), t, r))
        Assert.Equal({4.9113, -0.5625}, {Math.Round(t.X, 4), Math.Round(t.Y, 4)})
    End Sub

    <Fact>
    Public Sub CircleOfRadiusTouchingTwoEntities()
        ' Radius 2 in the corner of the x and y axes: centre (2,2). Radius 1.5 on the x axis and
        ' outside the circle r=1 at (0,3): centre (x,1.5) with x²+1.5²=2.5², the one at x=2 picked.
        Dim t(2) As V, c As V
        Assert.True(New mCalTgn()._kCalcTangentCircR2T(2, P(3, 0), P(0, 3), Line(-10, 0, 10, 0), Line(0, -10, 0, 10), t, c))
        Assert.Equal("(2,2)", S({c}))
        Assert.Equal({"(2,0)", "(0,2)"}, t.Take(2).Select(Function(q) S({q})))
        Assert.True(New mCalTgn()._kCalcTangentCircR2T(1.5, P(2, 0), P(0.8, 2.4), Line(-10, 0, 10, 0), Circle(0, 3, 1), t, c))
        Assert.Equal("(2,1.5)", S({c}))
        ' The touching point on the circle lies 1 unit from (0,3) toward the centre (2,1.5), which
        ' is 2.5 away: (0.8, 3 − 0.6) = (0.8, 2.4).
        Assert.Equal({"(2,0)", "(0.8,2.4)"}, t.Take(2).Select(Function(q) S({q})))
        ' Radius 1 on the line y = -3 and inside the circle r=5: centre (x,-2) with x² + 2² = 4², x = 2√3.
        Assert.True(New mCalTgn()._kCalcTangentCircR2T(1, P(4.5, -3), P(4.33, -2.5), Line(-10, -3, 10, -3), Circle(0, 0, 5), t, c))
        Assert.Equal("(3.464,-2)", S({c}))
    End Sub

    <Fact>
    Public Sub CircleOfRadiusThroughAPointTouchingALine()
        ' Radius 2 through (0,2) touching the x axis: centres (±2,2); the pick (2,0) chooses (2,2), touching at (2,0).
        Dim t, c As V
        ' A result greater than 0 means a circle was found.
        Assert.True(New mCalTgn()._kCalcTangCircRTP(2, P(2, 0), P(0, 2), P(2, 0), Line(-10, 0, 10, 0), t, c) > 0)
        Assert.Equal("(2,2)", S({c}))
        Assert.Equal("(2,0)", S({t}))
    End Sub

End Class
