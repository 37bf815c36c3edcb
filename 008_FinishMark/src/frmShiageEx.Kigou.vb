Partial Class frmShiageEx
    ''' <summary>
    ''' Places in the host the symbol the preview (DrawOVL) shows. The preview's dots are mapped to
    ''' the drawing with the check mark's lower point (55,100) on the picked point, y turned upward,
    ''' 0.1 mm per dot times gRitu, and like getStrLength divided by GetEnvPscale. Texts a to f are
    ''' spaced by gSh; their lengths (getStrLength with gSw, gShh) lengthen the bars. With gJISOK and
    ''' SiageMode 1 (where the form offers it) a second point draws a leader with an arrow from the
    ''' nearer end of the base line. A cancelled first pick draws nothing. True keeps the dialog;
    ''' False (a host error) ends the program.
    ''' </summary>
    Private Function DrawSiageKigou() As Boolean
        Dim xy(2) As Double
        Dim ids As New List(Of Integer)
        Try
            DocObj = AppObj.ActiveDocument
            DbObj = DocObj.DB
            Call LanrilorSetStber("配置位置を指示して下さい", "仕上げ記号の配置位置", "仕上げ記号", "")
            If DbObj.GetPoint(xy) = False Then Return True
            Dim x0 As Double = xy(0)
            Dim y0 As Double = xy(1)
            Dim pScale As Double = 1 / DbObj.GetEnvPscale()
            Dim s As Double = 0.1 * gRitu * pScale
            Dim h As Double = gSh * pScale
            Dim gap As Double = h / 4
            Dim X = Function(px As Double) x0 + (px - 55) * s
            Dim Y = Function(py As Double) y0 + (100 - py) * s
            Dim L = Sub(x1 As Double, y1 As Double, x2 As Double, y2 As Double) ids.Add(DbObj.putLine(X(x1), Y(y1), X(x2), Y(y2)))
            Dim T = Sub(just As Integer, tx As Double, ty As Double, str As String)
                        If str = "" Then Exit Sub
                        Dim p(2) As Double
                        p(0) = tx : p(1) = ty
                        DbObj.SetDefJust(just)
                        ids.Add(DbObj.putText(p, str))
                        DbObj.SetDefJust(5)
                    End Sub
            Dim W = Function(str As String) If(str = "", 0, getStrLength(str, gSw, gShh) + gap)

            ' Justification 1 left-bottom, 3 left-top, 4 centre-bottom, 7 right-bottom.
            If SiageType <> 3 Then
                L(40, 80, 55, 100)
                L(55, 100, 90, 40)
                If SiageType = 1 Then L(40, 80, 67, 80)
                If SiageType = 2 Then ids.Add(DbObj.putcircle(X(53.5), Y(88.5), 6.5 * s))
                If SiageMode = 1 Then
                    Dim barEnd As Double = Math.Max(X(180), X(130) + Math.Max(W(gstrPrm1), Math.Max(W(gstrPrm2), W(CmbKakou.Text))))
                    ids.Add(DbObj.putLine(X(90), Y(40), barEnd, Y(40)))
                    If ChkAllFace.Checked = True Then ids.Add(DbObj.putcircle(X(90), Y(40), 6.5 * s))
                    T(1, X(130), Y(40) + gap, CmbKakou.Text)
                    T(3, X(130), Y(40) - gap, gstrPrm1)
                    T(3, X(130), Y(40) - h - 3 * gap, gstrPrm2)
                    T(1, X(75), Y(100) + gap, gstrSuzimeb)
                    T(7, X(40), Y(100) + gap, CmbKezuri.Text)
                End If
            Else
                ' San_TYPE 1 to 4 triangles ending at x 110 (one) or 130, 5 the wave.
                Dim first As Integer = Choose(San_TYPE, 80, 70, 40, 10)
                If San_TYPE = 5 Then
                    ids.Add(DbObj.putArc(X(80), Y(60), 20 * s, 0, 180))
                    ids.Add(DbObj.putArc(X(120), Y(60), 20 * s, 180, 360))
                Else
                    For px As Integer = first To 100 Step 30
                        L(px, 80, px + 15, 100)
                        L(px + 15, 100, px + 30, 80)
                        L(px, 80, px + 30, 80)
                    Next
                End If
                If SiageMode = 1 Then
                    If San_TYPE = 5 Then
                        T(4, X(100), Y(40) + gap, CmbJyokyo.Text)
                    Else
                        Dim last As Integer = If(San_TYPE = 1, 80, 100)
                        T(4, X((first + last + 30) / 2), Y(80) + gap, CmbJyokyo.Text)
                        L(last + 30, 80, last + 60, 40)
                        ids.Add(DbObj.putLine(X(last + 60), Y(40), Math.Max(X(last + 90), X(last + 70) + W(CmbKakou.Text)), Y(40)))
                        T(1, X(last + 70), Y(40) + gap, CmbKakou.Text)
                    End If
                End If
            End If
            L(10, 100, 190, 100)

            If gJISOK = True And SiageMode = 1 Then
                Call LanrilorSetStber("引出線の先端を指示して下さい", "仕上げ記号の引出線", "仕上げ記号", "")
                If DbObj.GetPoint(xy) = True Then
                    Dim sx As Double = If(xy(0) < X(100), X(10), X(190))
                    Dim ang As Double = Math.Atan2(y0 - xy(1), sx - xy(0))
                    Dim ax, ay As Double
                    ids.Add(DbObj.putLine(sx, y0, xy(0), xy(1)))
                    For Each da As Double In {-Math.PI / 12, Math.PI / 12}
                        Call POLOR(xy(0), xy(1), 10 * s, ang + da, ax, ay)
                        ids.Add(DbObj.putLine(xy(0), xy(1), ax, ay))
                    Next
                End If
            End If

            If chkSymbol.Checked = True Then DbObj.MakeBlock(ids.ToArray(), 1)
            DbObj.SelOffAll()
            DocObj.ReDrawAll()
            Return True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            Return False
        End Try
    End Function
End Class
