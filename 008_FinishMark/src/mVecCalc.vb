Public Class mVecCalc
    ''' <summary>
    ''' As a structure it is copied on assignment and on ByVal passing, so only the ByRef parameters
    ''' below change a caller's vector.
    ''' </summary>
    Structure Vector
        Dim X As Double
        Dim Y As Double
    End Structure
    Structure CMxBLOCK_INS
        Dim m_vtc As Vector
        Dim m_ANG As Double
        Dim m_SCALE As Double
    End Structure

    Structure CMxHATCH
        Dim m_vts As List(Of Vector)
        Dim Pattan As Integer
        Dim angle As Double
        Dim m_vtc As Vector
        Dim dLen As Double
    End Structure

    Structure CMxIMAGE
        Dim m_vtc As Vector
        Dim m_ANG As Double
        Dim m_SCALE_X As Double
        Dim m_SCALE_Y As Double
    End Structure


    ''' <summary>
    ''' Only m_vts0 and m_vts1 are read here, taken as the two ends of a segment, or as two points
    ''' of an infinite line in _kVecCalcPerLin.
    ''' </summary>
    Structure CMxLine
        Dim m_vts0 As Vector
        Dim m_vts1 As Vector
        Dim m_vts2 As Vector
    End Structure

    ''' <summary>
    ''' m_vtc is the centre and m_dR the radius. With m_nFlag = 1, m_vt0/m_vt1 are the start and end
    ''' of a counter-clockwise sweep; any other value means _kMakeArc stored them swapped, and
    ''' readers such as _kGetElpsData swap them back.
    ''' </summary>
    Structure CMxArc
        Dim m_vtc As Vector
        Dim m_vt0 As Vector
        Dim m_vt1 As Vector
        Dim m_dR As Double
        Dim m_nFlag As Integer
        Dim m_vt2 As Vector
    End Structure

    ''' <summary>
    ''' Only m_vtc and m_dR are read here; convCircToArc turns a circle into a full-sweep arc.
    ''' </summary>
    Structure CMxCirc
        Dim m_vtc As Vector
        Dim m_dR As Double
        Dim m_vts0 As Vector
        Dim m_vts1 As Vector
        Dim m_vts2 As Vector
        Dim m_vts3 As Vector
    End Structure

    ''' <summary>
    ''' m_dAngle is the major axis's rotation in radians, since convOvalToEarc places the major-axis
    ''' tip at centre + m_dRl·(cos, sin) of it.
    ''' </summary>
    Structure CMxOval
        Dim m_vtc As Vector
        Dim m_dRl As Double     ' 長径
        Dim m_dRs As Double     ' 短径
        Dim m_dAngle As Double
        Dim m_vts0 As Vector
        Dim m_vts1 As Vector
        Dim m_vts2 As Vector
        Dim m_vts3 As Vector
    End Structure

    ''' <summary>
    ''' Follows the same m_nFlag storage rule as CMxArc. m_dRl lies along direction m_dAngle and
    ''' m_dRs across it, which is the frame kVecCalcEarcAxisRot rotates points into.
    ''' </summary>
    Structure CMxEarc
        Dim m_vtc As Vector
        Dim m_vt0 As Vector
        Dim m_vt1 As Vector
        Dim m_dRl As Double
        Dim m_dRs As Double
        Dim m_dAngle As Double
        Dim m_nFlag As Integer
        Dim m_vt2 As Vector
    End Structure

    Structure CMxSPLINE
        Dim m_vts As List(Of Vector)
    End Structure

    Structure CMxTEXT
        Dim m_vtc As Vector '文字基点座標
        Dim m_dAngle As Double  '文字角度
        Dim m_Font As String '文字フォント
        Dim m_Just As Integer '文字位置
        Dim TEXT As String
        Dim TAKASA As Double
        Dim HABA As Double
        Dim P1 As Vector
        Dim P2 As Vector
        Dim P3 As Vector
        Dim P4 As Vector
    End Structure

    Structure CMxPOINT
        Dim m_vtc As Vector
        Dim m_TYPE As Integer
    End Structure

    ' 実体まとめ構造体
    Structure CMxEnt
        ''' <summary>
        ''' Only the member matching ckType carries data. The geometry routines here select on
        ''' ckType and handle LINE, CIRCLE, ARC, OVAL and EARC, so the other kinds fall through to
        ''' their default results.
        ''' </summary>
        Dim Line As CMxLine
        Dim Circ As CMxCirc
        Dim Arc As CMxArc
        Dim Oval As CMxOval
        Dim Earc As CMxEarc
        Dim Text As CMxTEXT
        Dim Spline As CMxSPLINE
        Dim Point As CMxPOINT

        Dim ckType As Integer
        ' data type
        ' 0:ERR
        ' 1:LINE
        ' 2:CIRCLE
        ' 3:ARC
        ' 4:OVAL
        ' 5:EARC
        ' 6:TEXT
        ' 7:SPLINE
        ' 8:POINT
    End Structure

    ' 回転方向
    Friend Const TURN_DIR_NORMAL = 0
    Friend Const TURN_DIR_REVERSE = 1

    ' データタイプ  [Data Type]
    Friend Const Line = 1
    Friend Const Circ = 2
    Friend Const Arc = 3
    Friend Const Oval = 4
    Friend Const Earc = 5
    Friend Const Text = 6
    Friend Const SpLine = 7
    Friend Const Point = 8

    ' 最近座標        ' 最遠座標
    Friend Const LNER = 0
    Friend Const LFAR = 1

    ' Tolerance
    Friend Const TOO_SML = 1.0E-200
    Friend Const TOO_BIG = 1.0E+200
    Friend Const PAI = 3.141592653589793
    Friend Const PI = 3.141592653589793
    Friend Const PID2 = (PI / 2.0)
    Friend Const PIM2 = (PI * 2.0)
    ''' <summary>
    ''' Coordinate tolerances: NERZERO6 decides point equality (kVecCalcCheckEquPnt) and many
    ''' tangency tests. NERZERO5 is the looser _isSameVt and ellipse-discriminant tolerance, and
    ''' NERZERO4 detects a reference point on an ellipse axis. NERZERO10 triggers the ±90° rotation
    ''' shortcut and axis-aligned division, and NERZERO12 is the minimum scale honoured by
    ''' _kVecCalcTransVec.
    ''' </summary>
    Friend Const NERZERO = 1.0E-08
    Friend Const NERZERO4 = 0.0001  ' for circle
    Friend Const NERZERO5 = 0.00001 ' for circle
    Friend Const NERZERO6 = 0.000001
    Friend Const NERZERO10 = 1.0E-10     ' for spline
    Friend Const NERZERO12 = 1.0E-12

    ' ニュートン
    Friend Const RT_LIMIT = 20
    ' 無限大 big unit
    Friend Const LBIGU = 1000.0
    ' 円弧線分で表現する円弧の最大線分数
    Friend Const ARCSEG_MAX = 9
    Friend Const REAL_MAX = 1.0E+300     ' a ver. avoid warning.

    ' Calc
    Friend Function _hypot(ByVal x As Double, ByVal y As Double) As Double
        Return System.Math.Sqrt(((System.Math.Pow(x, 2) + System.Math.Pow(y, 2))))
    End Function

    ''' <summary>
    ''' The sign of the dot product shows whether two vectors point the same way, which veEntOnCheck
    ''' uses to test that a point lies between segment ends.
    ''' </summary>
    Function kVecCalcInnPrd(ByVal cv1 As Vector, ByVal cv2 As Vector) As Double
        Return (cv1.X * cv2.X + cv1.Y * cv2.Y)
    End Function

    ''' <summary>
    ''' Z component of the 2D cross product, positive when cv2 lies counter-clockwise of cv1, e.g.
    ''' (1,0)×(0,1) = 1. It also supplies the constant term of a line's implicit equation in
    ''' _kVecCalcPerLin and kVecCalcCrossLnOv.
    ''' </summary>
    Function kVecCalcExtPrd(ByVal cv1 As Vector, ByVal cv2 As Vector) As Double
        Return (cv1.X * cv2.Y - cv1.Y * cv2.X)
    End Function

    ''' <summary>
    ''' Each axis is compared separately against 1e-6, so this is a square box test, tighter than
    ''' _isSameVt's 1e-5.
    ''' </summary>
    Function kVecCalcCheckEquPnt(ByVal pPnt1 As Vector, ByVal pPnt2 As Vector) As Boolean
        If (Math.Abs(pPnt1.X - pPnt2.X) < NERZERO6 AndAlso Math.Abs(pPnt1.Y - pPnt2.Y) < NERZERO6) Then
            Return True
        Else
            Return False
        End If
    End Function

    ' ベクトル演算
    Friend Function _kVecCalcSubVec(ByVal pPt1 As Vector, ByVal pPt2 As Vector) As Vector
        Dim temp As Vector

        temp.X = pPt1.X - pPt2.X
        temp.Y = pPt1.Y - pPt2.Y

        Return (temp)
    End Function

    Friend Function _kVecCalcAddVec(ByVal pPt1 As Vector, ByVal pPt2 As Vector) As Vector
        Dim temp As Vector

        temp.X = pPt1.X + pPt2.X
        temp.Y = pPt1.Y + pPt2.Y

        Return (temp)
    End Function

    Friend Function _kVecCalcMulVec(ByVal ratio As Double, ByVal pPt As Vector) As Vector
        Dim temp As Vector
        temp.X = ratio * pPt.X
        temp.Y = ratio * pPt.Y

        Return (temp)
    End Function

    ''' <summary>
    ''' Returns exactly 0 when both components are under TOO_SML instead of taking the root.
    ''' </summary>
    Friend Function _kVecCalcVecLeng(ByVal pPt As Vector) As Double
        If (Math.Abs(pPt.X) < TOO_SML And Math.Abs(pPt.Y) < TOO_SML) Then
            Return (0.0)
        Else
            Return Math.Sqrt(pPt.X * pPt.X + pPt.Y * pPt.Y)
        End If
    End Function

    ''' <summary>
    ''' A zero-length input yields (1,0) rather than dividing by zero, so the caller always receives
    ''' a unit vector.
    ''' </summary>
    Friend Function _kVecCalcUnitVec(ByVal pPt As Vector) As Vector
        Dim temp As Vector
        Dim vecleng As Double

        vecleng = _hypot(pPt.X, pPt.Y)
        If (Math.Abs(vecleng) < TOO_SML) Then
            temp.X = 1.0
            temp.Y = 0.0
        Else
            temp.X = pPt.X / vecleng
            temp.Y = pPt.Y / vecleng
        End If

        Return (temp)
    End Function

    ''' <summary>
    ''' Rotates counter-clockwise. Angles within 1e-10 of ±π/2 are handled by swapping components,
    ''' so perpendiculars come out exact without sin/cos rounding. Example: π/2 applied to (3,4)
    ''' gives (-4,3).
    ''' </summary>
    Function _kVecCalcRotVec(ByVal dRad As Double, ByVal pPt As Vector) As Vector
        Dim temp As Vector
        Dim sin, cos As Double

        If (Math.Abs(dRad - PID2) < NERZERO10) Then
            temp.X = -pPt.Y
            temp.Y = pPt.X
        ElseIf (Math.Abs(dRad + PID2) < NERZERO10) Then
            temp.X = pPt.Y
            temp.Y = -pPt.X
        Else
            sin = Math.Sin(dRad)
            cos = Math.Cos(dRad)
            temp.X = cos * pPt.X - sin * pPt.Y
            temp.Y = sin * pPt.X + cos * pPt.Y
        End If

        Return (temp)
    End Function

    ' 中心座標指定で回転する
    Function _kVecCalcRotVecC(ByVal v As Vector, ByVal vCen As Vector, ByVal theta As Double) As Vector
        Dim v2 As Vector, vt As Vector
        ' ベクトルを中心座標へ移動
        v2 = _kVecCalcMulVec(-1.0, vCen)
        vt = _kVecCalcAddVec(v, v2)
        ' 回転
        Dim st As Double = Math.Sin(theta)
        Dim ct As Double = Math.Cos(theta)
        v2.X = vt.X * ct - vt.Y * st
        v2.Y = vt.X * st + vt.Y * ct
        ' ベクトルを戻す
        v2 = _kVecCalcAddVec(v2, vCen)
        Return v2
    End Function

    Sub _kVecCalcSwapVec(ByRef pPt1 As Vector, ByRef pPt2 As Vector)
        Dim temp As Vector

        temp = pPt1
        pPt1 = pPt2
        pPt2 = temp
    End Sub

    ''' <summary>
    ''' Reflects pPnt across the horizontal line through pRefp by negating its Y offset; a point
    ''' equal to pRefp returns pRefp.
    ''' </summary>
    Function _kVecCalcMiHorzVec(ByVal pPnt As Vector, ByVal pRefp As Vector) As Vector
        Dim pHitPnt As Vector

        If (kVecCalcCheckEquPnt(pPnt, pRefp)) Then
            pHitPnt = pRefp
        Else
            pHitPnt = _kVecCalcSubVec(pPnt, pRefp)
            pHitPnt.Y *= -1.0
            pHitPnt = _kVecCalcAddVec(pHitPnt, pRefp)
        End If

        Return (pHitPnt)
    End Function

    ''' <summary>
    ''' Same as _kVecCalcMiHorzVec but across the vertical line, negating the X offset.
    ''' </summary>
    Function _kVecCalcMiVertVec(ByVal pPnt As Vector, ByVal pRefp As Vector) As Vector
        Dim pHitPnt As Vector

        If (kVecCalcCheckEquPnt(pPnt, pRefp)) Then
            pHitPnt = pRefp
        Else
            pHitPnt = _kVecCalcSubVec(pPnt, pRefp)
            pHitPnt.X *= -1.0
            pHitPnt = _kVecCalcAddVec(pHitPnt, pRefp)
        End If

        Return (pHitPnt)
    End Function

    ''' <summary>
    ''' Reflects across the line through pRefp1 and pRefp2. The foot ipPnt from _kVecCalcPerLin is
    ''' the midpoint of point and image, so the image is ipPnt + (ipPnt − pPnt); a point on the line
    ''' maps to its foot.
    ''' </summary>
    Function _kVecCalcMirrorVec(ByVal pPnt As Vector, ByVal pRefp1 As Vector, ByVal pRefp2 As Vector) As Vector
        Dim pHitPnt As Vector
        Dim ipPnt As Vector

        _kVecCalcPerLin(pRefp1, pRefp2, pPnt, ipPnt)
        If (kVecCalcCheckEquPnt(pPnt, ipPnt)) Then
            pHitPnt = ipPnt
        Else
            pHitPnt = _kVecCalcSubVec(ipPnt, pPnt)
            pHitPnt = _kVecCalcAddVec(pHitPnt, ipPnt)
        End If

        Return (pHitPnt)
    End Function

    ''' <summary>
    ''' Maps pPnt, relative to pRefp, onto pMovp: take the offset, scale, rotate, then add pMovp. A
    ''' scale under 1e-12 is skipped, so it acts as 1. Example: pPnt (2,0), pRefp (1,0), pMovp
    ''' (5,5), scale 2, angle π/2 goes (1,0)→(2,0)→(0,2)→(5,7).
    ''' </summary>
    Function _kVecCalcTransVec(ByVal pPnt As Vector, ByVal pRefp As Vector, ByVal pMovp As Vector, ByVal dScale As Double, ByVal dAngle As Double) As Vector
        Dim pHitPnt As Vector

        If (kVecCalcCheckEquPnt(pPnt, pRefp)) Then
            pHitPnt = pMovp
        Else
            pHitPnt = _kVecCalcSubVec(pPnt, pRefp)
            If (dScale >= NERZERO12) Then
                pHitPnt = _kVecCalcMulVec(dScale, pHitPnt)
            End If
            pHitPnt = _kVecCalcRotVec(dAngle, pHitPnt)
            pHitPnt = _kVecCalcAddVec(pHitPnt, pMovp)
        End If

        Return (pHitPnt)
    End Function

    ''' <summary>
    ''' Internal division: the result is dLen1/(dLen1+dLen2) of the way from pPt1 to pPt2, e.g.
    ''' (0,0),(10,0),1,4 gives (2,0). A sum within 1e-6 of zero returns pPt1.
    ''' </summary>
    Function _kVecCalcDivVec(ByVal pPt1 As Vector, ByVal pPt2 As Vector, ByVal dLen1 As Double, ByVal dLen2 As Double) As Vector
        Dim Retp As Vector, lpt As Vector

        If (Math.Abs((dLen1 + dLen2)) < NERZERO6) Then
            lpt = pPt1
            Retp = lpt
        Else
            lpt.X = (pPt1.X * dLen2 + pPt2.X * dLen1) / (dLen1 + dLen2)
            lpt.Y = (pPt1.Y * dLen2 + pPt2.Y * dLen1) / (dLen1 + dLen2)
            Retp = lpt
        End If

        Return (Retp)
    End Function

    ''' <summary>
    ''' Returns the distance from pRefPnt to the infinite line through pPt1 and pPt2 and writes the
    ''' perpendicular foot to lpTanPnt. Example: line (0,0)-(4,0), ref (1,3): dp = 4/16 = 0.25, foot
    ''' (1,0), distance 3. A zero-length line returns pPt1 as the foot and the plain point distance.
    ''' </summary>
    Function _kVecCalcPerLin(ByVal pPt1 As Vector, ByVal pPt2 As Vector, ByVal pRefPnt As Vector, ByRef lpTanPnt As Vector) As Double
        Dim dLen As Double
        Dim rvecp, vecp1, vecp2 As Vector
        vecp1.X = pPt1.X
        vecp1.Y = pPt1.Y

        vecp2.X = pPt2.X - pPt1.X
        vecp2.Y = pPt2.Y - pPt1.Y
        Dim tln As Double = _hypot(vecp2.X, vecp2.Y)

        If (Math.Abs(tln) < TOO_SML) Then
            lpTanPnt = pPt1
            rvecp = _kVecCalcSubVec(pRefPnt, pPt1)
            Return _hypot(rvecp.X, rvecp.Y)
        End If

        rvecp.X = pRefPnt.X - vecp1.X
        rvecp.Y = pRefPnt.Y - vecp1.Y
        ' dp is the projection parameter along pPt1→pPt2 (0 at pPt1, 1 at pPt2). It is not
        ' clamped, so the foot may lie beyond either end.
        Dim dp As Double = kVecCalcInnPrd(rvecp, vecp2) / (tln * tln)

        ' 接点座標の計算
        If (Math.Abs(vecp2.X) < NERZERO6) Then
            lpTanPnt.X = vecp1.X
        Else
            lpTanPnt.X = dp * vecp2.X + vecp1.X
        End If
        If (Math.Abs(vecp2.Y) < NERZERO6) Then
            lpTanPnt.Y = vecp1.Y
        Else
            lpTanPnt.Y = dp * vecp2.Y + vecp1.Y
        End If

        ' 距離計算
        dp = kVecCalcExtPrd(pPt2, pPt1)
        tln = (Math.Abs((vecp2.Y * pRefPnt.X - vecp2.X * pRefPnt.Y + dp)) / _
               _hypot(vecp2.X, vecp2.Y))
        dLen = tln
        Return (dLen)
    End Function

    ''' <summary>
    ''' Uses the circle centred at pCentPnt whose radius is pOnPnt's distance from the centre.
    ''' Writes the point where the ray from centre toward pRefPnt meets that circle and returns
    ''' |distance − radius|. Example: centre (0,0), on-point (2,0), ref (0,5) gives (0,2) and 3.
    ''' </summary>
    Function _kVecCalcPerCir(ByVal pCentPnt As Vector, ByVal pOnPnt As Vector, ByVal pRefPnt As Vector, ByRef lpTanPnt As Vector) As Double
        Dim ivecp As Vector
        Dim hvecp As Vector
        Dim rvecp As Vector

        hvecp = _kVecCalcSubVec(pOnPnt, pCentPnt)
        Dim tln As Double = _hypot(hvecp.X, hvecp.Y)
        rvecp = _kVecCalcSubVec(pRefPnt, pCentPnt)
        Dim rln As Double = _hypot(rvecp.X, rvecp.Y)
        ivecp = _kVecCalcMulVec((tln / rln), rvecp)
        lpTanPnt = _kVecCalcAddVec(ivecp, pCentPnt)

        rln = Math.Abs((rln - tln))
        Return (rln)
    End Function

    ''' <summary>
    ''' Picks, among the first cnt entries of tp, the one closest to hp (the first wins on ties) and
    ''' stores it in rp. Returns that candidate's distance to cp, not to hp.
    ''' </summary>
    Function veNerLimit(ByVal cp As Vector, hp As Vector, ByRef rp As Vector, ByVal tp() As Vector, cnt As Integer) As Double
        Dim lcnt As Integer = 0
        Dim rvecp As Vector
        rvecp = _kVecCalcSubVec(tp(0), hp)
        Dim rln As Double = _hypot(rvecp.X, rvecp.Y)

        For i As Integer = 1 To cnt - 1
            rvecp = _kVecCalcSubVec(tp(i), hp)
            Dim ln As Double = _hypot(rvecp.X, rvecp.Y)
            If ln < rln Then
                rln = ln
                lcnt = i
            End If
        Next

        rp = tp(lcnt)
        rvecp = _kVecCalcSubVec(tp(lcnt), cp)
        rln = _hypot(rvecp.X, rvecp.Y)
        Return rln
    End Function
    ''' <summary>
    ''' Counterpart of veNerLimit that picks the candidate farthest from hp.
    ''' </summary>
    Function veFarLimit(ByVal cp As Vector, hp As Vector, ByRef rp As Vector, ByVal tp() As Vector, cnt As Integer) As Double
        Dim i As Integer, lcnt As Integer = 0
        Dim rvecp As Vector
        rvecp = _kVecCalcSubVec(tp(0), hp)
        Dim rln As Double = _hypot(rvecp.X, rvecp.Y)

        For i = 1 To cnt - 1
            rvecp = _kVecCalcSubVec(tp(i), hp)
            Dim ln As Double = _hypot(rvecp.X, rvecp.Y)
            If ln > rln Then
                rln = ln
                lcnt = i
            End If
        Next

        rp = tp(lcnt)
        rvecp = _kVecCalcSubVec(tp(lcnt), cp)
        rln = _hypot(rvecp.X, rvecp.Y)
        Return rln
    End Function
    ''' <summary>
    ''' Direction of pPt1→pPt2 in radians within [0, 2π), built from the quadrant and the atan of
    ''' |dy/dx|. Example: (0,0)→(−1,−1) is quadrant 3, giving π + π/4. Coincident points fall into
    ''' quadrant 1 with dx zero and give π/2.
    ''' </summary>
    Function _kVecCalcAngle2P(ByVal pPt1 As Vector, ByVal pPt2 As Vector) As Double
        Dim dRad As Double
        Dim nQa As Integer
        Dim dRadg As Double
        Dim dx As Double
        Dim dy As Double

        dx = pPt2.X - pPt1.X
        dy = pPt2.Y - pPt1.Y
        If (dx >= 0.0 And dy >= 0.0) Then
            nQa = 1
        ElseIf (dx < 0.0 And dy >= 0.0) Then
            nQa = 2
        ElseIf (dx < 0.0 And dy < 0.0) Then
            nQa = 3
        ElseIf (dx >= 0.0 And dy < 0.0) Then
            nQa = 4
        End If
        If (Math.Abs(dx) <= TOO_SML) Then
            If (nQa = 1 Or nQa = 2) Then
                dRad = PID2
            Else
                dRad = 3.0 * PID2
            End If
        ElseIf (Math.Abs(dy) <= TOO_SML) Then
            If (nQa = 1 Or nQa = 4) Then
                dRad = 0.0
            Else
                dRad = PI
            End If
        Else
            dRadg = Math.Atan(Math.Abs((dy / dx)))
            If (nQa = 1) Then
                dRad = dRadg
            ElseIf (nQa = 2) Then
                dRad = (PI - dRadg)
            ElseIf (nQa = 3) Then
                dRad = (PI + dRadg)
            Else
                dRad = (PIM2 - dRadg)
            End If
        End If
        Return (dRad)
    End Function

    ''' <summary>
    ''' Counter-clockwise sweep about pPt1 from the ray toward pPt2 to the ray toward pPoint3, in
    ''' (0, 2π]. Equal directions give 2π, so an arc whose ends coincide is a full circle. Example:
    ''' directions 3π/2 and π/2 give π/2 − 3π/2 + 2π = π.
    ''' </summary>
    Function _kVecCalcAngle3P(ByVal pPt1 As Vector, ByVal pPt2 As Vector, ByVal pPoint3 As Vector) As Double
        Dim dRad As Double
        Dim dRad1 As Double
        Dim dRad2 As Double


        dRad1 = _kVecCalcAngle2P(pPt1, pPt2)
        dRad2 = _kVecCalcAngle2P(pPt1, pPoint3)
        If (dRad1 > dRad2) Then
            dRad = (dRad2 - dRad1 + PIM2)
        ElseIf (Math.Abs((dRad1 - dRad2)) < NERZERO6) Then
            dRad = PIM2
        Else
            dRad = (dRad2 - dRad1)
        End If

        Return (dRad)
    End Function

    ''' <summary>
    ''' Finds the centre of a radius-dR circle through both points, lying left of pPnt1→pPnt2 (the
    ''' half-chord rotated +90°). Returns False for coincident points or a chord longer than the
    ''' diameter; a tiny negative surplus is clamped to 0, which gives the chord midpoint. Example:
    ''' (0,0),(4,0), r 2.5: half-chord (2,0), offset √(6.25−4) = 1.5, centre (2,1.5).
    ''' </summary>
    Function _kCalcCirc2PR(ByVal pPnt1 As Vector, ByVal pPnt2 As Vector, ByVal dR As Double, ByRef pCentPnt As Vector) As Boolean
        Dim dR2 As Double
        '1/2SPNT-->EPNT
        Dim pT0, pT1, pT2 As Vector
        pT0 = _kVecCalcSubVec(pPnt2, pPnt1)
        pT0 = _kVecCalcMulVec(0.5, pT0)

        dR2 = (pT0.X * pT0.X + pT0.Y * pT0.Y)
        If (dR2 < TOO_SML) Then
            Return (False)
        End If

        ' わたり長と円の半径
        dR2 = (dR * dR - dR2)
        If (dR2 < (-NERZERO6)) Then
            Return (False)
            ' ERR
        End If
        If (dR2 < NERZERO6) Then dR2 = 0.0 ' わたり長＝０のとき
        dR2 = Math.Sqrt(dR2)
        ' わたり長の単位ベクトル
        pT2 = _kVecCalcRotVec(PID2, pT0)
        pT2 = _kVecCalcUnitVec(pT2)
        ' わたり長のベクトル
        pT2 = _kVecCalcMulVec(dR2, pT2)
        ' 中心座標のベクトル
        pT1 = _kVecCalcAddVec(pT2, pT0)
        '　中心座標
        pCentPnt = _kVecCalcAddVec(pT1, pPnt1)
        Return (True)
    End Function

    ''' <summary>
    ''' Start and end both sit at the angle-0 point with flag 1, so _kVecCalcAngle3P sees coincident
    ''' ends and the arc sweeps the full 2π.
    ''' </summary>
    Friend Sub convCircToArc(ByVal pCirData As CMxCirc, ByRef pArcData As CMxArc)
        pArcData.m_vtc = pCirData.m_vtc
        pArcData.m_vt0.X = pCirData.m_vtc.X + pCirData.m_dR
        pArcData.m_vt0.Y = pCirData.m_vtc.Y
        pArcData.m_vt1.X = pCirData.m_vtc.X + pCirData.m_dR
        pArcData.m_vt1.Y = pCirData.m_vtc.Y
        pArcData.m_nFlag = 1
        pArcData.m_dR = pCirData.m_dR
    End Sub
    ''' <summary>
    ''' Returns the y that, for foot candidate x = tp_x, puts (cp_x, cp_y) on the normal of x²/r1² +
    ''' y²/r2² = 1. It comes from the condition (cx−x)·y/r2² = (cy−y)·x/r1². Callers work in the
    ''' ellipse's own axis frame.
    ''' </summary>
    Friend Function veCalcElpsStnY(ByVal tp_x As Double, ByVal cp_x As Double, ByVal cp_y As Double, _
ByVal r1 As Double, ByVal r2 As Double) As Double
        Dim y As Double
        y = r2 * r2 * tp_x * cp_y / ((r2 - r1) * (r2 + r1) * tp_x + (r1 * r1 * cp_x))
        Return y
    End Function
    ''' <summary>
    ''' Like convCircToArc: both ends go to the major-axis tip at angle m_dAngle with flag 1, which
    ''' produces a full elliptic arc.
    ''' </summary>
    Sub convOvalToEarc(ByVal pcOval As CMxOval, ByRef pcEarc As CMxEarc)
        pcEarc.m_vtc = pcOval.m_vtc

        ' Earc.point0
        pcEarc.m_vt0.X = pcOval.m_vtc.X + Math.Cos(pcOval.m_dAngle) * pcOval.m_dRl
        pcEarc.m_vt0.Y = pcOval.m_vtc.Y + Math.Sin(pcOval.m_dAngle) * pcOval.m_dRl

        ' Earc.point1
        pcEarc.m_vt1.X = pcOval.m_vtc.X + Math.Cos(pcOval.m_dAngle) * pcOval.m_dRl
        pcEarc.m_vt1.Y = pcOval.m_vtc.Y + Math.Sin(pcOval.m_dAngle) * pcOval.m_dRl

        pcEarc.m_dRl = pcOval.m_dRl
        pcEarc.m_dRs = pcOval.m_dRs
        pcEarc.m_dAngle = pcOval.m_dAngle
        pcEarc.m_nFlag = 1
    End Sub
    ''' <summary>
    ''' Unpacks Arc, Circ, Oval or Earc into centre, start, end, radii and rotation; arcs stored
    ''' swapped (flag ≠ 1) come out in start/end order. A circle gets both ends at its angle-0 point
    ''' and equal radii. For Oval, sp and ep are not written and keep the caller's values; other
    ''' ckType values write nothing.
    ''' </summary>
    Public Sub _kGetElpsData(ByVal ent As CMxEnt, ByRef cp As Vector, ByRef sp As Vector, ByRef ep As Vector, _
    ByRef r1 As Double, ByRef r2 As Double, ByRef rt As Double)
        Select Case ent.ckType
            Case Arc
                cp = ent.Arc.m_vtc
                sp = ent.Arc.m_vt0
                ep = ent.Arc.m_vt1
                r1 = ent.Arc.m_dR
                r2 = ent.Arc.m_dR
                If ent.Arc.m_nFlag <> 1 Then
                    ' 遠座標系
                    _kVecCalcSwapVec(sp, ep)
                End If
                rt = 0.0
            Case Circ
                cp = ent.Circ.m_vtc
                r1 = ent.Circ.m_dR
                r2 = ent.Circ.m_dR
                sp.X = cp.X + r1
                ep.X = sp.X
                sp.Y = cp.Y
                ep.Y = sp.Y
                rt = 0.0
            Case Oval
                cp = ent.Oval.m_vtc
                r1 = ent.Oval.m_dRl
                r2 = ent.Oval.m_dRs
                rt = ent.Oval.m_dAngle
                ' Only an exact 2π rotation is folded to 0.
                If rt = PIM2 Then
                    rt = 0.0
                End If
            Case Earc
                cp = ent.Earc.m_vtc
                sp = ent.Earc.m_vt0
                ep = ent.Earc.m_vt1
                r1 = ent.Earc.m_dRl
                r2 = ent.Earc.m_dRs
                rt = ent.Earc.m_dAngle
                If (ent.Earc.m_nFlag <> 1) Then
                    ' 遠座標系
                    _kVecCalcSwapVec(sp, ep)
                End If
        End Select
    End Sub
    ' ベクトル演算（ここまで）
    '======================================================================================
    '
    '    名称：kVecCalcCheckArcRad
    ' 機能概要：点Ｐが円弧の角度内にあるかどうかﾁｪｯｸする関数
    '   注意事項：点Ｐは円上にあるとする
    '======================================================================================
    Friend Function kVecCalcCheckArcRad(ByVal pPnt As Vector, ByVal pCentPnt As Vector, _
                                        ByVal pStartPnt As Vector, ByVal pEndPnt As Vector) As Boolean
        ' Assumes pPnt lies on the circle and compares the sweep start→end with the sweep
        ' start→pPnt. A point at the start gives 2π, which is reset to 0 so it counts as inside.
        ' Example: start at 0°, end at 90°, point at 45° gives π/2 − π/4 ≥ 0, so True; endpoints
        ' pass within 1e-6 radian.
        Dim dRad1, drad2 As Double

        dRad1 = _kVecCalcAngle3P(pCentPnt, pStartPnt, pEndPnt)
        drad2 = _kVecCalcAngle3P(pCentPnt, pStartPnt, pPnt)
        If (Math.Abs((drad2 - PIM2)) <= NERZERO6) Then drad2 = 0.0
        If (dRad1 - drad2) >= (-NERZERO6) Then
            Return (True)
        Else
            Return (False)
        End If
    End Function
    '======================================================================================
    '
    '    名称：kVecCalcEarcAxisOrg
    ' 機能概要：楕円の軸上の点lpPointを元の座標系に戻す関数
    '   注意事項：
    '======================================================================================
    Friend Function kVecCalcEarcAxisOrg( _
                                        ByVal lpPoint As Vector, _
    ByRef lpRotPnt As Vector, _
                                        ByVal lpcCentPnt As Vector, _
                                        ByVal sine As Double, _
                                        ByVal cosin As Double) _
                                        As Boolean
        ' Inverse of kVecCalcEarcAxisRot: rotates by the angle whose sine and cosine are given,
        ' then adds the centre. lpPoint is passed by value, so the same variable may be given for
        ' both arguments, as kVecCalcCrossLnOv does. It always returns True.
        Dim dx As Double

        dx = lpPoint.X
        lpRotPnt.X = ((cosin * dx) - (sine * lpPoint.Y)) + lpcCentPnt.X
        lpRotPnt.Y = (sine * dx) + (cosin * lpPoint.Y) + lpcCentPnt.Y

        Return (True)
    End Function
    '======================================================================================
    '
    '    名称：kVecCalcTouchOval
    ' 機能概要：点lpcOnPntから楕円に引いた接点を求める
    '   注意事項：楕円中心=原点
    '======================================================================================
    Friend Function kVecCalcTouchOval( _
                                        ByVal lpcOnPnt As Vector, _
    ByRef lpTanPnt As Vector, _
                                        ByVal lLen As Double, _
                                        ByVal sLen As Double) _
                                        As Boolean
        ' The ellipse is centred at the origin with semi-axis lLen on X and sLen on Y, and
        ' lpcOnPnt is taken to lie on it. The routine writes a second point of the tangent line
        ' there. On the Y axis the tangent is y = ±sLen and (lLen, ±sLen) is used; on the X axis
        ' it is x = ±lLen and (±lLen, sLen) is used. Otherwise X is advanced by 10 and Y is solved
        ' from x·x0/lLen² + y·y0/sLen² = 1.
        If Math.Abs(lpcOnPnt.X) < NERZERO6 Then
            lpTanPnt.X = lLen
            If lpcOnPnt.Y > 0.0 Then
                lpTanPnt.Y = sLen
            Else
                lpTanPnt.Y = -sLen
            End If
        ElseIf Math.Abs(lpcOnPnt.Y) < NERZERO6 Then
            lpTanPnt.Y = sLen
            If lpcOnPnt.X > 0.0 Then
                lpTanPnt.X = lLen
            Else
                lpTanPnt.X = -lLen
            End If
        Else
            lpTanPnt.X = lpcOnPnt.X + 10.0
            lpTanPnt.Y = sLen / lLen * sLen / lLen * (lLen * lLen - lpTanPnt.X * lpcOnPnt.X) / lpcOnPnt.Y
        End If

        Return True
    End Function
    '======================================================================================
    '
    '    名称：kVecCalcEarcAxisRot
    ' 機能概要：点lpcPointを楕円の軸に移し変える 　外部からも呼ばれる
    '   注意事項：
    '======================================================================================
    Friend Shared Function kVecCalcEarcAxisRot(ByVal lpcPoint As Vector, ByRef lpRotPnt As Vector, ByVal lpcCentPnt As Vector, ByVal sine As Double, ByVal cosin As Double) As Boolean
        ' Moves lpcPoint into the ellipse frame: subtracts the centre, then rotates by −angle so
        ' the major axis lies on +X. Being Shared, it needs no instance. kVecCalcEarcAxisOrg
        ' undoes it with the same sine and cosine.
        Dim dx As Double
        Dim dy As Double

        dx = lpcPoint.X - lpcCentPnt.X
        dy = lpcPoint.Y - lpcCentPnt.Y
        lpRotPnt.X = cosin * dx + sine * dy
        lpRotPnt.Y = -sine * dx + cosin * dy

        Return (True)
    End Function

    '======================================================================================
    '
    '    名称：kVecCalcCross2Cir
    ' 機能概要：円と円の交点および接点を求める関数
    '   戻り値：円が交わらない　   　　　　　　     戻り値は０
    '           中心ＮＧまたは半径ＮＧ             戻り値は０
    '           交点を１つもつとき　　             戻り値は１、lpCrossPnt(0)が得られる
    '           交点を２つもつとき　　             戻り値は２、lpCrossPnt(0)とlpCrossPnt(1)が得られる
    '======================================================================================
    Function kVecCalcCross2Cir( _
                               ByVal pCentPnt1 As Vector, _
    ByVal r1 As Double, _
                               ByVal pCentPnt2 As Vector, _
    ByVal r2 As Double, _
                               ByRef lpCrossPnt As Vector()) _
                               As Integer
        ' lpCrossPnt must already hold at least two elements; only as many as the returned count
        ' are written.
        Dim tln As Double
        Dim err1 As Double = 0
        Dim err2 As Double = 0
        Dim ddr, tr, ip As Double
        Dim vecp As Vector

        vecp = _kVecCalcSubVec(pCentPnt2, pCentPnt1)
        tln = _hypot(vecp.X, vecp.Y)

        ddr = r1 + r2
        tr = r1 - r2
        err1 = tln - ddr
        err2 = tln - Math.Abs(tr)
        ' Tangency: err1 ≈ 0 is external contact and err2 ≈ 0 internal contact. The contact point
        ' divides the centres in ratio r1 : r2, internally for external contact and, with r2
        ' negated, externally for internal contact. Example: c1 (0,0) r1 3, c2 (1,0) r2 2 gives
        ' err2 = 0, r2 → −2, point (3·1)/1 = (3,0). Equal concentric circles give ip = 0 and
        ' return 0.
        If Math.Abs(err1) < NERZERO6 Or Math.Abs(err2) < NERZERO6 Then
            ' 接してる
            If Math.Abs(err2) < NERZERO6 Then
                r2 = -r2
            End If
            ip = r1 + r2
            If Math.Abs(ip) < NERZERO6 Then
                Return (0)
            End If
            lpCrossPnt(0).X = (r2 * pCentPnt1.X + r1 * pCentPnt2.X) / ip
            lpCrossPnt(0).Y = (r2 * pCentPnt1.Y + r1 * pCentPnt2.Y) / ip
            Return (1)
        End If

        ' The circles are too far apart, or one lies inside the other without touching.
        If (err1 > 0.0 Or err2 < 0.0) Then
            Return (0)
        End If

        '交わり
        err1 = (tln + ddr * tr / tln) * 0.5
        ip = Math.Sqrt((r1 - err1) * (r1 + err1))
        Dim xp As Vector
        xp = _kVecCalcMulVec((err1 / tln), vecp)
        xp = _kVecCalcAddVec(xp, pCentPnt1)
        If Math.Abs(err2) < NERZERO6 Then
            lpCrossPnt(0) = xp
            Return (1)
        End If

        ' The centre-line direction, scaled to length ip and rotated ±90°, gives the two
        ' half-chords from the foot xp; lpCrossPnt(0) is the one left of centre1→centre2.
        vecp = _kVecCalcMulVec((ip / tln), vecp)
        lpCrossPnt(0) = _kVecCalcRotVec(PID2, vecp)
        lpCrossPnt(0) = _kVecCalcAddVec(lpCrossPnt(0), xp)
        lpCrossPnt(1) = _kVecCalcRotVec((-PID2), vecp)
        lpCrossPnt(1) = _kVecCalcAddVec(lpCrossPnt(1), xp)
        Return (2)
    End Function
    '======================================================================================
    '
    '    名称：kVecCalcCrossLnCr
    ' 機能概要：直線と円の交点および接点を求める関数
    '   戻り値：直線が交わらない　　　　       戻り値は０
    '           中心ＮＧまたは半径ＮＧ        戻り値は０
    '           交点を２つもつとき　　        戻り値は２、lpCrossPnt(0)とlpCrossPnt(1)が得られる
    '======================================================================================
    Function kVecCalcCrossLnCr(ByVal pCentPnt As Vector, _
                               ByVal rlen As Double, _
                               ByVal pLine() As Vector, _
                               ByRef lpCrossPnt As Vector()) As Integer
        ' Works with the infinite line through pLine(0) and pLine(1). lpCrossPnt needs two
        ' elements; a tangent line returns 2 with the foot in both slots, never 1.
        Dim dLen, ip As Double
        Dim rvecp As Vector
        Dim rPnt As Vector

        dLen = _kVecCalcPerLin(pLine(0), pLine(1), pCentPnt, rPnt)
        rvecp.X = rPnt.X
        rvecp.Y = rPnt.Y

        ' When the line passes through the centre, the direction from the centre to a line point
        ' is scaled to the radius; pLine(1) is used if pLine(0) is the centre. The second crossing
        ' is the reflection of the first through the centre, and both points at the centre give 0.
        If Math.Abs(dLen) < NERZERO6 Then
            '  line passes the center of circle
            rPnt = _kVecCalcSubVec(pLine(0), pCentPnt)
            lpCrossPnt(0).X = rPnt.X
            lpCrossPnt(0).Y = rPnt.Y
            ip = _hypot(lpCrossPnt(0).X, lpCrossPnt(0).Y)
            If Math.Abs(ip) < NERZERO6 Then
                lpCrossPnt(0) = _kVecCalcSubVec(pLine(1), pCentPnt)
                ip = _hypot(lpCrossPnt(0).X, lpCrossPnt(0).Y)
                If Math.Abs(ip) < NERZERO6 Then Return (0)
            End If
            lpCrossPnt(0) = _kVecCalcMulVec((rlen / ip), lpCrossPnt(0))
            lpCrossPnt(0) = _kVecCalcAddVec(lpCrossPnt(0), pCentPnt)
            lpCrossPnt(1) = _kVecCalcMulVec(2.0, pCentPnt)
            lpCrossPnt(1) = _kVecCalcSubVec(lpCrossPnt(1), lpCrossPnt(0))
            Return (2)
        End If

        If (Math.Abs((dLen - rlen)) < NERZERO6) Then
            lpCrossPnt(0) = rvecp
            lpCrossPnt(1) = rvecp
            Return (2)
        End If

        '  not intersect
        If (dLen > rlen) Then
            Return (0)
        End If

        '  ２点で交わる場合
        ip = Math.Sqrt(rlen * rlen - dLen * dLen)
        lpCrossPnt(0) = _kVecCalcSubVec(rvecp, pCentPnt)
        lpCrossPnt(0) = _kVecCalcRotVec(PID2, lpCrossPnt(0))
        lpCrossPnt(0) = _kVecCalcMulVec((ip / dLen), lpCrossPnt(0))
        lpCrossPnt(0) = _kVecCalcAddVec(lpCrossPnt(0), rvecp)
        lpCrossPnt(1) = _kVecCalcMulVec(2.0, rvecp)
        lpCrossPnt(1) = _kVecCalcSubVec(lpCrossPnt(1), lpCrossPnt(0))

        Return (2)
    End Function


    ''' <summary>
    ''' Finds where the infinite line through pPnt(0) and pPnt(1) crosses an ellipse centred at
    ''' pCentPnt, with semi-axes xLen and yLen, rotated by rot. Both ends move into the ellipse
    ''' frame, where the line is written as line_dh·x + line_dv·y + ep = 0 and solved. The 0, 1 or 2
    ''' results are then rotated back; lpCrossPnt needs two elements.
    ''' </summary>
    Function kVecCalcCrossLnOv( _
                               ByVal pPnt() As Vector, _
                               ByVal pCentPnt As Vector, _
                               ByVal xLen As Double, _
                               ByVal yLen As Double, _
    ByVal rot As Double, _
                               ByRef lpCrossPnt As Vector()) _
    As Integer
        Dim rvecp, rspnt(2) As Vector
        Dim dLen As Double
        Dim line_dv, line_dh As Double
        Dim c As Double
        Dim ep, sint, cost As Double
        Dim lp As Integer = 0

        If _isSameVt(pPnt(0), pPnt(1)) Then Return 0

        ' dLen starts as the centre-to-line distance and is later reused for the discriminant.
        dLen = _kVecCalcPerLin(pPnt(0), pPnt(1), pCentPnt, rvecp)
        sint = Math.Sin(rot)
        cost = Math.Cos(rot)
        ' pPnt(1) is moved first so that rspnt(1) is valid when the loop forms the direction at i
        ' = 0.
        kVecCalcEarcAxisRot(pPnt(1), rspnt(1), pCentPnt, sint, cost)
        For i As Integer = 0 To 1
            kVecCalcEarcAxisRot(pPnt(i), rspnt(i), pCentPnt, sint, cost)
            rvecp = _kVecCalcSubVec(rspnt(1), rspnt(0))
            line_dh = rvecp.Y
            line_dv = -rvecp.X

            ' Exact tangency to an axis-parallel side: a line horizontal in the ellipse frame at
            ' distance yLen touches at (0, ±yLen), and a vertical one at distance xLen touches at
            ' (±xLen, 0).
            If Math.Abs(line_dh) <= NERZERO6 And Math.Abs(dLen - yLen) < NERZERO6 Then
                If rspnt(0).Y > 0 Then
                    lpCrossPnt(0).Y = yLen
                Else
                    lpCrossPnt(0).Y = -yLen
                End If
                lpCrossPnt(0).X = 0
                lp = 1
                Exit For
            ElseIf Math.Abs(line_dv) <= NERZERO6 And Math.Abs(dLen - xLen) < NERZERO6 Then
                If rspnt(0).X > 0 Then
                    lpCrossPnt(0).X = xLen
                Else
                    lpCrossPnt(0).X = -xLen
                End If
                lpCrossPnt(0).Y = 0
                lp = 1
                Exit For
            End If
        Next
        If lp = 0 Then
            ' ep = x1·y0 − y1·x0 is the line's constant term. dLen becomes the discriminant a²h² +
            ' b²v² − ep² of the line substituted into the ellipse. Near zero means tangency at
            ' (−a²h·ep/c, −b²v·ep/c); clearly negative means no crossing.
            ep = kVecCalcExtPrd(rspnt(1), rspnt(0))
            dLen = (xLen * xLen * line_dh * line_dh + yLen * yLen * line_dv * line_dv - (ep * ep))
            c = dLen + (ep * ep)
            If Math.Abs(dLen) <= NERZERO5 Then '精度を上げている
                lpCrossPnt(0).X = ((-(xLen * xLen) * line_dh * ep) / c)
                lpCrossPnt(0).Y = ((-(yLen * yLen) * line_dv * ep) / c)
                lp = 1
            ElseIf (dLen < (-NERZERO5)) Then '精度を上げている
                lp = 0
            Else
                lp = 2
                ' Lines horizontal or vertical in the ellipse frame are solved directly from the
                ' ellipse equation. Example: a 2×1 ellipse and the line y = 0 give x = ±2; a line
                ' through a vertex gives one point.
                If Math.Abs(line_dh) < NERZERO6 Then
                    If Math.Abs(yLen - rspnt(1).Y) < NERZERO6 Then
                        lp = 1
                        lpCrossPnt(0).X = 0
                        lpCrossPnt(0).Y = rspnt(1).Y
                    Else
                        lpCrossPnt(0).X = xLen / yLen * Math.Sqrt((yLen + rspnt(1).Y) * (yLen - rspnt(1).Y))
                        lpCrossPnt(1).X = -lpCrossPnt(0).X
                        lpCrossPnt(0).Y = rspnt(1).Y
                        lpCrossPnt(1).Y = rspnt(1).Y
                    End If
                ElseIf Math.Abs(line_dv) < NERZERO6 Then
                    If Math.Abs(xLen - rspnt(1).X) < NERZERO6 Then
                        lp = 1
                        lpCrossPnt(0).Y = 0
                        lpCrossPnt(0).X = rspnt(1).X
                    Else
                        lpCrossPnt(0).Y = yLen / xLen * Math.Sqrt((xLen + rspnt(1).X) * (xLen - rspnt(1).X))
                        lpCrossPnt(1).Y = -lpCrossPnt(0).Y
                        lpCrossPnt(0).X = rspnt(1).X
                        lpCrossPnt(1).X = rspnt(1).X
                    End If
                Else
                    ' General case: x comes from the quadratic formula, then y from the line
                    ' equation, which needs line_dv nonzero as the branches above ensure.
                    lpCrossPnt(0).X = ((((-(xLen * xLen) * line_dh * ep) - ((xLen * yLen * line_dv) *
                                                                            Math.Sqrt(dLen))) / c))
                    lpCrossPnt(1).X = ((((-(xLen * xLen) * line_dh * ep) + ((xLen * yLen * line_dv) *
                                                                            Math.Sqrt(dLen))) / c))
                    lpCrossPnt(0).Y = -(line_dh * lpCrossPnt(0).X + ep) / line_dv
                    lpCrossPnt(1).Y = -(line_dh * lpCrossPnt(1).X + ep) / line_dv
                End If
            End If
        End If

        ' Only the lp results that were written are mapped back to drawing coordinates.
        For i As Integer = 0 To lp - 1
            kVecCalcEarcAxisOrg(lpCrossPnt(i), lpCrossPnt(i), pCentPnt, sint, cost)
        Next

        Return (lp)
    End Function
    '======================================================================================
    '
    '    名称：veCrossLE1Pnt
    ' 機能概要：線と楕円弧の交点の内一番近い交点を返す関数
    '   注意事項：有限点で交わる
    '――――――――――――――――――――――――――――――――――――――――
    '戻 り 値| TRUE:交差する  FALSE:交差しない
    '――――――――――――――――――――――――――――――――――――――――
    'pLineEnt　｜i　｜線
    'pEarcEnt　｜i　｜楕円弧
    'lpCrossPnt｜o　｜交点
    '======================================================================================
    Function veCrossLE1Pnt(ByVal pLineEnt As CMxLine, ByVal pEarcEnt As CMxEarc, ByRef lpCrossPnt As Vector) As Boolean
        ' Picks one crossing of a finite segment and an elliptic arc. ept1 is laid out for
        ' veEntOnCheck mode 5: centre, start, end, then a marker whose X = 1 records that
        ' start/end are already in sweep order.
        Dim i, mode, cnt As Integer
        Dim dRLen(2) As Double
        Dim dAngle As Double
        ' shift LineEnt & EarcEnt
        Dim ipt1(2), ept1(6), ept2(2), ept3(2) As Vector
        ipt1(0) = pLineEnt.m_vts0
        ipt1(1) = pLineEnt.m_vts1
        ept1(0) = pEarcEnt.m_vtc
        ept1(1) = pEarcEnt.m_vt0
        ept1(2) = pEarcEnt.m_vt1

        If (pEarcEnt.m_nFlag <> 1) Then
            '遠座標系
            _kVecCalcSwapVec(ept1(1), ept1(2))
        End If
        ' 開始・終点の入れ替え済みフラグ
        ept1(3).X = 1.0
        dRLen(0) = pEarcEnt.m_dRl
        dRLen(1) = pEarcEnt.m_dRs
        dAngle = pEarcEnt.m_dAngle

        ' veEntOnCheck returns the sum of the 1-based indices of points that pass: 1 for the
        ' first, 2 for the second, 3 for both.
        mode = kVecCalcCrossLnOv(ipt1, ept1(0), dRLen(0), dRLen(1), dAngle, ept2)
        Select Case mode
            Case 0
                Return (False) ' 交差しない
            Case 1
                cnt = veEntOnCheck(1, ipt1, ept2, 1)
                If cnt = 0 Then Return (False)
                cnt = veEntOnCheck(5, ept1, ept2, 1)
                If cnt = 0 Then Return (False)
                lpCrossPnt = ept2(0)
                Return (True)
            Case 2
                cnt = veEntOnCheck(1, ipt1, ept2, 2)
                If cnt = 0 Then
                    Return (False)
                End If

                Select Case cnt
                    Case 1, 2
                        ' A single surviving point is moved to slot 0 before the arc test.
                        If cnt = 2 Then ept2(0) = ept2(1)
                        cnt = veEntOnCheck(5, ept1, ept2, 1)
                        If cnt = 0 Then Return (False)
                        lpCrossPnt = ept2(0)
                        Return (True)
                    Case 3
                        cnt = veEntOnCheck(5, ept1, ept2, 2)
                        If cnt = 0 Then
                            Return (False)
                        End If
                        Select Case cnt
                            Case 1, 2
                                lpCrossPnt = ept2(cnt - 1)
                                Return (True)
                            Case 3
                                ' 近い点をlpCrossPntにする。
                                Dim iTmp As Integer = If(cnt < 2, cnt, 2) - 1
                                For i = 0 To iTmp
                                    ept3(i).X = ept2(i).X - lpCrossPnt.X
                                    ept3(i).Y = ept2(i).Y - lpCrossPnt.Y
                                Next
                                Dim vtmp0 = _hypot(ept3(1).X, ept3(1).Y)
                                Dim vtmp1 = _hypot(ept3(0).X, ept3(0).Y)
                                If vtmp0 < vtmp1 Then
                                    ept2(0) = ept2(1)
                                End If
                                lpCrossPnt = ept2(0)
                                Return (True)
                        End Select
                End Select
            Case Else
                Return (False)
        End Select
        Return (False)
    End Function
    '============================================================================================
    '
    '    名称：veCalcBeirst
    ' 機能概要：ベアストウ法を行う。
    '------------------------------------------------------------------------------------
    '   注意事項：内部関数
    '============================================================================================
    Friend Sub veCalcBeirst(ByRef a0() As Double, ByRef b0() As Double, ByRef c0() As Double, ByRef p As Double, ByRef q As Double, ByRef dp As Double, _
    ByRef dq As Double)
        ' One Bairstow step for the quartic a0(0)x⁴+…+a0(4). b holds the quotient of synthetic
        ' division by x² + p·x + q, and c the matching derivative terms. r is the Jacobian
        ' determinant, and (dp, dq) is the correction added to p and q. The correction is zeroed
        ' when r is within 1e-6 of 0, which ends veCalcForans2's loop.
        Dim r As Double

        For i = 0 To 4
            Select Case i
                Case 0
                    b0(0) = a0(0)
                    c0(0) = b0(0)
                Case 1
                    b0(1) = (a0(1) - (p * b0(0)))
                    c0(1) = (b0(1) - (p * c0(0)))
                Case Else
                    b0(i) = (a0(i) - (p * b0(i - 1)) - (q * b0(i - 2)))
                    c0(i) = (b0(i) - (p * c0(i - 1)) - (q * c0(i - 2)))
            End Select
        Next

        r = ((c0(2) * c0(2)) - (c0(1) * (c0(3) - b0(3))))
        dp = (b0(3) * c0(2)) - (b0(4) * c0(1))
        dq = b0(4) * c0(2) - b0(3) * (c0(3) - b0(3))
        If Math.Abs(r) < NERZERO6 Then
            dp = 0.0
            dq = 0.0
        Else
            dp /= r
            dq /= r
        End If
        p += dp
        q += dq
    End Sub
    '===============================================================================================
    '
    '    名称：veCalcKon
    ' 機能概要：ベアストウ法で得られた2次式の根を求める関数。
    '------------------------------------------------------------------------------------
    '   注意事項：内部関数
    '===============================================================================================
    Friend Sub veCalcKon(ByRef ma() As Double, ByVal p As Double, ByVal q As Double, ByRef mc As Integer)
        ' Appends the real roots of x² + p·x + q = 0 to ma from index mc, advancing mc. p and q
        ' within 1e-6 of 0 are snapped to 0; a discriminant within 1e-6 gives one root and a
        ' negative one none. Example: p = −3, q = 2 gives 2 and 1.
        Dim d As Double
        Dim r As Double


        If Math.Abs(p) < NERZERO6 Then p = 0.0
        If Math.Abs(q) < NERZERO6 Then q = 0.0
        d = p * p - (4.0 * q)
        r = (-p * 0.5)

        If Math.Abs(d) < NERZERO6 Then
            ma(mc) = r
            mc += 1
        ElseIf d > 0.0 Then
            d = Math.Sqrt(d) * 0.5
            ma(mc) = r + d
            mc += 1
            ma(mc) = r - d
            mc += 1
        End If
    End Sub
    '===============================================================================================
    '
    '    名称：veCalcForans2
    ' 機能概要：４次多項式の係数を与えて根にあたる値を返すプロシージャ
    '   ・戻り値：根の数
    '   ・引数：IN : 方程式の係数
    '------------------------------------------------------------------------------------
    '   注意事項：内部関数
    '===============================================================================================
    Friend Function veCalcForans2(ByRef a0() As Double, ByRef ma() As Double) As Integer
        ' Finds the real roots of a quartic with a0(0) = 1 and writes them to ma, which needs room
        ' for 4. Bairstow starts at p = q = 1 for at most 100 steps. If none meets |dp|+|dq| <
        ' 1e-6, mp reaches 100 and 0 roots are reported. Roots of the found quadratic and of the
        ' quotient b(0)x²+b(1)x+b(2) are then collected. The quotient is treated as monic, which
        ' holds because b(0) = a0(0).
        Dim mc As Integer = 0
        Dim mp As Integer = 0
        Dim b(4), c(4) As Double
        Dim p, q, dp, dq As Double
        ' 収束計算
        p = 1.0
        q = 1.0
        For i = 0 To 99
            veCalcBeirst(a0, b, c, p, q, dp, dq)
            If (Math.Abs(dp) + Math.Abs(dq)) < NERZERO6 Then Exit For
            mp = i + 1
        Next
        If (mp = 100) Then Return (0)
        ' 根を求める
        veCalcKon(ma, p, q, mc)
        p = b(1)
        q = b(2)
        veCalcKon(ma, p, q, mc)
        Return (mc)
    End Function
    '===============================================================================================
    '
    '    名称：veEntOnCheck
    ' 機能概要：点が線上、または円弧上にあるかどうかを判定する
    '   ・戻り値：実体上にある点の番号(1から)の合計
    '   ・引数：IN :モード(1:線上 2,4:判定なし 3,5:円弧内)
    '           IN :実体の点列情報
    '           IN :点列情報
    '           IN :点の数
    '------------------------------------------------------------------------------------
    '   注意事項：内部関数
    '===============================================================================================
    Function veEntOnCheck(ByVal mode As Integer, ByVal p() As Vector, ByVal rp() As Vector, ByVal cnt As Integer) As Integer
        ' Mode 1 counts a point as on the segment when the vectors to both ends point apart (dot
        ' product ≤ 1e-6); the point is assumed to lie on the line already. Modes 3 and 5 use
        ' kVecCalcCheckArcRad, with p holding centre, start, end and a marker. Modes 2 and 4
        ' accept every point. Example: of two points, only the second on the entity, returns 2.
        Dim rpp(1) As Vector
        Dim lp As Integer = 0
        Select Case mode
            Case 2, 4
                For i = 1 To cnt
                    lp += i
                Next
            Case 1 'LINE
                For i = 1 To cnt
                    rpp(0) = _kVecCalcSubVec(p(0), rp(i - 1))
                    rpp(1) = _kVecCalcSubVec(p(1), rp(i - 1))
                    If kVecCalcInnPrd(rpp(0), rpp(1)) <= NERZERO6 Then
                        lp += i
                    End If
                Next
            Case 3, 5
                ' A marker X other than 1 means start and end still need swapping into sweep
                ' order.
                If p(3).X <> 1 Then
                    _kVecCalcSwapVec(p(1), p(2))
                End If
                For i = 1 To cnt
                    If kVecCalcCheckArcRad(rp(i - 1), p(0), p(1), p(2)) Then
                        lp += i
                    End If
                Next
            Case Else
                Return (0)
        End Select

        Return (lp)
    End Function
    '======================================================================================
    '
    '    名称：_isSameVt
    ' 機能概要：２つの座標が同じかどうか
    '   注意事項：
    '======================================================================================
    Friend Function _isSameVt(ByVal pPnt1 As Vector, ByVal pPnt2 As Vector) As Boolean
        ' Compares each axis against 1e-5, looser than kVecCalcCheckEquPnt.
        If Math.Abs(pPnt1.X - pPnt2.X) < NERZERO5 AndAlso Math.Abs(pPnt1.Y - pPnt2.Y) < NERZERO5 Then
            Return True
        End If
        Return False
    End Function

    '======================================================================================
    '
    '    名称：kVecCalcDistFar
    ' 機能概要：直線、円弧などの実体から　最遠点
    '　　　　　 交差しない場合でも、最遠点を探し　　交点とDIST-LENを求める
    '             ただし、pHitPntが実体と同一半径上ならばそれを優先する。
    ' 戻り値：DIST-TEST, lpTanPntはTest点である
    '======================================================================================
    Function kVecCalcDistFar(ByVal pcEnt As CMxEnt, ByVal pPnt As Vector, ByVal pHitPnt As Vector, ByRef lpTanPnt As Vector, _
    ByRef lpLen As Double) As Double
        ' For Line, lpTanPnt gets the perpendicular foot, lpLen the distance, and 0 is returned.
        ' For Circ/Arc, the farthest point of the full circle from pPnt lies past the centre.
        ' lpLen becomes distance to centre + radius, and the return value is that point's distance
        ' from pHitPnt. Ovals become full elliptic arcs, and both ellipse kinds go to
        ' _kVecCalcPerElps with LFAR.
        Dim p, ip, lp, tp As Vector
        Dim rln As Double
        Dim lcEarc As CMxEarc

        Select Case pcEnt.ckType
            Case Line
                p = pcEnt.Line.m_vts0
                ip = pcEnt.Line.m_vts1
                lpLen = _kVecCalcPerLin(p, ip, pPnt, tp)
                lpTanPnt.X = tp.X
                lpTanPnt.Y = tp.Y
                Return (0.0)
            Case Circ, Arc
                If (pcEnt.ckType = Circ) Then
                    p = pcEnt.Circ.m_vtc
                    lpLen = pcEnt.Circ.m_dR
                Else
                    p = pcEnt.Arc.m_vtc
                    lpLen = pcEnt.Arc.m_dR
                End If
                ' 中心からの座標
                tp = _kVecCalcSubVec(p, pPnt)
                lpTanPnt.X = tp.X
                lpTanPnt.Y = tp.Y
                rln = _hypot(lpTanPnt.X, lpTanPnt.Y)
                ' With pPnt at the centre every circle point is equally far, so pHitPnt sets the
                ' direction. If pHitPnt lies on the circle it is returned as is, and if it is also
                ' the centre the angle-0 point is used. Both early exits return the radius.
                If (Math.Abs(rln) < TOO_SML) Then
                    '  point equals cent
                    tp = _kVecCalcSubVec(p, pHitPnt)
                    lpTanPnt.X = tp.X
                    lpTanPnt.Y = tp.Y
                    rln = _hypot(lpTanPnt.X, lpTanPnt.Y)
                    If (Math.Abs((rln - lpLen)) < TOO_SML) Then
                        lpTanPnt = pHitPnt
                        Return (lpLen)
                    End If
                    If (Math.Abs(rln) < TOO_SML) Then
                        lpTanPnt.X = (p.X + lpLen)    '  Default
                        lpTanPnt.Y = (p.Y)
                        Return (lpLen)
                    End If
                End If
                lpTanPnt.X = ((lpTanPnt.X * (rln + lpLen)) / rln) + pPnt.X
                lpTanPnt.Y = ((lpTanPnt.Y * (rln + lpLen)) / rln) + pPnt.Y
                tp = _kVecCalcSubVec(pHitPnt, lpTanPnt)
                lp.X = tp.X
                lp.Y = tp.Y
                lpLen += rln
                Return (_hypot(lp.X, lp.Y))
            Case Oval, Earc
                If (pcEnt.ckType = Oval) Then
                    convOvalToEarc(pcEnt.Oval, lcEarc)
                Else
                    lcEarc = pcEnt.Earc
                End If
                lpLen = _kVecCalcPerElps(lcEarc, pPnt, pHitPnt, lpTanPnt, LFAR)
                tp = _kVecCalcSubVec(pHitPnt, lpTanPnt)
                lp.X = tp.X
                lp.Y = tp.Y
                Return (_hypot(lp.X, lp.Y))
        End Select

        Return (0.0)
    End Function
    '======================================================================================
    '
    '    名称：kVecCalcDistNear
    ' 機能概要：直線、円弧などの実体から　最近点
    '　　　　　 交差しない場合でも、とりあえず交点とDIST-LENを求める
    '             ただし、pHitPntが実体と同一半径上ならばそれを優先する。
    ' 戻り値：DIST-TEST, lpTanPntはTest点である
    '======================================================================================
    Function kVecCalcDistNear(ByVal pcEnt As CMxEnt, ByVal pPnt As Vector, ByVal pHitPnt As Vector, ByRef lpTanPnt As Vector, _
    ByRef lpLen As Double) As Double
        ' Same as kVecCalcDistFar but for the nearest point: the centre direction is scaled to rln
        ' − radius, lpLen is |rln − radius|, and ellipses use LNER.
        Dim sp, ip, tp, lp As Vector
        Dim lcEarc As CMxEarc
        Dim rln As Double

        Select Case (pcEnt.ckType)
            Case Line
                sp = pcEnt.Line.m_vts0
                ip = pcEnt.Line.m_vts1
                lpLen = _kVecCalcPerLin(sp, ip, pPnt, tp)
                lpTanPnt.X = tp.X
                lpTanPnt.Y = tp.Y
                Return (0.0)
            Case Circ, Arc
                If (pcEnt.ckType = Circ) Then
                    sp = pcEnt.Circ.m_vtc
                    lpLen = pcEnt.Circ.m_dR
                Else
                    sp = pcEnt.Arc.m_vtc
                    lpLen = pcEnt.Arc.m_dR
                End If
                ' 中心からの座標
                tp = _kVecCalcSubVec(sp, pPnt)
                lpTanPnt.X = tp.X
                lpTanPnt.Y = tp.Y
                rln = _hypot(lpTanPnt.X, lpTanPnt.Y)
                If Math.Abs(rln) < TOO_SML Then
                    '  point equals to center
                    tp = _kVecCalcSubVec(sp, pHitPnt)
                    lpTanPnt.X = tp.X
                    lpTanPnt.Y = tp.Y
                    rln = _hypot(lpTanPnt.X, lpTanPnt.Y)
                    If Math.Abs(rln - lpLen) < TOO_SML Then
                        lpTanPnt = pHitPnt
                        Return (lpLen)
                    End If
                    If Math.Abs(rln) < TOO_SML Then
                        lpTanPnt.X = sp.X + lpLen   '  Default
                        lpTanPnt.Y = sp.Y
                        Return (lpLen)
                    End If
                End If
                ' Example: centre (0,0), radius 2, pPnt (3,0): scaling (−3,0) by 1/3 gives the
                ' near point (2,0) and lpLen 1. For a pPnt inside the circle, rln − radius is
                ' negative and the point still lands on the circle on pPnt's side.
                lpTanPnt.X = ((lpTanPnt.X * (rln - lpLen)) / rln) + pPnt.X
                lpTanPnt.Y = ((lpTanPnt.Y * (rln - lpLen)) / rln) + pPnt.Y
                tp = _kVecCalcSubVec(pHitPnt, lpTanPnt)
                lp.X = tp.X
                lp.Y = tp.Y
                lpLen = Math.Abs(rln - lpLen)
                Return (_hypot(lp.X, lp.Y))
            Case Oval, Earc
                If (pcEnt.ckType = Oval) Then
                    convOvalToEarc(pcEnt.Oval, lcEarc)
                Else
                    lcEarc = pcEnt.Earc
                End If
                lpLen = _kVecCalcPerElps(lcEarc, pPnt, pHitPnt, lpTanPnt, LNER)
                tp = _kVecCalcSubVec(pHitPnt, lpTanPnt)
                lp.X = tp.X
                lp.Y = tp.Y
                Return (_hypot(lp.X, lp.Y))
        End Select
        Return (0.0)
    End Function
    '======================================================================================
    '
    '    名称：veCalcCirLeng
    ' 機能概要：円弧属性・部分円弧判定
    '　　　　　 ※円周上にあると仮定している
    '   注意事項：
    '======================================================================================
    Function veCalcCirLeng(ByVal ent As CMxEnt, ByVal cp As Vector, ByVal r As Double, ByVal p As Vector) As Boolean
        ' Returns True when the near distance that kVecCalcDistNear gives for cp against ent
        ' equals r within 1e-6.
        Dim rln As Double
        Dim dp As Vector
        '  pHitPntは、実体と同一半径上
        kVecCalcDistNear(ent, cp, p, dp, rln)
        If Math.Abs(r - rln) < NERZERO6 Then
            p = dp
            Return (True)
        End If

        Return (False)
    End Function

    '======================================================================================
    '
    '    名称：_kVecCalcPerElps
    ' 機能概要：楕円の外点から最近接点(最遠点)および楕円よりの距離を計算する関数
    '   注意事項：
    '======================================================================================
    Function _kVecCalcPerElps(ByVal pEarc As CMxEarc, ByVal pRefPnt As Vector, ByVal pHitPnt As Vector, ByRef lpTanPnt As Vector, ByVal dmode As Integer) As Double      '   0:最近  1:最遠
        ' Finds the nearest (dmode LNER) or farthest (LFAR) foot on the full ellipse from pRefPnt
        ' and returns it in lpTanPnt along with a distance; pHitPnt chooses among candidate feet.
        ' Equal radii take a circle shortcut. Otherwise both points move into the axis frame,
        ' candidate x values come from a quartic with y from veCalcElpsStnY, and the candidate
        ' nearest or farthest to pHitPnt is kept.
        Dim ix As Integer = 0
        Dim a(4), ret(3), srot, crot, c, d, e, f As Double
        Dim pELp(4) As Vector
        Dim ecevtp, svtp, evtp, refp, hitp, tanp, dvtp As Vector

        ecevtp = pEarc.m_vtc
        svtp = pEarc.m_vt0
        evtp = pEarc.m_vt1
        Dim r1 As Double = pEarc.m_dRl
        Dim r2 As Double = pEarc.m_dRs
        Dim theta As Double = pEarc.m_dAngle
        If (pEarc.m_nFlag <> 1) Then
            ' 遠座標系
            _kVecCalcSwapVec(svtp, evtp)
        End If

        '  長径=短径の場合(ノーマルな円)
        If Math.Abs((r1 - r2)) < NERZERO6 Then
            refp = _kVecCalcSubVec(pRefPnt, ecevtp)
            crot = _hypot(refp.X, refp.Y)
            If Math.Abs(crot) < TOO_SML Then
                lpTanPnt = svtp
                Return (0.0)
            End If

            Select Case dmode
                Case LNER
                    refp = _kVecCalcMulVec((r1 / crot), refp)
                    crot = Math.Abs((crot - r1))
                Case LFAR
                    refp = _kVecCalcMulVec((-r1 / crot), refp)
                    crot += r1
            End Select
            lpTanPnt = _kVecCalcAddVec(refp, ecevtp)
            Return (crot)
        End If

        srot = Math.Sin(theta)
        crot = Math.Cos(theta)
        kVecCalcEarcAxisRot(pRefPnt, refp, ecevtp, srot, crot)
        kVecCalcEarcAxisRot(pHitPnt, hitp, ecevtp, srot, crot)

        '楕円の方程式の値を求める
        c = refp.X * refp.X / r1 / r1 + refp.Y * refp.Y / r2 / r2

        ' 点が楕円上にある場合の処理
        If Math.Abs(c - 1.0) < NERZERO5 Then
            lpTanPnt = pRefPnt
            If dmode = LFAR Then
                lpTanPnt.X = 2.0 * ecevtp.X - lpTanPnt.X
                lpTanPnt.Y = 2.0 * ecevtp.Y - lpTanPnt.Y
            End If
            Return (0.0)
        End If

        ' a(0)…a(4) are the coefficients of a quartic whose real roots are candidate foot x
        ' values. a(1), a(3) and a(4) all carry refp.X, so they vanish when the reference lies on
        ' the minor axis.
        d = ((r2 / r1 * r2 / r1) - 1.0)
        e = (r1 * r1 * refp.X * refp.Y + r2 * r2 * refp.Y * refp.Y) / r1 / r1
        f = (r1 * r1 * refp.X * refp.X + r2 * r2 * refp.Y * refp.Y - (r2 - r1) * (r2 + r1) * (r2 - r1) * (r2 + r1)) / r1 / r1
        a(0) = d * d
        a(1) = (2.0 * refp.X * d)
        a(2) = f
        a(3) = (-2.0 * refp.X * (r2 - r1) * (r2 + r1))
        a(4) = (-r1 * r1 * refp.X * refp.X)
        '  中心と参照点が一致している場合の代入
        If (Math.Abs(refp.X) < NERZERO4 And Math.Abs(refp.Y) < NERZERO4) Then
            pELp(0).X = r1
            pELp(0).Y = 0.0
            pELp(1).X = -r1
            pELp(1).Y = 0.0
            pELp(2).X = 0.0
            pELp(2).Y = r2
            pELp(3).X = 0.0
            pELp(3).Y = -r2
            dvtp = _kVecCalcSubVec(pELp(0), hitp)
            d = _hypot(dvtp.X, dvtp.Y)
            For i As Integer = 1 To 3
                dvtp = _kVecCalcSubVec(pELp(i), hitp)
                e = _hypot(dvtp.X, dvtp.Y)
                If (e < d) Then
                    pELp(0).X = pELp(i).X
                    pELp(0).Y = pELp(i).Y
                    d = e
                End If
            Next
            ix = 1
        ElseIf Math.Abs(refp.X) < NERZERO4 Then
            pELp(0).X = 0.0
            If (hitp.Y > 0.0) Then
                pELp(0).Y = r2
            Else
                pELp(0).Y = -r2
            End If
            ix += 1
            If a(2) < 0.0 Then
                If hitp.X > 0 Then
                    pELp(1).X = Math.Sqrt(-a(2) / (d * d))
                Else
                    pELp(1).X = -Math.Sqrt(-a(2) / (d * d))
                End If
                If (Math.Abs(pELp(1).X) < NERZERO4) Then
                    pELp(1).Y = r2
                Else
                    pELp(1).Y = veCalcElpsStnY(pELp(1).X, refp.X, refp.Y, r1, r2)
                End If
                ix += 1
            End If
        ElseIf (Math.Abs(refp.Y) < NERZERO4) Then
            If (hitp.X > 0.0) Then
                pELp(0).X = r1
            Else
                pELp(0).X = -r1
            End If
            pELp(0).Y = 0.0
            ix += 1
            ret(0) = -refp.X / d
            If 1.0 - ret(0) * ret(0) / r1 / r1 > 0.0 Then
                pELp(1).X = ret(0)
                If (hitp.Y > 0.0) Then
                    pELp(1).Y = r2 * Math.Sqrt(1.0 - ret(0) * ret(0) / r1 / r1)
                Else
                    pELp(1).Y = -r2 * Math.Sqrt(1.0 - ret(0) * ret(0) / r1 / r1)
                End If
                ix += 1
            End If
        Else
            ' General case: the quartic is normalised to monic form for veCalcForans2. A single
            ' root at 0 is replaced by the two minor-axis vertices.
            For i = 1 To 4
                a(i) = a(i) / a(0)
            Next
            a(0) = 1.0
            ix = veCalcForans2(a, ret)
            If (ix > 0) Then
                If (ix = 1 And Math.Abs(ret(0)) < TOO_SML) Then
                    ix = 2
                    pELp(0).X = 0.0
                    pELp(1).X = 0.0
                    pELp(0).Y = r2
                    pELp(1).Y = -r2
                Else
                    For i = 0 To ix - 1
                        pELp(i).X = ret(i)
                        pELp(i).Y = veCalcElpsStnY(pELp(i).X, refp.X, refp.Y, r1, r2)
                    Next
                End If
            End If
        End If
        ' The chosen candidate's distance is measured to refp in the axis frame; rotation keeps
        ' distances, so no conversion is needed.
        If (ix > 0) Then
            Select Case dmode
                Case 0 'LNER
                    c = veNerLimit(refp, hitp, tanp, pELp, ix)
                Case 1 'LFAR
                    c = veFarLimit(refp, hitp, tanp, pELp, ix)
            End Select
            kVecCalcEarcAxisOrg(tanp, lpTanPnt, ecevtp, srot, crot)
            Return (c)
        Else
            '  楕円上に戻す
            refp = pRefPnt
            kVecCalcMoveElpsPnt(refp, ecevtp, r1, r2, theta)
            If (dmode = LFAR) Then refp.X = (2.0 * ecevtp.X - refp.X) : refp.Y = (2.0 * ecevtp.Y - refp.Y)
            lpTanPnt = refp
            Return (0.0)
        End If
    End Function
    ''' <summary>
    ''' Moves lpPoint along the ray from the centre onto the ellipse: in the axis frame the point is
    ''' divided by √((x/a)² + (y/b)²). Example: a = 2, b = 1, point (4,0): factor 2, result (2,0).
    ''' Returns False and leaves lpPoint unchanged when it is at the centre.
    ''' </summary>
    Friend Function kVecCalcMoveElpsPnt(ByRef lpPoint As Vector, ByRef pCentPnt As Vector, _
    ByVal dMaxr As Double, ByVal dMinr As Double, ByVal dRot As Double) As Boolean
        Dim cosin, sine, drx As Double
        Dim vecp1, vecp2 As Vector

        If (kVecCalcCheckEquPnt(lpPoint, pCentPnt)) Then
            Return (False)
        End If

        ' 楕円軸へ回転
        sine = Math.Sin(dRot)
        cosin = Math.Cos(dRot)
        kVecCalcEarcAxisRot(lpPoint, vecp1, pCentPnt, sine, cosin)

        ' 楕円上へ移動
        vecp2.X = (vecp1.X / dMaxr)
        vecp2.Y = (vecp1.Y / dMinr)
        drx = _hypot(vecp2.X, vecp2.Y)
        If Math.Abs(drx) > TOO_SML Then
            vecp1.X /= drx
            vecp1.Y /= drx
            kVecCalcEarcAxisOrg(vecp1, lpPoint, pCentPnt, sine, cosin)
        End If

        Return (True)
    End Function

    '======================================================================================
    '
    '    名称：_kVecCalcDist
    ' 機能概要：２点間の距離を求める関数
    '   戻り値：FALSE：同一座標　TRUE：距離あり
    '   注意事項：
    '======================================================================================
    Function _kVecCalcDist(ByVal pPt1 As Vector, ByVal pPt2 As Vector, ByRef lpDist As Double) As Boolean
        ' Writes the distance in every case and returns False when it is under 1e-6.
        Dim lvecp As Vector

        lvecp = _kVecCalcSubVec(pPt1, pPt2)
        lpDist = _hypot(lvecp.X, lvecp.Y)
        If (lpDist < NERZERO6) Then
            Return (False)
        End If

        Return (True)
    End Function

    '======================================================================================
    '
    '    名称：_kVecCalcDXDY
    ' 機能概要：SrcPnt1+SrcPnt2=DstPntを求める関数。
    '   戻り値：移動量あり　TRUE
    '           移動量なし　FALSE
    '   注意事項：
    '======================================================================================
    Function _kVecCalcDXDY(ByVal pSrcPnt1 As Vector, ByVal pSrcPnt2 As Vector, ByRef lpDstPnt As Vector) As Boolean
        ' Writes pSrcPnt1 + pSrcPnt2 in every case; the Boolean only reports whether the offset
        ' pSrcPnt2 is longer than 1e-6.
        lpDstPnt = _kVecCalcAddVec(pSrcPnt1, pSrcPnt2)
        If (_hypot(pSrcPnt2.X, pSrcPnt2.Y) < NERZERO6) Then
            Return (False)
        End If

        Return (True)
    End Function

    '======================================================================================
    '
    '    名称：veCalcDivLine
    ' 機能概要：線を分割
    '　　　　　 ※開始点・終点が共に原点の場合は線実体の座標を使う
    '   注意事項：
    '======================================================================================
    Public Function veCalcDivLine(ByVal ent As CMxEnt, ByVal sPoint As Vector, ByVal ePoint As Vector, ByVal divCount As Integer, _
                                  ByRef pCount As Integer, ByRef point() As Vector) As Boolean
        ' Writes the divCount − 1 interior points that split sp→ep into equal parts into point,
        ' which the caller sizes, and their count into pCount. divCount ≤ 1 returns False and
        ' writes nothing. Example: (0,0)-(10,0) with divCount 4 gives 2.5, 5, 7.5 and pCount 3.
        Dim a, x, y, len As Double
        Dim cf As Vector
        Dim sp, ep As Vector
        sp = sPoint
        ep = ePoint
        If divCount <= 1 Then
            Return (False)
        End If

        Dim rln As Double = _hypot(sp.X, sp.Y)
        len = _hypot(ep.X, ep.Y)
        ' When both given points are within 1e-6 of the origin, the line entity's ends are used
        ' instead.
        If Math.Abs(rln) < NERZERO6 And Math.Abs(len) < NERZERO6 Then
            sp.X = ent.Line.m_vts0.X
            sp.Y = ent.Line.m_vts0.Y
            ep.X = ent.Line.m_vts1.X
            ep.Y = ent.Line.m_vts1.Y
        End If

        cf = _kVecCalcSubVec(ep, sp)
        a = _hypot(cf.X, cf.Y)
        a /= divCount
        pCount = 0
        For i = 1 To divCount - 1
            ' π対応
            If Math.Abs(cf.X) <= NERZERO10 Then
                If cf.Y > 0.0 Then
                    x = sp.X
                    y = sp.Y + a * i

                Else
                    x = sp.X
                    y = sp.Y - a * i
                End If
            ElseIf Math.Abs(cf.Y) <= NERZERO10 Then
                If cf.X > 0.0 Then
                    x = sp.X + a * i
                    y = sp.Y
                Else
                    x = sp.X - a * i
                    y = sp.Y
                End If
            Else
                x = sp.X + (cf.X / divCount * i)
                y = sp.Y + (cf.Y / divCount * i)
            End If
            point(pCount).X = x
            point(pCount).Y = y
            pCount += 1
        Next

        Return True
    End Function

    '======================================================================================
    '
    '    名称：_kVecCalcPolar
    ' 機能概要：極座標変換する関数
    '   注意事項：
    '======================================================================================
    Public Sub _kVecCalcPolar(ByVal pSrcPnt As Vector, ByVal angle As Double, ByVal dist As Double, ByRef lpDstPnt As Vector)
        ' Places the point at distance dist from pSrcPnt in direction angle, given in radians.
        lpDstPnt.X = ((dist * Math.Cos(angle)) + pSrcPnt.X)
        lpDstPnt.Y = ((dist * Math.Sin(angle)) + pSrcPnt.Y)
    End Sub

    '=============================================================================
    ' 機能概要：中点取得関数（線・円弧・円）。円の時は指定された点に近い
    '           四分点を返す。
    ' 注意事項：Circの時はdstPointに指定点を入れて呼び出す。
    '============================================================================
    Public Sub getEntMidPnt(ByVal ent As CMxEnt, ByRef dstPoint As Vector)
        ' Line: the midpoint. Arc: the start rotated about the centre by half the
        ' counter-clockwise sweep, after undoing swapped storage. Circ: dstPoint is read as a hint
        ' and replaced by the quadrant point (right, top, left or bottom) of the sector it falls
        ' in, the sectors being split by the diagonals. Other types leave dstPoint unchanged.
        Dim angle, radius As Double
        Dim p(2) As Vector

        Select Case (ent.ckType)
            Case Line
                p(0) = ent.Line.m_vts0
                p(1) = ent.Line.m_vts1
                dstPoint.X = ((p(0).X + p(1).X) * 0.5)
                dstPoint.Y = ((p(0).Y + p(1).Y) * 0.5)
            Case Arc

                ' 中心,開始点,終点座標をそれぞれp(0),(1),(2)に格納します。
                p(0) = ent.Arc.m_vtc
                p(1) = ent.Arc.m_vt0
                p(2) = ent.Arc.m_vt1
                radius = ent.Arc.m_dR
                If (ent.Arc.m_nFlag <> 1) Then
                    ' 遠座標系
                    _kVecCalcSwapVec(p(1), p(2))
                End If

                ' 円弧の角度を求めます。
                angle = _kVecCalcAngle3P(p(0), p(1), p(2))

                ' 開始座標を角度の半分だけ回転して中点を出します。
                p(1) = _kVecCalcSubVec(p(1), p(0))
                p(1) = _kVecCalcRotVec((angle * 0.5), p(1))

                dstPoint.X = p(1).X + p(0).X
                dstPoint.Y = p(1).Y + p(0).Y

            Case Circ
                p(0) = ent.Circ.m_vtc
                p(1).X = dstPoint.X
                p(1).Y = dstPoint.Y
                p(1) = _kVecCalcSubVec(p(1), p(0))
                ' radius is the hint's distance from the centre, so the result lies on the circle
                ' only when the hint does. Example: centre (0,0), hint (3,1) lies between y = −x
                ' and y = x, giving (√10, 0). Points on a diagonal take the first matching branch.
                radius = _hypot(p(1).X, p(1).Y)

                If (p(1).Y >= -p(1).X And p(1).Y <= p(1).X) Then
                    dstPoint.X = radius
                    dstPoint.Y = 0.0
                ElseIf (p(1).Y >= -p(1).X And p(1).Y >= p(1).X) Then
                    dstPoint.X = 0.0
                    dstPoint.Y = radius
                ElseIf (p(1).Y <= -p(1).X And p(1).Y >= p(1).X) Then
                    dstPoint.X = -radius
                    dstPoint.Y = 0.0
                ElseIf (p(1).Y <= -p(1).X And p(1).Y <= p(1).X) Then
                    dstPoint.X = 0.0
                    dstPoint.Y = -radius
                End If
                dstPoint.X += p(0).X
                dstPoint.Y += p(0).Y
        End Select

    End Sub

    '=============================================================================
    ' 機能概要：線上の点のパラメータ値(開始点0、終点1)を返す。
    ' 注意事項：
    ' 　線属性の時　使用
    '=============================================================================
    Public Function _kGetLineUvalue(ByVal pLine As CMxLine, ByVal pPnt As Vector) As Double
        ' Equal to First Point
        If (kVecCalcCheckEquPnt(pPnt, pLine.m_vts0)) Then
            ' Projection parameter of pPnt along the line: 0 at m_vts0 and 1 at m_vts1. It is
            ' unclamped, so points beyond the ends give values outside [0,1]. Example: line
            ' (0,0)-(4,0), point (1,5) gives 0.25; a zero-length line gives 0.
            Return (0.0)
        End If
        ' Equal to Last Point
        If (kVecCalcCheckEquPnt(pPnt, pLine.m_vts1)) Then
            Return (1.0)
        End If

        Dim vx As Double = pLine.m_vts1.X - pLine.m_vts0.X
        Dim vy As Double = pLine.m_vts1.Y - pLine.m_vts0.Y
        Dim dv As Double = (vx * vx) + (vy * vy)
        If dv = 0.0 Then
            Return (0.0)
        Else
            Return (((((pPnt.X - pLine.m_vts0.X) * vx) + ((pPnt.Y - pLine.m_vts0.Y) * vy)) / dv))
        End If
    End Function

    '======================================================================================
    '  関 数 名：_kMakeArc
    '  機能概要：中心座標、開始座標、終了座標から円弧属性を作成する。
    '            エラー処理はしない。
    '  注意事項：
    '======================================================================================
    Public Sub _kMakeArc(ByVal pvtCp As Vector, ByVal pvtSp As Vector, ByVal pvtEp As Vector, ByVal radius As Double, ByVal m_nFlag As Integer, ByRef pEnt As CMxArc)
        ' With m_nFlag = 1 the ends are stored as given; otherwise they are stored swapped.
        ' Readers such as _kGetElpsData and getEntMidPnt undo the swap, so a round trip returns
        ' pvtSp and pvtEp in their original roles.
        pEnt.m_vtc = pvtCp

        If m_nFlag = 1 Then '回転方向がNORMALの場合
            pEnt.m_vt0 = pvtSp
        Else '回転方向がREVERSEの場合
            pEnt.m_vt0 = pvtEp
        End If

        If m_nFlag = 1 Then '回転方向がNORMALの場合
            pEnt.m_vt1 = pvtEp
        Else '回転方向がREVERSEの場合
            pEnt.m_vt1 = pvtSp
        End If

        pEnt.m_dR = radius
        pEnt.m_nFlag = m_nFlag
    End Sub
    '======================================================================================
    '  関 数 名：_kMakeEarc
    '  機能概要：中心座標、開始座標、終了座標から楕円弧属性を作成する。
    '            エラー処理はしない。
    '======================================================================================
    Public Sub _kMakeEarc(ByVal pvtCp As Vector, ByVal pvtSp As Vector, ByVal pvtEp As Vector, ByVal lr As Double, ByVal sr As Double, ByVal m_dAngle As Double, ByVal m_nFlag As Integer, ByRef pEnt As CMxEarc)
        ' Follows the same storage rule as _kMakeArc and adds the radii and rotation.
        pEnt.m_vtc = pvtCp


        If m_nFlag = 1 Then '回転方向がNORMALの場合
            pEnt.m_vt0 = pvtSp
        Else '回転方向がREVERSEの場合
            pEnt.m_vt0 = pvtEp
        End If

        If m_nFlag = 1 Then '回転方向がNORMALの場合
            pEnt.m_vt1 = pvtEp
        Else '回転方向がREVERSEの場合
            pEnt.m_vt1 = pvtSp
        End If

        pEnt.m_dRl = lr
        pEnt.m_dRs = sr
        pEnt.m_dAngle = m_dAngle
        pEnt.m_nFlag = m_nFlag
    End Sub

    '=============================================================================
    ' 機能概要：点が円弧上かつ円弧の角度内にあるか。
    ' 戻 り 値：TRUE      OK
    '           FALSE     NG
    '=============================================================================
    Public Function CheckArcP(ByVal Ent As CMxEnt, ByVal Point As Vector) As Boolean
        ' Returns True when Point lies on the arc's circle and its direction falls between the
        ' angles of m_vt0 and m_vt1, compared in degrees. On the circle means |distance − radius|
        ' below 0.005, since it is rounded to two decimals and must reach 0.001 or less. m_nFlag
        ' is not consulted.
        Dim LP As New Vector
        Dim r As Double
        Dim Ang1 As Double
        Dim Ang2 As Double
        Dim Ang3 As Double
        Dim Diff As Double

        LP.X = Ent.Arc.m_vtc.X + 1.0
        LP.Y = Ent.Arc.m_vtc.Y
        kVecCalcDistNear(Ent, Point, Point, Nothing, r)
        r = Round4(r, 2)

        If r <= 0.001 Then
            Ang1 = Rtd(_kVecCalcAngle2P(Ent.Arc.m_vtc, Ent.Arc.m_vt0))
            Ang2 = Rtd(_kVecCalcAngle2P(Ent.Arc.m_vtc, Ent.Arc.m_vt1))
            Ang3 = Rtd(_kVecCalcAngle2P(Ent.Arc.m_vtc, Point))
            ' Start ≥ end means the arc wraps past 0°, so every angle is shifted by 360 − start to
            ' make the start 0. Example: start 300, end 30, point 10: a shift of 60 gives point 70
            ' and end 90, so True. Equal start and end become 0..360, a full circle.
            If Ang1 >= Ang2 Then

                Diff = 360.0 - Ang1
                Ang3 = Diff + Ang3
                If Ang3 >= 360.0 Then Ang3 -= 360.0
                Ang2 += Diff

                If (Ang3 >= 0.0) And (Ang2 >= Ang3) Then
                    Return True
                Else
                    Return False
                End If
            End If
            If (Ang3 >= Ang1) And (Ang2 >= Ang3) Then
                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function
    '////////////////////////////////////////////////////
    ' Function: Dtr
    ' Purpose : Convert degree to Radian
    '////////////////////////////////////////////////////
    Public Function Dtr(ByVal deg As Double) As Double
        Dtr = (PI * (deg / 180.0))
    End Function
    '////////////////////////////////////////////////////
    ' Function: Rtd
    ' Purpose : Convert Radian to degree
    '////////////////////////////////////////////////////
    Public Function Rtd(ByVal rad As Double) As Double
        Rtd = (180.0 * (rad / PI))
    End Function
    ''' <summary>
    ''' Rounds half up to s decimals for s &gt; 0, or to a multiple of 10^|s| for s ≤ 0; Int floors,
    ''' so negative values at .5 round toward +∞. Example: 3.14159 with s = 2 gives Int(314.659)/100
    ''' = 3.14; 1234 with s = −1 gives 1230.
    ''' </summary>
    Public Function Round4(ByVal X As Double, ByVal s As Integer) As Double
        Dim cot As Double

        cot = 10 ^ Math.Abs(s)
        If s > 0 Then
            Round4 = Int(X * cot + 0.5) / cot
        Else
            Round4 = Int(X / cot + 0.5) * cot
        End If
    End Function
    ''' <summary>
    ''' Like Round4 but adds 0.9, so a remainder of 0.1 unit or more rounds up. Example: 1.21 with s
    ''' = 1 gives Int(12.1 + 0.9) = 13, so 1.3; 1.205 gives Int(12.95) = 12, so 1.2.
    ''' </summary>
    Public Function RoundUp(ByVal X As Double, ByVal s As Integer) As Double
        Dim cot As Double

        cot = 10 ^ Math.Abs(s)
        If s > 0 Then
            RoundUp = Int(X * cot + 0.9) / cot
        Else
            RoundUp = Int(X / cot + 0.9) * cot
        End If
    End Function
    ''' <summary>
    ''' Truncates toward −∞ at s decimals. When CStr(X) shows s or fewer characters after the first
    ''' '.', X is returned unchanged. Example: 2.3456 with s = 2 has four decimals, so
    ''' Int(234.56)/100 = 2.34.
    ''' </summary>
    Public Function RoundDown(ByVal X As Double, ByVal s As Integer) As Double
        Dim cot As Double

        cot = 10 ^ Math.Abs(s)
        If s > 0 Then
            If Len(CStr(X)) - Len(Left(CStr(X), InStr(CStr(X), "."))) <= s Then
                RoundDown = X
            Else
                RoundDown = Int(X * cot) / cot
            End If
        Else
            RoundDown = Int(X / cot) * cot
        End If
    End Function
    ''' <summary>
    ''' Looks only at the first character: returns 1 when Hex(Asc(...)) has exactly two digits
    ''' (codes 16 to 255), otherwise 2.
    ''' </summary>
    Public Function AnsiLenB(ByVal pstrBuf As String) As Integer
        Dim lenstr As Integer
        If Len(Hex(Asc(pstrBuf))) = 2 Then
            lenstr = 1 '半角
        Else
            lenstr = 2 '全角
        End If
        Return lenstr
    End Function
    ''' <summary>
    ''' Samples ent2 from its start angle counter-clockwise in steps of 2/R radians, about 2 units
    ''' of arc length (e.g. 0.2 rad for R = 10), then at its end angle. Returns False at the first
    ''' sample that CheckArcP rejects against ent1. The end angle gains 2π when it is smaller than
    ''' the start, so the loop runs forward.
    ''' </summary>
    Public Function CheckArcEnt(ByVal ent1 As CMxEnt, ByVal ent2 As CMxArc) As Boolean
        Dim i As Double
        Dim Step1 As Double
        Dim Ang1 As Double
        Dim Ang2 As Double
        Dim Ang3 As Double
        Dim Cnt As Long
        Dim LP1 As New Vector
        Dim LP2 As New Vector

        Ang1 = _kVecCalcAngle2P(ent2.m_vtc, ent2.m_vt0)
        Ang2 = _kVecCalcAngle2P(ent2.m_vtc, ent2.m_vt1)
        Ang3 = Ang2
        If Ang1 > Ang2 Then Ang2 += PIM2

        '----------------------------------------------
        ' 開始座標から徐々に角度を上げてチェック
        Step1 = 2.0 / ent2.m_dR

        Cnt = 0
        For i = Ang1 + Step1 To Ang2 Step Step1
            Call _kVecCalcPolar(ent2.m_vtc, i, ent2.m_dR, LP2)
            If CheckArcP(ent1, LP2) = False Then Return (False)
            Cnt = Cnt + 1
        Next
        '----------------------------------------------

        '----------------------------------------------
        ' 最後の座標でチェック
        i = Ang3
        Call _kVecCalcPolar(ent2.m_vtc, i, ent2.m_dR, LP1)
        If CheckArcP(ent1, LP1) = False Then
            Return (False)
        Else
            Return (True)
        End If
        '----------------------------------------------

    End Function
    ''' <summary>
    ''' Counts the bytes of the whole string under code page 932.
    ''' </summary>
    Public Function LenB(ByVal str As String) As Integer
        Return System.Text.Encoding.GetEncoding(932).GetByteCount(str)
    End Function
End Class
