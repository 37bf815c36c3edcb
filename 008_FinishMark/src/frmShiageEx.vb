''' <summary>
''' Lets the user set up a symbol with a small line-drawn preview, then saves the choices and hands
''' them to the host drawing through DrawSiageKigou. Load fills the controls from the "Siage"
''' section of DrawEx.INI and from five history .DAT files. Checking the radio buttons sets
''' SiageType and SiageMode, and every option handler calls DrawOVL. DrawOVL redraws the shared
''' vBitmap, and Pic_Paint copies it to the screen. cmdOK checks the text-size fields, writes every
''' setting back to the INI, adds new combo entries to their .DAT files, copies the values into
''' globals and then calls DrawSiageKigou. A second copy of the process ends itself at once, and
''' closing the form ends the whole application.
''' </summary>
Public Class frmShiageEx
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Set to 0–3 by the Option1_x handlers. DrawOVL reads only 1 (adds a bar across the V) and 2
    ''' (adds a small circle inside the V).
    ''' </summary>
    Private SiageType As Short
    ''' <summary>
    ''' Set to 0 or 1 by the Option2_x handlers. In DrawOVL, 1 shows the labels and enables the
    ''' combo boxes, and any other value hides them.
    ''' </summary>
    Private SiageMode As Short
    ''' <summary>
    ''' Set by DrawOVL to 1–5 from whichever TANG button is checked, and only when Option1_3 is
    ''' checked. It keeps its last value when no TANG button is checked.
    ''' </summary>
    Private San_TYPE As Short
    ''' <summary>
    ''' Off-screen preview image. DrawOVL makes a new one at Pic's size on each call, and Pic_Paint
    ''' draws it. It stays Nothing until the first successful DrawOVL.
    ''' </summary>
    Dim vBitmap As Bitmap
    ''' <summary>
    ''' Scale used by MmTodot. With the value 1, millimetre values pass through unchanged as pixels.
    ''' </summary>
    Dim mm_dot As Single = 1
    Dim VPX As Single = 0
    Dim VPY As Single = 0
    ''' <summary>
    ''' CW and CH give the canvas size. M_dy adds CH so that a Y axis pointing up is flipped into
    ''' pixel rows counted from the top.
    ''' </summary>
    Dim CW As Single = 2000
    Dim CH As Single = 1500

    ''' <summary>
    ''' Win32 INI writer. It returns nonzero on success and creates the file or section when it is
    ''' missing.
    ''' </summary>
    Public Declare Auto Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileString" (ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As UInteger

    Public Sub New ()
        MyBase.New()

        InitializeComponent()
        ' GetProcessesByName includes the current process, so an upper bound above 0 means a
        ' second process with the same name is running. The newer process ends here before the
        ' form is shown.
        If UBound(System.Diagnostics.Process.GetProcessesByName(System.Diagnostics.Process.GetCurrentProcess().ProcessName)) > 0 Then
            End
        End If
    End Sub
    ''' <summary>
    ''' Turns the API's nonzero/zero result into True/False. Callers in this form ignore the result.
    ''' </summary>
    Public Function SetINIString(ByVal Section As String, ByVal Key As String, ByVal str As String, ByVal iniName As String) As Boolean
        Return CBool(WritePrivateProfileString(Section, Key, str, iniName))
    End Function
    '項目追加
    Private Sub AddList(ByRef fName As String, ByRef combo As ComboBox)
        ' Adds the combo's current text to the top of a Shift-JIS (code page 932) history file,
        ' but only when no line of the file matches it exactly. The whole file is read into outs
        ' first, because the same file is then rewritten from the start.
        Dim FName_p As String, temps As String
        ' outs starts with one slot. Each line read fills the last slot and then adds one more, so
        ' N lines leave N+1 slots with Nothing in the last one.
        Dim outs(0) As String
        ' An empty combo text leaves both the file and the list untouched.
        If combo.Text = "" Then Exit Sub
        FName_p = GetAppFile(fName)
        Dim m_flg As Boolean = False
        ' The file must already exist; Load creates an empty one for each .DAT name it handles.
        ' StreamReader throws on a missing file.
        Dim sr As New System.IO.StreamReader(FName_p, System.Text.Encoding.GetEncoding(932))
        Do While (sr.Peek() > -1)
            temps = sr.ReadLine()
            outs(UBound(outs)) = temps
            ' The comparison is exact and case-sensitive, so "abc" and "ABC" are kept as separate
            ' entries.
            If combo.Text = temps Then m_flg = True
            ReDim Preserve outs(UBound(outs) + 1)
        Loop
        sr.Close()
        If m_flg = False Then
            ' False means overwrite. The new text is written first, so the file lists the most
            ' recent entry at the top.
            Dim sw As New System.IO.StreamWriter(FName_p, False, System.Text.Encoding.GetEncoding(932))
            If combo.Text.Length > 0 Then
                sw.WriteLine(combo.Text)
                ' Index 1 keeps the blank item that Load places at index 0.
                combo.Items.Insert(1, combo.Text)
            End If

            Try
                For Each temps In outs
                    ' Blank lines are dropped. The trailing Nothing slot raises an exception when
                    ' its Length is read, because And evaluates both sides. The empty Catch
                    ' absorbs it after every read line has already been written.
                    If temps IsNot Nothing And temps.Length > 0 Then
                        sw.WriteLine(temps)
                    End If
                Next
            Catch ex As Exception
            End Try

            sw.Close()
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds the preview. It picks a shape from Option1_x and the TANG buttons, adds SiageMode
    ''' and SiageType details, always draws the hatched base line, then refreshes Pic so that
    ''' Pic_Paint shows the new bitmap. It also shows or hides labels and enables controls as a side
    ''' effect.
    ''' </summary>
    Private Sub DrawOVL()
        ' Making a bitmap fails for a zero-sized Pic, for example while the form is being laid
        ' out. In that case the method exits and vBitmap keeps its previous image.
        Try
            vBitmap = New Bitmap(Pic.Width, Pic.Height)
        Catch ex As Exception
            Exit Sub
        End Try
        Dim g As Graphics = Graphics.FromImage(vBitmap)

        ' r is the circle size used for the round marks. The default V runs from P1 (40,80) down
        ' to P2 (55,100) and up to P3 (90,40).
        Dim r As Integer = 12
        Dim P1X As Integer = 40
        Dim P2X As Integer = P1X + 15
        Dim P3X As Integer = 90
        Dim P4X As Integer = 180
        Dim P5X As Integer = 67
        ' PAX = 55 − 6 − 2 = 47, and P1Ya = (80+100)/2 − 6 − 2 = 82. This places the SiageType 2
        ' circle (13 px) inside the V, about midway down.
        Dim PAX As Integer = P2X - r / 2 - 2
        Dim P1Y As Integer = 80
        Dim P2Y As Integer = 100
        Dim P3Y As Integer = 40
        Dim P4Y As Integer = P3Y
        Dim P5Y As Integer = P1Y
        Dim P1Ya As Integer = (P1Y + P2Y) / 2 - r / 2 - 2
        Dim chK As Integer
        Dim chaF As Integer

        labelC.Location = New Point(140, 40)
        ' chK stays 0 when no Option1 button is checked, and 0 is handled like 1–3: the plain V is
        ' drawn.
        chK = 0
        If Option1_0.Checked = True Then chK = 1
        If Option1_1.Checked = True Then chK = 2
        If Option1_2.Checked = True Then chK = 3
        If Option1_3.Checked = True Then chK = 4
        chaF = 0
        If chK <> 4 Then

            ' The V is drawn here, and ChkAllFace is re-enabled. Because this runs after the
            ' option handlers, DrawOVL has the final say on ChkAllFace.Enabled.
            Call DRAW_LINE(g, P1X, P1Y, P2X, P2Y, 0, 0, 0, 0, 2, 0)
            Call DRAW_LINE(g, P2X, P2Y, P3X, P3Y, 0, 0, 0, 0, 2, 0)
            ChkAllFace.Enabled = True
        Else

            ' chaF is 0 when no TANG button is checked, and then the Select below draws nothing.
            If TANG1.Checked = True Then chaF = 1 : San_TYPE = 1
            If TANG2.Checked = True Then chaF = 2 : San_TYPE = 2
            If TANG3.Checked = True Then chaF = 3 : San_TYPE = 3
            If TANG4.Checked = True Then chaF = 4 : San_TYPE = 4
            If TANG5.Checked = True Then chaF = 5 : San_TYPE = 5

            Dim kv As New mVecCalc

            Select Case chaF
                ' Two arcs of radius 20 centred at (80,20) and (120,20) with mirrored start and
                ' end angles. No leader line is added for this case in SiageMode 1.
                Case 5

                    Dim cX As Single
                    Dim cY As Single
                    Dim r0 As Single
                    Dim bAng As Single
                    Dim eAng As Single

                    cX = 80
                    cY = 20
                    r0 = 20
                    bAng = kv.Dtr(0#)
                    eAng = kv.Dtr(180)
                    Call DRAW_ARC(g, cX, cY, r0, bAng, eAng, 0, 0, 0, 0, 2, 0)

                    cX = 120
                    bAng = kv.Dtr(180)
                    eAng = kv.Dtr(0#)
                    Call DRAW_ARC(g, cX, cY, r0, bAng, eAng, 0, 0, 0, 0, 2, 0)


                    LabelF.Location = New Point(108, 42)



                ' Cases 1–4 draw 1–4 triangles, each 30 px wide and 20 px deep. For case 1 the
                ' corners are (80,80), (95,100) and (110,80). Later cases start at x 70, 40 or 10
                ' and step by 30, so neighbouring triangles share a corner.
                Case 1
                    P1X = 80
                    P2X = P1X + 15
                    P3X = P1X + 30

                    P1Y = 80
                    P2Y = 100
                    P3Y = 80

                    Call DRAW_LINE(g, P1X, P1Y, P2X, P2Y, 0, 0, 0, 0, 2, 0)
                    Call DRAW_LINE(g, P2X, P2Y, P3X, P3Y, 0, 0, 0, 0, 2, 0)
                    Call DRAW_LINE(g, P1X, P1Y, P3X, P3Y, 0, 0, 0, 0, 2, 0)
                    LabelF.Location = New Point(100, 80)
                    labelC.Location = New Point(160, 45)

                Case 2

                    P1X = 70
                    P2X = P1X + 15
                    P3X = P1X + 30

                    P1Y = 80
                    P2Y = 100
                    P3Y = 80

                    Call DRAW_LINE(g, P1X, P1Y, P2X, P2Y, 0, 0, 0, 0, 2, 0)
                    Call DRAW_LINE(g, P2X, P2Y, P3X, P3Y, 0, 0, 0, 0, 2, 0)
                    Call DRAW_LINE(g, P1X, P1Y, P3X, P3Y, 0, 0, 0, 0, 2, 0)

                    P1X = 100
                    P2X = P1X + 15
                    P3X = P1X + 30

                    P1Y = 80
                    P2Y = 100
                    P3Y = 80

                    Call DRAW_LINE(g, P1X, P1Y, P2X, P2Y, 0, 0, 0, 0, 2, 0)
                    Call DRAW_LINE(g, P2X, P2Y, P3X, P3Y, 0, 0, 0, 0, 2, 0)
                    Call DRAW_LINE(g, P1X, P1Y, P3X, P3Y, 0, 0, 0, 0, 2, 0)
                    LabelF.Location = New Point(110, 80)
                    labelC.Location = New Point(180, 45)

                Case 3
                    P1X = 40
                    P2X = P1X + 15
                    P3X = P1X + 30

                    P1Y = 80
                    P2Y = 100
                    P3Y = 80

                    Call DRAW_LINE(g, P1X, P1Y, P2X, P2Y, 0, 0, 0, 0, 2, 0)
                    Call DRAW_LINE(g, P2X, P2Y, P3X, P3Y, 0, 0, 0, 0, 2, 0)
                    Call DRAW_LINE(g, P1X, P1Y, P3X, P3Y, 0, 0, 0, 0, 2, 0)

                    P1X = 70
                    P2X = P1X + 15
                    P3X = P1X + 30

                    P1Y = 80
                    P2Y = 100
                    P3Y = 80

                    Call DRAW_LINE(g, P1X, P1Y, P2X, P2Y, 0, 0, 0, 0, 2, 0)
                    Call DRAW_LINE(g, P2X, P2Y, P3X, P3Y, 0, 0, 0, 0, 2, 0)
                    Call DRAW_LINE(g, P1X, P1Y, P3X, P3Y, 0, 0, 0, 0, 2, 0)


                    P1X = 100
                    P2X = P1X + 15
                    P3X = P1X + 30

                    P1Y = 80
                    P2Y = 100
                    P3Y = 80

                    Call DRAW_LINE(g, P1X, P1Y, P2X, P2Y, 0, 0, 0, 0, 2, 0)
                    Call DRAW_LINE(g, P2X, P2Y, P3X, P3Y, 0, 0, 0, 0, 2, 0)
                    Call DRAW_LINE(g, P1X, P1Y, P3X, P3Y, 0, 0, 0, 0, 2, 0)
                    LabelF.Location = New Point(90, 80)
                    labelC.Location = New Point(180, 45)

                Case 4

                    P1X = 10
                    P2X = P1X + 15
                    P3X = P1X + 30

                    P1Y = 80
                    P2Y = 100
                    P3Y = 80

                    Call DRAW_LINE(g, P1X, P1Y, P2X, P2Y, 0, 0, 0, 0, 2, 0)
                    Call DRAW_LINE(g, P2X, P2Y, P3X, P3Y, 0, 0, 0, 0, 2, 0)
                    Call DRAW_LINE(g, P1X, P1Y, P3X, P3Y, 0, 0, 0, 0, 2, 0)

                    P1X = 40
                    P2X = P1X + 15
                    P3X = P1X + 30

                    P1Y = 80
                    P2Y = 100
                    P3Y = 80

                    Call DRAW_LINE(g, P1X, P1Y, P2X, P2Y, 0, 0, 0, 0, 2, 0)
                    Call DRAW_LINE(g, P2X, P2Y, P3X, P3Y, 0, 0, 0, 0, 2, 0)
                    Call DRAW_LINE(g, P1X, P1Y, P3X, P3Y, 0, 0, 0, 0, 2, 0)


                    P1X = 70
                    P2X = P1X + 15
                    P3X = P1X + 30

                    P1Y = 80
                    P2Y = 100
                    P3Y = 80

                    Call DRAW_LINE(g, P1X, P1Y, P2X, P2Y, 0, 0, 0, 0, 2, 0)
                    Call DRAW_LINE(g, P2X, P2Y, P3X, P3Y, 0, 0, 0, 0, 2, 0)
                    Call DRAW_LINE(g, P1X, P1Y, P3X, P3Y, 0, 0, 0, 0, 2, 0)

                    P1X = 100
                    P2X = P1X + 15
                    P3X = P1X + 30

                    P1Y = 80
                    P2Y = 100
                    P3Y = 80

                    Call DRAW_LINE(g, P1X, P1Y, P2X, P2Y, 0, 0, 0, 0, 2, 0)
                    Call DRAW_LINE(g, P2X, P2Y, P3X, P3Y, 0, 0, 0, 0, 2, 0)
                    Call DRAW_LINE(g, P1X, P1Y, P3X, P3Y, 0, 0, 0, 0, 2, 0)
                    LabelF.Location = New Point(70, 80)
                    labelC.Location = New Point(180, 45)
            End Select


            ' In SiageMode 1 only CmbJyokyo is editable. For chaF 1–4 a leader goes from the last
            ' triangle's right corner up to (P1X+60, 40) and then 30 px to the right. For case 1
            ' that is (110,80) to (140,40) to (170,40). Cases 2–4 all use P1X 100, giving (130,80)
            ' to (160,40) to (190,40).
            If SiageMode = 1 Then
                labelA.Visible = False
                labelB.Visible = False
                labelC.Visible = False
                labelD.Visible = False
                labelE.Visible = False
                CmbPrm1.Enabled = False
                CmbPrm2.Enabled = False
                CmbKakou.Enabled = False
                CmbSujime.Enabled = False
                CmbKezuri.Enabled = False
                CmbJyokyo.Enabled = True
                Dim wyr As Integer
                Dim wyi As Integer
                Dim wyr2 As Integer
                LabelF.Visible = True
                Select Case chaF
                    Case 1
                        P1X = 80
                        P2X = P1X + 15
                        P3X = P1X + 30

                        P1Y = 80
                        P2Y = 100
                        P3Y = 80


                        wyr = P1X + 60
                        wyi = 40
                        wyr2 = wyr + 30
                        Call DRAW_LINE(g, P3X, P3Y, wyr, wyi, 0, 0, 0, 0, 2, 0)
                        Call DRAW_LINE(g, wyr, wyi, wyr2, wyi, 0, 0, 0, 0, 2, 0)
                        labelC.Visible = True
                        CmbKakou.Enabled = True
                    Case 2
                        P1X = 100
                        P2X = P1X + 15
                        P3X = P1X + 30

                        P1Y = 80
                        P2Y = 100
                        P3Y = 80


                        wyr = P1X + 60
                        wyi = 40
                        wyr2 = wyr + 30
                        Call DRAW_LINE(g, P3X, P3Y, wyr, wyi, 0, 0, 0, 0, 2, 0)
                        Call DRAW_LINE(g, wyr, wyi, wyr2, wyi, 0, 0, 0, 0, 2, 0)
                        labelC.Visible = True
                        CmbKakou.Enabled = True
                    Case 3
                        P1X = 100
                        P2X = P1X + 15
                        P3X = P1X + 30

                        P1Y = 80
                        P2Y = 100
                        P3Y = 80


                        wyr = P1X + 60
                        wyi = 40
                        wyr2 = wyr + 30
                        Call DRAW_LINE(g, P3X, P3Y, wyr, wyi, 0, 0, 0, 0, 2, 0)
                        Call DRAW_LINE(g, wyr, wyi, wyr2, wyi, 0, 0, 0, 0, 2, 0)
                        labelC.Visible = True
                        CmbKakou.Enabled = True
                    Case 4
                        P1X = 100
                        P2X = P1X + 15
                        P3X = P1X + 30

                        P1Y = 80
                        P2Y = 100
                        P3Y = 80

                        wyr = P1X + 60
                        wyi = 40
                        wyr2 = wyr + 30
                        Call DRAW_LINE(g, P3X, P3Y, wyr, wyi, 0, 0, 0, 0, 2, 0)
                        Call DRAW_LINE(g, wyr, wyi, wyr2, wyi, 0, 0, 0, 0, 2, 0)
                        labelC.Visible = True
                        CmbKakou.Enabled = True
                End Select


            Else
                CmbKakou.Enabled = False
                labelC.Visible = False
                LabelF.Visible = False
            End If
            ' The triangle and arc shapes have no "all faces" circle. The GoTo skips the V-only
            ' extension, bar and circle and goes straight to the base.
            ChkAllFace.Enabled = False
            GoTo DRAW_BASE
        End If


        ' SiageMode 1 extends the V's top from (90,40) to (180,40). With ChkAllFace checked it
        ' circles that corner with a 13 px ellipse whose box starts at (83,33).
        If SiageMode = 1 Then
            CmbPrm1.Enabled = True
            CmbPrm2.Enabled = True
            CmbKakou.Enabled = True
            CmbSujime.Enabled = True
            CmbKezuri.Enabled = True
            CmbJyokyo.Enabled = False
            Call DRAW_LINE(g, P3X, P3Y, P4X, P4Y, 0, 0, 0, 0, 2, 0)
            labelA.Visible = True
            labelB.Visible = True
            labelC.Visible = True
            labelD.Visible = True
            labelE.Visible = True
            If ChkAllFace.Checked = True Then Call DRAW_ELLIPSE(g, P3X - r / 2 - 1, P3Y - r / 2 - 1, r + 1, r + 1, 0, 0, 0, 0, 2, 0)
            LabelF.Visible = False
        Else
            labelA.Visible = False
            labelB.Visible = False
            labelC.Visible = False
            labelD.Visible = False
            labelE.Visible = False
            LabelF.Visible = False
        End If
        ' Type 1 closes the V with a bar from (40,80) to (67,80). Type 2 draws the circle at
        ' (47,82).
        If SiageType = 1 Then
            Call DRAW_LINE(g, P1X, P1Y, P5X, P5Y, 0, 0, 0, 0, 2, 0)
        End If
        If SiageType = 2 Then
            Call DRAW_ELLIPSE(g, PAX, P1Ya, r + 1, r + 1, 0, 0, 0, 0, 2, 0)
        End If

DRAW_BASE:
        '*** Modify in 2004.4
        P2Y = P2Y + 2
        ' P2Y is 100 on every path that reaches here, so the base is a 3 px line at y 102 from x
        ' 10 to 190. Short end strokes are drawn at both ends, and 11 diagonals hatch below it.
        Call DRAW_LINE(g, 10, P2Y, 190, P2Y, 0, 0, 0, 0, 3, 0)
        Call DRAW_LINE(g, 10, P2Y + 10, 20, P2Y, 0, 0, 0, 0, 2, 0)
        P1X = 15
        P2X = 35
        Dim i As Integer

        For i = 0 To 10
            ' The i-th stroke runs from (15+15i, 122) up to (35+15i, 102). The last one, for i =
            ' 10, runs from (165,122) to (185,102).
            Call DRAW_LINE(g, P1X + 15 * i, P2Y + 20, P2X + 15 * i, P2Y, 0, 0, 0, 0, 2, 0)
        Next i
        Call DRAW_LINE(g, 180, P2Y + 20, 190, P2Y + 10, 0, 0, 0, 0, 2, 0)
        ' The Graphics is released before Refresh. Refresh repaints Pic right away, and Pic_Paint
        ' then copies vBitmap.
        g.Dispose()

        Pic.Refresh()

    End Sub
    ''' <summary>
    ''' L_TYPE 0 and any value outside 1–7 give a solid pen. Values 1–7 set dash and gap lengths,
    ''' which GDI+ scales by the pen width, so a 2 px pen with pattern {3,3} gives 6 px dashes. The
    ''' pen is changed in place, and the function always returns True.
    ''' </summary>
    Private Function SET_LINE_TYPE(ByRef pp As System.Drawing.Pen, ByVal L_TYPE As Integer) As Boolean
        Select Case L_TYPE
            Case 0
                pp.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
            Case 1
                Dim dngg() As Single = {8, 3, 8, 3}
                pp.DashPattern = dngg
            Case 2
                Dim dngg() As Single = {3, 3, 3, 3}
                pp.DashPattern = dngg
            Case 3
                Dim dngg() As Single = {15, 3, 4, 3}
                pp.DashPattern = dngg
            Case 4
                Dim dngg() As Single = {15, 3, 4, 3, 4, 3}
                pp.DashPattern = dngg
            Case 5
                Dim dngg() As Single = {16, 6, 16, 6}
                pp.DashPattern = dngg
            Case 6
                Dim dngg() As Single = {30, 6, 8, 6}
                pp.DashPattern = dngg
            Case 7
                Dim dngg() As Single = {30, 6, 8, 6, 8, 6}
                pp.DashPattern = dngg
            Case Else
                '0 とする
                pp.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
        End Select
        SET_LINE_TYPE = True
    End Function
    ''' <summary>
    ''' CP 0 returns white, 1–10 return fixed colours, and any other value returns black. These are
    ''' shared system brushes, so callers must not dispose them.
    ''' </summary>
    Private Function GET_FILL_COLOR(ByVal CP As Integer) As System.Drawing.Brush

        Dim pB As System.Drawing.Brush

        If CP = 0 Then
            pB = Brushes.White
            GoTo GET_FILL_COLOR_NPR
        End If

        Select Case CP
            Case 1
                pB = Brushes.Black
            Case 2
                pB = Brushes.Red
            Case 3
                pB = Brushes.Yellow
            Case 4
                pB = Brushes.Green
            Case 5
                pB = Brushes.Cyan
            Case 6
                pB = Brushes.Blue
            Case 7
                pB = Brushes.Purple
            Case 8
                pB = Brushes.Magenta
            Case 9
                pB = Brushes.Gray
            Case 10
                pB = Brushes.DarkGray
            Case Else
                pB = Brushes.Black

        End Select

GET_FILL_COLOR_NPR:

        GET_FILL_COLOR = pB

    End Function
    ''' <summary>
    ''' Builds a new opaque SolidBrush from red, green and blue values, each 0–255; FromArgb throws
    ''' outside that range. The caller owns the brush and must dispose it.
    ''' </summary>
    Private Function GET_FILL_COLOR(ByVal CP1 As Integer, ByVal CP2 As Integer, ByVal CP3 As Integer) As System.Drawing.Brush

        Dim pB As System.Drawing.Brush

        pB = New SolidBrush(System.Drawing.Color.FromArgb(CP1, CP2, CP3))
        GET_FILL_COLOR = pB
    End Function
    ''' <summary>
    ''' Same as above, with CAB as the alpha value. The caller owns the returned brush.
    ''' </summary>
    Private Function GET_FILL_COLOR(ByVal CAB As Integer, ByVal CP1 As Integer, ByVal CP2 As Integer, ByVal CP3 As Integer) As System.Drawing.Brush
        Dim pB As System.Drawing.Brush
        pB = New SolidBrush(System.Drawing.Color.FromArgb(CAB, CP1, CP2, CP3))
        GET_FILL_COLOR = pB

    End Function
    ''' <summary>
    ''' Draws with a 1 px pen of the given colour and line type. The pen is disposed here.
    ''' </summary>
    Private Function DRAW_LINE(ByRef g As System.Drawing.Graphics, ByVal P1X As Single, ByVal P1Y As Single, ByVal P2X As Single, ByVal P2Y As Single, ByVal CP As System.Drawing.Color, ByVal L_TYPE As Integer) As Boolean
        Dim pp As New System.Drawing.Pen(CP)


        Call SET_LINE_TYPE(pp, L_TYPE)
        g.DrawLine(pp, P1X, P1Y, P2X, P2Y)
        pp.Dispose()
        DRAW_LINE = True
    End Function
    ''' <summary>
    ''' CAB is the alpha value. Both 0 and 255 give an opaque colour, so this overload cannot draw a
    ''' fully transparent line. Every call in DrawOVL passes 0,0,0,0 and so draws opaque black.
    ''' </summary>
    Private Function DRAW_LINE(ByRef g As System.Drawing.Graphics, ByVal P1X As Single, ByVal P1Y As Single, ByVal P2X As Single, ByVal P2Y As Single, ByVal CAB As Integer, ByVal CPR As Integer, ByVal CPG As Integer, ByVal CPB As Integer, ByVal LW As Single, ByVal L_TYPE As Integer) As Boolean

        Dim CAC As System.Drawing.Color
        '1999.2.20 変更
        If CAB = 0 Or CAB = 255 Then
            CAC = System.Drawing.Color.FromArgb(CPR, CPG, CPB)
        Else
            CAC = System.Drawing.Color.FromArgb(CAB, CPR, CPG, CPB)
        End If


        Dim pp As New System.Drawing.Pen(CAC, LW)


        Call SET_LINE_TYPE(pp, L_TYPE)
        g.DrawLine(pp, P1X, P1Y, P2X, P2Y)
        pp.Dispose()
        DRAW_LINE = True
    End Function
    ''' <summary>
    ''' Polar offset: moves L along angle ANG, in radians because Math.Cos is used. For example,
    ''' (10,20) with L 5 and ANG 0 gives (15,20). The results come back through outPX and outPY.
    ''' </summary>
    Public Function POLOR(ByVal PX As Double, ByVal PY As Double, ByVal L As Double, ByVal ANG As Double, ByRef outPX As Double, ByRef outPY As Double) As Boolean
        Try
            outPX = PX + L * Math.Cos(ANG)
            outPY = PY + L * Math.Sin(ANG)
        Catch ex As Exception
            Return (False)
        End Try
        Return (True)
    End Function
    ''' <summary>
    ''' Converts a millimetre X value to pixels relative to VPX. With mm_dot 1 and VPX 0, 10 mm
    ''' gives 10.
    ''' </summary>
    Public Function M_dx(ByVal xm As Double) As Single

        M_dx = MmTodot(xm) - MmTodot(VPX)

    End Function
    ''' <summary>
    ''' Negates Y so that values upward in millimetres move up the screen. With mm_dot 1, CH 1500
    ''' and VPY 0, a value of 10 gives row 1490.
    ''' </summary>
    Public Function M_dy(ByVal ym As Double) As Single

        M_dy = MmTodot(-ym) + (CH + MmTodot(VPY))

    End Function
    ''' <summary>
    ''' Scales millimetres by mm_dot, narrowing the result to Single.
    ''' </summary>
    Public Function MmTodot(ByVal mm As Double) As Single

        MmTodot = CSng(mm * 1 * mm_dot)   '1未定義  07/31 add 1=画面精度倍率

    End Function
    ''' <summary>
    ''' Works out both arc end points with POLOR and passes them and the centre to _kVecCalcAngle3P.
    ''' DrawArc then sweeps a fixed 180° clockwise, starting at the negated Rtd(ANG2) value. The
    ''' box's width and height are MmTodot(2·R), which is 40 px for R 20 at mm_dot 1. A DrawArc
    ''' failure, such as a zero-sized box, disposes the pen and returns False.
    ''' </summary>
    Private Function DRAW_ARC(ByRef g As System.Drawing.Graphics, ByVal P1X As Single, ByVal P1Y As Single, ByVal R As Double, ByVal ANG1 As Double, ByVal ANG2 As Double, ByVal CAB As Integer, ByVal CP1 As Integer, ByVal CP2 As Integer, ByVal CP3 As Integer, ByVal LW As Single, ByVal L_TYPE As Integer) As Boolean

        Dim CAC As System.Drawing.Color
        Dim arP1x, arP1y, arP2x, arP2y As Single
        '1999.2.20 変更
        If CAB = 0 Or CAB = 255 Then
            CAC = System.Drawing.Color.FromArgb(CP1, CP2, CP3)
        Else
            CAC = System.Drawing.Color.FromArgb(CAB, CP1, CP2, CP3)
        End If
        Dim PP As New System.Drawing.Pen(CAC, LW)

        Call SET_LINE_TYPE(PP, L_TYPE)

        Call POLOR(P1X, P1Y, R, ANG1, arP1x, arP1y)
        Call POLOR(P1X, P1Y, R, ANG2, arP2x, arP2y)


        Dim mVecC As New mVecCalc
        Dim vP1, vP2, vP3 As mVecCalc.Vector
        Dim th1, th2 As Single
        vP1.X = P1X : vP1.Y = P1Y
        vP2.X = arP1x : vP2.Y = arP1y
        vP3.X = arP2x : vP3.Y = arP2y
        Call mVecC._kVecCalcAngle3P(vP1, vP2, vP3)
        th1 = mVecC.Rtd(ANG1)
        th2 = mVecC.Rtd(ANG2)

        Try
            g.DrawArc(PP, CSng(vP1.X - R), CSng(vP1.Y + R), Me.MmTodot(R * 2), Me.MmTodot(R * 2), -th2, 180)
        Catch ex As Exception
            PP.Dispose()
            Return (False)
        End Try

        PP.Dispose()
        Return (True)

    End Function
    ''' <summary>
    ''' Outlines the ellipse that fits the box at (P1X,P1Y) of size W×H. Colour and line-type
    ''' handling match DRAW_LINE, including 0 or 255 alpha meaning opaque.
    ''' </summary>
    Private Function DRAW_ELLIPSE(ByRef g As System.Drawing.Graphics, ByVal P1X As Single, ByVal P1Y As Single, ByVal W As Single, ByVal H As Single, ByVal CAB As Integer, ByVal CP1 As Integer, ByVal CP2 As Integer, ByVal CP3 As Integer, ByVal LW As Single, ByVal L_TYPE As Integer) As Boolean

        Dim CAC As System.Drawing.Color
        '1999.2.20 変更
        If CAB = 0 Or CAB = 255 Then
            CAC = System.Drawing.Color.FromArgb(CP1, CP2, CP3)
        Else
            CAC = System.Drawing.Color.FromArgb(CAB, CP1, CP2, CP3)
        End If
        Dim PP As New System.Drawing.Pen(CAC, LW)
        Call SET_LINE_TYPE(PP, L_TYPE)
        g.DrawEllipse(PP, P1X, P1Y, W, H)
        PP.Dispose()

        DRAW_ELLIPSE = True

    End Function
    ''' <summary>
    ''' Returns False for a missing file and also when File.Exists cannot resolve the path, such as
    ''' an empty or invalid name or no access.
    ''' </summary>
    Public Function chkFileExist(ByVal chkFile As String) As Boolean
        If System.IO.File.Exists(chkFile) Then
            chkFileExist = True
        Else
            chkFileExist = False
        End If
    End Function
    ''' <summary>
    ''' Estimates text length one character at a time. A character that takes 1 byte in Shift-JIS
    ''' counts (W/2 + Hi)·pScale, and any other counts (W + Hi)·pScale. For "A漢" with W 5, Hi 1 and
    ''' pScale 1 this gives 3.5 + 6 = 9.5. If GetEnvPscale returns 0, the Double division makes
    ''' pScale infinite.
    ''' </summary>
    Public Function getStrLength(ByVal str As String, ByVal gTextW As Double, ByVal gTextHi As Double) As Double
        Dim l, i As Integer
        Dim c As String
        Dim pScale As Double = 1 / DbObj.GetEnvPscale()

        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)

        getStrLength = 0
        l = str.Length
        For i = 1 To l
            c = Mid(str, i, 1)

            If enc.GetByteCount(c) = 1 Then
                getStrLength = getStrLength + (gTextW / 2 + gTextHi) * pScale

            Else
                getStrLength = getStrLength + (gTextW + gTextHi) * pScale
            End If


        Next i

    End Function
    ''' <summary>
    ''' Ps holds flat pairs, with x at index 2k and y at 2k+1, so sn 2 reads Ps(4) and Ps(5). The
    ''' caller's EntCal is overwritten with this segment and EntMode 1. The result is the
    ''' CalcPerLine value when ChkPointOnLine accepts rVec, and otherwise the smaller of the two
    ''' end-point distances. On a tie, d1 is returned.
    ''' </summary>
    Private Function calcDist(ByRef EntCal As Calc.entity, ByVal Ps() As Double, ByVal Rp As Calc.Vector, ByVal sn As Integer, ByVal en As Integer) As Double
        Dim rVec, eVec As Calc.Vector
        Dim d1, d2 As Double
        EntCal.EntMode = 1
        EntCal.EntLine.p1.x = Ps(sn * 2)
        EntCal.EntLine.p1.y = Ps(sn * 2 + 1)
        EntCal.EntLine.p2.x = Ps(en * 2)
        EntCal.EntLine.p2.y = Ps(en * 2 + 1)

        d1 = Calc.CalcPerLine(EntCal.EntLine.p1, EntCal.EntLine.p2, Rp, rVec)
        If (Calc.ChkPointOnLine(EntCal.EntLine.p1, EntCal.EntLine.p2, rVec)) Then
            calcDist = d1
        Else
            eVec = Calc.mdsVclcSubVec(EntCal.EntLine.p1, Rp)
            d1 = Calc.mdsVclcVecLeng(eVec)
            eVec = Calc.mdsVclcSubVec(EntCal.EntLine.p2, Rp)
            d2 = Calc.mdsVclcVecLeng(eVec)
            If (d2 < d1) Then
                calcDist = d2
            Else
                calcDist = d1
            End If
        End If
    End Function

    ''' <summary>
    ''' Both radio buttons raise CheckedChanged on a switch, so each handler sets SiageMode from its
    ''' own Checked state. Each one also sets the frame enabling whatever that state is, and then
    ''' redraws.
    ''' </summary>
    Private Sub Option2_0_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Option2_0.CheckedChanged

        If Option2_0.Checked = True Then
            SiageMode = 0
        Else
            SiageMode = 1
        End If
        Frame4.Enabled = False
        ChkAllFace.Enabled = False
        Frame6.Enabled = False
        Call DrawOVL()
    End Sub
    Private Sub Option2_1_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Option2_1.CheckedChanged

        If Option2_1.Checked = True Then
            SiageMode = 1
        Else
            SiageMode = 0
        End If
        Frame4.Enabled = True
        ChkAllFace.Enabled = True
        Frame6.Enabled = True
        Call DrawOVL()
    End Sub
    Private Sub btnStyle_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnStyle.Click
        ' Any error, including a bad path or unreadable file, jumps to L0 and leaves the rest of
        ' the fields unchanged.
        On Error GoTo L0
        Dim FILE_NAME As String
        Dim sBuf As String

        Dim tmpDir As String

        tmpDir = GetM_DrafStPath()

        With CD1Open
            .Filter = "Spirit2019文字ｽﾀｲﾙﾌｧｲﾙ (*.teU)|*.teU|Spirit2012文字ｽﾀｲﾙﾌｧｲﾙ (*.te8)|*.te8"    'ファイルの種類
            .ShowReadOnly = False
            .InitialDirectory = tmpDir    'はじめに表示されるフォルダ

            ' The dialog result is not checked, so FileName is read whether or not a file was
            ' picked.
            .ShowDialog()            '<<< 表示
            FILE_NAME = .FileName
        End With

        ' Height, Width and XInc come from the TEXT section of the chosen file. The current box
        ' text is passed as the fallback value.
        sBuf = GetINIString("TEXT", "Height", FILE_NAME, TxH.Text)
        TxH.Text = sBuf

        sBuf = GetINIString("TEXT", "Width", FILE_NAME, Txw.Text)
        Txw.Text = sBuf
        sBuf = GetINIString("TEXT", "XInc", FILE_NAME, TXHH.Text)
        TXHH.Text = sBuf




        ' Width and spacing stay editable only when the Font entry is missing or equals the
        ' default value given here. Any other font disables them.
        If Trim(GetINIString("TEXT", "Font", FILE_NAME, "mdrafwin")) = "mdrafwin" Then
            Txw.Enabled = True
            TXHH.Enabled = True

        Else
            Txw.Enabled = False
            TXHH.Enabled = False


        End If


        'Global変数！

        gTxStyleName = FILE_NAME

        '文字ｽﾀｲﾙ名表示
        TxStyle.Text = System.IO.Path.GetFileName(FILE_NAME)

L0:
    End Sub
    Private Sub Option1_0_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Option1_0.CheckedChanged
        ' SiageType 0–2 disable the GBTANG group. Only Option1_3 enables it.
        SiageType = 0
        GBTANG.Enabled = False
        Call DrawOVL()
    End Sub
    Private Sub Option1_1_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Option1_1.CheckedChanged
        SiageType = 1
        GBTANG.Enabled = False
        Call DrawOVL()
    End Sub
    Private Sub Option1_2_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Option1_2.CheckedChanged
        SiageType = 2
        GBTANG.Enabled = False
        Call DrawOVL()
    End Sub
    Private Sub CmbKezuri_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles CmbKezuri.KeyPress
        ' Once the text is longer than 10 characters, every key is dropped, including Backspace.
        ' Typing therefore stops at 11 characters.
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If Len(Me.CmbKezuri.Text) > 10 Then KeyAscii = 0
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub

    Private Sub CmbKakou_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles CmbKakou.KeyPress
        ' The key is passed on unchanged. It is only suppressed when its code is 0.
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub
    Private Sub CmbPrm1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles CmbPrm1.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub
    Private Sub CmbSujime_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles CmbSujime.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub
    Private Sub CmbPrm2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles CmbPrm2.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub

    Private Sub cmdCan_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCan.Click
        ' Closing raises FormClosed, which ends the application.
        Me.Close()
    End Sub
    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click

        Dim s As Double

        ' Checks fields in this order: TxB, TxH and Txw must be non-blank and above 0, and TXHH
        ' must be non-blank and at least 0. Val reads only the leading number, so "3mm" passes as
        ' 3 and "abc" becomes 0 and is rejected. The first failure shows a message and stops with
        ' nothing saved.
        s = Val(TxB.Text)
        If Trim(TxB.Text) = "" Then
            MsgBox("倍率が正しく入力されていません。", MsgBoxStyle.Critical)
            Exit Sub
        End If
        If s <= 0 Then
            MsgBox("倍率が正しく入力されていません。", MsgBoxStyle.Critical)
            Exit Sub
        End If
        If Trim(TxH.Text) = "" Then
            MsgBox("文字高が正しく入力されていません。", MsgBoxStyle.Critical)
            Exit Sub
        End If

        s = 0
        s = Val(TxH.Text)
        If s <= 0 Then
            MsgBox("文字高が正しく入力されていません。", MsgBoxStyle.Critical)
            Exit Sub
        End If
        If Trim(Txw.Text) = "" Then
            MsgBox("文字幅が正しく入力されていません。", MsgBoxStyle.Critical)
            Exit Sub
        End If
        s = 0
        s = Val(Txw.Text)
        If s <= 0 Then
            MsgBox("文字幅が正しく入力されていません。", MsgBoxStyle.Critical)
            Exit Sub
        End If
        If Trim(TXHH.Text) = "" Then
            MsgBox("字間が正しく入力されていません。", MsgBoxStyle.Critical)
            Exit Sub
        End If
        s = 0
        s = Val(TXHH.Text)
        If s < 0 Then
            MsgBox("字間が正しく入力されていません。", MsgBoxStyle.Critical)
            Exit Sub
        End If

        If OpJISON.Checked = True Then gJISOK = True
        If OPJISOff.Checked = True Then gJISOK = False
        ' The host object is fetched again here because Load released its reference.
        AppObj = GetAppObj()
        Call AppObj.SetWndForeground()

        ' The form is hidden while the symbol is placed and shown again once DrawSiageKigou
        ' returns True.
        Me.Visible = False
        '保存

        Dim sString As String = ""
        ' If no Option1 button is checked, an empty Type is written, and Load then falls back to
        ' Option1_3.
        If Option1_0.Checked = True Then sString = "0"
        If Option1_1.Checked = True Then sString = "1"
        If Option1_2.Checked = True Then sString = "2"
        If Option1_3.Checked = True Then sString = "3"
        Call SetINIString("Siage", "Type", sString, GetAppFile("DrawEx.INI"))

        If Option2_0.Checked = True Then sString = "0"
        If Option2_1.Checked = True Then sString = "1"
        Call SetINIString("Siage", "Mode", sString, GetAppFile("DrawEx.INI"))

        ' CheckState becomes its number text ("0", "1" or "2"), which Load turns back into a state
        ' with CShort.
        sString = chkSymbol.CheckState

        Call SetINIString("Siage", "ChSymb", sString, GetAppFile("DrawEx.INI"))
        sString = ChkAllFace.CheckState
        Call SetINIString("Siage", "ChAllFace", sString, GetAppFile("DrawEx.INI"))
        ' JIS is stored as "1" for on and "2" for off, the two values Load checks for.
        If OpJISON.Checked = True Then sString = "1" Else sString = "2"
        Call SetINIString("Siage", "JIS", sString, GetAppFile("DrawEx.INI"))

        sString = Trim(TxB.Text)
        Call SetINIString("Siage", "RITU", sString, GetAppFile("DrawEx.INI"))

        Call SetINIString("Siage", "TXH", TxH.Text, GetAppFile("DrawEx.INI"))
        Call SetINIString("Siage", "TXW", Txw.Text, GetAppFile("DrawEx.INI"))
        Call SetINIString("Siage", "TXHH", TXHH.Text, GetAppFile("DrawEx.INI"))

        Call SetINIString("Siage", "SUR", CmbKezuri.Text, GetAppFile("DrawEx.INI"))
        Call SetINIString("Siage", "MTD", CmbKakou.Text, GetAppFile("DrawEx.INI"))
        Call SetINIString("Siage", "PRM1", CmbPrm1.Text, GetAppFile("DrawEx.INI"))
        Call SetINIString("Siage", "DIR", CmbSujime.Text, GetAppFile("DrawEx.INI"))
        Call SetINIString("Siage", "PRM2", CmbPrm2.Text, GetAppFile("DrawEx.INI"))
        Call SetINIString("Siage", "JOKYO", CmbJyokyo.Text, GetAppFile("DrawEx.INI"))

        ' Only the free-text combos keep history. CmbSujime has a fixed list filled in Load.
        Call AddList("SiageEx1.DAT", CmbKezuri)

        Call AddList("SiageEx2.DAT", CmbKakou)

        Call AddList("SiageEx3.DAT", CmbPrm1)

        Call AddList("SiageEx4.DAT", CmbPrm2)

        Call AddList("SiageEx5.DAT", CmbJyokyo)


        gSh = Val(TxH.Text)
        gSw = Val(Txw.Text)
        gShh = Val(TXHH.Text)
        ' gStSwtch becomes True once a style name is shown. It is only reset to False in Load.
        If TxStyle.Text <> "" Then gStSwtch = True

        gRitu = Val(TxB.Text)

        ' These three globals are updated only in SiageMode 1. Otherwise they keep their earlier
        ' values.
        If Option2_1.Checked = True Then
            gstrPrm1 = Me.CmbPrm1.Text
            gstrSuzimeb = Me.CmbSujime.Text
            gstrPrm2 = Me.CmbPrm2.Text
        End If
        ' On False the form closes, and FormClosed ends the process, so the form is not shown
        ' again.
        If DrawSiageKigou() = False Then
            Call Me.Close()
        End If
        Me.Visible = True

    End Sub
    ''' <summary>
    ''' End stops the whole process, whichever way the form closes.
    ''' </summary>
    Private Sub frmShiageEx_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        End
    End Sub
    Private Sub ShiageEx_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        '********************************
        '＊機能　：画面ロード時処理
        '********************************
        Dim fname As String
        Dim datName As String
        Dim buf As String
        Dim chk As Short
        Dim outp As String

        ' Same duplicate-instance check as the constructor.
        If UBound(System.Diagnostics.Process.GetProcessesByName(System.Diagnostics.Process.GetCurrentProcess().ProcessName)) > 0 Then
            End
        End If

        ' Double buffering with all painting in WM_PAINT lets the form draw itself without
        ' flicker.
        Call Me.SetStyle(ControlStyles.DoubleBuffer, True)
        Call Me.SetStyle(ControlStyles.UserPaint, True)
        Call Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        ' SWP_NOSIZE and SWP_NOMOVE keep the current size and position.
        Call SetWindowPos(Me.Handle.ToInt32, HWND_TOPMOST, 0, 0, 0, 0, SWP_NOSIZE Or SWP_NOMOVE)


        ' Centres the form on the primary screen from its current size.
        Me.Location = New Point(CInt((System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width - Me.Width) / 2), CInt((System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height - Me.Height) / 2))

        CmbKezuri.Text = ""
        CmbKakou.Text = ""

        fname = GetAppFile("DrawEx.INI")
        ' "0", "1" and "2" select Option1_0–2, and any other value, a missing key included,
        ' selects Option1_3. Setting Checked runs that button's handler. The explicit DrawOVL
        ' after this covers the case where the button was already checked and no event fired.
        buf = GetINIString("Siage", "Type", fname, "0")

        If buf = "0" Then

            Option1_0.Checked = True

        ElseIf buf = "1" Then

            Option1_1.Checked = True
        ElseIf buf = "2" Then

            Option1_2.Checked = True
        Else

            Option1_3.Checked = True
        End If

        Call DrawOVL()
        buf = GetINIString("Siage", "Mode", fname, "0")
        ' Any value other than "0" selects SiageMode 1. The frames are then set here directly,
        ' because no CheckedChanged fires when the button was already checked.
        If buf = "0" Then

            Option2_0.Checked = True
        Else

            Option2_1.Checked = True
        End If

        If Option2_0.Checked = True Then
            Frame4.Enabled = False
            Frame6.Enabled = False
        Else
            Frame4.Enabled = True
            Frame6.Enabled = True
        End If
        buf = GetINIString("Siage", "ChSymb", fname, "0")

        ' ChSymb and ChAllFace must be numeric and within the CheckState range 0–2. Otherwise the
        ' conversion or assignment throws.
        chkSymbol.CheckState = CShort(Trim(buf))
        buf = GetINIString("Siage", "ChAllFace", fname, "0")
        ChkAllFace.CheckState = CShort(Trim(buf))
        buf = GetINIString("Siage", "JIS", fname, "1")
        If buf = "1" Then OpJISON.Checked = True
        If buf = "2" Then OPJISOff.Checked = True
        ' Any JIS value other than "1" or "2" falls back to on.
        If buf <> "1" And buf <> "2" Then OpJISON.Checked = True
        buf = GetINIString("Siage", "RITU", fname, "3")
        TxB.Text = Trim(buf)

        datName = GetAppFile("SiageEx1.DAT")
        CmbKezuri.Items.Clear()
        ' A blank item is always added at index 0. A missing .DAT file is created empty so that
        ' AddList can read it later, and an existing one adds every line, read as Shift-JIS, after
        ' the blank item. The same pattern repeats for files 2–5.
        CmbKezuri.Items.Add("")

        If Dir(datName) = "" Then
            FileOpen(1, datName, OpenMode.Output)
            FileClose(1)
        Else
            CmbKezuri.Items.AddRange(System.IO.File.ReadAllLines(datName, System.Text.Encoding.GetEncoding(932)))
        End If
        datName = GetAppFile("SiageEx2.DAT")
        CmbKakou.Items.Clear()
        CmbKakou.Items.Add("")

        If Dir(datName) = "" Then
            FileOpen(1, datName, OpenMode.Output)
            FileClose(1)
        Else
            CmbKakou.Items.AddRange(System.IO.File.ReadAllLines(datName, System.Text.Encoding.GetEncoding(932)))
        End If
        datName = GetAppFile("SiageEx3.DAT")
        CmbPrm1.Items.Clear()
        CmbPrm1.Items.Add("")

        chk = FreeFile()

        If Dir(datName) = "" Then
            FileOpen(chk, datName, OpenMode.Output)
            FileClose(1)
        Else
            CmbPrm1.Items.AddRange(System.IO.File.ReadAllLines(datName, System.Text.Encoding.GetEncoding(932)))
        End If
        datName = GetAppFile("SiageEx4.DAT")
        CmbPrm2.Items.Clear()
        CmbPrm2.Items.Add("")

        chk = FreeFile()

        If Dir(datName) = "" Then
            FileOpen(chk, datName, OpenMode.Output)
            FileClose(1)
        Else
            CmbPrm2.Items.AddRange(System.IO.File.ReadAllLines(datName, System.Text.Encoding.GetEncoding(932)))
        End If
        datName = GetAppFile("SiageEx5.DAT")
        CmbJyokyo.Items.Clear()
        CmbJyokyo.Items.Add("")

        chk = FreeFile()

        If Dir(datName) = "" Then
            FileOpen(chk, datName, OpenMode.Output)
            FileClose(1)
        Else
            CmbJyokyo.Items.AddRange(System.IO.File.ReadAllLines(datName, System.Text.Encoding.GetEncoding(932)))
        End If


        CmbSujime.Items.Clear()
        CmbSujime.Items.Add("")
        CmbSujime.Items.Add("＝")
        CmbSujime.Items.Add("⊥")
        CmbSujime.Items.Add("×")
        CmbSujime.Items.Add("Ｍ")
        CmbSujime.Items.Add("Ｃ")
        CmbSujime.Items.Add("Ｒ")
        CmbSujime.Items.Add("Ｐ")
        ' TXH, TXW and TXHH default to 5, 5 and 1. The combo texts are restored after the lists
        ' are filled, so a stored value can match an existing item.
        buf = GetINIString("Siage", "TXH", fname, "5")
        TxH.Text = Trim(buf)


        buf = GetINIString("Siage", "TXW", fname, "5")
        Txw.Text = Trim(buf)

        buf = GetINIString("Siage", "TXHH", fname, "1")
        TXHH.Text = Trim(buf)

        buf = GetINIString("Siage", "SUR", fname, "")
        CmbKezuri.Text = Trim(buf)

        buf = GetINIString("Siage", "MTD", fname, "")
        CmbKakou.Text = Trim(buf)

        buf = GetINIString("Siage", "PRM1", fname, "")
        CmbPrm1.Text = Trim(buf)

        buf = GetINIString("Siage", "DIR", fname, "")
        CmbSujime.Text = Trim(buf)

        buf = GetINIString("Siage", "PRM2", fname, "")
        CmbPrm2.Text = Trim(buf)

        buf = GetINIString("Siage", "JOKYO", fname, "")
        CmbJyokyo.Text = Trim(buf)

        AppObj = GetAppObj()
        AppObj.Visible = True
        ' If the host cannot run commands, a message is shown and the process ends before the form
        ' appears.
        If AppObj.cmdEnable = False Then
            MsgBox("MdrafWinは、コマンドが実行できない状態にあります！！！", MsgBoxStyle.OkOnly)
            End
        End If

        gStSwtch = False

        ' ReleaseComObject is called until the count reaches 0, freeing this form's reference to
        ' the COM object. cmdOK calls GetAppObj again before using it.
        If Not (AppObj Is Nothing) Then
            Try
                Do
                Loop While System.Runtime.InteropServices.Marshal.ReleaseComObject(AppObj) > 0
            Catch ex As Exception
            Finally
                AppObj = Nothing
            End Try
        End If

    End Sub

    Private Sub Pic_Paint(sender As Object, e As PaintEventArgs) Handles Pic.Paint
        ' Nothing is painted until DrawOVL has made a bitmap. The image is drawn at its own size
        ' from the top-left corner.
        If vBitmap IsNot Nothing Then
            e.Graphics.DrawImage(vBitmap, 0, 0, vBitmap.Width, vBitmap.Height)

        End If
    End Sub

    Private Sub ChkAllFace_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkAllFace.CheckedChanged
        ' Each of these handlers only redraws. A TANG switch raises the event on both the old and
        ' the new button, so DrawOVL runs twice.
        Call DrawOVL()
    End Sub
    Private Sub TANG1_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TANG1.CheckedChanged
        Call DrawOVL()
    End Sub
    Private Sub TANG2_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TANG2.CheckedChanged

        Call DrawOVL()
    End Sub
    Private Sub TANG3_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TANG3.CheckedChanged

        Call DrawOVL()
    End Sub
    Private Sub TANG4_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TANG4.CheckedChanged

        Call DrawOVL()
    End Sub
    Private Sub TANG5_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TANG5.CheckedChanged

        Call DrawOVL()
    End Sub
    Private Sub CmbJyokyo_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles CmbJyokyo.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub
    Private Sub Option1_3_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Option1_3.CheckedChanged
        ' Only this type enables the TANG group. DrawOVL also disables ChkAllFace for this type.
        SiageType = 3
        GBTANG.Enabled = True
        Call DrawOVL()
    End Sub
End Class
