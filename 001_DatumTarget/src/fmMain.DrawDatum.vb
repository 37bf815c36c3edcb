Partial Public Class fmMain
    '------------------------------------------------------------------
    '   データムターゲット作図
    '   指示点と配置点を指示し、マーカーサイズの円を水平線で上下に分け、
    '   上段・下段の文字と指示点への引出線を描く。
    '------------------------------------------------------------------
    Private Sub DrawDatum()
        Dim tp(2), cp(2), mp(2) As Double
        Dim cv, sv As Vector
        Dim r As Double
        Dim ent As New List(Of Integer)
        Dim strT, strU As String
        GetAppObj()
        '-(1) 点の指示（キャンセルで終了）
        LanrilorSetStber("指示点を指定して下さい", "データムターゲット", "データムターゲット", "指示点")
        ' Cancelling either pick leaves the sub before any colour change or entity, so nothing
        ' needs undoing.
        If DbObj.GetPoint(tp) = False Then Exit Sub
        LanrilorSetStber("配置点を指定して下さい", "データムターゲット", "データムターゲット", "配置点")
        If DbObj.GetPoint(cp) = False Then Exit Sub
        ' Half the marker size is the circle radius; for example, a size of 10 gives r = 5.
        r = CDbl(MakrSize.Text) / 2
        '-(2) ポインタ（円・仕切線・引出線）
        iColorEx = DbObj.GetDefColor()
        ' Every new entity id goes into ent, so the whole target can be made one block at the end.
        DbObj.SetDefColor(DrawColor(G_DEF_COLOR_Line))
        ent.Add(DbObj.putcircle(cp(0), cp(1), r))
        ent.Add(DbObj.putLine(cp(0) - r, cp(1), cp(0) + r, cp(1)))
        ' The leader is drawn only when tp lies outside the circle, and it starts at sv, which
        ' CalcPolor fills from the centre, the angle toward tp and r.
        If GetDistance(cp(0), cp(1), tp(0), tp(1)) > r Then
            cv.x = cp(0) : cv.y = cp(1)
            CalcPolor(cv, Getangle(cp(0), cp(1), tp(0), tp(1)), r, sv)
            ent.Add(DbObj.putLine(sv.x, sv.y, tp(0), tp(1)))
        End If
        '-(3) 文字（連続値は次の値へ進める）
        If Option1_0.Checked Then strT = fmSetup.SeqText(strArrayT) Else strT = Text1.Text
        If Option2_0.Checked Then strU = fmSetup.SeqText(strArrayU) Else strU = Text2.Text
        DbObj.SetDefColor(DrawColor(G_DEF_COLOR_Moji))
        DbObj.SetDefJust(5)
        ' With centre justification, each text sits a quarter diameter from the centre; for
        ' example, r = 5 puts them at cp.y + 2.5 and cp.y - 2.5.
        mp(0) = cp(0) : mp(1) = cp(1) + r / 2
        If strT <> "" Then ent.Add(DbObj.putText(mp, strT))
        mp(1) = cp(1) - r / 2
        If strU <> "" Then ent.Add(DbObj.putText(mp, strU))
        '-(4) ブロック化・色を戻す
        If chkSymbol.Checked Then DbObj.MakeBlock(ent.ToArray(), 0)
        DbObj.SetDefColor(iColorEx)
        DbObj.SelOffAll()
        DocObj.ReDrawAll()
    End Sub
End Class
