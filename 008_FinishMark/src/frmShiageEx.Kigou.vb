Partial Class frmShiageEx
    ' For DrawSiageKigou and its Subs: picked point, one preview dot and text gap in the drawing, ids drawn.
    Dim K0X, K0Y, KDOT, KGAP As Double
    Dim KIDS As List(Of Integer)
    ''' <summary>
    ''' Places in the host the symbol the preview (DrawOVL) shows: its (55,100) on the picked point, y up,
    ''' a dot 0.1 mm times gRitu / GetEnvPscale; texts a to f, spaced by gSh, lengthen the bars. With gJISOK
    ''' and SiageMode 1 (where the form offers it) a second pick draws a leader with an arrow from the nearer
    ''' end of the base line. A cancelled first pick draws nothing; False (a host error) ends the program.
    ''' </summary>
    Private Function DrawSiageKigou() As Boolean
        Dim xy(2), pScale, h, sx, ang, ax, ay As Double
        Dim first, last, px As Integer
        KIDS = New List(Of Integer)
        Try
            DocObj = AppObj.ActiveDocument : DbObj = DocObj.DB
            Call LanrilorSetStber("配置位置を指示して下さい", "仕上げ記号の配置位置", "仕上げ記号", "")
            If DbObj.GetPoint(xy) = False Then Return True
            K0X = xy(0) : K0Y = xy(1)
            pScale = 1 / DbObj.GetEnvPscale()
            KDOT = 0.1 * gRitu * pScale
            h = gSh * pScale : KGAP = h / 4
            If SiageType <> 3 Then
                Call PUT_LINE(40, 80, 55, 100)
                Call PUT_LINE(55, 100, 90, 40)
                If SiageType = 1 Then Call PUT_LINE(40, 80, 67, 80)
                If SiageType = 2 Then KIDS.Add(DbObj.putcircle(K_dx(53.5), K_dy(88.5), 6.5 * KDOT))
                If SiageMode = 1 Then
                    KIDS.Add(DbObj.putLine(K_dx(90), K_dy(40), Math.Max(K_dx(180), K_dx(130) + Math.Max(TEXT_LEN(gstrPrm1), Math.Max(TEXT_LEN(gstrPrm2), TEXT_LEN(CmbKakou.Text)))), K_dy(40)))
                    If ChkAllFace.Checked = True Then KIDS.Add(DbObj.putcircle(K_dx(90), K_dy(40), 6.5 * KDOT))
                    Call PUT_TEXT(1, K_dx(130), K_dy(40) + KGAP, CmbKakou.Text)
                    Call PUT_TEXT(3, K_dx(130), K_dy(40) - KGAP, gstrPrm1)
                    Call PUT_TEXT(3, K_dx(130), K_dy(40) - h - 3 * KGAP, gstrPrm2)
                    Call PUT_TEXT(1, K_dx(75), K_dy(100) + KGAP, gstrSuzimeb)
                    Call PUT_TEXT(7, K_dx(40), K_dy(100) + KGAP, CmbKezuri.Text)
                End If
            ElseIf San_TYPE = 5 Then
                KIDS.Add(DbObj.putArc(K_dx(80), K_dy(60), 20 * KDOT, 0, 180))
                KIDS.Add(DbObj.putArc(K_dx(120), K_dy(60), 20 * KDOT, 180, 360))
                If SiageMode = 1 Then Call PUT_TEXT(4, K_dx(100), K_dy(40) + KGAP, CmbJyokyo.Text)
            Else
                ' San_TYPE 1 to 4 triangles 30 apart from x first to x last (100, or 80 for one).
                last = 100
                If San_TYPE = 1 Then first = 80 : last = 80
                If San_TYPE = 2 Then first = 70
                If San_TYPE = 3 Then first = 40
                If San_TYPE = 4 Then first = 10
                For px = first To last Step 30
                    Call PUT_LINE(px, 80, px + 15, 100)
                    Call PUT_LINE(px + 15, 100, px + 30, 80)
                    Call PUT_LINE(px, 80, px + 30, 80)
                Next px
                If SiageMode = 1 Then
                    Call PUT_TEXT(4, K_dx((first + last + 30) / 2), K_dy(80) + KGAP, CmbJyokyo.Text)
                    Call PUT_LINE(last + 30, 80, last + 60, 40)
                    KIDS.Add(DbObj.putLine(K_dx(last + 60), K_dy(40), Math.Max(K_dx(last + 90), K_dx(last + 70) + TEXT_LEN(CmbKakou.Text)), K_dy(40)))
                    Call PUT_TEXT(1, K_dx(last + 70), K_dy(40) + KGAP, CmbKakou.Text)
                End If
            End If
            Call PUT_LINE(10, 100, 190, 100)
            If gJISOK = True And SiageMode = 1 Then
                Call LanrilorSetStber("引出線の先端を指示して下さい", "仕上げ記号の引出線", "仕上げ記号", "")
                If DbObj.GetPoint(xy) = True Then
                    If xy(0) < K_dx(100) Then sx = K_dx(10) Else sx = K_dx(190)
                    ang = Math.Atan2(K0Y - xy(1), sx - xy(0))
                    KIDS.Add(DbObj.putLine(sx, K0Y, xy(0), xy(1)))
                    Call POLOR(xy(0), xy(1), 10 * KDOT, ang - Math.PI / 12, ax, ay)
                    KIDS.Add(DbObj.putLine(xy(0), xy(1), ax, ay))
                    Call POLOR(xy(0), xy(1), 10 * KDOT, ang + Math.PI / 12, ax, ay)
                    KIDS.Add(DbObj.putLine(xy(0), xy(1), ax, ay))
                End If
            End If
            If chkSymbol.Checked = True Then DbObj.MakeBlock(KIDS.ToArray(), 1)
            DbObj.SelOffAll()
            DocObj.ReDrawAll()
            Return True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            Return False
        End Try
    End Function
    Private Function K_dx(ByVal px As Double) As Double
        K_dx = K0X + (px - 55) * KDOT
    End Function
    Private Function K_dy(ByVal py As Double) As Double
        K_dy = K0Y + (100 - py) * KDOT
    End Function
    Private Sub PUT_LINE(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double)
        KIDS.Add(DbObj.putLine(K_dx(x1), K_dy(y1), K_dx(x2), K_dy(y2)))
    End Sub
    ' Justification 1 left-bottom, 3 left-top, 4 centre-bottom, 7 right-bottom; back to 5 after each text.
    Private Sub PUT_TEXT(ByVal just As Integer, ByVal tx As Double, ByVal ty As Double, ByVal str As String)
        Dim p() As Double = {tx, ty, 0}
        If str = "" Then Exit Sub
        DbObj.SetDefJust(just)
        KIDS.Add(DbObj.putText(p, str))
        DbObj.SetDefJust(5)
    End Sub
    Private Function TEXT_LEN(ByVal str As String) As Double
        If str <> "" Then TEXT_LEN = getStrLength(str, gSw, gShh) + KGAP
    End Function
End Class
