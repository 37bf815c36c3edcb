''' <summary>
''' Plane-geometry routines for points, lines, circles and arcs held as Vector and entity values:
''' basic vector arithmetic, line intersection and perpendicular foot, circles through three points
''' or two points and a radius, a circle of given radius tangent to two lines, a line tangent to two
''' circles or arcs, and arc-angle and distance helpers. Most routines return Boolean success and
''' pass their results back through ByRef arguments. The higher-level routines build on the lower
''' ones: CalcLine2Tan repeatedly calls sysVclcCalcDistNear/sysVclcCalcDistFar and falls back to
''' fgCalcCommonPt. NERZERO serves as the shared tolerance for zero tests and for comparing
''' coordinates.
''' </summary>
Module Calc
    Public Const TOO_SML As Double = 0.000001
    Public Const PI As Double = Math.PI
    ''' <summary>
    ''' Tolerance used throughout for "zero" lengths, parallel tests, coordinate equality and
    ''' convergence; it is an absolute value, so it is not scaled to the size of the drawing.
    ''' </summary>
    Public Const NERZERO As Double = 0.000001
    ''' <summary>
    ''' Multiplier that pushes a reference point far out along a perpendicular direction in
    ''' CalcLine2Tan, so that the nearest or farthest point of a curve seen from that far point has
    ''' its normal almost parallel to that direction.
    ''' </summary>
    Public Const LBIGU As Double = 1000.0
    ''' <summary>
    ''' Upper bound on the refinement passes in CalcLine2Tan; hitting it counts as not converged.
    ''' </summary>
    Public Const RT_LIMIT As Short = 20

    ''' <summary>
    ''' Tagged union: EntMode chooses the member that is read; the code reads EntLine for 1, EntCirc
    ''' for 3 and EntArc for 4, and ignores the other members.
    ''' </summary>
    Public Structure entity
        Public EntMode As Short
        Public EntLine As Line
        Public EntCirc As Circ
        Public EntArc As Arc
    End Structure

    ''' <summary>
    ''' In fgGetElpsData, sp and ep are swapped whenever flag is not 1, so flag fixes which end
    ''' counts as the start.
    ''' </summary>
    Public Structure Arc
        Dim cp As Vector
        Dim sp As Vector
        Dim ep As Vector
        Dim r As Double
        Dim flag As Short
    End Structure

    Public Structure Circ
        Dim cp As Vector
        Dim r As Double
    End Structure

    Public Structure Line
        Dim p1 As Vector
        Dim p2 As Vector
    End Structure

    Public Structure Vector
        Dim x As Double
        Dim y As Double
    End Structure

    Public Function mdsVclcSubVec(ByRef v1 As Vector, ByRef v2 As Vector) As Vector
        Dim ret As New Vector
        ret.x = v1.x - v2.x
        ret.y = v1.y - v2.y
        Return ret
    End Function

    Public Function mdsVclcAddVec(ByRef v1 As Vector, ByRef v2 As Vector) As Vector
        Dim ret As New Vector
        ret.x = v1.x + v2.x
        ret.y = v1.y + v2.y
        Return ret
    End Function

    ''' <summary>
    ''' Z component of the 2D cross product; it is positive when v2 lies counter-clockwise of v1,
    ''' e.g. (1,0)x(0,1) = 1.
    ''' </summary>
    Public Function sysVclcCalcExtPrd(ByRef v1 As Vector, ByRef v2 As Vector) As Double
        Dim ret As Double
        ret = v1.x * v2.y - v1.y * v2.x
        Return ret
    End Function

    Public Function sysVclcCalcInnPrd(ByRef v1 As Vector, ByRef v2 As Vector) As Double
        Dim ret As Double
        ret = v1.x * v2.x + v1.y * v2.y
        Return ret
    End Function

    Public Function mdsVclcVecLeng(ByRef v As Vector) As Double
        Dim ret As Double
        ret = Math.Sqrt(v.x * v.x + v.y * v.y)
        Return ret
    End Function

    Private Function mdsVclcMulVec(ByRef ratio As Double, ByRef v As Vector) As Vector
        Dim ret As New Vector
        ret.x = ratio * v.x
        ret.y = ratio * v.y
        Return ret
    End Function

    ''' <summary>
    ''' A vector shorter than NERZERO has no direction, so (1,0) is returned in its place and
    ''' callers never divide by zero.
    ''' </summary>
    Private Function mdsVclcUnitVec(ByRef v As Vector) As Vector
        Dim ret As New Vector
        Dim length As Double
        length = mdsVclcVecLeng(v)
        If Math.Abs(length) < NERZERO Then
            ret.x = 1.0
            ret.y = 0.0
        Else
            ret.x = v.x / length
            ret.y = v.y / length
        End If
        Return ret
    End Function

    ''' <summary>
    ''' Rotates v counter-clockwise by t radians; for exactly +/-90 degrees it swaps components, so
    ''' the result is exact and free of sin/cos rounding (e.g. (1,0) at PI/2 gives (0,1)).
    ''' </summary>
    Public Function mdsVclcRotVec(ByRef t As Double, ByRef v As Vector) As Vector
        Dim r As New Vector
        Dim sint, cost As Double
        If Math.Abs(t - (PI / 2.0)) < NERZERO Then
            r.x = -v.y
            r.y = v.x
        ElseIf Math.Abs(t + (PI / 2.0)) < NERZERO Then
            r.x = v.y
            r.y = -v.x
        Else
            sint = Math.Sin(t)
            cost = Math.Cos(t)
            r.x = (cost * v.x) - (sint * v.y)
            r.y = (sint * v.x) + (cost * v.y)
        End If
        Return r
    End Function

    ' cp is between two points of the line.
    Public Function ChkPointOnLine(ByRef p1 As Vector, ByRef p2 As Vector, ByRef cp As Vector) As Boolean
        ' Bounding-box test: each product is negative or zero when cp's coordinate lies between
        ' the two endpoints, and a small tolerance is allowed. Collinearity is not checked, so
        ' callers pass points already known to lie on the line. Example: p1=(0,0), p2=(4,0),
        ' cp=(2,0) gives -4 and 0, so True.
        If ((p1.x - cp.x) * (p2.x - cp.x) <= NERZERO) And ((p1.y - cp.y) * (p2.y - cp.y) <= NERZERO) Then
            ChkPointOnLine = True
        Else
            ChkPointOnLine = False
        End If
    End Function

    ''' <summary>
    ''' Circumcentre of three points, worked relative to p1. w01 and w02 are the edge vectors, dt is
    ''' their cross product, and the centre offset follows from the perpendicular-bisector
    ''' equations. cp receives the absolute centre and rad the radius.
    ''' </summary>
    Private Function circle3P(ByRef p1 As Vector, ByRef p2 As Vector, ByRef p3 As Vector, ByRef cp As Vector, ByRef rad As Double) As Boolean
        Dim w01, w02 As Vector
        Dim a0, b0, dt As Double

        w01 = mdsVclcSubVec(p2, p1)
        w02 = mdsVclcSubVec(p3, p1)
        dt = sysVclcCalcExtPrd(w01, w02)
        ' Rejects collinear points and also clockwise ordering (negative cross product);
        ' CalcCirc3Pts depends on this to try orderings until a counter-clockwise one passes.
        If dt < NERZERO Then Return False
        ' Example: p1=(0,0), p2=(2,0), p3=(0,2) gives cross 4, dt=1/8, a0=b0=4, offset (1,1),
        ' radius sqrt(2), centre (1,1).
        dt = 0.5 / dt
        a0 = w01.x * w01.x + w01.y * w01.y
        b0 = w02.x * w02.x + w02.y * w02.y
        cp.x = dt * (a0 * w02.y - b0 * w01.y)
        cp.y = dt * (w01.x * b0 - w02.x * a0)
        rad = mdsVclcVecLeng(cp)
        If rad < NERZERO Then circle3P = False
        cp = mdsVclcAddVec(cp, p1)
        Return True
    End Function

    ''' <summary>
    ''' Returns the circle through three points, or False when they are collinear. Some of the six
    ''' orderings of a non-collinear triple is counter-clockwise and passes circle3P's orientation
    ''' check, and every ordering gives the same circumcentre.
    ''' </summary>
    Public Function CalcCirc3Pts(ByRef p1 As Vector, ByRef p2 As Vector, ByRef p3 As Vector, ByRef cp As Vector, ByRef rad As Double) As Boolean
        Dim lpPoint1(10), lpPoint2(10), lpPoint3(10) As Vector

        lpPoint1(0) = p1 : lpPoint2(0) = p2 : lpPoint3(0) = p3
        lpPoint1(1) = p1 : lpPoint2(1) = p3 : lpPoint3(1) = p2
        lpPoint1(2) = p2 : lpPoint2(2) = p1 : lpPoint3(2) = p3
        lpPoint1(3) = p2 : lpPoint2(3) = p3 : lpPoint3(3) = p1
        lpPoint1(4) = p3 : lpPoint2(4) = p1 : lpPoint3(4) = p2
        lpPoint1(5) = p3 : lpPoint2(5) = p2 : lpPoint3(5) = p1

        Dim i As Short
        Dim ok As Boolean

        ' Stops at the first ordering that succeeds, so cp and rad hold that ordering's result;
        ' after six failures ok stays False.
        For i = 0 To 5
            ok = circle3P(lpPoint1(i), lpPoint2(i), lpPoint3(i), cp, rad)
            If ok = True Then Exit For
        Next i
        If ok = True Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Centre of a circle of radius rad through p1 and p2. The half-chord from p1 reaches the chord
    ''' midpoint, and Pythagoras gives the distance from the midpoint to the centre. The centre is
    ''' then placed on the left of the direction p1 to p2 (the half-chord rotated +90 degrees).
    ''' </summary>
    Private Function circle2p(ByRef p1 As Vector, ByRef p2 As Vector, ByRef cp As Vector, ByRef rad As Double) As Boolean
        Dim w01 As Vector
        Dim w02 As Vector
        Dim ratio, a0, b0 As Double

        w01 = mdsVclcSubVec(p2, p1)

        ratio = 0.5
        w01 = mdsVclcMulVec(ratio, w01)

        a0 = w01.x * w01.x + w01.y * w01.y
        ' a0 is the squared half-chord length, so the tolerance is applied to a squared value;
        ' coincident points fail here.
        If a0 < NERZERO Then Return False

        ' rad^2 minus half-chord^2; a negative value means the radius is too small to span the two
        ' points, and no circle exists.
        b0 = rad * rad - a0
        If b0 < 0.0 Then Return False

        b0 = Math.Sqrt(b0)

        ratio = PI / 2
        ' The rotated half-chord is rescaled to length sqrt(b0), so the centre sits exactly that
        ' far from the midpoint on the perpendicular.
        w02 = mdsVclcRotVec(ratio, w01)
        w02 = mdsVclcUnitVec(w02)
        w02 = mdsVclcMulVec(b0, w02)


        w01 = mdsVclcAddVec(w01, w02)

        cp = mdsVclcAddVec(w01, p1)

        Return True
    End Function

    ''' <summary>
    ''' Passes the points in swapped order, so the centre lands on the right of p1 to p2. Example:
    ''' p1=(0,0), p2=(2,0), rad=sqrt(2) gives cp=(1,-1).
    ''' </summary>
    Public Function CalcCirc2PR(ByRef p1 As Vector, ByRef p2 As Vector, ByRef rad As Double, ByRef cp As Vector) As Boolean
        Dim lpPoint1(10), lpPoint2(10) As Vector

        Dim ok As Boolean
        ok = circle2p(p2, p1, cp, rad)
        If ok = True Then Return True
        Return False
    End Function

    ''' <summary>
    ''' Circle of radius r tangent to two lines, placed in the angle that holds the pick points hit1
    ''' and hit2. It finds the lines' intersection and forms the bisector of the directions toward
    ''' the picks. The centre then goes along that bisector at distance r / sin(half-angle).
    ''' </summary>
    Private Function circ2TRlinLin(ByRef lin1 As entity, ByRef lin2 As entity, ByRef hit1 As Vector, ByRef hit2 As Vector, ByRef r As Double, ByRef cp As Vector) As Boolean
        Dim p(2), w0(2) As Vector
        Dim cp0, w2, w3, ws As Vector
        Dim hpx As Double
        Dim s2, s3, ch, theta2, lnb3 As Double
        p(0) = lin1.EntLine.p1
        p(1) = lin1.EntLine.p2
        w0(0) = lin2.EntLine.p1
        w0(1) = lin2.EntLine.p2

        ' ** calc 2 lines hitting-point
        w2 = mdsVclcSubVec(p(0), p(1))
        s2 = mdsVclcVecLeng(w2)
        w3 = mdsVclcSubVec(w0(0), w0(1))
        s3 = mdsVclcVecLeng(w3)
        ' Absolute cosine of the angle between the two directions; when it is close to 1 the lines
        ' are parallel and no such circle exists.
        ch = Math.Abs(sysVclcCalcInnPrd(w2, w3) / (s2 * s3))
        If Math.Abs(ch - 1.0) < NERZERO Then
            ' ** a pair of parallel lines
            Return False
        ElseIf sysVclcCross2Lin(p(0), p(1), w0(0), w0(1), cp0) = False Then
            Return False
        End If

        ' **  calc tangent angle (theta2) **
        w2 = mdsVclcSubVec(hit1, cp0)
        s2 = mdsVclcVecLeng(w2)
        w3 = mdsVclcSubVec(hit2, cp0)
        s3 = mdsVclcVecLeng(w3)

        ' Scales the hit2 direction to the length of the hit1 direction; the sum of two
        ' equal-length vectors points along their angle bisector.
        hpx = s2 / s3
        ws = mdsVclcMulVec(hpx, w3)
        w3 = mdsVclcAddVec(w2, ws)
        lnb3 = mdsVclcVecLeng(w3)
        ' A zero-length bisector means the picks lie in opposite directions from the intersection,
        ' so no angle exists to fit the circle into.
        If Math.Abs(lnb3) < NERZERO Then
            Return False
        Else
            ' Cross product over the lengths gives the sine of the angle between a side and the
            ' bisector, i.e. sin of the half-angle.
            theta2 = Math.Abs(sysVclcCalcExtPrd(w2, w3) / (s2 * lnb3))
            ' Scales the bisector to length r / sin(half-angle). Example: axis lines, hit1=(1,0),
            ' hit2=(0,1), r=1 gives bisector (1,1), sine 1/sqrt(2), scale 1, centre (1,1).
            hpx = r / theta2 / lnb3
            ws = mdsVclcMulVec(hpx, w3)
            ' ** Get circle center   **
            cp = mdsVclcAddVec(ws, cp0)
        End If

        Return True
    End Function

    ''' <summary>
    ''' Dispatches on the two entity kinds; only the line-line pair (mode 1 and 1) is computed, and
    ''' every other pair returns False.
    ''' </summary>
    Public Function CalcCirc2TR(ByRef lpcEnt1 As entity, ByRef lpcEnt2 As entity, ByRef lpcHit1 As Vector, ByRef lpcHit2 As Vector, ByRef r As Double, ByRef cp As Vector) As Boolean
        Dim ok As Boolean
        ok = False

        Select Case lpcEnt1.EntMode
            Case 1
                Select Case lpcEnt2.EntMode
                    Case 1
                        ok = circ2TRlinLin(lpcEnt1, lpcEnt2, lpcHit1, lpcHit2, r, cp)
                End Select
        End Select

        Return ok
    End Function

    ''' <summary>
    ''' Intersection of the infinite lines through two point pairs, written as a*x + b*y + c = 0 and
    ''' solved by Cramer's rule. For parallel lines a point is returned only when the segments share
    ''' an endpoint and continue away from it in opposite directions.
    ''' </summary>
    Public Function sysVclcCross2Lin(ByRef ls1 As Vector, ByRef le1 As Vector, ByRef ls2 As Vector, ByRef le2 As Vector, ByRef rp As Vector) As Boolean
        Dim lpPointPtr1(10), lpPointPtr2(10) As Vector
        Dim lpPointPtr3, lpPointPtr4 As Vector
        Dim a1, b1, c1, a2, b2, c2, r As Double
        Dim ip, jp As Short

        sysVclcCross2Lin = False
        lpPointPtr1(0) = ls1
        lpPointPtr1(1) = le1
        lpPointPtr2(0) = ls2
        lpPointPtr2(1) = le2

        ' a = dy and b = -dx, with c chosen so that both endpoints satisfy the equation (c = x2*y1
        ' - y2*x1).
        a1 = lpPointPtr1(1).y - lpPointPtr1(0).y
        b1 = lpPointPtr1(0).x - lpPointPtr1(1).x
        c1 = sysVclcCalcExtPrd(lpPointPtr1(1), lpPointPtr1(0))
        a2 = lpPointPtr2(1).y - lpPointPtr2(0).y
        b2 = lpPointPtr2(0).x - lpPointPtr2(1).x
        c2 = sysVclcCalcExtPrd(lpPointPtr2(1), lpPointPtr2(0))

        r = (a1 * b2) - (b1 * a2)
        ' A zero determinant means parallel or collinear lines; the loop looks for an endpoint
        ' shared by both pairs.
        If Math.Abs(r) < Calc.NERZERO Then
            For ip = 0 To 1
                For jp = 0 To 1

                    lpPointPtr3 = mdsVclcSubVec(lpPointPtr2(jp), lpPointPtr1(ip))
                    r = mdsVclcVecLeng(lpPointPtr3)

                    If Math.Abs(r) < Calc.NERZERO Then

                        ' If the other ends also coincide, the two segments are the same, and no
                        ' single intersection exists.
                        lpPointPtr4 = mdsVclcSubVec(lpPointPtr2(1 - jp), lpPointPtr1(1 - ip))
                        r = mdsVclcVecLeng(lpPointPtr4)
                        If Math.Abs(r) < Calc.NERZERO Then
                            sysVclcCross2Lin = False
                            Exit Function
                        End If

                        ' A negative dot product means the two segments leave the shared point in
                        ' opposite directions, so they join end to end and that point is returned;
                        ' overlapping segments give False.
                        lpPointPtr3 = mdsVclcSubVec(lpPointPtr1(1 - ip), lpPointPtr1(ip))
                        lpPointPtr4 = mdsVclcSubVec(lpPointPtr2(1 - jp), lpPointPtr1(ip))
                        r = sysVclcCalcInnPrd(lpPointPtr3, lpPointPtr4)

                        If r < 0.0 Then
                            rp.x = lpPointPtr1(ip).x
                            rp.y = lpPointPtr1(ip).y
                            sysVclcCross2Lin = True
                        Else
                            sysVclcCross2Lin = False
                        End If
                        Exit Function
                    End If
                Next jp
            Next ip

            sysVclcCross2Lin = False
            Exit Function

        Else


            ' Coefficients below the tolerance are snapped to zero, so nearly axis-aligned lines
            ' give exact coordinates.
            If Math.Abs(a1) < Calc.NERZERO Then
                a1 = 0.0
            End If
            If Math.Abs(b1) < Calc.NERZERO Then
                b1 = 0.0
            End If
            If Math.Abs(c1) < Calc.NERZERO Then
                c1 = 0.0
            End If
            If Math.Abs(a2) < Calc.NERZERO Then
                a2 = 0.0
            End If
            If Math.Abs(b2) < Calc.NERZERO Then
                b2 = 0.0
            End If
            If Math.Abs(c2) < Calc.NERZERO Then
                c2 = 0.0
            End If


            ' Example: the x axis (0,0)-(1,0) and the line x=2 (2,-1)-(2,1) give a1=0, b1=-1,
            ' c1=0, a2=2, b2=0, c2=-4, r=2 and the point (2,0).
            rp.x = (c2 * b1 - c1 * b2) / r
            rp.y = (c1 * a2 - c2 * a1) / r
            sysVclcCross2Lin = True
        End If

    End Function

    ''' <summary>
    ''' Classifies the intersection of two segments: 0 = none, 1 = inside both, 2 = inside only the
    ''' first, 3 = inside only the second, 4 = on both extensions. rp holds the point whenever the
    ''' result is not 0.
    ''' </summary>
    Public Function CalcCsPoint2L(ByRef ls1 As Vector, ByRef le1 As Vector, ByRef ls2 As Vector, ByRef le2 As Vector, ByRef rp As Vector) As Short
        Dim bS1 As Boolean
        Dim bS2 As Boolean
        CalcCsPoint2L = 0

        If sysVclcCross2Lin(ls1, le1, ls2, le2, rp) = True Then
            bS1 = ChkPointOnLine(ls1, le1, rp)
            bS2 = ChkPointOnLine(ls2, le2, rp)
            If bS1 = True And bS2 = True Then
                CalcCsPoint2L = 1
            ElseIf bS1 = True And bS2 = False Then
                CalcCsPoint2L = 2
            ElseIf bS1 = False And bS2 = True Then
                CalcCsPoint2L = 3
            ElseIf bS1 = False And bS2 = False Then
                CalcCsPoint2L = 4
            End If
        Else
            CalcCsPoint2L = 0
        End If
    End Function

    ''' <summary>
    ''' Perpendicular distance from RefPnt to the infinite line through point1 and point2, with the
    ''' foot returned in TanPnt. It projects RefPnt onto the direction p, and coincident points give
    ''' the plain distance to point1. Example: (0,0)-(4,0) and Ref (1,3) give ratio 0.25, foot (1,0)
    ''' and distance 3.
    ''' </summary>
    Public Function CalcPerLine(ByRef point1 As Calc.Vector, ByRef point2 As Calc.Vector, ByRef RefPnt As Calc.Vector, ByRef TanPnt As Calc.Vector) As Double
        Dim p, n, lpPoint1 As Calc.Vector

        lpPoint1.x = point1.x
        lpPoint1.y = point1.y
        p.x = point2.x - point1.x
        p.y = point2.y - point1.y

        Dim len As Double
        len = mdsVclcVecLeng(p)
        If Math.Abs(len) < Calc.NERZERO Then
            'This means the two points are same.
            TanPnt = point1
            n = mdsVclcSubVec(RefPnt, point1)
            len = mdsVclcVecLeng(n)
            Return len
        End If
        n.x = RefPnt.x - lpPoint1.x
        n.y = RefPnt.y - lpPoint1.y
        Dim lpRatio As Double
        lpRatio = sysVclcCalcInnPrd(n, p) / (len * len)
        ' For a vertical or horizontal line the foot copies that coordinate straight from point1,
        ' so it lies exactly on the line.
        If Math.Abs(p.x) < Calc.NERZERO Then
            TanPnt.x = lpPoint1.x
        Else
            TanPnt.x = lpRatio * p.x + lpPoint1.x
        End If
        If Math.Abs(p.y) < Calc.NERZERO Then
            TanPnt.y = lpPoint1.y
        Else
            TanPnt.y = lpRatio * p.y + lpPoint1.y
        End If

        lpRatio = sysVclcCalcExtPrd(point2, point1)

        ' The implicit line p.y*x - p.x*y + (x2*y1 - y2*x1) is zero at both points; its absolute
        ' value at RefPnt divided by the length gives the distance.
        len = Math.Abs(p.y * RefPnt.x - p.x * RefPnt.y + lpRatio) / len
        Return len
    End Function

    Private Function mdsVclcPerLin(ByRef point1 As Calc.Vector, ByRef point2 As Calc.Vector, ByRef RefPnt As Calc.Vector, ByRef TanPnt As Calc.Vector) As Double
        Dim ret As Double
        ret = CalcPerLine(point1, point2, RefPnt, TanPnt)
        Return ret
    End Function

    ''' <summary>
    ''' Nearest point on an entity as seen from lpcPnt. lpTanPnt receives the point, and lpLen the
    ''' distance from lpcPnt (for lines, the perpendicular distance). The return value is the
    ''' distance from the pick point lpcHitPnt to that point, except for lines, where the
    ''' perpendicular distance is returned. The pick point also settles the case where lpcPnt sits
    ''' at a circle's centre.
    ''' </summary>
    Public Function sysVclcCalcDistNear(ByRef lpcEnt As entity, ByRef lpcPnt As Vector, ByRef lpcHitPnt As Vector, ByRef lpTanPnt As Vector, ByRef lpLen As Double) As Double
        Dim dumLen As Double
        dumLen = 0.0
        Dim lp1, lp2 As New Vector
        Dim cp As Vector
        Dim r As Double

        Select Case lpcEnt.EntMode
            Case 1
                lp1 = lpcEnt.EntLine.p1
                lp2 = lpcEnt.EntLine.p2
                lpLen = mdsVclcPerLin(lp1, lp2, lpcPnt, lpTanPnt)
                dumLen = lpLen
            ' Mode 3 reads EntCirc; r becomes the distance from lpcPnt to the centre, and lpTanPnt
            ' briefly holds the vector toward the centre.
            Case 3
                If lpcEnt.EntMode = 3 Then
                    cp = lpcEnt.EntCirc.cp
                    lpLen = lpcEnt.EntCirc.r
                Else
                    cp = lpcEnt.EntArc.cp
                    lpLen = lpcEnt.EntArc.r
                End If
                lpTanPnt = mdsVclcSubVec(cp, lpcPnt)
                r = mdsVclcVecLeng(lpTanPnt)
                ' From the centre every circle point is equally near. The pick point decides: a
                ' pick on the circle returns the pick itself, and a pick at the centre returns the
                ' point at angle 0. Any other pick continues with the centre-to-pick vector,
                ' measured from lpcPnt.
                If Math.Abs(r) < Calc.NERZERO Then
                    lpTanPnt = mdsVclcSubVec(cp, lpcHitPnt)
                    r = mdsVclcVecLeng(lpTanPnt)
                    If Math.Abs(r - lpLen) < Calc.NERZERO Then
                        lpTanPnt = lpcHitPnt
                        dumLen = lpLen
                        Return dumLen
                    ElseIf Math.Abs(r) < Calc.NERZERO Then
                        lpTanPnt.x = cp.x + lpLen
                        lpTanPnt.y = cp.y
                        dumLen = lpLen
                        Return dumLen
                    End If
                End If
                ' Moves from lpcPnt toward the centre by r - R. Example: centre (0,0), R=2, lpcPnt
                ' (5,0): (-5,0)*3/5 + (5,0) = (2,0), lpLen 3. A point inside the circle gives r <
                ' R, and the step then goes away from the centre.
                lpTanPnt.x = ((lpTanPnt.x * (r - lpLen)) / r) + lpcPnt.x
                lpTanPnt.y = ((lpTanPnt.y * (r - lpLen)) / r) + lpcPnt.y
                lp1 = mdsVclcSubVec(lpcHitPnt, lpTanPnt)
                lpLen = Math.Abs(r - lpLen)
                dumLen = mdsVclcVecLeng(lp1)
                Return dumLen
            ' Same as mode 3, but the branch reads EntArc's centre and radius; the arc's end
            ' points are not used, so the full circle is considered.
            Case 4
                If lpcEnt.EntMode = 3 Then
                    cp = lpcEnt.EntCirc.cp
                    lpLen = lpcEnt.EntCirc.r
                Else
                    cp = lpcEnt.EntArc.cp
                    lpLen = lpcEnt.EntArc.r
                End If
                lpTanPnt = mdsVclcSubVec(cp, lpcPnt)
                r = mdsVclcVecLeng(lpTanPnt)
                If Math.Abs(r) < Calc.NERZERO Then
                    lpTanPnt = mdsVclcSubVec(cp, lpcHitPnt)
                    r = mdsVclcVecLeng(lpTanPnt)
                    If Math.Abs(r - lpLen) < Calc.NERZERO Then
                        lpTanPnt = lpcHitPnt
                        dumLen = lpLen
                        Return dumLen
                    ElseIf Math.Abs(r) < Calc.NERZERO Then
                        lpTanPnt.x = cp.x + lpLen
                        lpTanPnt.y = cp.y
                        dumLen = lpLen
                        Return dumLen
                    End If
                End If
                lpTanPnt.x = ((lpTanPnt.x * (r - lpLen)) / r) + lpcPnt.x
                lpTanPnt.y = ((lpTanPnt.y * (r - lpLen)) / r) + lpcPnt.y
                lp1 = mdsVclcSubVec(lpcHitPnt, lpTanPnt)
                lpLen = Math.Abs(r - lpLen)
                dumLen = mdsVclcVecLeng(lp1)
                Return dumLen
        End Select
        Return dumLen
    End Function

    ''' <summary>
    ''' Counterpart of sysVclcCalcDistNear that returns the diametrically opposite point of the
    ''' circle, distance r + R from lpcPnt.
    ''' </summary>
    Private Function sysVclcCalcDistFar(ByRef lpcEnt As entity, ByRef lpcPnt As Vector, ByRef lpcHitPnt As Vector, ByRef lpTanPnt As Vector, ByRef lpLen As Double) As Double
        Dim dumLen As Double
        dumLen = 0.0
        Dim lp1, lp2 As New Vector
        Dim cp As Vector
        Dim r As Double

        Select Case lpcEnt.EntMode
            Case 1
                lp1 = lpcEnt.EntLine.p1
                lp2 = lpcEnt.EntLine.p2
                lpLen = mdsVclcPerLin(lp1, lp2, lpcPnt, lpTanPnt)
                ' For a line the result is still the perpendicular foot, but the return is 0, so
                ' CalcLine2Tan's near/far comparison picks this branch for lines.
                dumLen = 0.0
            Case 3
                If lpcEnt.EntMode = 3 Then
                    cp = lpcEnt.EntCirc.cp
                    lpLen = lpcEnt.EntCirc.r
                Else
                    cp = lpcEnt.EntArc.cp
                    lpLen = lpcEnt.EntArc.r
                End If
                lpTanPnt = mdsVclcSubVec(cp, lpcPnt)
                r = mdsVclcVecLeng(lpTanPnt)
                If Math.Abs(r) < Calc.NERZERO Then
                    lpTanPnt = mdsVclcSubVec(cp, lpcHitPnt)
                    r = mdsVclcVecLeng(lpTanPnt)
                    If Math.Abs(r - lpLen) < Calc.NERZERO Then
                        lpTanPnt = lpcHitPnt
                        dumLen = lpLen
                        Return dumLen
                    ElseIf Math.Abs(r) < Calc.NERZERO Then
                        lpTanPnt.x = cp.x + lpLen
                        lpTanPnt.y = cp.y
                        dumLen = lpLen
                        Return dumLen
                    End If
                End If

                ' Moves past the centre by r + R. Example: centre (0,0), R=2, lpcPnt (5,0):
                ' (-5,0)*7/5 + (5,0) = (-2,0), lpLen 7.
                lpTanPnt.x = ((lpTanPnt.x * (r + lpLen)) / r) + lpcPnt.x
                lpTanPnt.y = ((lpTanPnt.y * (r + lpLen)) / r) + lpcPnt.y
                lp1 = mdsVclcSubVec(lpcHitPnt, lpTanPnt)
                lpLen = lpLen + r
                dumLen = mdsVclcVecLeng(lp1)
                Return dumLen
            Case 4
                If lpcEnt.EntMode = 3 Then
                    cp = lpcEnt.EntCirc.cp
                    lpLen = lpcEnt.EntCirc.r
                Else
                    cp = lpcEnt.EntArc.cp
                    lpLen = lpcEnt.EntArc.r
                End If
                lpTanPnt = mdsVclcSubVec(cp, lpcPnt)
                r = mdsVclcVecLeng(lpTanPnt)
                If Math.Abs(r) < Calc.NERZERO Then
                    lpTanPnt = mdsVclcSubVec(cp, lpcHitPnt)
                    r = mdsVclcVecLeng(lpTanPnt)
                    If Math.Abs(r - lpLen) < Calc.NERZERO Then
                        lpTanPnt = lpcHitPnt
                        dumLen = lpLen
                        Return dumLen
                    ElseIf Math.Abs(r) < Calc.NERZERO Then
                        lpTanPnt.x = cp.x + lpLen
                        lpTanPnt.y = cp.y
                        dumLen = lpLen
                        Return dumLen
                    End If
                End If
                lpTanPnt.x = ((lpTanPnt.x * (r + lpLen)) / r) + lpcPnt.x
                lpTanPnt.y = ((lpTanPnt.y * (r + lpLen)) / r) + lpcPnt.y
                lp1 = mdsVclcSubVec(lpcHitPnt, lpTanPnt)
                lpLen = lpLen + r
                dumLen = mdsVclcVecLeng(lp1)
                Return dumLen
        End Select
        Return dumLen
    End Function

    Private Sub mdsVclcSwapVec(ByRef lpPoint1 As Vector, ByRef lpPoint2 As Vector)
        Dim lpTemp As Vector
        lpTemp = lpPoint1
        lpPoint1 = lpPoint2
        lpPoint2 = lpTemp
    End Sub

    ''' <summary>
    ''' Gives a circle or arc as the general ellipse data used by fgCalcCommonPt. The centre, two
    ''' equal semi-axes and a zero rotation are filled only for modes 3 and 4. A full circle gets
    ''' its start and end at the angle-0 point.
    ''' </summary>
    Private Sub fgGetElpsData(ByRef Ent As entity, ByRef cp As Vector, ByRef sp As Vector, ByRef ep As Vector, ByRef r1 As Double, ByRef r2 As Double, ByRef rt As Double)
        Select Case Ent.EntMode
            Case 3
                cp = Ent.EntCirc.cp
                r1 = Ent.EntCirc.r
                r2 = Ent.EntCirc.r
                sp.x = cp.x + r1
                ep.x = sp.x
                sp.y = cp.y
                ep.y = sp.y
                rt = 0.0
            Case 4
                cp = Ent.EntArc.cp
                sp = Ent.EntArc.sp
                ep = Ent.EntArc.ep
                r1 = Ent.EntArc.r
                r2 = Ent.EntArc.r
                ' Normalises the arc direction, so sp and ep are in the same order whatever flag
                ' the arc was stored with.
                If Ent.EntArc.flag <> 1 Then
                    mdsVclcSwapVec(sp, ep)
                End If
                rt = 0.0
        End Select
    End Sub

    ''' <summary>
    ''' Moves a point into the local frame of an ellipse: it translates by the centre, then rotates
    ''' by minus the axis angle. sysVclcEarcAxisOrg undoes this.
    ''' </summary>
    Private Sub sysVclcEarcAxisRot(ByRef lpcPoint As Vector, ByRef lpRotPnt As Vector, ByRef lpcCentPnt As Vector, ByRef sine As Double, ByRef cosin As Double)
        Dim lpWork1, lpWork2 As Double
        lpWork1 = lpcPoint.x - lpcCentPnt.x
        lpWork2 = lpcPoint.y - lpcCentPnt.y
        lpRotPnt.x = (cosin * lpWork1 + sine * lpWork2)
        lpRotPnt.y = (-sine * lpWork1 + cosin * lpWork2)
    End Sub

    ''' <summary>
    ''' Second point on the tangent line at lpcOnPnt for an axis-aligned ellipse with semi-axes lLen
    ''' and sLen. On the y axis the tangent is y = +/-sLen, and on the x axis it is x = +/-lLen.
    ''' Elsewhere x is shifted by 10, and y is solved from x*x0/lLen^2 + y*y0/sLen^2 = 1.
    ''' </summary>
    Private Sub sysVclcTouchOval(ByRef lpcOnPnt As Vector, ByRef lpTanPnt As Vector, ByRef lLen As Double, ByRef sLen As Double)
        If Math.Abs(lpcOnPnt.x) < Calc.NERZERO Then
            lpTanPnt.x = lLen
            If lpcOnPnt.y > 0 Then
                lpTanPnt.y = sLen
            Else
                lpTanPnt.y = -sLen
            End If
        ElseIf Math.Abs(lpcOnPnt.y) < Calc.NERZERO Then
            lpTanPnt.y = sLen
            If lpcOnPnt.x > 0 Then
                lpTanPnt.x = lLen
            Else
                lpTanPnt.x = -lLen
            End If
        Else
            lpTanPnt.x = lpcOnPnt.x + 10.0
            lpTanPnt.y = sLen / lLen * sLen / lLen * (lLen * lLen - lpTanPnt.x * lpcOnPnt.x) / lpcOnPnt.y
        End If
    End Sub

    ''' <summary>
    ''' Inverse of sysVclcEarcAxisRot: rotates by the axis angle, then translates by the centre back
    ''' into world coordinates.
    ''' </summary>
    Private Sub sysVclcEarcAxisOrg(ByRef lpPoint As Vector, ByRef lpRotPnt As Vector, ByRef lpcCentPnt As Vector, ByRef sine As Double, ByRef cosin As Double)
        Dim lpWork1 As Double
        lpWork1 = lpPoint.x
        lpRotPnt.x = (cosin * lpWork1 - sine * lpPoint.y + lpcCentPnt.x)
        lpRotPnt.y = (sine * lpWork1 + cosin * lpPoint.y + lpcCentPnt.y)
    End Sub

    ''' <summary>
    ''' Fallback for CalcLine2Tan when the entities touch at one point. It returns two points of the
    ''' shared tangent line there in refP0 and refP1. Concentric equal-axis shapes, and mode 0 with
    ''' the tangent point at the shared spot, return False.
    ''' </summary>
    Private Function fgCalcCommonPt(ByRef ent0 As entity, ByRef ent1 As entity, ByRef refP0 As Vector, ByRef refP1 As Vector, ByRef mode As Short) As Boolean
        Dim i As Short
        Dim minDist, ws As Double
        Dim sine, cosin As Double
        Dim a(2), b(2), c(2) As Double
        Dim o(2), s(2), e(2), tPnt(2) As Vector
        Dim lpWork1 As Vector
        Dim lpEnt(2) As entity
        Dim lpRefP(2) As Vector

        lpRefP(0) = refP0
        lpRefP(1) = refP1
        lpEnt(0) = ent0
        lpEnt(1) = ent1

        For i = 0 To 1
            fgGetElpsData(lpEnt(i), o(i), s(i), e(i), a(i), b(i), c(i))
        Next i

        ' Two round shapes with the same centre have no single common point, so the search stops.
        If Math.Abs(a(0) - b(0)) < Calc.NERZERO And Math.Abs(a(1) - b(1)) < Calc.NERZERO AndAlso
            (Math.Abs(o(0).x - o(1).x) < Calc.NERZERO And Math.Abs(o(0).y - o(1).y) < Calc.NERZERO) Then
            fgCalcCommonPt = False
            Exit Function
        End If

        ' tPnt(0) is the point on entity 1 nearest entity 0's centre and tPnt(1) the point on
        ' entity 0 nearest entity 1's centre; the stored pick points settle the centre-on-curve
        ' cases.
        sysVclcCalcDistNear(lpEnt(1), o(0), lpRefP(0), tPnt(0), minDist)
        sysVclcCalcDistNear(lpEnt(0), o(1), lpRefP(1), tPnt(1), minDist)

        ' When both nearest points coincide, the shapes touch there; the point is turned into
        ' ent0's local frame, TouchOval supplies a second tangent point, and both are mapped back
        ' to world coordinates.
        If Math.Abs(tPnt(0).x - tPnt(1).x) < Calc.NERZERO And Math.Abs(tPnt(0).y - tPnt(1).y) < Calc.NERZERO Then
            'common point is Centre.
            If mode = 0 Then
                fgCalcCommonPt = False
                Exit Function
            End If

            sine = Math.Sin(c(0))
            cosin = Math.Cos(c(0))

            sysVclcEarcAxisRot(tPnt(0), lpWork1, o(0), sine, cosin)
            tPnt(0).x = lpWork1.x
            tPnt(0).y = lpWork1.y

            sysVclcTouchOval(lpWork1, tPnt(1), a(0), b(0))

            For i = 0 To 1
                sysVclcEarcAxisOrg(tPnt(i), lpRefP(i), o(0), sine, cosin)
            Next i

            refP0 = lpRefP(0)
            refP1 = lpRefP(1)
            fgCalcCommonPt = True
            Exit Function
        End If

        For i = 0 To 1

            sine = Math.Sin(c(i))
            cosin = Math.Cos(c(i))
            sysVclcEarcAxisRot(tPnt(i), lpWork1, o(i), sine, cosin)
            ' Evaluates b^2*x^2 + a^2*y^2 - a^2*b^2, which is zero when the local point lies on
            ' entity i; in that case the tangent line through it is returned.
            ws = b(i) * b(i) * lpWork1.x * lpWork1.x + a(i) * a(i) * lpWork1.y * lpWork1.y - a(i) * a(i) * b(i) * b(i)
            If Math.Abs(ws) < Calc.NERZERO Then

                'one point is on the line co-axis.

                sysVclcTouchOval(lpWork1, tPnt(i), a(i), b(i))

                sysVclcEarcAxisOrg(lpWork1, lpRefP(0), o(i), sine, cosin)

                sysVclcEarcAxisOrg(tPnt(i), lpRefP(1), o(i), sine, cosin)
                refP0 = lpRefP(0)
                refP1 = lpRefP(1)
                fgCalcCommonPt = True
                Exit Function
            End If
        Next i

        fgCalcCommonPt = False
    End Function

    ''' <summary>
    ''' Line tangent to two circles or arcs, found by repeated refinement. Each pass takes the
    ''' current chord and fixes on each entity the point whose normal is perpendicular to that
    ''' chord, i.e. where the tangent runs parallel to it. Passes repeat until neither point moves
    ''' by more than NERZERO, and the shapes-touch case goes to fgCalcCommonPt.
    ''' </summary>
    Public Function CalcLine2Tan(ByRef ent1 As entity, ByRef ent2 As entity, ByRef refP0 As Vector, ByRef refP1 As Vector, ByRef mode As Short, ByRef sp As Vector, ByRef ep As Vector) As Boolean
        Dim lpEnt(2) As entity
        Dim lpRefP(2) As Vector
        Dim lpDistMode(2) As Short
        lpRefP(0) = refP0
        lpRefP(1) = refP1
        lpEnt(0) = ent1
        lpEnt(1) = ent2
        Dim minDist, farDist As Double

        '**  set infinite line head & tail points  **
        Dim lpInfLinP(2) As Vector
        ' The far points lie LBIGU times along the chord rotated +90 degrees, on opposite sides of
        ' the chord. Example: refs (0,0) and (1,0) give (0,1000) and (1,-1000).
        lpInfLinP(0).x = lpRefP(0).x - (Calc.LBIGU * (lpRefP(1).y - lpRefP(0).y))
        lpInfLinP(0).y = lpRefP(0).y + (Calc.LBIGU * (lpRefP(1).x - lpRefP(0).x))

        lpInfLinP(1).x = lpRefP(1).x - (Calc.LBIGU * (lpRefP(0).y - lpRefP(1).y))
        lpInfLinP(1).y = lpRefP(1).y + (Calc.LBIGU * (lpRefP(0).x - lpRefP(1).x))
        Dim lpWork1, lpWork2 As Vector
        Dim i As Short
        For i = 0 To 1

            ' Whichever of the near or far point lies closer to the user's pick fixes the side of
            ' each entity for every later pass; lpDistMode remembers it.
            If sysVclcCalcDistNear(lpEnt(i), lpInfLinP(i), lpRefP(i), lpWork1, minDist) < sysVclcCalcDistFar(lpEnt(i), lpInfLinP(i), lpRefP(i), lpWork2, farDist) Then
                lpRefP(i).x = lpWork1.x
                lpRefP(i).y = lpWork1.y
                lpDistMode(i) = 0
            Else
                lpRefP(i).x = lpWork2.x
                lpRefP(i).y = lpWork2.y
                lpDistMode(i) = 1
            End If

        Next i

        '**
        '**  iteractive calculation  **
        '**
        Dim cnt As Short
        cnt = 0
        Dim sine, ratio As Double
        Dim memBase(2) As Vector

        Do
            memBase(0) = lpRefP(0)
            memBase(1) = lpRefP(1)
            ratio = lpRefP(1).x - lpRefP(0).x
            sine = lpRefP(1).y - lpRefP(0).y

            ' ** calc perp tangent points **
            lpInfLinP(0).x = lpRefP(0).x - (Calc.LBIGU * sine)
            lpInfLinP(0).y = lpRefP(0).y + (Calc.LBIGU * ratio)

            Select Case lpDistMode(0)
                Case 0
                    sysVclcCalcDistNear(lpEnt(0), lpInfLinP(0), lpRefP(0), lpWork1, minDist)
                Case 1
                    sysVclcCalcDistFar(lpEnt(0), lpInfLinP(0), lpRefP(0), lpWork1, minDist)
            End Select
            ' Entity 0 is updated before the second far point is built, so entity 1 already sees
            ' the new chord within the same pass.
            lpRefP(0) = lpWork1
            ratio = lpRefP(0).x - lpRefP(1).x
            sine = lpRefP(0).y - lpRefP(1).y
            lpInfLinP(1).x = lpRefP(1).x - (Calc.LBIGU * sine)
            lpInfLinP(1).y = lpRefP(1).y + (Calc.LBIGU * ratio)
            Select Case lpDistMode(1)
                Case 0
                    sysVclcCalcDistNear(lpEnt(1), lpInfLinP(1), lpRefP(1), lpWork1, minDist)
                Case 1
                    sysVclcCalcDistFar(lpEnt(1), lpInfLinP(1), lpRefP(1), lpWork1, minDist)
            End Select
            lpRefP(1) = lpWork1

            ' ** get working-out data **
            If Math.Abs(lpRefP(0).x - memBase(0).x) < Calc.NERZERO And Math.Abs(lpRefP(0).y - memBase(0).y) <
                Calc.NERZERO And Math.Abs(lpRefP(1).x - memBase(1).x) < Calc.NERZERO And Math.Abs(lpRefP(1).y - memBase(1).y) < Calc.NERZERO Then
                ' ** final answer reached
                Exit Do
            End If

            ' Counts only passes in which some point still moved; leaving with cnt = RT_LIMIT
            ' means no convergence within 20 passes.
            cnt = cnt + 1
        Loop While cnt < Calc.RT_LIMIT

        '**  set common point data    **
        If cnt < Calc.RT_LIMIT Then

            ' Both tangent points merging into one means the shapes touch; a chord of zero length
            ' gives no direction, so the common-point routine is used.
            If Math.Abs(lpRefP(0).x - lpRefP(1).x) < Calc.NERZERO And Math.Abs(lpRefP(0).y - lpRefP(1).y) < Calc.NERZERO Then
                '  ** end points of each ents are reach at a fine point **

                If Calc.fgCalcCommonPt(lpEnt(0), lpEnt(1), refP0, refP1, mode) = False Then
                    Return False
                Else
                    sp = refP0
                    ep = refP1
                    Return True
                End If

            Else

                sp = lpRefP(0)
                ep = lpRefP(1)

                Return True
            End If
        Else
            ' Without convergence the common-point construction is tried; its result, or False, is
            ' returned.
            If Calc.fgCalcCommonPt(lpEnt(0), lpEnt(1), refP0, refP1, mode) = False Then
                Return False
            Else
                sp = refP0
                ep = refP1
                Return True
            End If
        End If

    End Function
    '円弧角度(radian)を求める / Function to Obtain Angle of Arc (radian)
    Public Function CalcAtan(ByRef y As Double, ByRef x As Double) As Double
        ' Polar angle of (x, y) in the range [0, 2*PI), with each axis and quadrant handled
        ' separately; the origin gives 0. Example: (-1,-1) gives PI + PI/4.
        Dim tw As Double
        '座標のxが0かyのが0かで分岐 
        If x = 0.0 And y = 0.0 Then
            tw = 0.0
        ElseIf x = 0.0 Then
            If y >= 0.0 Then
                tw = PI * 0.5
            Else
                tw = PI * 1.5
            End If
        ElseIf y = 0.0 Then
            If x >= 0.0 Then
                tw = 0.0
            Else
                tw = PI
            End If

            '座標の+-で分岐 
        ElseIf x > 0.0 And y > 0.0 Then
            tw = Math.Atan(y / x)
        ElseIf x > 0.0 And y < 0.0 Then
            tw = 2.0 * PI + Math.Atan(y / x)
        ElseIf x < 0.0 And y > 0.0 Then
            tw = PI + Math.Atan(y / x)
        ElseIf x < 0.0 And y < 0.0 Then
            tw = PI + Math.Atan(y / x)
        End If
        Return tw
    End Function
    ''' <summary>
    ''' Counter-clockwise sweep from sp to ep about cp, in [0, 2*PI); equal directions give 0 and
    ''' not a full turn.
    ''' </summary>
    Public Function Calc3pa(ByRef cp As Vector, ByRef sp As Vector, ByRef ep As Vector) As Double
        Dim w1, w2, rA, rb, rr As Double
        w1 = sp.x - cp.x
        w2 = sp.y - cp.y
        rA = CalcAtan(w2, w1)

        w1 = ep.x - cp.x
        w2 = ep.y - cp.y
        rb = CalcAtan(w2, w1)

        rr = rb - rA
        '円弧角度が０より小さくなるのを避ける / Avoiding the result to become less than zero
        If rA > rb Then
            ' Example: start at 3*PI/2 and end at PI/2 give PI/2 + (2*PI - 3*PI/2) = PI.
            rr = rb + (2.0 * PI - rA)
        End If
        Return rr
    End Function
    ''' <summary>
    ''' Angle of ep around cp, measured from the positive x direction through a reference point one
    ''' unit to the right of cp.
    ''' </summary>
    Public Function Calc2PAngle(ByRef cp As Vector, ByRef ep As Vector) As Double
        Dim sp As Calc.Vector
        sp.x = cp.x + 1
        sp.y = cp.y
        Return Calc3pa(cp, sp, ep)
    End Function

    ''' <summary>
    ''' Euclidean distance between two points; the sign cases each give the same sqrt(dx^2 + dy^2).
    ''' </summary>
    Public Function GetDistance(ByRef x1 As Double, ByRef y1 As Double, ByRef x2 As Double, ByRef y2 As Double) As Double
        Dim w1, w2, w3 As Double
        'x1 &　y1 < x2 & y2
        If x1 < x2 And y1 < y2 Then
            w1 = (x2 - x1)
            w2 = (y2 - y1)
            w1 = Math.Abs(w1)
            w2 = Math.Abs(w2)
            w3 = Math.Sqrt(Math.Pow(w1, 2.0) + Math.Pow(w2, 2.0))
        End If
        'x1 > x2 & y1 < y2
        If x1 > x2 And y1 < y2 Then
            w1 = (x1 - x2)
            w2 = (y2 - y1)
            w1 = Math.Abs(w1)
            w2 = Math.Abs(w2)
            w3 = Math.Sqrt(Math.Pow(w1, 2.0) + Math.Pow(w2, 2.0))
        End If
        'x1 > x2 & y1 > y2
        If x1 > x2 And y1 > y2 Then
            w1 = (x1 - x2)
            w2 = (y1 - y2)
            w1 = Math.Abs(w1)
            w2 = Math.Abs(w2)
            w3 = Math.Sqrt(Math.Pow(w1, 2.0) + Math.Pow(w2, 2.0))
        End If
        'x1 < x2 and y1 > y2
        If x1 < x2 And y1 > y2 Then
            w1 = (x2 - x1)
            w2 = (y1 - y2)
            w1 = Math.Abs(w1)
            w2 = Math.Abs(w2)
            w3 = Math.Sqrt(Math.Pow(w1, 2.0) + Math.Pow(w2, 2.0))
        End If
        'If y1 = y2
        If x1 < x2 And y1 = y2 Then
            w3 = Math.Abs(x2 - x1)
        End If
        If x1 = x2 And y1 < y2 Then
            w2 = (y2 - y1)
            w2 = Math.Abs(w2)
            w3 = w2
        End If
        If x1 > x2 And y1 = y2 Then
            w3 = Math.Abs(x1 - x2)
        End If
        If x1 = x2 And y1 > y2 Then
            w2 = (y1 - y2)
            w2 = Math.Abs(w2)
            w3 = w2
        End If
        ' Identical points match no case, so w3 keeps its default of 0.
        Return w3
    End Function
End Module
