''' <summary>
''' Finds the intersection points of pairs of planar entities: line segments, circles and arcs,
''' ovals and elliptic arcs, and sampled splines. _kCalcCrossVts hands two entities to
''' _kVecCalcCrossEnt, which picks a pairwise routine by ckType after turning a circle into an arc
''' or an oval into an elliptic arc. The line, arc and elliptic-arc routines first intersect the
''' full curves, then keep only the points that lie on both pieces. Spline routines sample the
''' spline into the shared SSP list with SPLINE_HOKAN and test each sampled chord, while ellipse
''' pairs are approximated by arcs through _kEllipseToArc, refined by veCrossEarc, and otherwise
''' solved as a quartic by veBeirstow2. SSP, arc8, a8P, a8Q, a8L and _arcSeg are instance fields
''' rewritten on every call, so anything read from them is valid only until the next call on the
''' same instance.
''' </summary>
Public Class mCalCrs
    Inherits mVecCalc
    '外部データ
    ' %%%%%% 外部構造体定義 %%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%
    Public Structure Arc88
        ''' <summary>
        ''' One arc of the eight-arc ellipse model. m_vt0 and m_vt1 are its ends in increasing-angle
        ''' order, m_vtc is its centre and m_dR its radius. theta1 and theta2 are the polar angles
        ''' of the ends seen from the ellipse centre. Only arc8(0) has theta1 greater than theta2,
        ''' because it is the one arc that spans angle zero.
        ''' </summary>
        Public m_vt0 As Vector
        Public m_vt1 As Vector
        Public m_vtc As Vector
        Public theta1 As Double
        Public theta2 As Double
        Public m_dR As Double
    End Structure
    ''' <summary>
    ''' First-quadrant pieces of the model. a8P sits at the major-axis vertex (a, 0): centre (a −
    ''' b²/a, 0) and radius b²/a make it pass through that vertex. a8Q sits at the minor-axis vertex
    ''' (0, b), with centre (0, b − a²/b) and radius a²/b. a8L has radius √(ab) and joins the other
    ''' two, touching both.
    ''' </summary>
    Friend a8P As Arc88
    Friend a8Q As Arc88
    Friend a8L As Arc88
    ''' <summary>
    ''' Angles used by _kEllipseToArc to place the P–L and L–Q joint points; dThetaSeg23 is stored
    ''' as a difference from dThetaSeg12.
    ''' </summary>
    Friend dThetaSeg12 As Double
    Friend dThetaSeg23 As Double
    ''' <summary>
    ''' Eight-arc model of an axis-aligned ellipse centred at the origin, filled by _kEllipseToArc
    ''' and searched by s_evalSeg8. Odd slots hold the connecting arcs of the four quadrants. Even
    ''' slots hold the arcs around the vertices +x, +y, −x and −y, in that order.
    ''' </summary>
    Friend arc8(8) As Arc88
    Friend giSegCnt As Short
    ''' <summary>
    ''' Origin used as rotation centre and distance reference; _kEllipseToArc and s_calcCross2Circ
    ''' set it to (0, 0) before they use it.
    ''' </summary>
    Friend ZERO_VEC As Vector
    ''' <summary>
    ''' Upper bound on the refinement passes made by veCrossEarc before it gives up.
    ''' </summary>
    Friend ELIMIT As Integer = 50
    ''' <summary>
    ''' Output of _kEllipseToArc: at most nine arcs already placed at the ellipse's world position,
    ''' read back by kVecCalcEllipseToArc. A first entry whose m_vt1 is REAL_MAX in both coordinates
    ''' marks a closed circle.
    ''' </summary>
    Friend _arcSeg(10) As CMxArc
    ''' <summary>
    ''' Sample points of the last spline built by SPLINE_HOKAN. The list is cleared at the start of
    ''' every build, so each spline routine reads only the spline it has just sampled.
    ''' </summary>
    Public SSP As New List(Of Vector)

    '------------------------------------------------------------------*
    ' PURPOSE : Return the maximum value
    '------------------------------------------------------------------*
    Friend Function Max(ByVal a As Double, ByVal b As Double) As Object
        ' Ties return b; the larger value is returned as Object.
        If (a > b) Then
            Return (a)
        Else
            Return (b)
        End If
    End Function

    ''' <summary>
    ''' Returns the number of points written to vtCrs, or 0 when there is no intersection or a
    ''' ckType is not handled. vtCrs must already be large enough, because the routines reached from
    ''' here write by index without resizing. The circle–ellipse path alone can fill four slots.
    ''' </summary>
    Public Function _kCalcCrossVts(ByVal pcEnt0 As CMxEnt, ByVal pcEnt1 As CMxEnt, ByRef vtCrs() As Vector) As Integer

        Dim crsCnt As Integer = 0 '// 交点数

        If _kVecCalcCrossEnt(pcEnt0, pcEnt1, crsCnt, vtCrs) Then
            Return (crsCnt)
        Else
            Return (0)
        End If

    End Function
    ''' <summary>
    ''' Drops each point that lies within 0.1 (plane distance) of the point just before it in the
    ''' input, always keeps the first point, and rewrites SP with the survivors. Example: (0,0),
    ''' (0.05,0), (5,0) becomes (0,0), (5,0). Fewer than three input points return False and leave
    ''' SP untouched. A True result can still hold only one or two points.
    ''' </summary>
    Public Function POINT_INIT(ByRef SP() As Vector) As Boolean
        Dim N As Integer = SP.Length   '   // 制御点の数
        Dim SP2(N - 1) As Vector  '   // 制御点格納配列 
        Dim ii As Integer  '   // ループ変数 

        Dim SP2_CNT As Integer    '   // 代入するカウンタ 
        Dim Sp_one As Vector

        Dim SP_List As New List(Of Vector)
        If N < 3 Then
            Return False
        End If

        For ii = 0 To N - 1   ' // 制御点を入れなおし
            SP2(ii) = SP(ii)
        Next

        SP2_CNT = 0
        Sp_one = SP2(0)
        SP_List.Add(Sp_one)

        For ii = 1 To (N - 1)
            ' Each point is compared with the previous input point, not the last kept one. Points
            ' at 0, 0.08, 0.16 and 0.24 along X therefore keep only the first, even though the run
            ' covers 0.24.
            If (Math.Sqrt((SP2(ii - 1).X - SP2(ii).X) ^ 2 + (SP2(ii - 1).Y - SP2(ii).Y) ^ 2)) > 0.1 Then

                SP2_CNT = SP2_CNT + 1
                Sp_one = SP2(ii)
                SP_List.Add(Sp_one)
            End If
        Next
        If SP2_CNT < 2 Then
            SP2_CNT = 2
        End If

        N = SP2_CNT
        ' SP is ByRef, so the caller's variable now refers to the filtered array.
        ReDim SP(SP_List.Count - 1)
        For ii = 0 To SP_List.Count - 1
            SP(ii) = SP_List(ii)
        Next
        Return True
    End Function
    ''' <summary>
    ''' Fits a natural cubic spline through the filtered control points, using cumulative chord
    ''' length as the parameter, and samples it into SSP. X and Y are fitted separately against that
    ''' same parameter. Each fit solves a tridiagonal system for the second derivatives by forward
    ''' elimination and back substitution, with the end second derivatives left at 0. Returns the
    ''' number of samples computed inside the intervals, minus any that failed, or −1 when
    ''' POINT_INIT rejects the points.
    ''' </summary>
    Function SPLINE_HOKAN(SP() As Vector) As Integer
        '--------------------------------------------------------------------------------------
        Dim rtn = 0
        Dim ipt As Double  '   // パラメータｔ 
        Dim L() As Double, X() As Double     '   // 点列データ 
        Dim dL() As Double     '   // 制御点間の距離 
        Dim h As Double
        Dim a() As Double, b() As Double, q() As Double    '   // 補完係数 
        Dim dd() As Double
        Dim c() As Double, d() As Double, e() As Double    '   // 補完係数 
        Dim w() As Double, v() As Double     '   // 補完係数格納配列 
        '--------------------------------------------------------------------------------------
        Dim t1 As Double, t2 As Double, t3 As Double     '   // 点座標の数字を入れかえるための変数 
        Dim A2 As Double, B2 As Double
        Dim SSP_one As Vector


        ' The arrays are sized from the unfiltered length. POINT_INIT can only shrink SP, so every
        ' later index stays in range.
        ReDim L(SP.Length - 1)
        ReDim X(SP.Length - 1)
        ReDim dL(SP.Length - 1)
        ReDim a(SP.Length - 1)
        ReDim b(SP.Length - 1)
        ReDim q(SP.Length - 1)
        ReDim e(SP.Length - 1)
        ReDim c(SP.Length - 1)
        ReDim d(SP.Length - 1)
        ReDim w(SP.Length - 1)
        ReDim dd(SP.Length - 1)
        ReDim v(SP.Length - 1)
        SSP.Clear()
        ' From here on SP is the filtered array, because POINT_INIT receives the local array
        ' variable ByRef and replaces it.
        If POINT_INIT(SP) = False Then      '   // 点の数が不足なら終了 
            Return -1
        End If
        '   ' // === 点に沿った長さＬを算出 === 
        For i = 1 To SP.Length - 1
            ' L(i) is the parameter of point i, with L(0) = 0. Example: points (0,0), (3,4),
            ' (3,10) give L = 0, 5, 11.
            L(i) = L(i - 1) + Math.Sqrt((SP(i).X - SP(i - 1).X) ^ 2 + (SP(i).Y - SP(i - 1).Y) ^ 2)
        Next
        ' // === 点列データ配列で与えられたデータをＸ，Ｙ座標値配列に格納 === 
        ' 'X座標 
        For i = 0 To SP.Length - 1
            X(i) = SP(i).X
        Next
        ' // === 制御点間の距離ｈを算出 === 
        For i = 1 To SP.Length - 1
            ' dL(i) is the length of interval i, from point i−1 to point i. dL(0) stays 0 and is
            ' never a divisor.
            dL(i) = L(i) - L(i - 1)
        Next
        ' // === 補完係数b，w，d，h，vを求め，ABベクトル要素からS(x)を求める === 
        For i = 1 To SP.Length - 1 - 1
            ' Row i of the system is b(i)·M(i−1) + 2·M(i) + a(i)·M(i+1) = q(i). This is the
            ' second-derivative continuity condition divided by dL(i) + dL(i+1). Here a(i) =
            ' dL(i+1)/(dL(i)+dL(i+1)) and b(i) = 1 − a(i). Example: lengths 5 and 6 give a = 6/11
            ' and b = 5/11.
            h = dL(i + 1)
            a(i) = h / (dL(i) + h)
            b(i) = 1 - a(i)
            q(i) = ((X(i + 1) - X(i)) / h - (X(i) - X(i - 1)) / dL(i)) / (dL(i) + h) * 6
        Next
        ' Forward elimination: e holds the reduced diagonal and c each row's multiplier. The loops
        ' run to the last index, where a, b and q are still 0. The extra entries made there are
        ' never read by the back substitution.
        e(1) = 2
        For i = 2 To SP.Length - 1
            c(i) = b(i) / e(i - 1)
            e(i) = 2 - c(i) * a(i - 1)
        Next
        ' d is the right-hand side after elimination, built with the same multipliers c.
        d(1) = q(1)
        For i = 2 To SP.Length - 1
            d(i) = q(i) - c(i) * d(i - 1)
        Next
        ' Back substitution runs from the second-to-last point down to 1. w of the first and last
        ' points keep their default 0, which is the natural end condition of zero curvature.
        For i = SP.Length - 1 - 1 To 1 Step -1
            w(i) = (d(i) - a(i) * w(i + 1)) / e(i)
        Next
        ' dd keeps the X second derivatives before w is reused for Y.
        For i = 0 To SP.Length - 1
            dd(i) = w(i)
        Next
        ' The Y pass reuses c and e from the X pass, because they depend only on the interval
        ' lengths, which both coordinates share.
        For i = 0 To SP.Length - 1   'Y座標
            X(i) = SP(i).Y
        Next
        For i = 1 To SP.Length - 1 - 1
            h = dL(i + 1)
            a(i) = h / (dL(i) + h)
            b(i) = 1 - a(i)
            q(i) = ((X(i + 1) - X(i)) / h - (X(i) - X(i - 1)) / dL(i)) / (dL(i) + h) * 6
        Next
        d(1) = q(1)
        For i = 2 To SP.Length - 1
            d(i) = q(i) - c(i) * d(i - 1)
        Next
        For i = SP.Length - 1 - 1 To 1 Step -1
            w(i) = (d(i) - a(i) * w(i + 1)) / e(i)
        Next
        ' The first control point is added here and again as the first sample of interval 1: at
        ' ipt = L(0), A2 and B2 are both 0 and the linear term gives SP(0) exactly.
        SSP_one.X = SP(0).X
        SSP_one.Y = SP(0).Y
        SSP.Add(SSP_one)
        For i = 0 To SP.Length - 1
            v(i) = w(i)
        Next
        ' Interval i runs from point i−1 to point i over parameters L(i−1) to L(i). The cubic for
        ' that interval is evaluated for both coordinates at once.
        For i = 1 To SP.Length - 1
            Dim S_start As Double = L(i - 1)
            Dim S_end As Double = L(i)
            ' The step is one 24th of the interval. Because ipt advances in floating-point steps,
            ' the value L(i) itself may or may not be reached; the next interval starts at that
            ' same point either way.
            Dim int_num As Double = dL(i) / 24 ' tの増加量
            For ipt = S_start To S_end Step int_num
                ' A zero-length interval is skipped. There the step would be 0, and the divisions
                ' by dL(i) below would divide by zero.
                If dL(i) = 0 Then
                    Exit For
                End If
                Try
                    '   // === 補完区間でのＳ(x)からのｔに対する連続座標値を求める === 
                    t1 = L(i) - ipt
                    t2 = ipt - L(i - 1)
                    ' t1 and t2 are the distances from ipt to the two interval ends. A2 and B2
                    ' weight the end second derivatives, and the linear terms interpolate the
                    ' control points. Example: midway in an interval of length 6, t1 = t2 = 3 and
                    ' A2 = B2 = 27/36 − 3 = −2.25.
                    A2 = t1 ^ 3 / (dL(i) * 6) - t1 * dL(i) / 6
                    B2 = t2 ^ 3 / (dL(i) * 6) - t2 * dL(i) / 6
                    t3 = dd(i - 1) * A2 + dd(i) * B2 + SP(i - 1).X * t1 / dL(i) + SP(i).X * t2 / dL(i)
                    SSP_one.X = t3
                    '   ' // === 補完区間でのＳ(y)からのｔに対する連続座標値を求める === 
                    t3 = v(i - 1) * A2 + v(i) * B2 + SP(i - 1).Y * t1 / dL(i) + SP(i).Y * t2 / dL(i)
                    SSP_one.Y = t3
                    rtn += 1
                    SSP.Add(SSP_one)
                Catch Ex As Exception
                    ' A failed sample lowers the returned count and adds no point.
                    rtn -= 1
                End Try
            Next ipt
        Next i
        ' The last control point closes the list, so SSP always begins and ends on the filtered
        ' control points.
        SSP_one.X = SP(SP.Length - 1).X
        SSP_one.Y = SP(SP.Length - 1).Y
        SSP.Add(SSP_one)


        Return rtn
    End Function
    ''' <summary>
    ''' Intersects a line segment with a spline. The spline is sampled into SSP, and every chord
    ''' between consecutive samples is tested with _kVecCalcCross2L, giving a polyline of about 24
    ''' chords per control interval. A crossing exactly at a sample shared by two chords can be
    ''' reported once for each. Returns False without touching pwCt when sampling fails.
    ''' </summary>
    Public Function _kVecCalcCrossLnSpln(ByVal pLine As CMxLine, ByVal pSpLine As CMxSPLINE, ByRef pwCt As Integer, ByRef pCrsPnt() As Vector) As Boolean
        If SPLINE_HOKAN(pSpLine.m_vts.ToArray) = -1 Then Return False
        pwCt = 0
        '===============================================
        Dim wc As Integer                '//スプラインの分割点数
        Dim pSeg As CMxLine '  // スプライン分割線分
        Dim vCrsPnt As New Vector

        For wc = 0 To SSP.Count - 2
            pSeg.m_vts0 = SSP(wc)
            pSeg.m_vts1 = SSP(wc + 1)
            If _kVecCalcCross2L(pLine, pSeg, vCrsPnt) Then

                ' pCrsPnt grows by one slot only when pwCt passes its last index, so an empty
                ' array also works. Slots beyond pwCt in a larger caller array keep their old
                ' values.
                If pwCt > (pCrsPnt.Length - 1) Then
                    ReDim Preserve pCrsPnt(pwCt)
                End If
                pCrsPnt(pwCt) = vCrsPnt
                pwCt = pwCt + 1
            End If
        Next wc
        If pwCt > 0 Then
            Return (True)   ' // 交点あり 
        Else
            Return (False)  '  // 交点なし 
        End If

    End Function
    ''' <summary>
    ''' Uses the same chord-by-chord scheme as _kVecCalcCrossLnSpln, with each chord tested against
    ''' the arc by _kVecCalcCrossLA. That routine can return two points per chord, and all of them
    ''' are appended in order. The spline is resampled on every call, replacing SSP.
    ''' </summary>
    Public Function _kVecCalcCrossArcSpln(ByVal pSpLine As CMxSPLINE, ByVal pArc As CMxArc, ByRef pwCt As Integer, ByRef pCrsPnt() As Vector) As Boolean
        If SPLINE_HOKAN(pSpLine.m_vts.ToArray) = -1 Then Return False

        Dim wcKa As Integer   '         //円弧交点数
        Dim wc As Integer               ' //スプラインの分割点数  
        Dim seg As CMxLine
        Dim wJ As Integer            ' //ループカウンタ 
        '交点
        Dim vrsPnt(3) As Vector
        pwCt = 0

        '-------------------------------------
        For wc = 0 To SSP.Count - 2
            seg.m_vts0 = SSP(wc)
            seg.m_vts1 = SSP(wc + 1)
            '===============================================
            'GET/PUT  Ln:Seg&Arc

            If _kVecCalcCrossLA(seg, pArc, wcKa, vrsPnt) Then
                '===============================================
                ' PUT Sp:CrossPntArrey 
                For wJ = 0 To wcKa - 1
                    If pwCt > (pCrsPnt.Length - 1) Then
                        ReDim Preserve pCrsPnt(pwCt)
                    End If
                    pCrsPnt(pwCt) = vrsPnt(wJ)
                    pwCt = pwCt + 1
                Next
            End If
        Next
        If pwCt > 0 Then
            Return (True)   ' // 交点あり 
        Else
            Return (False)  '  // 交点なし 
        End If
    End Function
    ''' <summary>
    ''' Elliptic-arc counterpart of _kVecCalcCrossArcSpln, using _kVecCalcCrossLE on each chord. Up
    ''' to two points per chord are appended, and pCrsPnt grows one slot at a time.
    ''' </summary>
    Public Function _kVecCalcCrossEArcSpln(ByVal pSpLine As CMxSPLINE, ByVal pEarc As CMxEarc, ByRef pwCt As Integer, ByRef pCrsPnt() As Vector) As Boolean

        If SPLINE_HOKAN(pSpLine.m_vts.ToArray) = -1 Then Return False
        Dim wcKa As Integer       ' //回数
        Dim wc As Integer  '             // //スプラインの分割点数  
        Dim seg As CMxLine '                  ' //スプライン分割線分
        Dim wJ As Integer    '           //ループカウンタ 
        '交点
        Dim vrsPnt(3) As Vector
        pwCt = 0
        For wc = 0 To SSP.Count - 2

            seg.m_vts0 = SSP(wc)
            seg.m_vts1 = SSP(wc + 1)
            '===============================================
            'GET/PUT  Ln:Seg&Arc
            If _kVecCalcCrossLE(seg, pEarc, wcKa, vrsPnt) Then
                '===============================================
                ' PUT Sp:CrossPntArrey 
                For wJ = 0 To wcKa - 1
                    If pwCt > (pCrsPnt.Length - 1) Then
                        ReDim Preserve pCrsPnt(pwCt)
                    End If
                    pCrsPnt(pwCt) = vrsPnt(wJ)
                    pwCt = pwCt + 1
                Next
            End If
        Next
        If pwCt > 0 Then
            Return (True)   '// 交点あり 
        Else
            Return (False)  '  // 交点なし 
        End If

    End Function
    ''' <summary>
    ''' Dispatches on the two ckType codes. 1 is a line, 2 a circle converted by convCircToArc, 3 an
    ''' arc, 4 an oval converted by convOvalToEarc, and 5 an elliptic arc; any other code returns
    ''' False. Arguments are passed in each helper's own order, so a line always goes first and an
    ''' arc before an elliptic arc, whichever entity came first here.
    ''' </summary>
    Public Function _kVecCalcCrossEnt(ByVal pEnt1 As CMxEnt, ByVal pEnt2 As CMxEnt, ByRef pwCnt As Integer, ByRef pCrsPnt() As Vector) As Boolean

        Dim ckType1 As Integer = pEnt1.ckType
        Dim ckType2 As Integer = pEnt2.ckType

        Select Case ckType1
            '' 線分1
            Case 1
                Select Case ckType2
                    ' 線分2
                    Case 1
                        ' Line–line writes only pCrsPnt(0). The count is set to 1 on success and
                        ' left as passed on failure.
                        If (Not (_kVecCalcCross2L(pEnt1.Line, pEnt2.Line, pCrsPnt(0)))) Then
                            Return (False)
                        End If
                        pwCnt = 1
                        Return (True)

                    Case 2, 3
                        Dim ARC1 As CMxArc
                        If ckType2 = 3 Then
                            ARC1 = pEnt2.Arc
                        Else
                            convCircToArc(pEnt2.Circ, ARC1)
                        End If
                        If (Not (_kVecCalcCrossLA(pEnt1.Line, ARC1, pwCnt, pCrsPnt))) Then
                            Return (False)
                        End If

                        Return (True)
                    Case 4, 5
                        Dim ELP1 As CMxEarc
                        If ckType2 = 5 Then
                            ELP1 = pEnt2.Earc
                        Else
                            convOvalToEarc(pEnt2.Oval, ELP1)
                        End If
                        If (Not (_kVecCalcCrossLE(pEnt1.Line, ELP1, pwCnt, pCrsPnt))) Then
                            Return (False)
                        End If
                        Return (True)

                    Case Else
                        Return (False)

                End Select

            Case 2, 3
                Dim ARC1 As CMxArc
                If ckType1 = 3 Then
                    ARC1 = pEnt1.Arc
                Else
                    convCircToArc(pEnt1.Circ, ARC1)
                End If

                Select Case ckType2
                    Case 1
                        ' The arc came first, but _kVecCalcCrossLA takes the line first, so the
                        ' order is swapped here.
                        If (Not (_kVecCalcCrossLA(pEnt2.Line, ARC1, pwCnt, pCrsPnt))) Then
                            Return (False)
                        End If
                        Return (True)

                        ' 軸1&軸2:円弧&円
                    Case 2, 3
                        Dim ARC2 As CMxArc
                        If ckType2 = 3 Then
                            ARC2 = pEnt2.Arc
                        Else
                            convCircToArc(pEnt2.Circ, ARC2)
                        End If
                        If (Not (_kVecCalcCross2A(ARC1, ARC2, pwCnt, pCrsPnt))) Then
                            Return (False)
                        End If
                        Return (True)

                    Case 4, 5
                        Dim ELP1 As CMxEarc
                        If ckType2 = 5 Then
                            ELP1 = pEnt2.Earc
                        Else
                            convOvalToEarc(pEnt2.Oval, ELP1)
                        End If
                        ' _kVecCalcCrossAE takes the arc before the elliptic arc, which matches
                        ' the incoming order here.
                        If (Not (_kVecCalcCrossAE(ARC1, ELP1, pwCnt, pCrsPnt))) Then
                            Return (False)
                        End If

                    Case Else
                        Return (False)

                End Select

            Case 4, 5
                Dim ELP1 As CMxEarc
                If ckType1 = 5 Then
                    ELP1 = pEnt1.Earc
                Else
                    convOvalToEarc(pEnt1.Oval, ELP1)
                End If

                Select Case ckType2
                    Case 1
                        ' The line moves to the front for _kVecCalcCrossLE, as the elliptic arc
                        ' came first.
                        If (Not (_kVecCalcCrossLE(pEnt2.Line, ELP1, pwCnt, pCrsPnt))) Then
                            Return (False)
                        End If
                        Return (True)
                        ' 軸1&軸2:楕円弧&円,円弧
                    Case 2, 3
                        Dim ARC1 As CMxArc
                        If ckType2 = 3 Then
                            ARC1 = pEnt2.Arc
                        Else
                            convCircToArc(pEnt2.Circ, ARC1)
                        End If
                        ' The arc is passed first to _kVecCalcCrossAE even though the elliptic arc
                        ' was the first entity.
                        If (Not (_kVecCalcCrossAE(ARC1, ELP1, pwCnt, pCrsPnt))) Then
                            Return (False)
                        End If
                        Return (True)

                    Case 4, 5
                        Dim ELP2 As CMxEarc
                        If ckType2 = 5 Then
                            ELP2 = pEnt2.Earc
                        Else
                            convOvalToEarc(pEnt2.Oval, ELP2)
                        End If
                        If (Not (_kVecCalcCross2E(ELP1, ELP2, pwCnt, pCrsPnt))) Then
                            Return (False)
                        End If


                    Case Else
                        Return (False)
                End Select


            Case Else
                Return (False)
        End Select
        ' Reached by the arc–ellipse and ellipse–ellipse cases, which have no Return of their own
        ' after a successful call.
        Return (True)
    End Function


#Region "kVecCalcCrossLinLinPnt"
    '/***************************************************************************/
    '/*  (機能)  ２直線の交点を求める関数                                       */
    '/*  (処理)  kVecCalcCrossLinLnPnt(vec pVt1,vec pVt2,vec pVt3,vec pVt4,vec *rp)  */
    '/*  (入力)  vec pVt1,pVt2,pVt3,pVt4        :入力座標値                     */
    '/*  (出力)  vec *rp                        :直線の交点座標値               */
    '/*  (返値)  TRUE  : 正常終了   FALSE : エラー終了                         */
    '/*  (宣言)  extern int kVecCalcCrossLinLnPnt(vec,vec,vec,vec,vec *);       */
    '/*  (備考)     Y |                                                        */
    '/*  (備考)       | pVt4                                                    */
    '/*  (備考)       |pVt3/                                                    */
    '/*  (備考)       | /                                                       */
    '/*  (備考)       |/ rp                                                     */
    '/*  (備考)     --*-------------- X                                         */
    '/*  (備考)      /|pVt1                                                     */
    '/*  (備考)     / |                                                        */
    '/*  (備考)    /  |                                                        */
    '/*  (備考)  pVt2 |                                                        */
    '/*  (備考)       |                                                        */
    '/***************************************************************************/
    Friend Function kVecCalcCrossLinLinPnt(ByVal p1 As Vector, ByVal p2 As Vector, ByVal p3 As Vector _
                                         , ByVal p4 As Vector, ByRef kp As Vector) As Boolean
        ' Packs the points into two 2-element arrays so that the infinite lines p1–p2 and p3–p4
        ' can be intersected by kVecCalcCross2Lin. No segment bounds are checked here.
        Dim p11(1) As Vector
        Dim p22(1) As Vector
        p11(0) = p1
        p11(1) = p2
        p22(0) = p3
        p22(1) = p4
        Return kVecCalcCross2Lin(p11, p22, kp)
    End Function


    ''' <summary>
    ''' Intersects the infinite lines through p1(0)–p1(1) and p2(0)–p2(1). Each line is written as
    ''' a·x + b·y + c = 0, with a = Δy and b = −Δx, and the pair is solved by Cramer's rule.
    ''' Example: y = x (a = 2, b = −2, c = 0) and x + y = 2 (d = −2, e = −2, f = 4) give det = −8
    ''' and rp = ((4·−2 − 0)/−8, (0 − 4·2)/−8) = (1, 1). Parallel lines succeed only when they meet
    ''' end to end.
    ''' </summary>
    Function kVecCalcCross2Lin(ByVal p1() As Vector, ByVal p2() As Vector, ByRef rp As Vector) As Boolean

        Dim a As Double = p1(1).Y - p1(0).Y
        Dim b As Double = p1(0).X - p1(1).X
        ' c fixes the first line's offset; for a line through the origin, as in the example above,
        ' it is 0.
        Dim c As Double = kVecCalcExtPrd(p1(1), p1(0))
        Dim d As Double = p2(1).Y - p2(0).Y
        Dim e As Double = p2(0).X - p2(1).X
        Dim f As Double = kVecCalcExtPrd(p2(1), p2(0))
        Dim i As Integer
        Dim j As Integer
        Dim p12 As Vector
        '/*---------- 2直線が平行なとき ------------------**/
        If (Math.Abs(a) < NERZERO6) Then
            a = 0.0
        End If
        If (Math.Abs(b) < NERZERO6) Then
            b = 0
        End If
        If (Math.Abs(d) < NERZERO6) Then
            d = 0.0
        End If
        If (Math.Abs(e) < NERZERO6) Then
            e = 0
        End If
        '/*---- ２直線は平行か？ ----**/
        Dim rDetA As Double = (a * e - b * d)
        ' Parallel or collinear lines: only coinciding endpoints can give a result, and the first
        ' coinciding pair decides. The result is False if the other two ends also coincide, or if
        ' they lie on the same side of the shared point. Otherwise the shared point is returned.
        ' Example: (0,0)–(1,0) and (1,0)–(2,0) share (1,0), the vectors to the other ends are
        ' (−1,0) and (1,0), and the product is −1, so (1,0) is returned.
        If (Math.Abs(rDetA) < NERZERO6) Then
            For i = 0 To 1
                For j = 0 To 1
                    '/*-------- ２本のベクトル ----**/
                    p12 = _kVecCalcSubVec(p2(j), p1(i))
                    '/*-------- ベクトルの長さ ----**/
                    rDetA = _hypot(p12.X, p12.Y)
                    If (Math.Abs(rDetA) < NERZERO6) Then
                        '/*-------- もう１組の２つベクトル ----**/
                        p12 = _kVecCalcSubVec(p2(1 - j), p1(1 - i))
                        rDetA = _hypot(p12.X, p12.Y)
                        If (Math.Abs(rDetA) < NERZERO6) Then
                            Return (False)
                        End If
                        Dim pVec As Vector
                        pVec = _kVecCalcSubVec(p1(1 - i), p1(i))
                        p12 = _kVecCalcSubVec(p2(1 - j), p1(i))
                        '/***** 内積を求める *******/
                        rDetA = kVecCalcInnPrd(pVec, p12)
                        If (rDetA < 0) Then
                            rp.X = p1(i).X
                            rp.Y = p1(i).Y
                            Return (True)
                        Else
                            Return (False)
                        End If
                    End If
                Next
            Next
            Return (False)
        Else
            ' In the general case all six coefficients are snapped with the finer NERZERO10
            ' tolerance before solving.
            If (Math.Abs(a) < NERZERO10) Then
                a = 0
            End If
            If (Math.Abs(b) < NERZERO10) Then
                b = 0
            End If
            If (Math.Abs(c) < NERZERO10) Then
                c = 0
            End If
            If (Math.Abs(d) < NERZERO10) Then
                d = 0
            End If
            If (Math.Abs(e) < NERZERO10) Then
                e = 0
            End If
            If (Math.Abs(f) < NERZERO10) Then
                f = 0
            End If
            ' Cramer's rule for a·x + b·y = −c and d·x + e·y = −f.
            rp.X = ((f * b) - (c * e)) / rDetA
            rp.Y = ((c * d) - (f * a)) / rDetA
            Return (True)
        End If
    End Function

    ''' <summary>
    ''' Accepts the line crossing only if it lies on both segments. For each segment, the vectors
    ''' from the crossing to its two ends must not point the same way, so their inner product must
    ''' be at most NERZERO6. Example: on (0,0)–(2,0), the point (1,0) gives −1 and is kept, while
    ''' (3,0) gives 3 and is rejected. An endpoint gives 0 and counts as on the segment.
    ''' </summary>
    Public Function _kVecCalcCross2L(ByVal pLine1 As CMxLine, ByVal pLine2 As CMxLine _
                                        , ByRef pCrsPnt As Vector) As Boolean

        Dim vts1(1) As Vector
        Dim vts2(1) As Vector
        vts1(0) = pLine1.m_vts0
        vts1(1) = pLine1.m_vts1
        vts2(0) = pLine2.m_vts0
        vts2(1) = pLine2.m_vts1

        '/**** ２直線の交点を求める *********************************************/
        If (Not (kVecCalcCross2Lin(vts1, vts2, pCrsPnt))) Then
            Return (False)
        End If

        '/**** ２直線の交点は、それぞれの線分上にあるか？ *****/
        Dim i As Integer
        For i = 0 To 2 - 1
            ' vts1 is overwritten with the end vectors relative to the crossing; the original
            ' points are not needed again.
            vts1(i) = _kVecCalcSubVec(vts1(i), pCrsPnt)
        Next i
        '/***** 内積を求める *******/
        Dim rp As Double
        '/*-------- 内積を求める *-------*/
        rp = kVecCalcInnPrd(vts1(0), vts1(1))
        If (rp > NERZERO6) Then
            Return (False)
        End If
        For i = 0 To 2 - 1
            vts2(i) = _kVecCalcSubVec(vts2(i), pCrsPnt)
        Next i
        '/***** 内積を求める *******/
        rp = kVecCalcInnPrd(vts2(0), vts2(1))
        If (rp > NERZERO6) Then
            Return (False)
        End If
        Return (True)

    End Function
#End Region

#Region "kVecCalcCrossLinArc"
    '/***************************************************************************/
    '/*  (機能)  線分と円弧の交点を求める関数                                   */
    '/*  (処理)  kVecCalcCrossLinArc(CmxLine *pLine,CmxArc *pArc,int (*pProc)() */
    '/*  (入力)  CmxLine *pLine    :入力構造体ポインタ                         */
    '/*  (入力)  CmxArc *pArc      :円弧構造体ポインタ                         */
    '/*  (出力)  int (*pwCt)(,,)   :交点数格納位置ポインタ                     */
    '/*  (出力)  vec pCrsPnt[]     :交点座標格納位置ポインタ                   */
    '/*  (返値)  TRUE  : 正常終了   FALSE : エラー終了                         */
    '/*  (宣言)  extern int kVecCalcCrossLinArc(CmxLine *,CmxArc *,(*)(),vec *);*/
    '/*  (備考)      |                                                         */
    '/*  (備考)      | Y pArc1.m_vtc * ﾟi'                                      */
    '/*  (備考)      |     |       / .                                         */
    '/*  (備考)      |  m |  [rp2]*   .                                       */
    '/*  (備考)  --[rp1]*-*------*---*--------------- X                        */
    '/*  (備考)        |   \         .                                         */
    '/*  (備考)        |    \  m_dR .                                          */
    '/*  (備考)        |     \     .rp4                                        */
    '/*  (備考)        |      *....[rp3]                                       */
    '/*  (備考)        |    pArc1.m_vtc                                        */
    '/*  (備考)        |                                                       */
    '/*  (備考)        |                                                       */
    '/*  (備考)----------------------------------------                        */
    '/*  (備考)        |                                                       */
    '/***************************************************************************/
    Public Function _kVecCalcCrossLA(ByVal pLine As CMxLine, ByVal pArc As CMxArc _
                                            , ByRef pwCnt As Integer, ByRef pCrsPnt() As Vector) As Boolean
        ' Intersects the segment's full circle with kVecCalcCrossLnCr, then keeps the points that
        ' lie on the segment and on the arc. With two circle hits, wk1 is a bit mask: 1 for the
        ' first point and 2 for the second. The segment test sets the bits and the arc test clears
        ' them. Surviving points are moved to the front of pCrsPnt and counted in pwCnt.
        Dim rDet As Integer
        Dim pVt(1) As Vector
        Dim pVt2(1) As Vector
        pVt2(0) = pLine.m_vts0
        pVt2(1) = pLine.m_vts1

        Dim vc As Vector
        Dim v0 As Vector
        Dim v1 As Vector
        Dim r As Double
        vc = pArc.m_vtc
        v0 = pArc.m_vt0
        v1 = pArc.m_vt1
        r = pArc.m_dR

        '  /*---- 円弧方向が逆     ----*/
        If (pArc.m_nFlag <> 1) Then
            Call _kVecCalcSwapVec(v0, v1)
        End If
        ' kVecCalcCrossLnCr works on the full circle with centre vc and radius r. Its return value
        ' selects the case below.
        rDet = kVecCalcCrossLnCr(vc, r, pVt2, pCrsPnt)

        '	/*---- その線分は X軸に対して平行か？ ----*/
        If ((Math.Abs(pVt2(1).Y - pVt2(0).Y)) < NERZERO6) Then
            Dim i As Integer
            For i = 0 To 1
                pCrsPnt(i).Y = pVt2(0).Y
            Next
        End If
        '	/*---- その線分は Y軸に対して平行か？ ----*/
        If ((Math.Abs(pVt2(1).X - pVt2(0).X)) < NERZERO6) Then
            Dim i As Integer
            For i = 0 To 1
                pCrsPnt(i).X = pVt2(0).X
            Next
        End If
        ' pwCnt is raised only after the on-segment and on-arc tests have passed.
        pwCnt = 0

        Select Case (rDet)
            Case 0
                Return (False)
            Case 2
                Dim wk1 As Integer
                Dim wk2 As Integer
                '	/*---- 交点は、線分上にあるか？ ----*/
                wk1 = 0
                For wk2 = 1 To 2
                    '/*---- 交点は、線分の端点座標値と一致しているか？ ----*/
                    If (kVecCalcCheckEquPnt(pVt2(0), pCrsPnt(wk2 - 1)) Or kVecCalcCheckEquPnt(pVt2(1), pCrsPnt(wk2 - 1))) Then
                        wk1 = wk1 + wk2
                    Else
                        pVt(0) = _kVecCalcSubVec(pVt2(0), pCrsPnt(wk2 - 1))
                        pVt(1) = _kVecCalcSubVec(pVt2(1), pCrsPnt(wk2 - 1))
                        ' The inner product of the vectors from the hit to the two ends is at most
                        ' NERZERO6 only when the hit lies between the ends. Example: if only the
                        ' second hit passes, wk1 ends as 2 and pCrsPnt(1) is used below.
                        If ((kVecCalcInnPrd(pVt(0), pVt(1))) <= (NERZERO6)) Then
                            wk1 = wk1 + wk2
                        End If
                    End If
                Next

                Select Case (wk1)
                    Case 0
                        Return (False)
                    Case 1, 2
                        pVt(0) = pCrsPnt(wk1 - 1)
                        ' A hit that equals an arc end is accepted without the angular test, so
                        ' end-point touches are not lost to rounding.
                        If (Not kVecCalcCheckEquPnt(pVt(0), v0) And Not kVecCalcCheckEquPnt(pVt(0), v1)) Then
                            If (Not kVecCalcCheckArcRad(pVt(0), vc, v0, v1)) Then
                                Return (False)
                            End If
                        End If
                        pCrsPnt(0) = pCrsPnt(wk1 - 1)
                        pwCnt = 1
                        Return (True)
                    ' Both hits are on the segment, so each one that fails the arc test removes
                    ' its bit. Example: if the first hit is off the arc, wk1 = 3 − 1 = 2 and
                    ' pCrsPnt(1) is copied into slot 0.
                    Case 3
                        For wk2 = 1 To 2
                            If (Not kVecCalcCheckEquPnt(pCrsPnt(wk2 - 1), v0) And Not kVecCalcCheckEquPnt(pCrsPnt(wk2 - 1), v1)) Then
                                If (Not kVecCalcCheckArcRad(pCrsPnt(wk2 - 1), vc, v0, v1)) Then
                                    wk1 = wk1 - wk2
                                End If
                            End If
                        Next
                        Select Case (wk1)
                            Case 0
                                Return (False)
                            Case 1, 2
                                pCrsPnt(0) = pCrsPnt(wk1 - 1)
                                pwCnt = 1
                                Return (True)
                            Case 3
                                pwCnt = 2
                                Return (True)
                        End Select
                End Select
        End Select
        Return (True)
    End Function
#End Region

#Region "kVecCalcCrossLinEarc"
    ''' <summary>
    ''' Intersects a segment with an elliptic arc. kVecCalcCrossLnOv gives up to two points of the
    ''' full ellipse in vt2. veEntOnCheck then keeps those on the segment (type 1) and those on the
    ''' arc (type 5), and survivors are written to pCrsPnt from slot 0. As used here, a veEntOnCheck
    ''' result of 3 means both points passed, and 1 or 2 means only the first or only the second.
    ''' </summary>
    Public Function _kVecCalcCrossLE(ByVal pLine As CMxLine, ByVal pEarc As CMxEarc, ByRef pwCnt As Integer _
                                        , ByRef pCrsPnt() As Vector) As Boolean

        Dim iwk As Integer

        Dim rl_rs_(1) As Double

        Dim ap0 As Double

        Dim vt1(1) As Vector
        '  /* Ｄｅｃｌｅ */
        Dim vp(5) As Vector
        Dim vt2(1) As Vector

        vt1(0) = pLine.m_vts0
        vt1(1) = pLine.m_vts1
        vp(0) = pEarc.m_vtc
        vp(1) = pEarc.m_vt0
        vp(2) = pEarc.m_vt1
        ' vp packs the centre, start, end and, in vp(3).X, the direction flag for the type 5
        ' calls.
        vp(3).X = pEarc.m_nFlag


        '	/*---- 方向が逆          ----*/
        If (pEarc.m_nFlag <> 1) Then Call _kVecCalcSwapVec(vp(1), vp(2))
        rl_rs_(0) = pEarc.m_dRl
        rl_rs_(1) = pEarc.m_dRs
        ap0 = pEarc.m_dAngle '  /*楕円傾斜角設定*/
        ' kVecCalcCrossLnOv works on the full ellipse given by centre, both radii and the tilt
        ' ap0. Its return value is the number of points it placed in vt2.
        iwk = kVecCalcCrossLnOv(vt1, vp(0), rl_rs_(0), rl_rs_(1), ap0, vt2)

        '	/*---- 角度を元に戻す    ----*/
        If (pEarc.m_nFlag <> 1) Then Call _kVecCalcSwapVec(vp(1), vp(2))
        ' The swap is undone before the type 5 checks, so they see start and end as stored in
        ' pEarc, with the flag in vp(3).X.
        pwCnt = 0	'ゼロクリア

        Select Case (iwk)
            Case 0
                Return (False)

            Case 1  '/*** 交点は１個  ***/
                ' With a single point, it must pass both the segment check and the arc check.
                iwk = veEntOnCheck(1, vt1, vt2, 1)

                If (iwk = 0) Then
                    Return (False)
                End If
                iwk = veEntOnCheck(5, vp, vt2, 1)
                If (iwk = 0) Then
                    Return (False)
                End If
                ' PUT交点格納
                pCrsPnt(pwCnt) = vt2(0)
                pwCnt = pwCnt + 1
                Return (True)

            Case 2  '/*** 交点は２個  ***/
                iwk = veEntOnCheck(1, vt1, vt2, 2)
                If (iwk = 0) Then
                    Return (False)
                End If

                '/*---- 交点用線分＆楕円弧の交差数 ----*/
                Select Case (iwk)
                    Case 1, 2
                        ' If only the second point is on the segment, it is moved into slot 0,
                        ' because the following check is given a count of 1.
                        If (iwk = 2) Then
                            vt2(0) = vt2(1)
                        End If
                        iwk = veEntOnCheck(5, vp, vt2, 1)
                        If (iwk = 0) Then
                            Return (False)
                        End If
                        ' PUT交点格納
                        pCrsPnt(pwCnt) = vt2(0)
                        pwCnt = pwCnt + 1
                        Return (True)
                    Case 3
                        ' Both points are on the segment, so veEntOnCheck now picks those also on
                        ' the arc, and 1 or 2 selects the single survivor.
                        iwk = veEntOnCheck(5, vp, vt2, 2)
                        If (iwk = 0) Then
                            Return (False)
                        End If

                        Select Case (iwk)
                            Case 1, 2
                                ' PUT交点格納
                                pCrsPnt(pwCnt) = vt2(iwk - 1)
                                pwCnt = pwCnt + 1
                                Return (True)
                            Case 3
                                ' PUT交点格納
                                pCrsPnt(pwCnt) = vt2(0)
                                pwCnt = pwCnt + 1
                                pCrsPnt(pwCnt) = vt2(1)
                                pwCnt = pwCnt + 1
                                Return (True)
                        End Select
                End Select
        End Select
        Return (True)
    End Function

#End Region

#Region "kVecCalcCross2Arc"
    '/***************************************************************************/
    '/*  (機能)  ２円弧の交点を求める関数                                       */
    '/*  (処理)  kVecCalcCross2Arc(CmxArc *pArc1,CmxArc *pArc2,short *pwCnt     */
    '/*  (入力)  CmxArc *pArc1     :入力構造体ポインタ１                       */
    '/*  (入力)  CmxArc *pArc2     :入力構造体ポインタ２                       */
    '/*  (出力)  short *pwCnt      :交点数格納位置ポインタ                     */
    '/*  (出力)  vec pCrsPnt[]     :交点座標格納位置ポインタ                   */
    '/*  (返値)  TRUE  : 正常終了   FALSE : エラー終了                         */
    '/*  (宣言)  extern int kVecCalcCross2Arc(CmxArc *,CmxArc *,short *,vec *); */
    '***************************************************************************/
    Public Function _kVecCalcCross2A(ByVal pArc1 As CMxArc, ByVal pArc2 As CMxArc, ByRef pwCnt As Integer _
                        , ByRef pCrsPnt() As Vector) As Boolean

        ' Intersects two arcs by intersecting their full circles with kVecCalcCross2Cir and
        ' keeping the points on both arcs. Each point is checked with kVecCalcCheckArcRad against
        ' both spans, after reversed arcs have had their ends swapped. With two hits, wk2 is a
        ' mask (1 first, 2 second, 3 both) that loses a bit for each failed test. Survivors end at
        ' the front of pCrsPnt with pwCnt set.
        Dim iwk As Integer
        Dim wk1 As Integer
        Dim wk2 As Integer
        Dim r1 As Double
        Dim r2 As Double
        Dim ir1 As Double
        Dim ir2 As Double
        Dim pt1 As Vector
        Dim vc1 As Vector
        Dim v11 As Vector
        Dim v12 As Vector
        Dim vc2 As Vector
        Dim v21 As Vector
        Dim v22 As Vector
        Dim vx As Vector
        vc1 = pArc1.m_vtc
        v11 = pArc1.m_vt0
        v12 = pArc1.m_vt1
        r1 = pArc1.m_dR

        '	/*---- 円弧の方向が逆  ----*/
        If (pArc1.m_nFlag <> 1) Then
            Call _kVecCalcSwapVec(v11, v12)
        End If

        vc2 = pArc2.m_vtc
        v21 = pArc2.m_vt0
        v22 = pArc2.m_vt1
        r2 = pArc2.m_dR

        '	/*---- 円弧の方向が逆  ----*/
        If (pArc2.m_nFlag <> 1) Then
            Call _kVecCalcSwapVec(v21, v22)
        End If

        ' kVecCalcCross2Cir intersects the full circles. Its return value selects the case below.
        iwk = kVecCalcCross2Cir(vc1, r1, vc2, r2, pCrsPnt)

        pwCnt = 0
        Select Case (iwk)
            Case 0
                ' No crossing of the circles. If they coincide (same centre and radius), the
                ' result is the places where one arc's end meets the other's start, after the
                ' swaps above. Example: arcs from A to B and from B to A on one circle give both A
                ' and B.
                vx = _kVecCalcSubVec(vc1, vc2)
                ir1 = _kVecCalcVecLeng(vx)
                If (ir1 < NERZERO6 And Math.Abs(r1 - r2) < NERZERO6) Then
                    vx = _kVecCalcSubVec(v11, v22)
                    ir1 = _kVecCalcVecLeng(vx)
                    Dim vx2 As Vector = _kVecCalcSubVec(v12, v21)
                    ir2 = _kVecCalcVecLeng(vx2)
                    If (ir1 < NERZERO6 And ir2 < NERZERO6) Then
                        pCrsPnt(0) = v11
                        pCrsPnt(1) = v12
                        pwCnt = 2
                        Return (True)
                    ElseIf (ir1 < NERZERO6) Then
                        pCrsPnt(0) = v11
                        pwCnt = 1
                        Return (True)
                    ElseIf (ir2 < NERZERO6) Then
                        pCrsPnt(0) = v12
                        pwCnt = 1
                        Return (True)
                    End If
                End If

                Return (False)
            Case 1
                ' The circles are tangent, so the single point must lie within both spans.
                pt1 = pCrsPnt(0)
                If (Not kVecCalcCheckArcRad(pt1, vc1, v11, v12)) Then
                    Return (False)
                End If
                If (Not kVecCalcCheckArcRad(pt1, vc2, v21, v22)) Then
                    Return (False)
                End If
                pwCnt = 1
                Return (True)

            Case 2
                ' Example: if the first point fails the arc-1 test, wk2 = 3 − 1 = 2. Only
                ' pCrsPnt(1) is then checked against arc 2, and it is moved to slot 0 below.
                wk2 = 3
                For wk1 = 1 To 2
                    If (Not (kVecCalcCheckArcRad(pCrsPnt(wk1 - 1), vc1, v11, v12))) Then
                        wk2 = wk2 - wk1
                    End If
                Next

                Select Case (wk2)
                    Case 0
                        Return (False)
                    Case 1, 2
                        If (Not (kVecCalcCheckArcRad(pCrsPnt(wk2 - 1), vc2, v21, v22))) Then
                            Return (False)
                        End If
                    Case 3
                        For wk1 = 1 To 2
                            If (Not (kVecCalcCheckArcRad(pCrsPnt(wk1 - 1), vc2, v21, v22))) Then
                                wk2 = wk2 - wk1
                            End If
                        Next
                        If (wk2 = 0) Then
                            Return (False)
                        End If
                End Select

                ' With a single survivor, wk2 − 1 is its slot, and it is copied into slot 0.
                If (wk2 = 3) Then
                    pwCnt = 2
                    Return (True)
                Else
                    wk2 = wk2 - 1
                    pCrsPnt(0) = pCrsPnt(wk2)
                    pwCnt = 1
                    Return (True)
                End If

            Case Else
                Return (True)
        End Select

    End Function
#End Region

    ''' <summary>
    ''' Works on copies. The ellipse angle is brought into range by veRotCheck, and veBeirstow1
    ''' finds where the arc's full circle meets the full ellipse. veOnEarc then drops points outside
    ''' the elliptic span, and veOnArc those outside the circular span. Each stage rewrites pwCnt
    ''' and pCrsPnt in place, and False means no point survived.
    ''' </summary>
    Public Function _kVecCalcCrossAE(ByVal pArc As CMxArc, ByVal pEarc As CMxEarc _
                , ByRef pwCnt As Integer, ByRef pCrsPnt() As Vector) As Boolean

        Dim la As CMxArc
        Dim le As CMxEarc
        le = pEarc
        Call veRotCheck(le.m_dAngle)
        la = pArc
        '/*-- 円とベツレル弧との交点群を求める --*/
        Call veBeirstow1(la, le, pwCnt, pCrsPnt)
        '/*-- 楕円弧上に点座標値が存在するか --*/

        If (pwCnt <> 0) Then
            Call veOnEarc(le, pwCnt, pCrsPnt)
        End If
        '/*-- 円弧上に点座標値が存在するか --*/
        If (pwCnt <> 0) Then
            Call veOnArc(la, pwCnt, pCrsPnt)
        End If

        If (pwCnt <> 0) Then
            Return (True)
        Else
            Return (False)
        End If

    End Function

    ''' <summary>
    ''' Intersects two elliptic arcs in two stages. First, each arc is approximated by arcs from
    ''' kVecCalcEllipseToArc, every pair of arcs is intersected, and each candidate is pulled onto
    ''' both exact curves by veCrossEarc. If that gives nothing, veBeirstow2 solves the pair
    ''' algebraically and veOnEarc filters the result by each span. Identical ellipses return False
    ''' with a count of 0.
    ''' </summary>
    Public Function _kVecCalcCross2E(ByVal pEarc1 As CMxEarc, ByVal pEarc2 As CMxEarc _
                            , ByRef pwCnt As Integer, ByRef pCrsPnt() As Vector) As Boolean

        Dim mode As Integer
        Dim ja As Short
        Dim jw As Short
        Dim jc As Short
        Dim wk As Integer
        Dim wc As Integer
        Dim k As Short
        Dim i As Short
        Dim cv(100) As Vector
        Dim wkPnt(1) As Vector
        Dim vw1 As Vector
        Dim s1(9) As CMxArc
        Dim s2(9) As CMxArc

        '  	/*-- 長軸と短軸が逆になっていれば それを修正 --*/
        Call veRotCheck(pEarc1.m_dAngle)
        Call veRotCheck(pEarc2.m_dAngle)
        '  	/*-- ２楕円が一致しているなら SKIP --*/

        If ((kVecCalcCheckEquPnt(pEarc1.m_vtc, pEarc2.m_vtc)) And (Math.Abs(pEarc1.m_dAngle - pEarc2.m_dAngle) < NERZERO6) And (Math.Abs(pEarc1.m_dRl - pEarc2.m_dRl) < NERZERO6) And (Math.Abs(pEarc1.m_dRs - pEarc2.m_dRs) < NERZERO6)) Then
            pwCnt = 0
            Return (False)
        End If
        '/*-- 楕円を円弧に近似化 --*/
        ja = CShort(kVecCalcEllipseToArc(pEarc1.m_vtc, pEarc1.m_vt0, pEarc1.m_vt1, pEarc1.m_dAngle, pEarc1.m_dRl, pEarc1.m_dRs, pEarc1.m_nFlag, s1))
        jw = CShort(kVecCalcEllipseToArc(pEarc2.m_vtc, pEarc2.m_vt0, pEarc2.m_vt1, pEarc2.m_dAngle, pEarc2.m_dRl, pEarc2.m_dRs, pEarc2.m_nFlag, s2))
        ' Both approximations must exist. A zero count from either skips straight to the algebraic
        ' stage.
        If Not ((ja = 0) Or (jw = 0)) Then
            jc = 0
            ' Every arc of the first ellipse is tried against every arc of the second. All
            ' crossings are collected in cv, up to 100.
            For i = 0 To ja - 1
                wk = 0
                For k = 0 To jw - 1
                    If (_kVecCalcCross2A(s1(i), s2(k), wk, wkPnt)) Then
                        For wc = 0 To wk - 1
                            cv(jc) = wkPnt(wc)
                            jc = CShort(jc + 1)
                            If (jc >= 100) Then Exit For
                        Next
                    End If
                Next
            Next

            If (jc <> 0) Then
                '	- - - - 両方の楕円上にある点を投影図上の交点と判断 - - - -
                k = 0
                For i = 0 To jc - 1
                    vw1 = cv(i)
                    Dim pk As New CMxEnt
                    pk.Earc = pEarc1
                    pk.ckType = 5
                    Dim pl As New CMxEnt
                    pl.Earc = pEarc2
                    pl.ckType = 5
                    ' Each candidate is only a starting point. veCrossEarc moves it onto both
                    ' exact ellipses and reports whether it converged, and only those that
                    ' converged are kept.
                    If (veCrossEarc(pk, pl, vw1)) Then
                        pCrsPnt(k) = vw1
                        k = CShort(k + 1)
                    End If
                Next i

                pwCnt = k
            End If

            If (pwCnt <> 0) Then
                Return (True)
            End If
        End If

        '/*-- 直交座標値 -> 楕円座標 --*/
        mode = CInt(kVecCalcCheckEquPnt(pEarc1.m_vtc, pEarc2.m_vtc))
        Call veBeirstow2(pEarc1, pEarc2, pwCnt, pCrsPnt, mode)

        If ((0 < pwCnt)) Then
            '/*-- 楕円弧１上の点か --*/
            Call veOnEarc(pEarc1, pwCnt, pCrsPnt)
            If ((0 < pwCnt)) Then
                '/*-- 楕円弧２上の点か --*/
                Call veOnEarc(pEarc2, pwCnt, pCrsPnt)
            End If
        End If

        If (pwCnt <> 0) Then
            Return (True)
        Else
            Return (False)
        End If

    End Function
    ''' <summary>
    ''' Prepares an elliptic arc for _kEllipseToArc and copies out the arcs it produces. The axes
    ''' are swapped if needed so that lr ≥ sr, and a dir below 1 is turned into dir = 1 by swapping
    ''' start and end. Start and end angles are measured from the major axis. Returns the number of
    ''' arcs written to pArcs, or 0.
    ''' </summary>
    Public Function kVecCalcEllipseToArc(ByVal pCPnt As Vector, ByVal pSPnt As Vector, ByVal pEPnt As Vector, ByVal thetaAxisRad As Double, ByVal lr As Double, ByVal sr As Double, ByVal dir As Double, ByRef pArcs() As CMxArc) As Integer

        Dim segNum As Integer
        Dim rml As Double
        Dim wl As Integer
        Dim i As Integer
        Dim theta1 As Double
        Dim theta2 As Double

        '/***** 楕円の座標軸を入れ替える *******/
        If (lr < sr) Then
            ' Example: lr = 1, sr = 3 become lr = 3, sr = 1, with the axis turned by PID2, which
            ' describes the same ellipse.
            rml = lr
            lr = sr
            sr = rml

            thetaAxisRad = thetaAxisRad + PID2
        End If

        '/***** ベクトルに変換 *******/
        Dim vec As Vector
        Dim vecStart As Vector
        Dim vecEnd As Vector
        vec = pCPnt
        vecStart = pSPnt
        vecEnd = pEPnt

        '/***** 反時計回りに評価する *******/
        If (dir < 1) Then
            rml = vecStart.X
            vecStart.X = vecEnd.X
            vecEnd.X = rml

            rml = vecStart.Y
            vecStart.Y = vecEnd.Y
            vecEnd.Y = rml

            dir = 1
        End If

        '/***** 中心軸上の点を求める *******/
        Dim pntNewAxisVec As Vector
        ' A point one unit along the major axis from the centre, which gives _kVecCalcAngle3P the
        ' reference direction for both angles.
        pntNewAxisVec.X = Math.Cos(thetaAxisRad) + vec.X
        pntNewAxisVec.Y = Math.Sin(thetaAxisRad) + vec.Y

        '/***** 開始、終了角を求める *******/
        theta1 = _kVecCalcAngle3P(vec, pntNewAxisVec, vecStart)
        ' A start angle equal to PIM2 within tolerance is read as 0, so a start on the axis is not
        ' placed a full turn away.
        If (Math.Abs(theta1 - PIM2) < NERZERO6) Then
            theta1 = 0
        End If
        theta2 = _kVecCalcAngle3P(vec, pntNewAxisVec, vecEnd)

        '/***** セグメントに分割する *******/
        Dim rDt As Short
        ' dir was forced to 1 above, so rDt is 0 here, the increasing-angle walk of
        ' _kEllipseToArc.
        If (dir > 0) Then
            rDt = 0
        Else
            rDt = 1
        End If
        segNum = _kEllipseToArc(lr, sr, vec, thetaAxisRad, theta1, theta2, rDt)

        '/***** 変換/回転/平行移動する *******/
        If ((segNum = 1) And (_arcSeg(0).m_dR > 0) And (_arcSeg(0).m_vt1.X = REAL_MAX) And (_arcSeg(0).m_vt1.Y = REAL_MAX)) Then
            pArcs(0) = _arcSeg(0)
            pArcs(0).m_vt1 = pArcs(0).m_vt0
            If (_arcSeg(0).m_nFlag <> 0) Then
                pArcs(0).m_nFlag = 0
            Else
                pArcs(0).m_nFlag = 1
            End If

            Return (1)

        ElseIf (segNum > 0) Then
            wl = 0
            For i = 0 To segNum - 1
                ' Copying stops at the first arc with a negative radius or coincident ends, so
                ' only the leading well-formed arcs are returned.
                If ((_arcSeg(i).m_dR < 0.0#) Or (kVecCalcCheckEquPnt(_arcSeg(i).m_vt0, _arcSeg(i).m_vt1))) Then
                    Exit For
                End If
                pArcs(wl) = _arcSeg(i)
                If (_arcSeg(i).m_nFlag <> 0) Then
                    pArcs(wl).m_nFlag = 0
                Else
                    pArcs(wl).m_nFlag = 1
                End If
                wl = wl + 1
            Next
            Return (wl)
        Else
            Return (0)
        End If

    End Function

    Friend Function kmCheckEqual1Px1P(ByVal pVt0 As Vector, ByVal pVt As Vector, ByVal dTolr As Double) As Boolean

        ' The points are equal only when both coordinate differences lie strictly inside (−dTolr,
        ' dTolr). With dTolr = 0.01, differences of 0.005 and −0.02 fail on Y.
        Dim dDat As Double = pVt0.X - pVt.X
        If ((dDat < dTolr) And (dDat > (-dTolr))) Then
            dDat = pVt0.Y - pVt.Y
            If ((dDat < dTolr) And (dDat > (-dTolr))) Then
                Return True
            End If
        End If
        Return False
    End Function

#Region "kmInterSect"
    '		軸1&軸2:円弧&円
    ' // アークarc1,arc2 から 交点座標を得る
    Friend Function s_calcCross2Circ(ByVal arc1 As CMxArc, ByVal arc2 As CMxArc) As Vector

        ' Intersects two full circles. With d² the squared centre distance, eq_c = 2(r1² + r2²)d²
        ' − d⁴ − (r2² − r1²)², which equals ((r1 + r2)² − d²)(d² − (r1 − r2)²). It is therefore
        ' negative exactly when the circles miss. Of two points, the one nearer the origin is
        ' returned; REAL_MAX in both coordinates means concentric circles or no crossing.
        Dim r1sqr As Double
        Dim r12sqr As Double

        Dim vecc1c2x As Double
        Dim vecc1c2y As Double
        Dim abcum As Double
        Dim eq_a As Double
        Dim eq_b As Double
        Dim eq_c As Double
        Dim inVecLng As Double
        Dim rmm_x As Double

        Dim tmp2_x As Double
        Dim tmp2_y As Double
        Dim p1_2 As Vector
        Dim work_sq As Double

        Dim p1 As Vector
        Dim dist1 As Double
        Dim dist2 As Double
        Dim pointinRect As Vector

        r1sqr = arc1.m_dR * arc1.m_dR

        r12sqr = arc2.m_dR * arc2.m_dR
        vecc1c2x = arc2.m_vtc.X - arc1.m_vtc.X
        vecc1c2y = arc2.m_vtc.Y - arc1.m_vtc.Y

        '//-------------------------------------------------
        '//   円と円がぴったり重なっていたら終了
        '//--------------------------------------------------
        abcum = vecc1c2x * vecc1c2x + vecc1c2y * vecc1c2y
        ZERO_VEC.X = 0.0#
        ZERO_VEC.Y = 0.0#
        If (abcum < NERZERO6) Then

            pointinRect.X = REAL_MAX
            pointinRect.Y = REAL_MAX
            Return pointinRect
        End If
        '//--------------------------------------------------
        '//   ２円の交点座標の算出
        '//--------------------------------------------------
        eq_a = r12sqr - r1sqr
        eq_b = r1sqr + r12sqr
        eq_c = 2 * eq_b * abcum - abcum * abcum - eq_a * eq_a
        ' A slightly negative eq_c, down to −0.000001, is treated as tangency, and only the foot
        ' point is returned.
        If (eq_c >= (-0.000001)) Then

            ' rmm_x is how far along the centre line the chord's foot lies, and work_sq scales the
            ' perpendicular offset of √eq_c/(2d). Example: centres (0,0) and (8,0), both radii 5,
            ' give d² = 64, eq_c = 6400 − 4096 = 2304, rmm_x = 0.5, foot (4,0), work_sq = 48/128 =
            ' 0.375 and offsets ±3. The points are (4,3) and (4,−3), equally far from the origin,
            ' so (4,−3) is returned.
            inVecLng = 0.5 / abcum
            rmm_x = 0.5 - eq_a * inVecLng
            p1_2.X = vecc1c2x * rmm_x + arc1.m_vtc.X
            p1_2.Y = vecc1c2y * rmm_x + arc1.m_vtc.Y

            If (eq_c >= NERZERO6) Then
                If (eq_c > NERZERO6) Then
                    work_sq = inVecLng * Math.Sqrt(eq_c)
                Else
                    work_sq = 0.0#
                End If
                tmp2_x = vecc1c2x * work_sq
                tmp2_y = vecc1c2y * work_sq
                p1.X = p1_2.X + tmp2_y
                p1.Y = p1_2.Y - tmp2_x
                p1_2.X = p1_2.X - tmp2_y
                p1_2.Y = p1_2.Y + tmp2_x

                ' The distances to ZERO_VEC, the origin, decide which of the two points is
                ' returned.
                dist1 = s_calcVecDist(p1_2, ZERO_VEC)
                dist2 = s_calcVecDist(p1, ZERO_VEC)
                If (dist1 < dist2) Then
                    Return p1_2
                Else
                    Return p1
                End If
            Else
                Return p1_2
            End If
        End If
        pointinRect.X = REAL_MAX
        pointinRect.Y = REAL_MAX
        Return pointinRect
    End Function
#End Region

    Friend Function s_calcVecDist(ByVal p1 As Vector, ByVal p2 As Vector) As Double

        ' Distance between the points, as the length of p2 − p1.
        Dim vec As Vector
        vec = _kVecCalcSubVec(p2, p1)
        Return (_kVecCalcVecLeng(vec))
    End Function

    ' 楕円↓円弧
    ' LeftBottom         LeftTop
    '      ( 1 ) .      .( 8 )
    '            .seg8 .
    ' ( 2 ).seg1 .   (7). seg6
    '	segarc[i].theta1<= t < segarc[i].theta2 ( dir == 0 )
    '       thetaStart < t <= thetaEnd     ( dir == 1 )
    ' .    .      .     . P  .    .         . ( 6 )
    '   .seg2.   .  .   .    .seg5.
    '     .  . (3).     .   .(4).     seg4
    ' .........rc*cos(theta),rc*sin(theta)=P(t), thetaStart < t < thetaEnd
    '   .seg3. .     .   .    .      .
    '    RightBottom   .      .   RightTop

    Friend Function _kEllipseToArc(ByVal a As Double, ByVal b As Double, ByVal center As Vector, ByVal thetaAxis As Double, ByVal thetaStart As Double, ByVal thetaEnd As Double, ByVal dir As Short) As Short

        '/*  準備  */
        ZERO_VEC.X = 0.0
        ' Approximates the ellipse with semi-axes a ≥ b by eight tangent arcs, puts the part from
        ' thetaStart to thetaEnd into _arcSeg, and returns the number of pieces. The
        ' first-quadrant arcs are built about the origin and mirrored into arc8. s_evalSeg8 finds
        ' the arcs holding the two ends, the arcs between them are chained, and the pieces are
        ' rotated by thetaAxis and moved to center. dir = 0 walks with increasing angle and index;
        ' any other value walks the other way.
        ZERO_VEC.Y = 0.0
        a = Math.Abs(a)
        b = Math.Abs(b)

        ' Near-zero semi-axes, or a < b, give 0 pieces. kVecCalcEllipseToArc swaps the axes
        ' beforehand, so a ≥ b holds on that path.
        If (a < NERZERO6) Or (b < NERZERO6) Then
            Return (0)

        ElseIf (a < b) Then
            Return (0)
        End If
        '/*
        '準備
        ' 楕円データを円データに変換
        'thethaEの範囲内において円のデータをあわせる
        '*/
        Dim j As Short
        Dim k As Short
        Dim pnt0 As Vector
        Dim thetaSeg As Double
        Dim pntS As Vector
        Dim pntE As Vector
        Dim pntStart As Vector
        Dim pntEnd As Vector
        ' With equal radii the ellipse is a circle and one arc is returned. When the start and end
        ' unit vectors have a near-zero cross product and point the same way, m_vt1 is set to REAL_MAX in both
        ' coordinates, which kVecCalcEllipseToArc reads as a closed circle.
        If (a - b) < NERZERO6 Then ' // 円の部分のチェック
            ' Angles are measured from the major axis, so thetaAxis is added before the unit
            ' vectors are taken.
            thetaSeg = thetaStart + thetaAxis
            _arcSeg(0).m_vt0.X = Math.Cos(thetaSeg)
            _arcSeg(0).m_vt0.Y = Math.Sin(thetaSeg)
            thetaSeg = thetaEnd + thetaAxis
            _arcSeg(0).m_vt1.X = Math.Cos(thetaSeg)
            _arcSeg(0).m_vt1.Y = Math.Sin(thetaSeg)
            If (Math.Abs(kVecCalcExtPrd(_arcSeg(0).m_vt0, _arcSeg(0).m_vt1)) < NERZERO6) And (kVecCalcInnPrd(_arcSeg(0).m_vt0, _arcSeg(0).m_vt1) > 0) Then
                pntS = _kVecCalcMulVec(a, _arcSeg(0).m_vt0)
                _arcSeg(0).m_vt0 = _kVecCalcAddVec(pntS, center)
                _arcSeg(0).m_vt1.X = REAL_MAX
                _arcSeg(0).m_vt1.Y = REAL_MAX
            Else
                pntS = _kVecCalcMulVec(a, _arcSeg(0).m_vt0)
                _arcSeg(0).m_vt0 = _kVecCalcAddVec(pntS, center)
                pntS = _kVecCalcMulVec(a, _arcSeg(0).m_vt1)
                _arcSeg(0).m_vt1 = _kVecCalcAddVec(pntS, center)
            End If
            _arcSeg(0).m_vtc = center
            _arcSeg(0).m_dR = a
            Return (1)
        End If

        ' Example: for a = 2, b = 1, P has centre (1.5, 0) and radius 0.5, Q has centre (0, −3)
        ' and radius 4, and L has radius √2 ≈ 1.414.
        a8P.m_vt0.X = a
        a8P.m_vt0.Y = 0.0
        a8P.m_vtc.X = a - (b * b / a)
        a8P.m_vtc.Y = 0.0
        a8P.m_dR = (b * b / a)

        a8Q.m_vt1.X = 0.0
        a8Q.m_vt1.Y = b
        a8Q.m_vtc.X = 0.0
        a8Q.m_vtc.Y = b - (a * a / b)
        a8Q.m_dR = (a * a / b)

        Dim pArc8P As New CMxArc
        Dim pArc8Q As New CMxArc

        ' L's centre must lie √(ab) − b²/a from P's centre (P sits inside L) and a²/b − √(ab) from
        ' Q's centre (L sits inside Q). It is therefore a crossing of two helper circles with
        ' those radii, and s_calcCross2Circ supplies the one nearer the origin. For a = 2, b = 1,
        ' the helper radii are about 0.914 and 2.586.
        pArc8P.m_vtc = a8P.m_vtc
        pArc8P.m_dR = Math.Sqrt(a * b) - a8P.m_dR
        pArc8Q.m_vtc = a8Q.m_vtc
        pArc8Q.m_dR = a8Q.m_dR - Math.Sqrt(a * b)
        a8L.m_vtc = s_calcCross2Circ(pArc8P, pArc8Q) '// arcのｔに対する補完
        a8L.m_dR = Math.Sqrt(a * b)

        ' Two tangent circles touch on the line through their centres. pnt0, the P–L joint, comes
        ' from _kVecCalcRotVecC applied to the vertex (a, 0) about P's centre, with the angle of
        ' the direction from L's centre to P's centre. pntE, the L–Q joint, comes from pnt0 about
        ' L's centre, turned by the direction from Q's centre to L's centre minus that first
        ' angle.
        dThetaSeg12 = Math.Atan2(a8P.m_vtc.Y - a8L.m_vtc.Y, a8P.m_vtc.X - a8L.m_vtc.X)
        pnt0.X = a
        pnt0.Y = 0.0
        pnt0 = _kVecCalcRotVecC(pnt0, a8P.m_vtc, dThetaSeg12)
        a8L.m_vt0 = pnt0
        a8P.m_vt1 = pnt0
        ' The thetas are polar angles of the joints seen from the ellipse centre. The first
        ' quadrant therefore runs P from 0, then L between the joints, then Q up to PID2.
        a8P.theta2 = Math.Atan2(pnt0.Y, pnt0.X)
        a8L.theta1 = Math.Atan2(pnt0.Y, pnt0.X)
        a8P.theta1 = 0.0#
        dThetaSeg23 = Math.Atan2(a8L.m_vtc.Y - a8Q.m_vtc.Y, a8L.m_vtc.X - a8Q.m_vtc.X)
        dThetaSeg23 -= dThetaSeg12
        pntE = pnt0
        pntE = _kVecCalcRotVecC(pntE, a8L.m_vtc, dThetaSeg23)
        a8Q.m_vt0 = pntE
        a8L.m_vt1 = pntE

        a8L.theta2 = Math.Atan2(pntE.Y, pntE.X)
        a8Q.theta1 = Math.Atan2(pntE.Y, pntE.X)
        a8Q.theta2 = PID2

        '''''''''''''''' a8L ''''''''''''''''''''''''''''''''''''''''''''''

        arc8(1) = a8L

        ' The other quadrants' connecting arcs are mirror images of L: arc8(3) in the Y axis,
        ' arc8(5) through the origin, and arc8(7) in the X axis. A single-axis mirror reverses
        ' direction, so there the ends are swapped and the angles become PI − θ and PIM2 − θ with
        ' theta1 and theta2 exchanged. This keeps every arc in increasing-angle order.
        arc8(3).m_vt0.X = -a8L.m_vt1.X
        arc8(3).m_vt0.Y = a8L.m_vt1.Y
        arc8(3).m_vt1.X = -a8L.m_vt0.X
        arc8(3).m_vt1.Y = a8L.m_vt0.Y
        arc8(3).m_vtc.X = -a8L.m_vtc.X
        arc8(3).m_vtc.Y = a8L.m_vtc.Y
        arc8(3).m_dR = a8L.m_dR
        arc8(3).theta1 = (PI - a8L.theta2)
        arc8(3).theta2 = (PI - a8L.theta1)
        arc8(5).m_vt0.X = -a8L.m_vt0.X
        arc8(5).m_vt0.Y = -a8L.m_vt0.Y
        arc8(5).m_vt1.X = -a8L.m_vt1.X
        arc8(5).m_vt1.Y = -a8L.m_vt1.Y
        arc8(5).m_vtc.X = -a8L.m_vtc.X
        arc8(5).m_vtc.Y = -a8L.m_vtc.Y
        arc8(5).m_dR = a8L.m_dR
        arc8(5).theta1 = (PI + a8L.theta1)
        arc8(5).theta2 = (PI + a8L.theta2)

        arc8(7).m_vt0.X = a8L.m_vt1.X
        arc8(7).m_vt0.Y = -a8L.m_vt1.Y
        arc8(7).m_vt1.X = a8L.m_vt0.X
        arc8(7).m_vt1.Y = -a8L.m_vt0.Y
        arc8(7).m_vtc.X = a8L.m_vtc.X
        arc8(7).m_vtc.Y = -a8L.m_vtc.Y
        arc8(7).m_dR = a8L.m_dR
        arc8(7).theta1 = PIM2 - a8L.theta2
        arc8(7).theta2 = PIM2 - a8L.theta1

        ' Each vertex arc joins its neighbouring connecting arcs end to start. arc8(0) runs from
        ' arc8(7)'s end to arc8(1)'s start, so its theta1 lies near PIM2 and its theta2 near 0.
        arc8(0).m_vt0 = arc8(7).m_vt1
        arc8(0).m_vt1 = arc8(1).m_vt0
        arc8(0).m_vtc.X = a8P.m_vtc.X
        arc8(0).m_vtc.Y = a8P.m_vtc.Y
        arc8(0).m_dR = a8P.m_dR
        arc8(0).theta1 = arc8(7).theta2
        arc8(0).theta2 = arc8(1).theta1

        ' arc8(2), around +y, uses Q's centre and radius. arc8(4), around −x, mirrors P's centre,
        ' and arc8(6), around −y, mirrors Q's centre.
        arc8(2).m_vt0 = arc8(1).m_vt1
        arc8(2).m_vt1 = arc8(3).m_vt0
        arc8(2).m_vtc.X = a8Q.m_vtc.X
        arc8(2).m_vtc.Y = a8Q.m_vtc.Y
        arc8(2).m_dR = a8Q.m_dR
        arc8(2).theta1 = arc8(1).theta2
        arc8(2).theta2 = arc8(3).theta1

        arc8(4).m_vt0 = arc8(3).m_vt1
        arc8(4).m_vt1 = arc8(5).m_vt0
        arc8(4).m_vtc.X = -a8P.m_vtc.X
        arc8(4).m_vtc.Y = a8P.m_vtc.Y
        arc8(4).m_dR = a8P.m_dR
        arc8(4).theta1 = arc8(3).theta2
        arc8(4).theta2 = arc8(5).theta1

        arc8(6).m_vt0 = arc8(5).m_vt1
        arc8(6).m_vt1 = arc8(7).m_vt0
        arc8(6).m_vtc.X = a8Q.m_vtc.X
        arc8(6).m_vtc.Y = -a8Q.m_vtc.Y
        arc8(6).m_dR = a8Q.m_dR
        arc8(6).theta1 = arc8(5).theta2
        arc8(6).theta2 = arc8(7).theta1

        Dim plc1 As Short
        Dim plc2 As Short
        ' plc1 and plc2 are the indices of the arcs containing the start and end angles. pntStart
        ' and pntEnd are set by s_evalSeg8 to the points where those directions from the origin
        ' meet the chosen arc's circle.
        plc1 = s_evalSeg8(pntStart, thetaStart, dir)
        plc2 = s_evalSeg8(pntEnd, thetaEnd, dir)
        If plc1 <> plc2 Then GoTo BPll100
        ' Arc 0 wraps past zero, so there both angles are turned by PID2 and renormalised before
        ' they are compared; elsewhere they are compared directly. Equal angles mean a full
        ' ellipse. An end that comes before the start in the walking direction means going round
        ' through all the other arcs. Otherwise one partial arc is enough.
        If plc1 = 0 Then
            Dim t1 As Double
            Dim t2 As Double
            t1 = s_normRad(thetaStart + PID2)
            t2 = s_normRad(thetaEnd + PID2)
            If (Math.Abs(t1 - t2)) < NERZERO6 Then
                GoTo BPll50
            ElseIf (((t1 < t2) And (dir <> 0)) Or ((t1 > t2) And (dir = 0))) Then
                GoTo BPll100
            End If
        Else
            If (Math.Abs(thetaStart - thetaEnd) < NERZERO6) Then
                GoTo BPll50
            ElseIf (((thetaStart < thetaEnd) And (dir <> 0)) Or ((thetaStart > thetaEnd) And (dir = 0))) Then
                GoTo BPll100
            End If
        End If

        '/*** 開始点と終了点が含まれるセグメント８分円は同じ  *****************************/
        ' plc1は開始点を含む8分円の番号, plc2は終点を含む8分円の番号
        _arcSeg(0).m_vt0 = pntStart
        _arcSeg(0).m_vt1 = pntEnd

        ' Start and end lie in one arc in walking order, so a single piece on that arc's circle is
        ' built.
        _arcSeg(0).m_vtc = arc8(plc1).m_vtc
        _arcSeg(0).m_dR = arc8(plc1).m_dR
        j = 1
        GoTo BPllCTS

' Full ellipse: the end is placed on the start, and the walk below visits the seven other arcs,
' giving nine pieces in all.
BPll50:
        pntEnd = pntStart
        '/**** 開始点と終点が含まれるセグメント8分円が異なる場合 *******************/
BPll100:
        ' The first piece runs from the start point to the end of its own arc in the walking
        ' direction. Whole arcs are then added until plc2, and the last piece ends at pntEnd.
        ' Example: with dir = 0, a start in arc 1 and an end in arc 3 give part of 1, all of 2 and
        ' part of 3.
        _arcSeg(0).m_vt0 = pntStart
        If (dir <> 0) Then
            _arcSeg(0).m_vt1 = arc8(plc1).m_vt0
        Else
            _arcSeg(0).m_vt1 = arc8(plc1).m_vt1
        End If
        _arcSeg(0).m_vtc = arc8(plc1).m_vtc
        _arcSeg(0).m_dR = arc8(plc1).m_dR
        j = 1
        Dim ii As Short
        If (dir <> 0) Then ii = -1 Else ii = 1
        ' k starts at the arc after plc1 in the walking direction and is wrapped by s_normArc8ID,
        ' so the walk can pass from 7 to 0 or from 0 to 7.
        k = CShort(plc1 + ii)
        s_normArc8ID(k) '//繰り返し(条件付き繰り返し)
        Do While k <> plc2
            If (dir <> 0) Then
                _arcSeg(j).m_vt0 = arc8(k).m_vt1
            Else
                _arcSeg(j).m_vt0 = arc8(k).m_vt0
            End If
            If (dir <> 0) Then
                _arcSeg(j).m_vt1 = arc8(k).m_vt0
            Else
                _arcSeg(j).m_vt1 = arc8(k).m_vt1
            End If
            _arcSeg(j).m_vtc = arc8(k).m_vtc
            _arcSeg(j).m_dR = arc8(k).m_dR
            j = CShort(j + 1)
            k = CShort(k + ii)
            s_normArc8ID(k)
        Loop '//繰り返し終了

        If (dir <> 0) Then
            _arcSeg(j).m_vt0 = arc8(plc2).m_vt1
        Else
            _arcSeg(j).m_vt0 = arc8(plc2).m_vt0
        End If
        _arcSeg(j).m_vt1 = pntEnd
        _arcSeg(j).m_vtc = arc8(plc2).m_vtc
        _arcSeg(j).m_dR = arc8(plc2).m_dR
        j = CShort(j + 1)
BPllCTS:
        ' All pieces were built for an ellipse at the origin with its major axis on X. They are
        ' rotated by thetaAxis about the origin and then moved to center.
        For k = 0 To j - 1
            _arcSeg(k).m_vt0 = _kVecCalcRotVecC(_arcSeg(k).m_vt0, ZERO_VEC, thetaAxis)
            _arcSeg(k).m_vt1 = _kVecCalcRotVecC(_arcSeg(k).m_vt1, ZERO_VEC, thetaAxis)
            _arcSeg(k).m_vtc = _kVecCalcRotVecC(_arcSeg(k).m_vtc, ZERO_VEC, thetaAxis)
            _arcSeg(k).m_vt0 = _kVecCalcAddVec(_arcSeg(k).m_vt0, center)
            _arcSeg(k).m_vt1 = _kVecCalcAddVec(_arcSeg(k).m_vt1, center)
            _arcSeg(k).m_vtc = _kVecCalcAddVec(_arcSeg(k).m_vtc, center)
        Next
        Return (j)
    End Function


    Friend Sub s_normArc8ID(ByRef cnt As Short)

        ' // アーク番号が制限値を超えている時制限値に入れる 
        Do While cnt > 7
            ' Wraps an arc index into 0 to 7 by whole turns of eight: −1 becomes 7 and 8 becomes
            ' 0.
            cnt = CShort(cnt - 8)
        Loop
        Do While cnt < 0
            cnt = CShort(cnt + 8)
        Loop
        Return

    End Sub

    Friend Function s_normRad(ByVal rad As Double) As Double

        '  // ラジアン値が２πを超えてしまうときは 
        Do While rad > PIM2
            ' Brings an angle into 0 to PIM2 by whole turns. PIM2 itself is kept, and −1 becomes
            ' PIM2 − 1.
            rad = rad - PIM2
        Loop
        Do While rad < 0
            rad = rad + PIM2
        Loop
        Return rad

    End Function

    '   与えられたrad値がアーク8分円のうちのどの部分にあるか算出 
    '   見つかった8分円番号をShort値で返す (通常0〜7,見つからない時は-1)
    Friend Function s_evalSeg8(ByRef v As Vector, ByVal theta As Double, ByVal dir As Short) As Short
        ' Each arc owns one end of its range: theta1 ≤ θ < theta2 for dir = 0, and theta1 < θ ≤
        ' theta2 otherwise. An angle on a joint therefore goes to the arc that continues in the
        ' walking direction. Arc 0 is tested against its wrapped range, and only angles in the gap
        ' between its theta2 and theta1 are rejected. On a match, v is set to the hit of the ray
        ' at θ from the origin with that arc's circle.
        Dim count As Short
        Dim arc As CMxArc
        ' theta is normalised so it can be compared with the stored ranges.
        theta = s_normRad(theta)
        count = -1

        If (dir <> 0) Then
            Do While (count + 1) < 8
                count = CShort(count + 1)
                If (count = 0) Then
                    If (arc8(0).theta1 >= theta) And (arc8(0).theta2 < theta) Then Continue Do
                ElseIf (arc8(count).theta1 >= theta) Or (arc8(count).theta2 < theta) Then
                    Continue Do
                End If

                '/*** 交点ベクトル求める *******/
                arc.m_vtc = arc8(count).m_vtc
                arc.m_dR = arc8(count).m_dR
                v = s_calcCrossCircLin(arc, ZERO_VEC, theta)

                Return (count)
            Loop

        Else
            Do While (count + 1) < 8
                count = CShort(count + 1)
                If (count = 0) Then
                    If (arc8(0).theta1 > theta) And (arc8(0).theta2 <= theta) Then Continue Do
                ElseIf (arc8(count).theta1 > theta) Or (arc8(count).theta2 <= theta) Then
                    Continue Do
                End If

                '/*** 交点ベクトル求める *******/
                arc.m_vtc = arc8(count).m_vtc
                arc.m_dR = arc8(count).m_dR
                v = s_calcCrossCircLin(arc, ZERO_VEC, theta)

                Return (count)
            Loop
        End If

        Return (-1)

    End Function

    ' Circle, Radian to Vector(Point)
    Friend Function s_calcCrossCircLin(ByVal arc As CMxArc, ByVal p As Vector, ByVal theta As Double) As Vector
        ' Intersects the ray from p at angle theta with the arc's full circle. njk is the signed
        ' distance from the centre to the ray's line, and lbd is the centre's position along the
        ' ray, so the hits lie at lbd ± √(r² − njk²). Only hits ahead of p count, and of two, the
        ' farther is returned; REAL_MAX in both coordinates means no hit ahead. Example: centre
        ' (1,0), radius 2, p at the origin and theta 0 give −1 and 3, so (3,0) is returned.
        Dim unit As Vector
        Dim cs As Double
        Dim sn As Double
        cs = Math.Cos(theta)
        sn = Math.Sin(theta)
        unit.X = cs
        unit.Y = sn

        Dim px As Double
        Dim py As Double
        Dim njk As Double
        Dim rcj As Double
        Dim rjk2 As Double
        Dim lbd As Double
        Dim l1 As Double
        Dim l2 As Double
        Dim spx As Vector
        Dim tpx As Vector
        px = arc.m_vtc.X - p.X
        py = arc.m_vtc.Y - p.Y
        njk = (cs * py) - (sn * px)
        rjk2 = (arc.m_dR * arc.m_dR) - (njk * njk)
        If (rjk2 >= (-0.000001)) Then
            lbd = (cs * px) + (sn * py)

            If (rjk2 < NERZERO6) Then
                spx.X = cs * lbd
                spx.Y = sn * lbd
                ' A tangent hit is kept only if it lies ahead of p.
                If (kVecCalcInnPrd(spx, unit) > 0) Then
                    Return (_kVecCalcAddVec(spx, p))
                End If
            Else
                rcj = Math.Sqrt(rjk2)
                l1 = lbd - rcj
                l2 = lbd + rcj
                spx.X = cs * l1
                spx.Y = sn * l1
                tpx.X = cs * l2
                tpx.Y = sn * l2

                If (kVecCalcInnPrd(spx, unit) > 0) Then
                    If (kVecCalcInnPrd(tpx, unit) > 0) Then
                        l1 = _kVecCalcVecLeng(spx)
                        l2 = _kVecCalcVecLeng(tpx)
                        If (l1 > l2) Then
                            Return (_kVecCalcAddVec(spx, p))
                        Else
                            Return (_kVecCalcAddVec(tpx, p))
                        End If
                    Else
                        Return (_kVecCalcAddVec(spx, p))
                    End If
                Else
                    If (kVecCalcInnPrd(tpx, unit) > 0) Then
                        Return (_kVecCalcAddVec(tpx, p))
                    End If
                End If

            End If
        End If
        spx.X = REAL_MAX
        spx.Y = REAL_MAX
        Return (spx)

    End Function
    Friend Sub veRotCheck(ByRef pdRt As Double)
        Do
            ' Brings an ellipse tilt into the range −PID2 to PID2 in steps of PI or PIM2. A half
            ' turn maps an ellipse onto itself, so the shape is unchanged. Beyond the literal
            ' 4.71238898038469 on either side, PIM2 is removed instead of PI.
            If (pdRt > PID2) And (pdRt <= 4.71238898038469) Then
                pdRt = pdRt - PI
            ElseIf pdRt > 4.71238898038469 Then
                pdRt = pdRt - PIM2
            ElseIf (pdRt >= -4.71238898038469) And (pdRt < -PID2) Then
                pdRt = pdRt + PI
            ElseIf pdRt < -4.71238898038469 Then
                pdRt = pdRt + PIM2
            End If
        Loop Until (pdRt >= -PID2) And (pdRt <= PID2)
    End Sub

    '/* −−−−−−−−−−−−−−− 　円とベツレル弧との交点群を求める − − − − - */
    Friend Sub veBeirstow1(ByVal arc As CMxArc, earc As CMxEarc, ByRef count As Integer, ByRef crossP() As Vector)

        '/*------------------------------------------------------------------------*/
        Dim nk As Integer
        ' Finds where the full circle of arc meets the full ellipse earc. The circle's centre is
        ' first moved into the ellipse frame, with the ellipse at the origin and its major axis on
        ' X. A concentric circle is solved in closed form, a centre on one axis goes through
        ' veCalcKai, and any other position gives a quartic from veSetParam1 handled by the
        ' veCalcBeirst iteration. Results are then mapped back to world coordinates.
        Dim alpk As Double = 1.0#
        Dim betk As Double = 1.0#
        Dim p0() As Double = New Double(6) {}
        Dim pk() As Double = New Double(6) {}
        Dim p1() As Double = New Double(6) {}
        Dim g1 As Double

        alpk = CDbl(betk = 1.0#)
        Dim rml As Double
        Dim rms As Double
        Dim rmc As Double
        Dim surad As Double
        Dim rx As Double
        Dim dErr As Double
        Dim stht As Double
        Dim ctht As Double
        Dim p100 As Double
        Dim p101 As Double
        Dim pi As Double
        Dim qi As Double
        Dim d1 As Double
        Dim d2 As Double

        Dim res As Vector
        rml = earc.m_dRl
        rms = earc.m_dRs


        rmc = arc.m_dR
        stht = Math.Sin(earc.m_dAngle)
        ctht = Math.Cos(earc.m_dAngle)
        ' res is the circle centre in the ellipse frame, and p100 and p101 are its coordinates.
        kVecCalcEarcAxisRot(arc.m_vtc, res, earc.m_vtc, stht, ctht)
        p100 = res.X
        p101 = res.Y

        For nk = 0 To 6
            pk(nk) = CDbl(p1(nk) = 0.0#)
        Next
        ' g1 = rml² − rms² is the denominator of the concentric closed form below.
        g1 = ((rml * rml) - (rms * rms)) 'G1

        '/* ======== 直交座標値 -> 楕円座標 ======== */
        If (Math.Abs(p100) < NERZERO6 And (Math.Abs(p101) < NERZERO6)) Then
            ' Concentric case: a radius equal to a semi-axis touches at that axis's two vertices,
            ' a radius between the semi-axes gives four symmetric points, and any other radius
            ' gives none. Example: a = 2, b = 1, radius 1.5 give x = 2·√(1.25/3) ≈ 1.291 and y =
            ' √(1.75/3) ≈ 0.764. These satisfy x²/4 + y² = 1 and x² + y² = 2.25.
            If (Math.Abs(rmc - rml) < NERZERO6) Then
                crossP(0).X = rml
                crossP(0).Y = 0.0#
                crossP(1).X = -rml
                crossP(1).Y = 0.0#
                count = 2
            ElseIf (Math.Abs(rmc - rms) < NERZERO6) Then
                crossP(0).X = 0.0#
                crossP(0).Y = rms
                crossP(1).X = 0.0#
                crossP(1).Y = -rms
                count = 2
            ElseIf (((rmc < rml) And (rmc > rms)) Or ((rmc > rml) And (rmc < rms))) Then
                '/* 2 ENTRY */
                crossP(0).X = rml * Math.Sqrt(((rmc * rmc) - (rms * rms)) / g1)
                crossP(0).Y = rms * Math.Sqrt(((rml * rml) - (rmc * rmc)) / g1)
                crossP(1).X = crossP(0).X
                crossP(1).Y = -crossP(0).Y
                crossP(2).X = -crossP(0).X
                crossP(2).Y = crossP(0).Y
                crossP(3).X = -crossP(0).X
                crossP(3).Y = -crossP(0).Y
                count = 4
            Else
                count = 0
            End If
        ElseIf (Math.Abs(p100) < NERZERO6) Then '//0=p110
            ' Centre on the Y axis of the ellipse frame: veCalcKai solves for Y with j = 1. The
            ' next branch handles the X axis with the radii swapped.
            Call veCalcKai(rml, rms, p101, 1, rmc, count, crossP)
        ElseIf (Math.Abs(p101) < NERZERO6) Then '//0=p111
            Call veCalcKai(rms, rml, p100, 2, rmc, count, crossP)
        Else
            '/* ======== 直交座標 -> 楕円座標 ======== */
            '  	/* 1 ENTRY */
            Call veSetParam1(rms, rml, p100, p101, rmc, pi, qi, d1, d2, p0)
            ' The iteration runs up to 101 times and stops once surad and rx together fall below
            ' NERZERO6. If they never do, no point is added.
            For nk = 0 To 100
                Call veCalcBeirst(p0, pk, p1, alpk, betk, surad, rx)
                dErr = Math.Abs(surad) + Math.Abs(rx)
                If (dErr < NERZERO6) Then Exit For
            Next
            '  	/* 3 */
            If (dErr < NERZERO6) Then
                ' The quartic is split into x² + alpk·x + betk and x² + pk(1)·x + pk(2).
                ' veBeirstKon keeps only the roots whose Y from veAnsY1 puts the point on the
                ' ellipse.
                Call veBeirstKon(alpk, betk, rml, rms, pi, qi, d1, d2, count, crossP)
                Call veBeirstKon(pk(1), pk(2), rml, rms, pi, qi, d1, d2, count, crossP)
            End If
        End If

        '  	/* 4 */
        If (count > 0) Then
            ' Each point is mapped back from the ellipse frame to world coordinates about the
            ' ellipse centre.
            For nk = 0 To count - 1
                res = crossP(nk)
                kVecCalcEarcAxisOrg(res, crossP(nk), earc.m_vtc, stht, ctht)
            Next
        End If
        Return
    End Sub

    '/* ----------------------- 　連立方程式の解 -------------------------- - */
    Friend Sub veCalcKai(ByVal g1 As Double, ByVal g2 As Double, ByVal g3 As Double, _
                         ByVal j As Integer, ByVal rc As Double, ByRef count As Integer, ByRef crossP() As Vector)

        '  	/* ------------------------------------------------------------------------- */
        Dim kc() As Double = New Double(1) {}
        ' Solves a circle centred on an ellipse axis, at g3 along it. Eliminating the other
        ' coordinate leaves c21·u² − 2·g3·u + c23 = 0, with c21 = 1 − (g1/g2)² and c23 = g1² + g3²
        ' − rc². veSetData turns each root into a mirrored pair. Example: semi-axes 2 and 1,
        ' centre (0,1) and radius 1 give roots 0.869 and −1.535. Only 0.869 fits within the Y
        ' semi-axis, giving (±0.991, 0.869).
        Dim c21 As Double
        Dim c22 As Double
        Dim c23 As Double
        Dim cc2 As Double
        Dim sq As Double
        Dim k As Integer

        count = 0

        '	/* ======== 最初に  覚え書きの Ｘ ,Ｙを求める  ======== */
        '	/* ======== 直線  Ｙ + (g1 / g2 * Ｘ) = Ｙn − Ｘn * g1 / g2  */
        c21 = (1.0# - (g1 / g2 * g1 / g2))
        c22 = g3
        c23 = ((g1 * g1) + (g3 * g3) - (rc * rc))
        cc2 = (c23 / 2 / c22)
        '	/* ======== 直線/ｙ軸 ======== */
        '	/* ======== 直線/ｘ軸 ======== */
        If (Math.Abs(c21) < NERZERO10) Then
            Call veSetData(j, cc2, g1, g2, count, crossP)
            Return
        End If

        '	/*  Step_413  ３.連立方程式の解 を求める.  */
        c22 = c22 / c21
        c23 = c23 / c21

        '     	/* 3.1 d (判別式) を求める.  */
        sq = (c22 * c22) - c23

        '  	/* 3.2 d >=0 ならば 交点あり,  2つの実数解 */
        If (Math.Abs(sq) <= NERZERO6) Then
            Select Case (j)
                Case 1
                    Call veSetData(j, c22, g1, g2, count, crossP)
                Case 2
                    Call veSetData(j, c22, g1, g2, count, crossP)
                Case Else
            End Select
        ElseIf (sq > NERZERO6) Then
            kc(0) = c22 + Math.Sqrt(sq)
            kc(1) = c22 - Math.Sqrt(sq)
            k = 0
            Do
                Call veSetData(j, kc(k), g1, g2, count, crossP)
                k = k + 1
            Loop While (k <= 1)
        End If
        Return
    End Sub

    '/*  ----------------- 　ベツレル弧を解きその解を判定する − - */
    Friend Sub veBeirstKon(ByVal dt As Double, ByVal et As Double, ByVal lr As Double, ByVal sr As Double, ByVal p1 As Double, ByVal q1 As Double, ByVal d1 As Double, ByVal d2 As Double, ByRef count As Integer, ByRef crossP() As Vector)
        '  	/*-------------------------------------------------------------------------*/
        Dim dd As Double
        ' Solves x² + dt·x + et = 0. For each real root, y is taken from veAnsY1, and (x, y) is
        ' appended at crossP(count) only if x²/lr² + y²/sr² = 1 within NERZERO6. A double root is
        ' tried once. Nothing is tried while q1 is near 0, because veAnsY1 divides by it.
        Dim xa() As Double = New Double(1) {}
        Dim xa1 As Double
        Dim d3 As Double
        Dim k As Integer

        '	/*  Ｘを求める  */
        If (Math.Abs(dt) < NERZERO6) Then
            dt = 0
        End If
        If (Math.Abs(et) < NERZERO6) Then
            et = 0
        End If

        dd = ((dt * dt) - (4 * et))

        '	/*  ２次方程式の解  */
        xa1 = -(dt / 2.0#)
        If (Math.Abs(dd) < NERZERO6) Then
            '/*  Ｘが１つの解を持つ場合 */
            If (Math.Abs(q1) > NERZERO6) Then
                d3 = veAnsY1(xa1, p1, q1, d1, d2)
                If (Math.Abs(xa1 / lr * xa1 / lr + d3 / sr * d3 / sr - 1) < NERZERO6) Then
                    crossP(count).X = xa1
                    crossP(count).Y = d3
                    count = count + 1
                End If
            End If
        ElseIf (dd > NERZERO6) Then '/*  Ｘが２つの解を持つ場合 */
            xa(0) = xa1 + Math.Sqrt(dd) / 2.0#
            xa(1) = xa1 - Math.Sqrt(dd) / 2.0#
            k = 0
            Do
                If (Math.Abs(q1) > NERZERO6) Then
                    d3 = veAnsY1(xa(k), p1, q1, d1, d2)
                    '/*  たしかめ  */
                    If (Math.Abs(xa(k) / lr * xa(k) / lr + d3 / sr * d3 / sr - 1) < NERZERO6) Then
                        Try
                            crossP(count).X = xa(k)
                            crossP(count).Y = d3
                            count = count + 1
                        Catch ex As Exception
                            MsgBox("交点数： " & count)
                        End Try
                    End If
                End If
                k = k + 1
            Loop While (k <= 1)

        End If
        Return
    End Sub

    '/*  ----------------- 　ベツレル弧を解きその解を判定する - - */
    Friend Sub veBeirstKon2(ByVal dt As Double, ByVal et As Double, ByVal lr As Double _
            , ByVal sr As Double, ByVal p1 As Double, ByVal q1 As Double _
            , ByVal q2 As Double, ByVal d1 As Double, ByVal d2 As Double _
            , ByRef count As Integer, ByRef crossP() As Vector)
        '  	/*-------------------------------------------------------------------------*/
        Dim dd As Double
        ' Same as veBeirstKon, except that the divisor for y is q1 + q2·x, matching the xy term of
        ' the ellipse–ellipse equation. Roots where that divisor is near 0 are skipped.
        Dim xa() As Double = New Double(1) {}
        Dim xa1 As Double
        Dim d3 As Double
        Dim k As Integer

        '	/*  Ｘを求める  */
        If (Math.Abs(dt) < NERZERO6) Then
            dt = 0
        End If
        If (Math.Abs(et) < NERZERO6) Then
            et = 0
        End If

        dd = ((dt * dt) - (4 * et))

        '	/*  ２次方程式の解  */
        xa1 = -(dt / 2.0#)

        If (Math.Abs(dd) < NERZERO6) Then
            '/*  Ｘが１つの解を持つ場合 */
            If (Math.Abs(q1 + (q2 * xa1)) > NERZERO6) Then
                d3 = veAnsY1(xa1, p1, q1 + (q2 * xa1), d1, d2)
                If (Math.Abs(xa1 / lr * xa1 / lr + d3 / sr * d3 / sr - 1) < NERZERO6) Then
                    crossP(count).X = xa1
                    crossP(count).Y = d3
                    count = count + 1
                End If
            End If
        ElseIf (dd > NERZERO6) Then
            '/*  Ｘが２つの解を持つ場合 */
            xa(0) = xa1 + Math.Sqrt(dd) / 2.0#
            xa(1) = xa1 - Math.Sqrt(dd) / 2.0#
            k = 0
            Do
                If (Math.Abs(q1 + (q2 * xa(k))) > NERZERO6) Then
                    d3 = veAnsY1(xa(k), p1, q1 + (q2 * xa(k)), d1, d2)
                    '/*  たしかめ  */
                    If (Math.Abs(xa(k) / lr * xa(k) / lr + d3 / sr * d3 / sr - 1) < NERZERO6) Then
                        crossP(count).X = xa(k)
                        crossP(count).Y = d3
                        count = count + 1
                    End If
                End If
                k = k + 1
            Loop While (k <= 1)
        End If

        Return
    End Sub
    '/* ------------------------------------------------------------------*/
    Friend Function veAnsY1(ByVal xa As Double, ByVal p1 As Double _
        , ByVal q1 As Double, ByVal d1 As Double, ByVal d2 As Double) As Double
        ' Solves d1·x² + p1·x + q1·y + d2 = 0 for y. For the circle–ellipse case, veSetParam1
        ' builds this from the circle with the ellipse's y² substituted, so every true crossing
        ' satisfies it.
        Return ((((-d1 * xa) * xa) - (p1 * xa) - d2) / q1)
    End Function

    Friend Function veAnsDat(ByVal dat As Double, ByVal g1 As Double _
                , ByVal g2 As Double) As Double

        Dim c As Double

        '/* ====== 直線 Ｙ + (g1 / g2 *Ｘ ) = Ｙn − Ｘn * g1 / g2, */
        c = (1.0# - (dat / g2 * dat / g2))
        If (c < NERZERO4) Then
            c = 0
        End If

        Return (g1 * Math.Sqrt(c))

    End Function
    Friend Sub veSetData(ByVal j As Integer, ByVal dat As Double _
        , ByVal g1 As Double, ByVal g2 As Double, ByRef count As Integer _
        , ByRef crossP() As Vector)

        '	/*  真の交点である場合、交点座標をセットする '*/
        If (Math.Abs(dat) - g2 < NERZERO6) Then
            Select Case (j)
                Case 1
                    '/* Ｘがｘ軸 も しくは ｙ軸 の場合 */
                    crossP(count).X = veAnsDat(dat, g1, g2)
                    crossP(count).Y = dat
                    count = count + 1
                    crossP(count).X = -(crossP(count - 1).X)
                    crossP(count).Y = dat
                    count = count + 1
                Case 2
                    crossP(count).X = dat
                    crossP(count).Y = veAnsDat(dat, g1, g2)
                    count = count + 1
                    crossP(count).X = dat
                    crossP(count).Y = -(crossP(count - 1).Y)
                    count = count + 1
            End Select
        End If
        Return
    End Sub
    '	/* ---------------------------------------------------------------------- - */
    Friend Sub veSetParam1(ByVal sr As Double, ByVal lr As Double, ByVal x0 As Double,
        ByVal y0 As Double, ByVal rc As Double, ByRef p1 As Double, ByRef q1 As Double,
        ByRef d1 As Double, ByRef d2 As Double, ByRef ap() As Double)

        ' The circle is written x² + y² + p1·x + q1·y + c1 = 0 and the ellipse y² = sr² − a·x²,
        ' with a = (sr/lr)². Subtracting gives d1·x² + p1·x + q1·y + d2 = 0, with d1 = 1 − a and
        ' d2 = sr² + c1. Squaring q1·y and using the ellipse again gives a quartic in x, stored in
        ' ap divided by d1² so that ap(0) = 1.
        p1 = -2.0# * x0
        q1 = -2.0# * y0

        ' c1 is the circle's constant term, |centre|² − rc².
        Dim c1 As Double = ((x0 * x0) + (y0 * y0) - (rc * rc))
        Dim a As Double = sr / lr * sr / lr
        d1 = (1.0# - a)
        d2 = (sr * sr) + c1

        ap(0) = 1.0#
        ap(1) = ((2 * p1) / d1)
        ap(2) = 2 * d2 / d1 + p1 / d1 * p1 / d1 + a * q1 / d1 * q1 / d1
        ap(3) = ((((2 * p1) * d2) / d1) / d1)
        ap(4) = d2 / d1 * d2 / d1 - sr * sr / d1 * q1 * q1 / d1
        Return
    End Sub

    Friend Sub veSetParam2(ByVal earc1 As CMxEarc, ByVal earc2 As CMxEarc, ByVal x0 As Double, ByVal y0 As Double, ByVal rc As Double, ByRef ku As Integer, ByRef zp() As Double, ByRef t1 As Double, ByRef s1 As Double, ByRef r1 As Double, ByRef a0() As Double)


        Dim cos1 As Double
        Dim sin1 As Double
        Dim rx1 As Double
        Dim ry1 As Double
        Dim g1 As Double
        Dim g2 As Double
        Dim g3 As Double
        Dim g4 As Double

        Dim j As Integer

        ' Writes the second ellipse, with semi-axes g3 and g4, in the first one's frame as r0·x² +
        ' t1·xy + s0·y² + r1·x + s1·y + p0 = 0, using the offset (x0, y0) and the relative angle
        ' rc. Removing y² with the first ellipse (g1, g2) leaves zp(0)·x² + r1·x + zp(1) + y·(s1 +
        ' t1·x) = 0. zp(2) and zp(3) do the same elimination for x². Squaring and removing y²
        ' again gives the quartic in a0.
        g3 = earc2.m_dRl
        g4 = earc2.m_dRs
        g1 = earc1.m_dRl
        g2 = earc1.m_dRs
        '	/*---- ２楕円の傾きの誤差を修正する  ----*/
        cos1 = Math.Cos(rc)
        sin1 = Math.Sin(rc)
        '	/*---- ２楕円が傾いている時、純粋な回転にする ----*/
        If (Math.Abs(cos1) < NERZERO10) Then
            cos1 = 0
        ElseIf (Math.Abs(cos1 - 1.0#) < NERZERO10) Then
            cos1 = 1.0#
        ElseIf (Math.Abs(cos1 + 1.0#) < NERZERO10) Then
            cos1 = -1.0#
        End If
        '	/*---- ２楕円が傾いている時、純粋な回転にする ----*/
        If (Math.Abs(sin1) < NERZERO10) Then
            sin1 = 0
        ElseIf (Math.Abs(sin1 - 1.0#) < NERZERO10) Then
            sin1 = 1.0#
        ElseIf (Math.Abs(sin1 + 1.0#) < NERZERO10) Then
            sin1 = -1.0#
        End If
        rx1 = ((cos1 * x0) + (sin1 * y0))
        ry1 = ((sin1 * x0) - (cos1 * y0))

        Dim r0 As Double = (cos1 * cos1 / g3 / g3) + (sin1 * sin1 / g4 / g4)
        Dim s0 As Double = (sin1 * sin1 / g3 / g3) + (cos1 * cos1 / g4 / g4)
        r1 = -2.0# * ((((cos1 * rx1) / g3) / g3) + (((sin1 * ry1) / g4) / g4))
        s1 = 2.0# * ((((-sin1 * rx1) / g3) / g3) + (((cos1 * ry1) / g4) / g4))
        t1 = 2.0# * cos1 * sin1 * (1.0# / g3 / g3 - 1.0# / g4 / g4)
        Dim p0 As Double = ((rx1 * rx1 / g3) / g3) + (((ry1 * ry1) / g4) / g4) - 1.0#
        Dim g_one_over_G1_2 As Double '/* 1/(G1*G1) */
        Dim g_one_over_G2_2 As Double ' /* 1/(G2*G2) */
        g_one_over_G1_2 = (1.0# / g1 / g1)
        g_one_over_G2_2 = (1.0# / g2 / g2)
        zp(0) = r0 - ((g_one_over_G1_2 / g_one_over_G2_2) * s0)
        zp(1) = (s0 / g_one_over_G2_2) + p0
        zp(2) = s0 - ((g_one_over_G2_2 / g_one_over_G1_2) * r0)
        zp(3) = (r0 / g_one_over_G1_2) + p0

        ' Every step tests a0(0), so ku becomes 4 when the leading coefficient exceeds NERZERO12.
        ' Otherwise each coefficient lands in slot 0 and ku ends at 0, which makes veBeirstow2 add
        ' nothing.
        ku = 0
        a0(ku) = (zp(0) * zp(0)) + g_one_over_G1_2 / g_one_over_G2_2 * t1 * t1

        If (Math.Abs(a0(0)) > NERZERO12) Then ku = ku + 1


        a0(ku) = 2.0# * ((r1 * zp(0)) + g_one_over_G1_2 / g_one_over_G2_2 * s1 * t1)
        If (Math.Abs(a0(0)) > NERZERO12) Then ku = ku + 1


        a0(ku) = (r1 * r1) + g_one_over_G1_2 / g_one_over_G2_2 * s1 * s1 - t1 * t1 / g_one_over_G2_2 + 2.0# * zp(0) * zp(1)

        If (Math.Abs(a0(0)) > NERZERO12) Then ku = ku + 1


        a0(ku) = 2.0# * ((r1 * zp(1)) - (s1 * t1 / g_one_over_G2_2))

        If (Math.Abs(a0(0)) > NERZERO12) Then ku = ku + 1

        a0(ku) = (zp(1) * zp(1)) - (s1 * s1 / g_one_over_G2_2)
        If (Math.Abs(a0(0)) < NERZERO12) Then
            ku = 0
            Return
        End If

        ' The remaining coefficients are divided by the leading one, and those below NERZERO10 are
        ' set to 0.
        For j = 1 To ku
            a0(j) = (a0(j) / a0(0))
            If (Math.Abs(a0(j)) < NERZERO10) Then
                a0(j) = 0.0#
            End If
        Next

        a0(0) = 1.0#

        Return
    End Sub


    Friend Sub veOnEarc(ByVal earc1 As CMxEarc, ByRef count As Integer, ByRef crossP() As Vector)

        ' Keeps, in order, the points whose angle about the centre, measured from the span start
        ' bg, does not exceed that of the end ed, and compacts them to the front with count
        ' updated. bg and ed are taken from m_vt0 and m_vt1 in the order set by m_nFlag, so every
        ' span is measured the same way round. An angle of exactly PIM2 counts as 0, the start
        ' itself.
        Dim i As Integer
        Dim rd2 As Double
        Dim wcnt As Integer
        Dim bg As Vector
        Dim ed As Vector
        Dim cg As Double

        wcnt = 0
        '  	/*-- ベクトルの始点と終点を求める --*/
        If (earc1.m_nFlag = 1) Then
            bg = earc1.m_vt0
        Else
            bg = earc1.m_vt1
        End If

        If (earc1.m_nFlag = 1) Then
            ed = earc1.m_vt1
        Else
            ed = earc1.m_vt0
        End If
        '  	/*-- 中心座標値と始点終点 ベクトル2本のなす角 --*/
        If (count <> 0) Then
            rd2 = _kVecCalcAngle3P(earc1.m_vtc, bg, ed)
            For i = 0 To count - 1
                '  		/*-- 交点ベクトルと中心座標値、始点ベクトル 
                '					　  ２本のベクトルのなす角 --*/
                cg = _kVecCalcAngle3P(earc1.m_vtc, bg, crossP(i))
                If (cg = PIM2) Then
                    cg = 0
                End If

                If (cg <= rd2) Then
                    crossP(wcnt) = crossP(i)
                    wcnt = wcnt + 1
                End If
            Next
            count = wcnt
        End If
        Return
    End Sub
    Friend Sub veOnArc(ByVal arc1 As CMxArc, ByRef count As Integer, ByRef crossP() As Vector)

        ' Circular-arc version of veOnEarc, with the same span test and in-place compaction.
        Dim i As Integer
        Dim rd2 As Double
        Dim wcnt As Integer
        Dim bg As Vector
        Dim ed As Vector
        Dim cg As Double


        wcnt = 0

        If (arc1.m_nFlag = 1) Then
            bg = arc1.m_vt0
        Else
            bg = arc1.m_vt1
        End If

        If (arc1.m_nFlag = 1) Then
            ed = arc1.m_vt1
        Else
            ed = arc1.m_vt0
        End If

        If (count <> 0) Then
            rd2 = _kVecCalcAngle3P(arc1.m_vtc, bg, ed)

            For i = 0 To count - 1
                cg = _kVecCalcAngle3P(arc1.m_vtc, bg, crossP(i))
                If (cg = PIM2) Then
                    cg = 0
                End If
                If (cg <= rd2) Then
                    crossP(wcnt) = crossP(i)
                    wcnt = wcnt + 1
                End If
            Next
            count = wcnt
        End If

        Return

    End Sub

    '/* ------------------------------------------------------------------*/
    Friend Sub veBeirstow2(ByVal earc1 As CMxEarc, ByVal earc2 As CMxEarc, ByRef count As Integer, ByRef crossP() As Vector, ByRef ret As Integer)

        ' Finds where two full ellipses meet. When ret is nonzero, the second centre is first
        ' shifted by one hundredth of its minor radius, so the two ellipses no longer share a
        ' centre. The second ellipse is expressed in the first one's frame, and veSetParam2 builds
        ' its equations. A form with no y terms is solved as a quadratic, and the general case
        ' goes through the veCalcBeirst iteration and veBeirstKon2. The results are scaled back
        ' and mapped to world coordinates.
        Dim iu As Integer
        Dim iw As Integer
        Dim cnt As Integer
        Dim collem() As Vector = New Vector(3) {}

        '  	/*-------------------------------------------------------------------------*/
        Dim i As Integer
        Dim j As Integer
        Dim r1 As Double
        Dim ll As Double
        Dim mm As Double
        Dim wdp() As Double = New Double(6) {}
        Dim wpk() As Double = New Double(6) {}
        Dim wp1() As Double = New Double(6) {}
        Dim alpk As Double = 1.0#
        Dim betk As Double = 1.0#
        Dim zp() As Double = New Double(3) {}
        Dim t1 As Double
        Dim s1 As Double
        Dim xa1() As Double = New Double(1) {}
        Dim xa2() As Double = New Double(1) {}

        Dim dwa As Double
        Dim bb As Double
        Dim surad As Double
        Dim rx As Double
        Dim thetha As Double
        Dim sthta As Double
        Dim cthta As Double
        Dim rml As Double
        Dim rms As Double
        Dim res As Vector
        Dim rc As Double
        Dim wE1 As CMxEarc
        Dim wE2 As CMxEarc
        Dim kmm As Double
        Dim wpt As Vector

        wE1 = earc1
        wE2 = earc2
        ' The larger minor radius is brought into the range 10 to 100 by repeated factors of 0.1
        ' or 10. The radii change here and the centre offset below, and cnt counts the steps so
        ' they can be undone. Example: 2500 takes two steps, to 25.
        If earc1.m_dRs >= earc2.m_dRs Then rms = earc1.m_dRs Else rms = earc2.m_dRs
        If ((rms > 100.0) Or (rms < 10)) Then
            If rms > 100.0 Then
                kmm = 0.1
                iw = 0
            Else
                kmm = 10.0
                iw = 1
            End If
            Do
                cnt += 1
                earc1.m_dRl *= kmm
                earc1.m_dRs *= kmm
                earc2.m_dRl *= kmm
                earc2.m_dRs *= kmm

                rms = rms * kmm
                If ((rms < 100.0) And iw = 0) Or ((rms > 10) And iw <> 0) Then Exit Do
            Loop
            ' Both branches shift by one hundredth of the unscaled minor radius; here it is read
            ' from the unscaled copy wE2.
            If (ret <> 0) Then earc2.m_vtc.X += wE2.m_dRs / 100.0
        Else
            If (ret <> 0) Then earc2.m_vtc.X += earc2.m_dRs / 100.0
        End If

        ' The first ellipse's tilt is used to bring the second centre into its frame here and to
        ' bring the results back out at the end.
        sthta = Math.Sin(earc1.m_dAngle)
        cthta = Math.Cos(earc1.m_dAngle)
        '/*-- 直交座標値 -> 楕円座標 --*/
        kVecCalcEarcAxisRot(earc2.m_vtc, wpt, earc1.m_vtc, sthta, cthta)

        ll = wpt.X
        mm = wpt.Y
        ' The centre offset is scaled by the same factor as the radii, so the equations describe
        ' the whole figure resized.
        For iu = 0 To cnt - 1
            ll *= kmm
            mm *= kmm
        Next
        rml = earc1.m_dRl
        rms = earc1.m_dRs
        thetha = earc2.m_dAngle - earc1.m_dAngle
        If (thetha > Math.PI) Then thetha -= PIM2
        Call veSetParam2(earc1, earc2, ll, mm, thetha, iw, zp, t1, s1, r1, wdp)

        ' iw now holds the ku count from veSetParam2, and 0 means no usable quartic.
        If (iw <> 0) Then
            ' With no xy and no y term, the second ellipse is symmetric about the first's X axis.
            ' x comes from zp(0)·x² + r1·x + zp(1) = 0, and each x gives (x, ±(rms/rml)·√(rml² −
            ' x²)) on the first ellipse. x values beyond Max(rml, rms) are skipped.
            If (Math.Abs(t1) < NERZERO6) And (Math.Abs(s1) < NERZERO6) Then
                If (Math.Abs(zp(0)) < NERZERO6) Then
                    '/*---- Ｘについての１次方程式の解を求める  ----*/
                    iu = 1
                    If (Math.Abs(r1) > NERZERO6) Then
                        xa1(0) = -(zp(1) / r1)
                    Else
                        iu = 0
                    End If
                Else
                    '/*---- ２次方程式の判定 ----*/
                    dwa = ((r1 * r1) - (4.0# * zp(0) * zp(1)))
                    bb = -(r1 / 2.0#) / zp(0)
                    iu = 0
                    If (Math.Abs(dwa) < NERZERO6) Then
                        iu = 1 '	/* １次の解 */
                        xa1(0) = bb
                    ElseIf (dwa > NERZERO6) Then
                        iu = 2 '	/* ２次の解 */
                        rc = Math.Sqrt(dwa)
                        xa1(0) = bb + ((rc / 2.0#) / zp(0))
                        xa1(1) = bb - ((rc / 2.0#) / zp(0))
                    End If
                End If
                For i = 0 To iu - 1
                    If Math.Abs(xa1(i)) <= Max(rml, rms) Then
                        crossP(count).X = xa1(i)
                        crossP(count).Y = rms / rml * Math.Sqrt((rml + xa1(i)) * (rml - xa1(i)))
                        count = count + 1
                        crossP(count).X = xa1(i)
                        crossP(count).Y = -(crossP(count - 1).Y)
                        count = count + 1
                    End If
                Next

            ElseIf ((Math.Abs(r1) < NERZERO6) And (Math.Abs(s1) < NERZERO6) And (Math.Abs(t1) < NERZERO6) And iw Mod 2 = 0) Then
                If (Math.Abs(zp(2)) < NERZERO6) Then
                    iu = 0
                Else
                    dwa = ((s1 * s1) - (4.0# * zp(2) * zp(3)))
                    bb = (-s1 / 2.0#) / zp(2)
                    iu = 0
                    If (Math.Abs(dwa) < NERZERO6) Then
                        iu = 1
                        xa2(0) = bb
                    ElseIf (dwa > NERZERO6) Then
                        iu = 2
                        rc = Math.Sqrt(dwa)
                        xa2(0) = bb + ((rc / 2.0#) / zp(2))
                        xa2(1) = bb - ((rc / 2.0#) / zp(2))
                    End If
                    For i = 0 To iu - 1
                        If xa2(i) <= Max(rml, rms) Then
                            crossP(count).X = rml / rms * Math.Sqrt((rms + xa2(i)) * (rms - xa2(i)))
                            crossP(count).Y = xa2(i)
                            count = count + 1
                            crossP(count).X = -(crossP(count).X)
                            crossP(count).Y = xa2(i)
                            count = count + 1
                        End If
                    Next

                End If

            ElseIf (iw = 2) Then
                Call veBeirstKon2(wdp(1), wdp(2), rml, rms, r1, s1, t1, zp(0), zp(1), count, crossP)
            Else
                iu = 0
                ' General case: up to 200 passes of veCalcBeirst on the normalised quartic wdp.
                ' The factors x² + alpk·x + betk and, when iw is 4, x² + wpk(1)·x + wpk(2) are
                ' then solved by veBeirstKon2.
                For iu = 0 To 199
                    Call veCalcBeirst(wdp, wpk, wp1, alpk, betk, surad, rx)
                    dwa = (Math.Abs(surad) + Math.Abs(rx))
                    If (dwa < NERZERO6) Then Exit For
                Next
                If (dwa < NERZERO6) Then
                    Call veBeirstKon2(alpk, betk, rml, rms, r1, s1, t1, zp(0), zp(1), count, crossP)
                    If (iw = 4) Then
                        Call veBeirstKon2(wpk(1), wpk(2), rml, rms, r1, s1, t1, zp(0), zp(1), count, crossP)
                    ElseIf (iw = 3) AndAlso (Math.Abs(wpk(0)) > 0.002) AndAlso (Math.Abs(-wpk(1) / wpk(0)) < rml + 0.002) Then
                        crossP(count).X = -wpk(1) / wpk(0)
                        If (Math.Abs(s1 + t1 * crossP(count).X) > NERZERO6) Then
                            crossP(count).Y = veAnsY1(crossP(count).X, r1, s1 + t1 * crossP(count).X, zp(0), zp(1))
                            count = count + 1
                        End If
                    End If
                End If
            End If

            '  	/*-- 楕円座標 -> 直交座標値 --*/
            For iu = 0 To cnt - 1
                ' Undoes the scaling by dividing cnt times by kmm, and restores earc1 from wE1
                ' with its original radii and centre.
                For i = 0 To count - 1
                    crossP(i).X /= kmm
                    crossP(i).Y /= kmm
                Next
                earc1 = wE1
            Next

            ' Each point is mapped back from the first ellipse's frame to world coordinates about
            ' earc1's centre.
            For i = 0 To count - 1
                res = crossP(i)
                kVecCalcEarcAxisOrg(res, crossP(i), earc1.m_vtc, sthta, cthta)
            Next

            ' After the shift, the points belong to the shifted ellipse. Each one is pulled onto
            ' the original pair by veCrossEarc, and only those that converge are kept, in order.
            If (count <> 0 And ret <> 0) Then
                j = 0
                For i = 0 To count - 1
                    collem(i) = crossP(i)
                    Dim pk As New CMxEnt
                    pk.Earc = earc1
                    pk.ckType = 5
                    Dim pl As New CMxEnt
                    pl.Earc = wE2
                    pl.ckType = 5
                    If (veCrossEarc(pk, pl, collem(i))) Then

                        crossP(j) = collem(i)
                        j += 1
                    End If
                Next
                count = j
            End If
        End If
    End Sub

    Public Function veCrossEarc(ByVal pEnt1 As CMxEnt, ByVal pEnt2 As CMxEnt, ByRef crossP As Vector) As Boolean
        ' Moves crossP onto a point lying on both ellipse entities and returns True on success. A
        ' circle among the two is first handed to veCalcCirLeng, and each ellipse's four axis
        ' vertices are tried as direct answers. Otherwise each pass finds the nearest point on
        ' each ellipse, draws the tangent there, and moves to where the two tangents cross. After
        ' ELIMIT passes it returns False and leaves crossP as passed in.
        Dim i As Integer
        Dim k As Integer
        Dim work_sm As Double
        Dim work_lG As Double
        Dim rc As Double
        Dim rs As Double
        Dim ap As Double
        Dim xy As Double
        Dim icnt As Integer = 0
        Dim trn As Double
        Dim trs As Double
        Dim thta As Double
        Dim nk() As Double = New Double(1) {}
        Dim nu() As Double = New Double(1) {}
        Dim drcp As Vector
        Dim dsp() As Vector = New Vector(1) {}
        Dim vp() As Vector = New Vector(1) {}
        Dim crsp() As Vector = New Vector(3) {}
        Dim pe(1) As CMxEnt
        Dim vc1 As Vector
        Dim vp1 As Vector
        Dim vs1 As Vector
        Dim vs2 As Vector
        Dim vp2 As Vector
        pe(0) = pEnt1
        pe(1) = pEnt2
        ' drcp is the working point; crossP is written only when a result is returned.
        drcp = crossP


        '/*---- ２ディメンジョンの時の楕円上交点  ----*/
        For k = 0 To 1
            _kGetElpsData(pe(k), vc1, vs1, vs2, rc, rs, thta)
            ' A circle (rc = rs within NERZERO10) is handled by veCalcCirLeng against the other
            ' entity, and its point is taken as soon as that succeeds.
            If Math.Abs(rc - rs) < NERZERO10 Then
                If veCalcCirLeng(pe(1 - k), vc1, rc, drcp) Then

                    crossP = drcp ' //** crossP へのセット先
                    Return True
                End If
            End If
            ' The vertices in the ellipse's own frame are (rc,0), (0,rs), (−rc,0) and (0,−rs).
            ' kVecCalcEarcAxisOrg places each one in world coordinates.
            crsp(0).X = rc
            crsp(0).Y = 0.0#
            crsp(1).X = 0.0#
            crsp(1).Y = rs
            crsp(2).X = -rc
            crsp(2).Y = 0.0#
            crsp(3).X = 0.0#
            crsp(3).Y = -rs
            trn = Math.Sin(thta)
            trs = Math.Cos(thta)
            For i = 0 To 3
                kVecCalcEarcAxisOrg(crsp(i), drcp, vc1, trn, trs)
                kVecCalcDistNear(pe(1 - k), drcp, drcp, vp1, work_lG)
                ' A vertex whose nearest point on the other ellipse is itself lies on it. It is
                ' accepted unless the other ellipse's far point lies, seen from the vertex, on the
                ' same side as this ellipse's centre, meaning a positive inner product. In that
                ' case the vertex checks stop and the iteration starts.
                If Math.Abs(vp1.X - drcp.X) < NERZERO6 And Math.Abs(vp1.Y - drcp.Y) < NERZERO6 Then
                    kVecCalcDistFar(pe(1 - k), drcp, drcp, vp2, work_lG)

                    dsp(0) = _kVecCalcSubVec(vp2, drcp)
                    dsp(1) = _kVecCalcSubVec(vc1, drcp)
                    If (kVecCalcInnPrd(dsp(0), dsp(1))) > NERZERO6 Then
                        GoTo BPN10
                    End If
                    crossP = drcp
                    Return True
                End If
            Next
        Next
BPN10:
        '/*	要素からの平面上最近傍点  */
        drcp = crossP
        ' The iteration starts from the input point: vp holds the nearest points on each ellipse
        ' and nk the distances to them.
        For i = 0 To 1
            kVecCalcDistNear(pe(i), drcp, drcp, vp(i), nk(i))
        Next

        '/*---- ３ディメンジョンでの楕円上の交点  ----*/
        Do
            For i = 0 To 1
                rc = work_sm
                rs = xy
                thta = ap
                trn = nu(0)
                trs = nu(1)
                _kGetElpsData(pe(i), crsp(0), crsp(1), crsp(2), rc, rs, thta)

                trn = Math.Sin(thta)
                trs = Math.Cos(thta)
                kVecCalcEarcAxisRot(vp(i), dsp(i), crsp(0), trn, trs)

                ' A second point on the tangent at the nearest point (x0, y0), in the ellipse
                ' frame, from x·x0/rc² + y·y0/rs² = 1. With x0 or y0 near 0 the tangent is
                ' axis-parallel, and a corner point (±rc, ±rs) on it is used; otherwise x = x0 +
                ' 10. Example: rc = 2, rs = 1 and (1.414, 0.707) give (11.414, −4.293).
                If Math.Abs(dsp(i).X) < NERZERO6 Then
                    vs1.X = rc
                    If (dsp(i).Y > 0.0#) Then
                        vs1.Y = rs
                    Else
                        vs1.Y = -rs
                    End If
                ElseIf (Math.Abs(dsp(i).Y) < NERZERO6) Then
                    vs1.Y = rs
                    If (dsp(i).X > 0.0#) Then
                        vs1.X = rc
                    Else
                        vs1.X = -rc
                    End If
                Else
                    vs1.X = (dsp(i).X + 10.0#)
                    vs1.Y = rs / rc * rs / rc * (rc * rc - vs1.X * dsp(i).X) / dsp(i).Y
                End If
                kVecCalcEarcAxisOrg(vs1, dsp(i), crsp(0), trn, trs)
            Next

            vs1 = drcp
            ' The crossing of the two tangents becomes the next estimate. If the tangents are
            ' parallel, the point instead jumps onto ellipse 1 when it already lies on ellipse 0,
            ' and onto ellipse 0 otherwise.
            If Not kVecCalcCrossLinLinPnt(vp(0), dsp(0), vp(1), dsp(1), vs1) Then

                If (nk(0) + nk(1)) < NERZERO6 Then

                    crossP = drcp
                    Return False
                End If
                If (nk(0) < NERZERO6) Then
                    i = 1
                Else
                    i = 0
                End If
                vs1 = _kVecCalcSubVec(vp(i), drcp)
                drcp = _kVecCalcAddVec(drcp, vs1)

                For i = 0 To 1
                    kVecCalcDistNear(pe(i), drcp, vp(i), vs2, nk(i))
                    vp(i) = vs2
                Next

            Else

                drcp = vs1
                For i = 0 To 1
                    kVecCalcDistNear(pe(i), drcp, vp(i), vs2, nk(i))
                    vp(i) = vs2
                Next
                ' The process has converged when the summed distances to the two ellipses fall
                ' below NERZERO6.
                If ((nk(0) + nk(1)) < NERZERO6) Then

                    crossP = drcp
                    Return True
                End If
            End If
            ' icnt counts the passes, and the loop gives up after ELIMIT of them.
            icnt += 1
        Loop While icnt < ELIMIT

        Return False
    End Function
End Class
