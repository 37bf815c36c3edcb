Partial Friend Class WeldingSymbol
    Inherits System.Windows.Forms.Form

    '*************************溶接記号配置*****************************
    ' 設定を DrawEx.ini [yousetu] に保存し、矢印の先と基線の位置を指示させて、
    ' 矢・基線・旗・記号・表面形状・文字・分岐・注記を描き、CmbSymbol に従ってブロック化する。
    Private Sub YousetuDraw()
        ' The settings are written before any point is picked, so they are kept even when the user
        ' cancels the picking below.
        Dim INI_File_Name As String = GetAppFile("DrawEx.ini")
        Call SetINIString("yousetu", "LColor", CStr(G_DEF_COLOR_Line), INI_File_Name)
        Call SetINIString("yousetu", "TColor", CStr(G_DEF_COLOR_Moji), INI_File_Name)
        Call SetINIString("yousetu", "SColor", CStr(G_DEF_COLOR_Kigou), INI_File_Name)
        Call SetINIString("yousetu", "Tsize", txtSize.Text, INI_File_Name)
        Call SetINIString("yousetu", "ChSymb", CStr(CmbSymbol.SelectedIndex), INI_File_Name)

        DocObj = AppObj.ActiveDocument
        DbObj = DocObj.DB
        ' Bai scales every offset of the arrow, flag and symbols; Val yields 0 when the text does
        ' not start with a number, and txtSize_Leave holds the field to 1.0E-6 through 100000 when
        ' it loses focus.
        Bai = Val(txtSize.Text)
        ' ec is the next free slot in nEnt; every drawing step stores its new entity id there, and
        ' at the end the first ec ids can become a block.
        ec = 0

        '-(1) 点の指示（キャンセルで終了）
        MdrafEnable(True)
        Call New CLanrilor().WMActive()
        LanrilorSetStber("矢印の先を指示して下さい", G_PROG_TITLE, G_PROG_TITLE, "矢印")
        ' Cancelling returns before anything is drawn, so no entities are left behind.
        If DbObj.GetPoint(stp) = False Then MdrafEnable(False) : Exit Sub
        LanrilorSetStber("基線の位置を指示して下さい", G_PROG_TITLE, G_PROG_TITLE, "基線")
        If DbObj.GetPoint(Mstp) = False Then MdrafEnable(False) : Exit Sub

        '-(2) 基線の長さ：左文字＋記号＋右文字（Muki_No の向きに伸ばす）
        Dim w1, w2, L As Double
        w1 = Math.Max(getStrLength(Txt_Ue_Moji1.Text, Bai, 0), getStrLength(Txt_Sita_Moji1.Text, Bai, 0))
        w2 = Math.Max(getStrLength(Txt_Ue_Moji2.Text, Bai, 0), getStrLength(Txt_Sita_Moji2.Text, Bai, 0))
        ' The base line is 16 * Bai plus the wider of the upper and lower text on each side; with
        ' Bai = 2, w1 = 10 and w2 = 8, L = 32 + 10 + 8 = 50.
        L = 16 * Bai + w1 + w2
        ' Sp(0) is the left end: with Mstp(0) = 100 and L = 50 it is 100 when Muki_No is positive
        ' and 50 otherwise, while edp(0) becomes 150 or 50.
        Sp(0) = Mstp(0) - IIf(Muki_No > 0, 0, L)
        ' With Bai = 2, w1 = 10, w2 = 8 and Sp(0) = 100: left text centre 109, symbol 126, right
        ' text 142, which leaves 2 * Bai plus half of w2 before the end at 150.
        Mojip1(0) = Sp(0) + 2 * Bai + w1 / 2
        kgp(0) = Sp(0) + 8 * Bai + w1
        Mojip2(0) = kgp(0) + 6 * Bai + w2 / 2
        edp(0) = Mstp(0) + Muki_No * L
        Mojip1(1) = Mstp(1) : kgp(1) = Mstp(1) : Mojip2(1) = Mstp(1) : edp(1) = Mstp(1)

        '-(3) 矢・基線・旗（線の色）
        iColorBk = DbObj.GetDefColor()
        DbObj.SetDefColor(DrawColor(G_DEF_COLOR_Line))
        ' a points from the arrow tip toward the base line; the two head strokes leave the tip at
        ' a ± PI/12 (15 degrees) with length 3 * Bai, so the head points at stp.
        Dim a As Double = Math.Atan2(Mstp(1) - stp(1), Mstp(0) - stp(0))
        AddEnt(DbObj.putLine(stp(0), stp(1), Mstp(0), Mstp(1)))
        AddEnt(DbObj.putLine(stp(0), stp(1), stp(0) + 3 * Bai * Math.Cos(a + PI / 12), stp(1) + 3 * Bai * Math.Sin(a + PI / 12)))
        AddEnt(DbObj.putLine(stp(0), stp(1), stp(0) + 3 * Bai * Math.Cos(a - PI / 12), stp(1) + 3 * Bai * Math.Sin(a - PI / 12)))
        AddEnt(DbObj.putLine(Mstp(0), Mstp(1), edp(0), edp(1)))
        ' Hata_No 3 passes both this test and the next, giving the flag and the circle together.
        If Hata_No = 1 Or Hata_No = 3 Then '現場溶接（旗）
            AddEnt(DbObj.putLine(Mstp(0), Mstp(1), Mstp(0), Mstp(1) + 6 * Bai))
            ' The pole rises 6 * Bai from the bend point and the flag tip lies 4 * Bai toward
            ' Muki_No, along the base line.
            AddEnt(DbObj.putLine(Mstp(0), Mstp(1) + 6 * Bai, Mstp(0) + 4 * Muki_No * Bai, Mstp(1) + 4.5 * Bai))
            AddEnt(DbObj.putLine(Mstp(0) + 4 * Muki_No * Bai, Mstp(1) + 4.5 * Bai, Mstp(0), Mstp(1) + 3 * Bai))
        End If
        If Hata_No >= 2 Then AddEnt(DbObj.putcircle(Mstp(0), Mstp(1), 1.5 * Bai)) '全周溶接

        '-(4) 記号・すみ肉・表面形状（記号の色）
        DbObj.SetDefColor(DrawColor(G_DEF_COLOR_Kigou))
        Call Ue_kigo_syori()
        ' The extra triangle starts 3 * Bai right of kgp; jg 1 puts it above the base line and -1
        ' below.
        If Ue_San_NO = 1 Then Call Sumi1_syori(1, kgp(0) + 3 * Bai, kgp(1))
        Call Bar_syori(1, Ue_Bar_No, TU2)
        Call Sita_kigo_syori()
        If Sita_San_NO = 1 Then Call Sumi1_syori(-1, kgp(0) + 3 * Bai, kgp(1))
        Call Bar_syori(-1, Sita_Bar_No, TS2)

        '-(5) 文字・注記（文字の色）
        DbObj.SetDefColor(DrawColor(G_DEF_COLOR_Moji))
        Call Ue_Moji1_syori()
        Call Ue_Moji2_syori()
        Call Sita_Moji1_syori()
        Call Sita_Moji2_syori()
        Call Kigo_Moji_syori(1, Txt_Ue_Kakudo.Text, Txt_Ue_Kankaku.Text, Cmb_Ue_Siage.Text, TU1, TU2)
        Call Kigo_Moji_syori(-1, Txt_Sita_Kakudo.Text, Txt_Sita_Kankaku.Text, Cmb_Sita_Siage.Text, TS1, TS2)
        Call Note_syori()

        '-(6) 分岐（線の色）・ブロック化・色を戻す
        DbObj.SetDefColor(DrawColor(G_DEF_COLOR_Line))
        Call Bunki_syori()
        ' Index 0 makes no block; index n makes block n - 1. ids is sized to ec, so only the slots
        ' filled in this run are copied.
        If CmbSymbol.SelectedIndex > 0 And ec > 0 Then
            Dim ids(ec - 1) As Integer
            Array.Copy(nEnt, ids, ec)
            DbObj.MakeBlock(ids, CmbSymbol.SelectedIndex - 1)
        End If
        DbObj.SetDefColor(iColorBk)
        DbObj.SelOffAll()
        DocObj.ReDrawAll()
        MdrafEnable(False)
    End Sub

    ''' <summary>
    ''' Same bookkeeping the shape routines write inline; nEnt must have room for every entity a run
    ''' creates.
    ''' </summary>
    Private Sub AddEnt(ByVal id As Integer)
        nEnt(ec) = id
        ec += 1
    End Sub

    '*****表面形状（Bar_No 0:平ら 1:上に凸 2:下に凸 3:止端仕上げ 4:なし）*****
    ' 上側で 1 は凸、下側では基線側へ膨らむのでへこみ（ボタンの表示と同じ）。
    Private Sub Bar_syori(ByVal jg As Integer, ByVal No As Short, ByVal T() As Double)
        Select Case No
            Case 0
                AddEnt(DbObj.putLine(T(0) - 3 * Bai, T(1), T(0) + 3 * Bai, T(1)))
            Case 1
                ' On a 5 * Bai circle centred 4 * Bai below T, 53.13 and 126.87 degrees land at
                ' T(0) ± 3 * Bai on T(1), the flat line's width, with the crest at T(1) + Bai.
                AddEnt(DbObj.putArc(T(0), T(1) - 4 * Bai, 5 * Bai, 53.13, 126.87))
            Case 2
                ' Mirror of case 1: centre 4 * Bai above, same endpoints, lowest point T(1) - Bai.
                AddEnt(DbObj.putArc(T(0), T(1) + 4 * Bai, 5 * Bai, 233.13, 306.87))
            Case 3
                ' Only case 3 uses jg: its end ticks bend Bai back toward the base line. Any other
                ' No, including 4, draws nothing.
                AddEnt(DbObj.putLine(T(0) - 3 * Bai, T(1) - jg * Bai, T(0) - 2 * Bai, T(1)))
                AddEnt(DbObj.putLine(T(0) - 2 * Bai, T(1), T(0) + 2 * Bai, T(1)))
                AddEnt(DbObj.putLine(T(0) + 2 * Bai, T(1), T(0) + 3 * Bai, T(1) - jg * Bai))
        End Select
    End Sub

    '*****記号の文字：間隔（記号の中）、角度（記号の上）、仕上方法（表面形状の上）*****
    Private Sub Kigo_Moji_syori(ByVal jg As Integer, ByVal Kakudo As String, ByVal Kankaku As String, ByVal Siage As String, ByVal T1() As Double, ByVal T2() As Double)
        Dim p(2) As Double
        ' Upper and lower text use different justifications; 5 is restored afterwards for later
        ' text.
        DbObj.SetDefJust(IIf(jg > 0, 4, 6))
        ' Kankaku sits at the symbol's x half Bai off the base line, Kakudo half Bai beyond T1,
        ' Siage half Bai beyond T2, all on the jg side.
        p(0) = T1(0) : p(1) = kgp(1) + jg * 0.5 * Bai
        Call Kigo_Moji(p, Kankaku)
        p(1) = T1(1) + jg * 0.5 * Bai
        Call Kigo_Moji(p, Kakudo)
        p(0) = T2(0) : p(1) = T2(1) + jg * 0.5 * Bai
        Call Kigo_Moji(p, Siage)
        DbObj.SetDefJust(5)
    End Sub

    Private Sub Kigo_Moji(ByVal p() As Double, ByVal s As String)
        s = Trim(s)
        ' Blank text adds no entity, so ec does not move.
        If s = "" Then Exit Sub
        ' Text that IsHankaku rejects is converted whole to full-width characters.
        If IsHankaku(s) = False Then s = StrConv(s, VbStrConv.Wide)
        AddEnt(DbObj.putText(p, s))
    End Sub

    '*****     両面V形（X形）     *****
    Private Sub Rf_syori(ByRef joge As Double, ByRef kx As Double, ByRef ky As Double)
        ' joge is ignored: the V is drawn upward and downward from the same point, making an X.
        Call V_syori(1, kx, ky)
        Call V_syori(-1, kx, ky)
    End Sub

    '*****     K形（両面レ形）     *****
    Private Sub Kf_syori(ByRef joge As Double, ByRef kx As Double, ByRef ky As Double)
        Call L_syori(1, kx, ky)
        Call L_syori(-1, kx, ky)
    End Sub

    '*****     J形開先：縦線と 1/4 円     *****
    Private Sub J_syori(ByRef joge As Double, ByRef kx As Double, ByRef ky As Double)
        AddEnt(DbObj.putLine(kx - 3 * Bai, ky, kx - 3 * Bai, ky + 6 * joge * Bai))
        ' The arc is centred on the top of the vertical line with radius 6 * Bai; for joge 1 the
        ' 270 to 360 span runs from the line's foot (kx - 3Bai, ky) to (kx + 3Bai, ky + 6Bai), and
        ' 0 to 90 mirrors it below.
        AddEnt(DbObj.putArc(kx - 3 * Bai, ky + 6 * joge * Bai, 6 * Bai, IIf(joge > 0, 270, 0), IIf(joge > 0, 360, 90)))
    End Sub

    '*****     U形開先：縦線 2 本と半円の底     *****
    Private Sub U_syori(ByRef joge As Double, ByRef kx As Double, ByRef ky As Double)
        ' The half circle of radius 3 * Bai touches ky at its bottom and ends at kx ± 3 * Bai,
        ' where the side lines continue out to 6 * Bai.
        AddEnt(DbObj.putArc(kx, ky + 3 * joge * Bai, 3 * Bai, IIf(joge > 0, 180, 0), IIf(joge > 0, 360, 180)))
        AddEnt(DbObj.putLine(kx - 3 * Bai, ky + 3 * joge * Bai, kx - 3 * Bai, ky + 6 * joge * Bai))
        AddEnt(DbObj.putLine(kx + 3 * Bai, ky + 3 * joge * Bai, kx + 3 * Bai, ky + 6 * joge * Bai))
    End Sub

    '*****     V形フレア：背中合わせの 1/4 円 2 つ     *****
    Private Sub Fv_syori(ByRef joge As Double, ByRef kx As Double, ByRef ky As Double)
        ' Both quarter circles of radius 5 * Bai meet at (kx, ky) and curve away from each other
        ' toward joge, ending at kx ± 5 * Bai.
        AddEnt(DbObj.putArc(kx - 5 * Bai, ky, 5 * Bai, IIf(joge > 0, 0, 270), IIf(joge > 0, 90, 360)))
        AddEnt(DbObj.putArc(kx + 5 * Bai, ky, 5 * Bai, IIf(joge > 0, 90, 180), IIf(joge > 0, 180, 270)))
    End Sub

    '*****     レ形フレア：縦線と 1/4 円     *****
    Private Sub Fl_syori(ByRef joge As Double, ByRef kx As Double, ByRef ky As Double)
        AddEnt(DbObj.putLine(kx - 1 * Bai, ky, kx - 1 * Bai, ky + 5 * joge * Bai))
        ' The arc centred 5 * Bai right of the line runs from the line's foot (kx - Bai, ky) to 5
        ' * Bai toward joge.
        AddEnt(DbObj.putArc(kx + 4 * Bai, ky, 5 * Bai, IIf(joge > 0, 90, 180), IIf(joge > 0, 180, 270)))
    End Sub

    '*****     ビード：joge 側へ膨らむ半円     *****
    Private Sub bido_syori(ByRef joge As Double, ByRef kx As Double, ByRef ky As Double)
        AddEnt(DbObj.putArc(kx, ky, 3 * Bai, IIf(joge > 0, 0, 180), IIf(joge > 0, 180, 360)))
    End Sub

    '*****     裏波溶接：塗りの半円（半円と塗り線）     *****
    Private Sub Uranami_syori(ByRef joge As Double, ByRef kx As Double, ByRef ky As Double)
        Call bido_syori(joge, kx, ky)
        ' The chords at Bai and 2 * Bai from ky have half-widths sqrt(9 - 1) and sqrt(9 - 4) times
        ' Bai, so their ends lie on the 3 * Bai arc.
        AddEnt(DbObj.putLine(kx - Math.Sqrt(8) * Bai, ky + joge * Bai, kx + Math.Sqrt(8) * Bai, ky + joge * Bai))
        AddEnt(DbObj.putLine(kx - Math.Sqrt(5) * Bai, ky + 2 * joge * Bai, kx + Math.Sqrt(5) * Bai, ky + 2 * joge * Bai))
    End Sub

    '*****     すみ肉（kx を中心に脚長 5 の三角）     *****
    Private Sub Sumi2_syori(ByRef joge As Double, ByRef kx As Double, ByRef ky As Double)
        Call Sumi3_syori(joge, kx, ky)
    End Sub

    Private Sub Sumi3_syori(ByRef joge As Double, ByRef kx As Double, ByRef ky As Double)
        ' Sumi1 spans kx to kx + 5 * Bai, so shifting by 2.5 * Bai centres the triangle on kx; the
        ' shifted value is a temporary, so the caller's kx is unchanged.
        Call Sumi1_syori(joge, kx - 2.5 * Bai, ky)
    End Sub

    '*****     千鳥断続すみ肉：上側の三角から右へずらした三角     *****
    Private Sub Sumi3_1_syori(ByRef joge As Double, ByRef kx As Double, ByRef ky As Double)
        ' Draws the same triangle as Sumi1_syori, unshifted.
        Call Sumi1_syori(joge, kx, ky)
    End Sub

    Private Sub Sumi4_syori(ByRef joge As Double, ByRef kx As Double, ByRef ky As Double)
        Call Sumi1_syori(joge, kx, ky)
    End Sub

    '*****     分岐線の有り・無し     *****
    Private Sub _Btn_Bunki_1_MouseDown(sender As Object, e As MouseEventArgs) Handles _Btn_Bunki_1.MouseDown
        ' The two buttons form a toggle: each click sets Bunki_No and shows the other button.
        Bunki_No = 1
        _Btn_Bunki_1.Visible = False
        _Btn_Bunki_0.Visible = True
    End Sub

    Private Sub _Btn_Bunki_0_MouseDown(sender As Object, e As MouseEventArgs) Handles _Btn_Bunki_0.MouseDown
        Bunki_No = 0
        _Btn_Bunki_0.Visible = False
        _Btn_Bunki_1.Visible = True
    End Sub

    '*****     入力チェック（フォーカス移動時）     *****
    Private Sub txtSize_Leave(sender As Object, e As EventArgs) Handles txtSize.Leave
        If Not IsNumeric(txtSize.Text) Then
            MsgBox("数値を入力して下さい。", MsgBoxStyle.Critical, G_PROG_TITLE)
            ' An invalid entry is replaced by the Tsize last saved by YousetuDraw, or 2 if none is
            ' saved.
            txtSize.Text = GetINIString("yousetu", "Tsize", GetAppFile("DrawEx.ini"), "2")
        ElseIf CDbl(txtSize.Text) < 0.000001 Or CDbl(txtSize.Text) > 100000 Then
            MsgBox("入力範囲は1.0E-6≦サイズ≦100000です。", MsgBoxStyle.Critical, G_PROG_TITLE)
            txtSize.Text = GetINIString("yousetu", "Tsize", GetAppFile("DrawEx.ini"), "2")
        End If
    End Sub

    Private Sub Txt_Suuchi_Leave(sender As Object, e As EventArgs) Handles Txt_Ue_Kakudo.Leave, Txt_Sita_Kakudo.Leave, Txt_Ue_Kankaku.Leave
        Dim t As Control = sender
        ' Empty stays allowed; non-numeric text is cleared.
        If t.Text <> "" And Not IsNumeric(t.Text) Then
            MsgBox("数値を入力して下さい。", MsgBoxStyle.Critical, G_PROG_TITLE)
            t.Text = ""
        End If
    End Sub

    Private Sub Txt_Moji_Leave(sender As Object, e As EventArgs) Handles Txt_Ue_Moji1.Leave, Txt_Ue_Moji2.Leave, Txt_Sita_Moji1.Leave, Txt_Sita_Moji2.Leave, Txt_Moji3.Leave, Txt_Moji3.SelectedIndexChanged
        Dim t As Control = sender
        ' Also runs when Txt_Moji3's selection changes; longer text keeps its first 254
        ' characters.
        If t.Text.Length > 254 Then
            MsgBox("入力文字列の最大長は254文字までです。" & vbLf & "文字列を最大サイズに切り詰めます｡ ", MsgBoxStyle.Critical, G_PROG_TITLE)
            t.Text = t.Text.Substring(0, 254)
        End If
    End Sub
End Class
