Partial Class fmMain
    '   *************************************************
    '   * 多角形バルーン作図                            *
    '   *   バルーン位置と引出線の端点を指示し、        *
    '   *   角数・サイズの正多角形、引出線、文字を描く  *
    '   *************************************************
    Private Sub DrawBaloon()
        Dim lp(2), mp(2) As Double
        Dim ent As New List(Of Integer)
        Dim n As Integer
        Dim r, a0, ang, d As Double
        Dim strVal As String
        GetAppObj()
        ' This check runs before any prompt, so nothing is asked or drawn when it returns Nothing.
        If dbcheck(DbObj) Is Nothing Then Exit Sub
        '点の指示（キャンセルで終了）
        LanrilorSetStber("バルーン位置を指定して下さい", "多角形バルーン", "多角形バルーン", "バルーン位置")
        If DbObj.GetPoint(crp) = False Then Exit Sub
        LanrilorSetStber("引出線の端点を指定して下さい", "多角形バルーン", "多角形バルーン", "引出線端点")
        If DbObj.GetPoint(lp) = False Then Exit Sub
        n = CInt(SetPoly.Text)
        r = CDbl(BSize.Text) / 2
        a0 = 90 * toRad
        'バルーン（正多角形）と引出線
        iColorBk = DbObj.GetDefColor()
        DbObj.SetDefColor(DrawColor(G_DEF_COLOR_Line))
        ' Edge i joins vertex i to vertex i + 1, and the last edge ends at a0 + 2π, back on vertex
        ' 0, which closes the polygon.
        For i As Integer = 0 To n - 1
            ent.Add(DbObj.putLine(crp(0) + r * Math.Cos(a0 + i * 2 * PI / n), crp(1) + r * Math.Sin(a0 + i * 2 * PI / n),
                                  crp(0) + r * Math.Cos(a0 + (i + 1) * 2 * PI / n), crp(1) + r * Math.Sin(a0 + (i + 1) * 2 * PI / n)))
        Next
        '引出線は辺の上から（中心から辺までの距離 d）
        ang = Math.Atan2(lp(1) - crp(1), lp(0) - crp(0))
        ' d is the distance from the centre to the edge along ang: the apothem r·cos(π/n) divided
        ' by the cosine of the offset from the nearest edge midpoint. The double Mod keeps that
        ' offset within 0 to 2π/n even for negative angles. For example, n = 4 and r = 10 give
        ' 7.07 at a midpoint and 10 at a vertex.
        d = r * Math.Cos(PI / n) / Math.Cos((((ang - a0) Mod (2 * PI / n)) + 2 * PI / n) Mod (2 * PI / n) - PI / n)
        If Math.Sqrt((lp(0) - crp(0)) ^ 2 + (lp(1) - crp(1)) ^ 2) > d Then
            ent.Add(DbObj.putLine(crp(0) + d * Math.Cos(ang), crp(1) + d * Math.Sin(ang), lp(0), lp(1)))
        End If
        '文字（連続数値は次の値へ進める）
        If InputMode1.Checked Then strVal = fmSetup.SeqText(strArray) Else strVal = BText.Text
        DbObj.SetDefColor(DrawColor(G_DEF_COLOR_Moji))
        DbObj.SetDefJust(5)
        mp(0) = crp(0) : mp(1) = crp(1)
        ' An empty text adds no entity, so the block then holds only the polygon and the leader.
        If strVal <> "" Then ent.Add(DbObj.putText(mp, strVal))
        'ブロック化・色を戻す
        If chkSymbol.Checked Then DbObj.MakeBlock(ent.ToArray(), 0)
        DbObj.SetDefColor(iColorBk)
        DbObj.SelOffAll()
        DocObj.ReDrawAll()
    End Sub
End Class
