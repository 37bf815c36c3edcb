''' <summary>
''' Two-dimensional geometry helpers for drafting entities: vector arithmetic, line intersection,
''' perpendicular feet, circles through three points, through two points with a radius, or tangent
''' to two lines, nearest and farthest points on circles, a line tangent to two entities, and angle
''' measurement. Geometry travels in the Vector, Line, Circ, Arc and entity structures, and
''' entity.EntMode decides which member a routine reads. Public routines report success as a Boolean
''' or a code and write their results through ByRef parameters, which are meaningful only when the
''' call reports success. CalcLine2Tan has the deepest path: it calls the near and far projection
''' helpers repeatedly and, when that loop fails, falls back to fgCalcCommonPt with its
''' frame-rotation and polar-line helpers. All near-zero and near-equal decisions share the TOO_SML
''' tolerance.
''' </summary>
Module calc2
    ''' <summary>
    ''' Plain 2D value type; it is passed ByRef everywhere, so when a callee writes to an output
    ''' Vector, the write lands in the caller's variable.
    ''' </summary>
    Public Structure Vector
        Dim x As Double
        Dim y As Double
    End Structure
    Public Structure Line
        Dim p1 As Vector
        Dim p2 As Vector
    End Structure

    Public Structure Circ
        Dim cp As Vector       '円の中心
        Dim r As Double           '半径
    End Structure

    Public Structure Arc
        Dim cp As Vector     '円弧の中心
        Dim sp As Vector     '円弧の開始点
        Dim ep As Vector     '円弧の終了点
        Dim r As Double           '半径
        ''' <summary>
        ''' fgGetElpsData swaps sp and ep whenever flag is not 1, so any value other than 1 is
        ''' handled as clockwise.
        ''' </summary>
        Dim flag As Short		 '反時計回りか時計回りかのフラグ
        '                               flag = 1  は反時計回りを表し、flag = 0 は時計回りを表す
    End Structure

    ''' <summary>
    ''' Tagged union: EntMode tells which of EntLine, EntCirc or EntArc holds the data. The Select
    ''' Case blocks in this module read 1 as a line, 3 as a circle and 4 as an arc, and other values
    ''' fall through without setting outputs.
    ''' </summary>
    Public Structure entity
        Dim EntMode As Short          '要素の種別
        Dim EntLine As Line
        Dim EntCirc As Circ
        Dim EntArc As Arc
    End Structure

    ''' <summary>
    ''' Shared tolerance for every near-zero and near-equal test below; it is an absolute threshold
    ''' compared per scalar or per coordinate, not scaled to the size of the values.
    ''' </summary>
    Public Const TOO_SML = 0.000001 ' <　ゼロとみなす数値
    Public Const NERZERO = 0
    ''' <summary>
    ''' Lever length that CalcLine2Tan uses to place probe points 1000 chord lengths off to the
    ''' side, so that projecting a probe onto a circle lands close to where a tangent parallel to
    ''' the chord touches.
    ''' </summary>
    Public Const LBIGU = 1000.0
    ''' <summary>
    ''' Once this many refinement passes run without settling, CalcLine2Tan hands over to the
    ''' common-point fallback.
    ''' </summary>
    Public Const RT_LIMIT As Short = 20         ' 繰り返し回数の上限(元78/12/05)

    '------------------------------------------------------------------------------------------------------------------------
    '                                   VECTOR COMPUTING SUBROUTINE
    '------------------------------------------------------------------------------------------------------------------------


    '------------------------------------------------------------------------------------------------------------------------
    Private Function mdsVclcSubVec(ByRef v1 As Vector, ByRef v2 As Vector) As Vector
        ' 内容： ベクトルの減算 v1 - v2
        ' 戻り値：減算の結果
        '-------------------------------------------------------------------------------------------------------------------------
        Dim v3 As Vector
        v3.x = v1.x - v2.x
        v3.y = v1.y - v2.y
        mdsVclcSubVec = v3
    End Function
    Public Function mdsVclcAddVec(ByRef v1 As Vector, ByRef v2 As Vector) As Vector
        ' 内容： ベクトルの加算 v2 + v1
        ' 戻り値： 加算の結果
        ' Version:2.0
        Dim v3 As Vector
        v3.x = v1.x + v2.x
        v3.y = v1.y + v2.y
        mdsVclcAddVec = v3
    End Function
    ''' <summary>
    ''' Z component of the 3D cross product. It is positive when v2 turns counterclockwise from v1,
    ''' e.g. (1,0)×(0,1) = 1, and zero for parallel vectors; circle3P uses its sign to accept only
    ''' counterclockwise point orders.
    ''' </summary>
    Public Function sysVclcCalcExtPrd(ByRef v1 As Vector, ByRef v2 As Vector) As Double
        ' 内容：ベクトルの外積
        ' 戻り値：ベクトルの外積
        ' Version:2.0
        sysVclcCalcExtPrd = v1.x * v2.y - v1.y * v2.x
    End Function
    ''' <summary>
    ''' Negative when the vectors point more than 90° apart; sysVclcCross2Lin uses that to tell
    ''' whether two collinear segments leave a shared endpoint in opposite directions.
    ''' </summary>
    Public Function sysVclcCalcInnPrd(ByRef v1 As Vector, ByRef v2 As Vector) As Double
        ' 内容：ベクトルの内積
        ' 戻り値： ベクトルの内積
        ' Version:2.0
        sysVclcCalcInnPrd = v1.x * v2.x + v1.y * v2.y
    End Function
    Public Function mdsVclcVecLeng(ByRef v As Vector) As Double
        ' 内容：ベクトルの長さ
        ' 戻り値： ベクトルの長さ
        ' Version:2.0
        mdsVclcVecLeng = Math.Sqrt(v.x * v.x + v.y * v.y)
    End Function
    Private Function mdsVclcMulVec(ByRef ratio As Double, ByRef v As Vector) As Vector
        '	内容：	ベクトルの定数倍	
        Dim v2 As Vector
        v2.x = ratio * v.x
        v2.y = ratio * v.y
        mdsVclcMulVec = v2
    End Function
    Private Function mdsVclcUnitVec(ByRef v As Vector) As Vector
        ' 内容：ベクトルのイクスパンド
        ' 戻り値：イクスパンドされた値
        ' Version:2.0
        Dim len As Double
        len = mdsVclcVecLeng(v)
        ' A near-zero vector has no direction, so (1,0) is returned instead of dividing by almost
        ' zero; callers get a unit-length vector in every case.
        If Math.Abs(len) < TOO_SML Then
            ' ベクトルの長さがほぼ０ならば単位ベクトル(1.0, 0.0)を設定する
            mdsVclcUnitVec.x = 1.0
            mdsVclcUnitVec.y = 0
        ElseIf True Then
            '	長さが有勢なベクトル場合
            ' ベクトルの長さで割る
            mdsVclcUnitVec.x = v.x / len
            mdsVclcUnitVec.y = v.y / len
        End If

    End Function
    Public Function mdsVclcRotVec(ByRef t As Double, ByRef v As Vector) As Vector
        '	内容：二次元平面でのベクトルの回転
        '	入力：回転したい角度（ラジアン）	t，入力ベクトル	v
        '	output：Vector	回転されたベクトル
        Dim s As Double
        Dim c As Double
        Dim rvec As Vector
        '+
        '   角度をチェックして回転する
        '-
        If Math.Abs(t - 1.570796326795) < TOO_SML Then
            rvec.x = -v.y
            rvec.y = v.x
        ElseIf Math.Abs(t + 1.570796326795) < TOO_SML Then
            rvec.x = v.y
            rvec.y = -v.x
        Else
            ' General case: the standard rotation matrix, counterclockwise for positive t.
            s = Math.Sin(t)
            c = Math.Cos(t)
            rvec.x = c * v.x - s * v.y
            rvec.y = s * v.x + c * v.y
        End If
        mdsVclcRotVec = rvec
    End Function

    '--------------------------------------------------------------------------------------------
    '                              POINT - LINE OPERATION
    '--------------------------------------------------------------------------------------------
    Public Function ChkPointOnLine(ByRef p1 As Vector, ByRef p2 As Vector, ByRef cp As Vector) As Boolean
        '機能： 与えられた点が線分の上にあるか
        '                入力： p1: 線分の始点
        '                      p2: 線分の終点
        '                      cp: 点
        '             出力: bln:判定許可フラグ
        If ((p1.x - cp.x) * (p2.x - cp.x) <= TOO_SML And (p1.y - cp.y) * (p2.y - cp.y) <= TOO_SML) Then
            Return True
        Else
            Return False
        End If
    End Function


    '****************************************************************************************'
    '*                      CIRCLE OPERATION AND INTERSECTION POINT COMPUTING                *'
    '****************************************************************************************'
    '  日付：	86/10/29
    '  Version:2.0
    '---------------------------------------------------------------------------------------'



    '----------------------------------------------------------------------------------'
    '       通る３点が与えられる場合、円の中心と半径を計算する関数群                '
    '----------------------------------------------------------------------------------'
    Private Function circle3P(ByRef p1 As Vector, ByRef p2 As Vector, ByRef p3 As Vector, _
     ByRef cp As Vector, ByRef rad As Double) As Boolean
        ' 内容： 通る３点	が与えられる場合、円の中心と半径を計算する
        '        p1,p2,p3, cp,radは出力である
        '   戻り値,エラー有り場合はcircle3P=0,無し場合はcircle3P=1	
        '   Version:2.0

        '変数定義
        Dim v1 As Vector
        Dim v2 As Vector


        ' p1とp2を通る線が作成できないか
        ' where,area =  (p3 - p2)^(p1 - p2)

        '  area<TOOSML ならば、p1,p2,p3で三角形を作成できませんから、
        '  関数終了
        v1 = mdsVclcSubVec(p2, p1)
        v2 = mdsVclcSubVec(p3, p1)
        Dim area As Double = sysVclcCalcExtPrd(v1, v2)
        If area < TOO_SML Then
            circle3P = False
        Else
            Dim a1 As Double = 0.5 / area

            'p1とp2を通る垂直二等分線の係数
            Dim ln1 As Double = v1.x * v1.x + v1.y * v1.y
            Dim ln2 As Double = v2.x * v2.x + v2.y * v2.y
            '  p2とp3を通る垂直二等分線の係数を計算和、線の交点が円心
            '  係数aを計算したとき、垂直二等分線の法線ベクトル（i,jのパラメータ方程式）を考慮する
            cp.x = a1 * (ln1 * v2.y - ln2 * v1.y)
            cp.y = a1 * (v1.x * ln2 - v2.x * ln1)
            ' c is still relative to p1, and p1 lies on the circle, so its length is the radius.
            rad = mdsVclcVecLeng(cp)
            If rad < TOO_SML Then
                circle3P = False
            End If
            cp = mdsVclcAddVec(cp, p1)
            circle3P = True
        End If
    End Function  '         Circle3p'
    Public Function CalcCirc3Pts(ByRef p1 As Vector, ByRef p2 As Vector, ByRef p3 As Vector,
  ByRef cp As Vector, ByRef rad As Double) As Boolean
        '=========================================================================================
        '機能 :  3点を通る円の中心座標と半径を求める
        '
        '入力 : p1, p2, p3  : 3点の座標
        '
        '出力 : cp      : 円の中心座標
        '       rad     : 半径
        '-----------------------------------------------------------------------------------------
        Dim retval As Boolean
        Dim p(0 To 10) As Vector       ' 全ての形が扱える様にする（2*3形が決まらない）
        Dim q(0 To 10) As Vector       ' 全ての形が扱える様にする（2*3形が決まらない）
        Dim u(0 To 10) As Vector       ' 全ての形が扱える様にする（2*3形が決まらない）
        Dim i As Short
        '  全ての３点を通る円が求められるとは限らない。
        '  ３点とすべての順序を入れ替えて計算を行ってみる。
        p(0) = p1 : q(0) = p2 : u(0) = p3
        p(1) = p1 : q(1) = p3 : u(1) = p2

        p(2) = p2 : q(2) = p1 : u(2) = p3
        p(3) = p2 : q(3) = p3 : u(3) = p1

        p(4) = p3 : q(4) = p1 : u(4) = p2
        p(5) = p3 : q(5) = p2 : u(5) = p1
        i = 0
        ' Stops at the first order circle3P accepts; i runs from 0 to 5.
        Do
            retval = circle3P(p(i), q(i), u(i), cp, rad)
            '   質問： もし sys xxxx 関数がエラーを返さないとき、 出力パラメータは安定してますか？
            If retval Then
                ' エラーが返らず、出力パラメータは値を持つことが保証される
                Exit Do
            End If
            i += 1
        Loop Until i > 5   ' 全ての順序を調べても答えがない場合、

        ' retval holds the outcome of the last try, so it is True only when some order succeeded.
        If retval Then
            Return True

        Else
            Return False
        End If

    End Function

    '----------------------------------------------------------------------------------'
    '       通る２点と半径が与えられる場合、その円を計算する関数群                  '
    '        radiusは既知				'
    '----------------------------------------------------------------------------------'
    Private Function circle2p(ByRef p1 As Vector, ByRef p2 As Vector, ByRef cp As Vector, ByRef rad As Double) As Boolean
        ' 機能：通る２点と半径が与えられる場合、その円を計算する
        '	p1,p2 は入力		cp,radは出力
        '	Version:2.0				'
        Dim v As Vector
        Dim vc As Vector
        Dim len2 As Double
        Dim len As Double
        Dim dst As Double

        ' v is half the chord, i.e. the midpoint of p1 and p2 measured from p1; coincident points
        ' give no chord and fail.
        v = mdsVclcSubVec(p2, p1)
        v = mdsVclcMulVec(0.5, v)
        len2 = v.x * v.x + v.y * v.y

        If len2 < TOO_SML Then
            Return False
        End If

        ' By Pythagoras, rad² minus the squared half chord is the squared distance from the
        ' midpoint to the center. A negative value means the radius is shorter than half the chord
        ' and no circle exists; zero puts the center on the midpoint.
        len = rad * rad - len2

        If (len < 0) Then
            Return False
        End If

        len = Math.Sqrt(len)
        dst = 1.570796326795	' 90.0 DEG in rad
        ' The center is offset from the midpoint along the half chord turned 90° counterclockwise,
        ' so it lies left of the p1→p2 direction. For p1=(0,0), p2=(2,0), rad=√2: v=(1,0), len=1,
        ' vc=(0,1), cp=(1,1). rad is only read, never written.
        vc = mdsVclcRotVec(dst, v)
        vc = mdsVclcUnitVec(vc)
        vc = mdsVclcMulVec(len, vc)
        v = mdsVclcAddVec(v, vc)
        cp = mdsVclcAddVec(v, p1)
        Return True
    End Function

    ''' <summary>
    ''' Passes the points to circle2p in reverse order, so the center is placed to the right of the
    ''' p1→p2 direction: p1=(0,0), p2=(2,0), rad=√2 gives cp=(1,−1). Only this one of the two
    ''' possible centers is returned, and both the result and cp come straight from circle2p.
    ''' </summary>
    Public Function CalcCirc2PR(ByRef p1 As Vector, ByRef p2 As Vector,
      ByRef rad As Double, ByRef cp As Vector) As Boolean
        ' 機能： 二点と歯輪がわかる時、円の中心座標を求める
        '   p1,p2 は入力、cpは出力
        '   Version:2.0				'					'
        '	２点と半径が与えられる場合、その円を計算する
        Dim i As Short
        Dim q(0 To 10) As Vector       ' 全ての形が扱える様にする
        Dim u(0 To 10) As Vector       ' 全ての形が扱える様にする
        '   点を入れ替えてみる
        Dim retval As Boolean = circle2p(p2, p1, cp, rad)
        '   質問： もし sys xxxx 関数がエラーを返さないとき、 出力パラメータは安定してますか？
        If retval Then
            Return True

        Else
            Return False
        End If

    End Function

    '----------------------------------------------------------------------------------'
    '           circ2TRlinLin: 両方が直線の２円接	                              '
    '----------------------------------------------------------------------------------'
    Private Function circ2TRlinLin(ByRef lin1 As entity, ByRef lin2 As entity, ByRef hit1 As Vector, ByRef _
     hit2 As Vector, ByRef r As Double, ByRef cp As Vector) As Boolean
        ' 内容：両方が直線の２円接	
        ' 戻りはエラーなし=1,エラーあり=0
        ' [直線１、直線２、円の接点１(入力)、円の接点２(入力)、半径(入力)、円の中心(出力)]
        ' version 2.0
        '-------------------------------------------------------------------------------------------	
        '   宣言部
        Dim p1(0 To 2 * 1) As Vector, p2(0 To 2 * 1) As Vector  '直線1,2の始点と終点
        Dim hit As Vector    '交点の一時保管場所
        Dim v1 As Vector, v2 As Vector  '直線ベクトル
        Dim v0 As Vector                '円心->交点１　ベクトル
        Dim x1 As Double                '円の垂直方向の成分の長さ
        Dim x2 As Double                '円の水平方向の成分の長さ
        Dim dst As Double               '点から点の距離の長さ変数
        Dim cs As Double                'cosθ
        Dim len1 As Double, len2 As Double  'ベクトルv1,v2の長さ
        '[t1]:		p1[0] = リン1の点point1		p1[1] = リン1の点point2
        '		p2[0] = リン2の点point1 		p2[1] = リン2の点point2					'
        p1(0) = lin1.EntLine.p1 'Point1
        p1(1) = lin1.EntLine.p2 'Point2
        p2(0) = lin2.EntLine.p1
        p2(1) = lin2.EntLine.p2
        ' 直線１と直線２が平行でなければ、交点を求める
        v1 = mdsVclcSubVec(p1(0), p1(1))
        len1 = mdsVclcVecLeng(v1)

        v2 = mdsVclcSubVec(p2(0), p2(1))
        len2 = mdsVclcVecLeng(v2)
        cs = sysVclcCalcInnPrd(v1, v2) / (len1 * len2)     'ベクトルv1とv2のコサイン
        If Math.Abs(Math.Abs(cs) - 1.0) < TOO_SML Then
            ' 平行線はエラーになります。
            Return False
        End If

        '   質問： もし sys xxxx 関数がエラーを返さないとき、 出力パラメータは安定してますか？
        '   答え： リズム11号sys xxxx 関数は必ずエラーを返す
        '
        '		ですからエラーを返さないとき、　sys xxxx　関数の出力パラメータが安定している
        If sysVclcCross2Lin(p1(0), p1(1), p2(0), p2(1), hit) = False Then
            Return False
        End If

        ' 交点から接点に向かう内側のベクトルの計算⇒v1
        v1 = mdsVclcSubVec(hit1, hit)
        len1 = mdsVclcVecLeng(v1)

        v2 = mdsVclcSubVec(hit2, hit)
        len2 = mdsVclcVecLeng(v2)

        ' Scaling v2 to v1's length makes v1 + v2 the diagonal of a rhombus, which bisects the
        ' angle between the two rays toward the contact points. Opposite rays cancel each other
        ' and give dst near zero.
        v2 = mdsVclcMulVec(len1 / len2, v2)
        v0 = mdsVclcAddVec(v1, v2)
        dst = mdsVclcVecLeng(v0)				'内角の２等分線のベクトル
        '+ v1, v2 がコリネア
        If Math.Abs(dst) < TOO_SML Then
            Return False
        End If
        '-
        cs = Math.Abs(sysVclcCalcExtPrd(v1, v0) / (len1 * dst))	'coso/2 /内角の２等分線 / 点と点との距離
        ' 円の中心と R からカルクルに行く
        x1 = r / cs / dst										'R = cosθ/2 * xl1
        ' Example with the two axes as the lines, hit1=(3,0), hit2=(0,5), r=1: v0=(3,3), dst=3√2,
        ' cs=1/√2, x1=1/3, so cp=(1,1), one unit from both axes.
        v0 = mdsVclcMulVec(x1, v0)						'円心 - hitのベクトルの計算
        cp = mdsVclcAddVec(v0, hit)					'その点は 円心
        Return True
    End Function
    '----------------------------------------------------------------------------------'
    '       ２接する円、両方の線と両方の円の接点が与えられる場合				  '
    '----------------------------------------------------------------------------------'
    Public Function CalcCirc2TR(ByRef lpcEnt1 As entity, ByRef lpcEnt2 As entity, ByRef lpcHit1 As Vector,
  ByRef lpcHit2 As Vector, ByRef r As Double, ByRef cp As Vector) As Boolean
        ' 内容：	２接する円、両方の線と両方の円の接点が与えられる場合	，計算する関数群
        '		ただし接点を通る円の半径は知っています。
        '		linZhr, lbiginZhrは入力， cpは出力
        '		戻り値	エラー有り場合は	circ2TR = 0, エラー無し場合は　circ2TR = 1			'
        Dim circ2TR As Boolean
        ' Only a line–line pair is handled; any other EntMode combination leaves circ2TR at its
        ' default False and cp unchanged.
        Select Case lpcEnt1.EntMode
            Case 1
                Select Case lpcEnt2.EntMode
                    Case 1
                        '両方が直線の場合
                        circ2TR = circ2TRlinLin(lpcEnt1, lpcEnt2, lpcHit1,
                         lpcHit2, r, cp)
                End Select
        End Select
        Return circ2TR
    End Function
    'ベクトル(ls1.x , ls1.y)-(le1.x,le1.y)
    Public Function sysVclcCross2Lin(ByRef ls1 As Vector, ByRef le1 As Vector, ByRef ls2 As Vector, ByRef _
     le2 As Vector, ByRef rp As Vector) As Boolean
        ' 内容：２線が交点を求める
        ' パラメタ：│リン斜視点(ls2), リン終始点(le2), リンの交叉点(rp)
        ' Version:2.0
        Dim p1(0 To 10) As Vector, p2(0 To 10) As Vector  ' 直線1,2の始点と終点
        Dim i As Short, j As Short  'ループカウントーを入っていること
        Dim a1 As Double, a2 As Double, b1 As Double, b2 As Double  '直線パラメータ
        Dim c1 As Double, c2 As Double
        Dim det As Double, v1 As Double, v2 As Double   'det は平行線の判定のため、v1,,v2は内積計算の為
        p1(0) = ls1
        p1(1) = le1
        p2(0) = ls2
        p2(1) = le2

        ' Each line becomes a·x + b·y + c = 0 through its two points, with a = Δy, b = −Δx and c
        ' the cross product of the end and start points. det is zero for parallel lines. The lines
        ' are infinite, so the point found may lie outside both segments.
        a1 = p1(1).y - p1(0).y
        b1 = p1(0).x - p1(1).x
        c1 = sysVclcCalcExtPrd(p1(1), p1(0))

        a2 = p2(1).y - p2(0).y
        b2 = p2(0).x - p2(1).x
        c2 = sysVclcCalcExtPrd(p2(1), p2(0))

        det = a1 * b2 - b1 * a2
        ' Parallel case: an intersection is reported only when the segments share an endpoint and
        ' continue away from it in opposite directions, joining end to end. That shared point is
        ' then returned.
        If Math.Abs(det) < TOO_SML Then
            'det = 0 場合は、平行線などの有り得る
            For i = 0 To 1
                For j = 0 To 1
                    Dim v0 As Vector

                    v0 = mdsVclcSubVec(p2(j), p1(i))
                    det = mdsVclcVecLeng(v0)

                    If Math.Abs(det) < TOO_SML Then
                        Dim v11 As Vector
                        Dim v22 As Vector
                        ' A shared endpoint was found. If the far ends also match, the segments
                        ' are the same and have no single intersection.
                        v11 = mdsVclcSubVec(p2(1 - j), p1(1 - i))
                        det = mdsVclcVecLeng(v11)
                        If Math.Abs(det) < TOO_SML Then
                            '   p2 == p1　の場合
                            Return False
                        End If
                        v0 = mdsVclcSubVec(p1(1 - i), p1(i))
                        v22 = mdsVclcSubVec(p2(1 - j), p1(i))
                        ' A negative dot product of the two far-end directions from the shared
                        ' point means the segments leave it in opposite directions; otherwise they
                        ' overlap and False is returned. Parallel lines with no shared endpoint
                        ' reach False after both loops finish.
                        det = sysVclcCalcInnPrd(v0, v22)
                        If det < 0 Then
                            rp.x = p1(i).x
                            rp.y = p1(i).y
                            Return True
                        End If
                        Return False
                    End If
                Next j
            Next i
            Return False
        Else

            ' Coefficients within TOO_SML of zero are snapped to zero before the division, so
            ' axis-aligned lines produce clean coordinates.
            If Math.Abs(a1) < TOO_SML Then a1 = 0
            If Math.Abs(b1) < TOO_SML Then b1 = 0
            If Math.Abs(c1) < TOO_SML Then c1 = 0
            If Math.Abs(a2) < TOO_SML Then a2 = 0
            If Math.Abs(b2) < TOO_SML Then b2 = 0
            If Math.Abs(c2) < TOO_SML Then c2 = 0
            ' cramer deteminate法則
            rp.x = (c2 * b1 - c1 * b2) / det
            rp.y = (c1 * a2 - c2 * a1) / det
            Return True
        End If

    End Function  'Cross2Lin'

    ''' <summary>
    ''' Classifies the infinite-line intersection by testing it against each segment's bounding box
    ''' with ChkPointOnLine. rp is written whenever an intersection exists, including the case
    ''' reported as lying on neither segment; on 0 it is left untouched.
    ''' </summary>
    Public Function CalcCsPoint2L(ByRef ls1 As Vector, ByRef le1 As Vector, ByRef ls2 As Vector, ByRef _
     le2 As Vector, ByRef rp As Vector) As Short
        '	内容：	２線が交点を求める
        '	パラメタ：│リン斜視点(ls2)、	リン終始点(le2)、 	リンの交叉点(rp)
        dim blnRetVal2L as Boolean = sysVclcCross2Lin(ls1, le1, ls2, le2, rp)
        '   質問： もし sys xxxx 関数がエラーを返さないとき、 出力パラメータは安定してますか？
        If blnRetVal2L Then
            'エラーを返さないとき、出力呼び出しパラメータは安定している
            Dim c1 As Boolean = ChkPointOnLine(ls1, le1, rp)
            Dim c2 As Boolean = ChkPointOnLine(ls2, le2, rp)
            If c1 And c2 Then
                '両方線の上面は当の点
                Return 1
            ElseIf (c1 And (Not c2)) Then
                'l1で当の点、l2 で当の点ではない
                Return 2
            ElseIf (Not c1) And c2 Then
                'l2 で当の点、11で当の点ではない
                Return 3
            ElseIf (Not c1) And (Not c2) Then
                '両方線の上面は当の点、ない
                Return 4
            End If
        Else
            Return 0

        End If

    End Function
    ' CalcCsPoint2L =
    '	１＝線上の点			２＝１だけが線上点
    '	３＝２だけが線上点		４＝線外点
    '	０＝交点なし
    '//////////////////////////////////////////////////////////////////////
    '
    '・点から線まで垂線を計算する関数（垂線がひいた時）
    '/////////////////////////////////////////////////////////

    Public Function CalcPerLine(ByRef point1 As Vector, ByRef point2 As Vector, ByRef RefPnt As Vector, ByRef TanPnt As Vector) As Double
        ' 内容：直線の外に一点から直線に降りた垂線の計算
        ' 入：点(RefPnt),直線の始線点(Point1)、直線の決線点(Point2)
        ' 出：直線の立ち上がる垂足(TanPnt),直線と一点までの距離(PerLin)
        ' Version:2.0					
        Dim LinPnt1 As Vector
        Dim LinVec As Vector
        Dim PntVec As Vector
        LinPnt1.x = point1.x
        LinPnt1.y = point1.y
        ' LinVec is the direction point1→point2. A near-zero length means the two points coincide;
        ' the distance to point1 is then returned, with point1 as the foot.
        LinVec.x = point2.x - point1.x
        LinVec.y = point2.y - point1.y

        Dim linvecleng As Double = mdsVclcVecLeng(LinVec)
        '		単位ベクトルを作る
        If Math.Abs(linvecleng) < TOO_SML Then
            TanPnt.x = point1.x
            TanPnt.y = point1.y
            Dim p As Vector
            p = mdsVclcSubVec(RefPnt, point1)
            Return mdsVclcVecLeng(p)
        End If
        PntVec.x = RefPnt.x - LinPnt1.x
        PntVec.y = RefPnt.y - LinPnt1.y
        Dim rat As Double
        ' rat is the projection parameter (P−A)·(B−A)/|B−A|², and the foot is A + rat·(B−A). The
        ' line is treated as infinite, so the foot lies beyond an end when rat is outside 0..1.
        ' Example: A=(0,0), B=(4,0), P=(1,3) give rat = 0.25 and foot (1,0).
        rat = sysVclcCalcInnPrd(PntVec, LinVec)
        rat = rat / (linvecleng * linvecleng)
        If (Math.Abs(LinVec.x) < 0) Then
            TanPnt.x = LinPnt1.x
        Else
            TanPnt.x = (rat * LinVec.x + LinPnt1.x)
        End If
        If (Math.Abs(LinVec.y) < 0) Then
            TanPnt.y = LinPnt1.y
        Else
            TanPnt.y = (rat * LinVec.y + LinPnt1.y)
        End If
        Dim LinDet As Double
        Dim PerLin As Double
        ' The distance uses the line's implicit form with LinDet as the constant term, so the
        ' numerator is twice the signed area of triangle A, B, P, which is then divided by |B−A|.
        ' The example gives (0 − 12 + 0)/4 = −3, returned as 3.
        LinDet = sysVclcCalcExtPrd(point2, point1)
        PerLin = (LinVec.y * RefPnt.x - LinVec.x * RefPnt.y + LinDet) / linvecleng
        PerLin = Math.Abs(PerLin)
        Return (PerLin)

    End Function  '	PerLine

    ''' <summary>
    ''' Thin wrapper, so the distance helpers below share CalcPerLine's foot and distance.
    ''' </summary>
    Private Function mdsVclcPerLin(ByRef point1 As Vector, ByRef point2 As Vector,
  ByRef RefPnt As Vector,
    ByRef TanPnt As Vector) As Double
        Return CalcPerLine(point1, point2, RefPnt, TanPnt)
    End Function    ' 	mdsVclcPerLin ↑

    ''' <summary>
    ''' Projects lpcPnt onto an entity and reports how far the projection is from lpcHitPnt. For a
    ''' line, lpTanPnt gets the foot, lpLen the perpendicular distance, and 0 is returned. An arc is
    ''' treated as its full circle. For a circle or arc, lpTanPnt becomes the circle point nearest
    ''' lpcPnt, lpLen the distance from lpcPnt to it, and the result its distance from lpcHitPnt.
    ''' Other modes return 0 and leave the outputs as they were.
    ''' </summary>
    Public Function sysVclcCalcDistNear(ByRef lpcEnt As entity, ByRef lpcPnt As Vector, ByRef lpcHitPnt As Vector,
     ByRef lpTanPnt As Vector, ByRef lpLen As Double) As Double
        ' 内容：点から線まで垂線を計算する関数（始線点と中の距離ほう）
        '		lpcEnt =元素		lpcPnt =点		lpcHitPnt =	線上に交わる点
        '		lpTanPnt = 線上垂足点	lpLen	 = ALONGD距離（始線点と垂足の距離）
        '			垂足距離	sysVclcCalcDistNear = 垂直線
        '		Version:2.0
        Dim s As Vector, e As Vector    ' 始線点の座標と終線点の座標
        Dim len As Double, x As Double
        Dim d1 As Double, d2 As Double  ' 計算される垂直線
        Dim tan As Vector, v As Vector  ' 垂足の座標
        Select Case lpcEnt.EntMode
            Case 1 ' Process line
                ' prepare point[0] and point[1]
                s = lpcEnt.EntLine.p1 ' Point1
                e = lpcEnt.EntLine.p2 ' Point2
                lpLen = mdsVclcPerLin(s, e, lpcPnt, lpTanPnt)
                d1 = 0
            Case 3, 4 ' Process circle
                ' Circle Center coordinate
                If lpcEnt.EntMode = 3 Then
                    s = lpcEnt.EntCirc.cp
                    lpLen = lpcEnt.EntCirc.r ' Circle radius
                Else
                    s = lpcEnt.EntArc.cp
                    lpLen = lpcEnt.EntArc.r ' Circle radius
                End If
                ' Get vector circle center -> hit point
                lpTanPnt = mdsVclcSubVec(s, lpcPnt)
                ' Get length of hit vector
                x = mdsVclcVecLeng(lpTanPnt)
                ' With lpcPnt on the center, every circle point is equally near, so lpcHitPnt
                ' supplies the direction. A hit on the circle becomes the tangent point itself,
                ' and a hit also at the center falls back to the point one radius along +x.
                If Math.Abs(x) < TOO_SML Then
                    ' (cent - hit) =~ 0
                    ' Special case in which hit point is on the center
                    lpTanPnt = mdsVclcSubVec(s, lpcHitPnt)
                    x = mdsVclcVecLeng(lpTanPnt)
                    If Math.Abs(x - lpLen) < TOO_SML Then
                        ' So long as (cent - tan) =~ 0 tan point
                        ' we can define anywhere
                        lpTanPnt = lpcHitPnt
                        d1 = lpLen
                        Exit Select
                    ElseIf Math.Abs(x) < TOO_SML Then
                        ' If array (hit - cent)~0 the coordinate has
                        ' not been defined.
                        ' In this case any point is reasonable.
                        lpTanPnt.x = s.x + lpLen
                        lpTanPnt.y = s.y
                        d1 = lpLen
                        Exit Select
                    End If
                End If
                ' To get coordinate of tangent point ,
                ' multiply the vector (cent - tan)
                ' with (x - lpLen)/x and move to cent point .
                lpTanPnt.x = lpTanPnt.x * (x - lpLen) / x + lpcPnt.x
                lpTanPnt.y = lpTanPnt.y * (x - lpLen) / x + lpcPnt.y
                v = mdsVclcSubVec(lpcHitPnt, lpTanPnt)
                ' lpLen now measures from lpcPnt to the circle point, |x − r|, and is zero when
                ' lpcPnt lies on the circle.
                lpLen = Math.Abs(x - lpLen)

                d1 = mdsVclcVecLeng(v)
            Case Else ' Else
        End Select
        Return (d1)
    End Function

    ''' <summary>
    ''' Same as sysVclcCalcDistNear, except that the circle point lies on the far side from lpcPnt
    ''' and lpLen becomes x + r; the line case is identical.
    ''' </summary>
    Private Function sysVclcCalcDistFar(ByRef lpcEnt As entity, ByRef lpcPnt As Vector, ByRef lpcHitPnt As Vector,
    ByRef lpTanPnt As Vector, ByRef lpLen As Double) As Double
        ' 内容：点から線まで垂線を計算する関数（始線点と中の距離ほう）
        ' lpcEnt =元素    lpcPnt =点    lpcHitPnt = 線上に交わる点
        ' lpTanPnt = 線上垂足点    lpLen     = ALONGD距離（始線点と垂足の距離）
        ' 垂足距離 = sysVclcCalcDistFar = 垂直線
        '  Version:2.0
        Dim s As Vector, e As Vector ' 始線点の座標と終線点の座標
        Dim len As Double, x As Double
        Dim d1 As Double, d2 As Double  ' 計算される垂直線
        Dim tan As Vector, v As Vector  ' 垂足の座標
        Select Case lpcEnt.EntMode
            Case 1 ' Process line
                ' prepare point[0] and point[1]
                s = lpcEnt.EntLine.p1 ' Point1
                e = lpcEnt.EntLine.p2 ' Point2
                lpLen = mdsVclcPerLin(s, e, lpcPnt, lpTanPnt)
                d1 = 0
            Case 3, 4 ' Process circle
                ' Circle Center coordinate
                If lpcEnt.EntMode = 3 Then
                    s = lpcEnt.EntCirc.cp
                    lpLen = lpcEnt.EntCirc.r ' Circle radius
                Else
                    s = lpcEnt.EntArc.cp ' Circle center location
                    lpLen = lpcEnt.EntArc.r ' Circle radius
                End If
                ' Get vector circle center -> hit point
                lpTanPnt = mdsVclcSubVec(s, lpcPnt)
                ' Get length of hit vector
                x = mdsVclcVecLeng(lpTanPnt)
                If Math.Abs(x) < TOO_SML Then
                    ' (cent - hit) =~ 0
                    ' Special case in which hit point is on the center
                    lpTanPnt = mdsVclcSubVec(s, lpcHitPnt)
                    x = mdsVclcVecLeng(lpTanPnt)
                    If Math.Abs(x - lpLen) < TOO_SML Then
                        ' So long as (cent - tan) =~ 0 tan point
                        ' we can define anywhere
                        lpTanPnt = lpcHitPnt
                        d1 = lpLen
                        Exit Select
                    ElseIf Math.Abs(x) < TOO_SML Then
                        ' If array (hit - cent)~0 the coordinate has
                        ' not been defined.
                        ' In this case any point is reasonable.
                        lpTanPnt.x = s.x + lpLen
                        lpTanPnt.y = s.y
                        d1 = lpLen
                        Exit Select
                    End If
                End If
                ' To get coordinate of tangent point ,
                ' multiply the vector (cent - tan)
                ' with (x + lpLen)/x and move to cent point .
                lpTanPnt.x = lpTanPnt.x * (x + lpLen) / x + lpcPnt.x
                lpTanPnt.y = lpTanPnt.y * (x + lpLen) / x + lpcPnt.y
                v = mdsVclcSubVec(lpcHitPnt, lpTanPnt)
                lpLen = lpLen + x

                d1 = mdsVclcVecLeng(v)

            Case Else ' Else
        End Select
        Return d1
    End Function

    ''' <summary>
    ''' Exchanges two points in place; fgGetElpsData uses it to put arc endpoints into
    ''' counterclockwise order.
    ''' </summary>
    Private Sub mdsVclcSwapVec(ByRef lpPoint1 As Vector, ByRef lpPoint2 As Vector)
        ' 内容：２ベクトルの交換し
        ' Version:2.0
        Dim vec1 As Vector
        vec1 = lpPoint1
        lpPoint1 = lpPoint2
        lpPoint2 = vec1
    End Sub  '	mdsVclcSwapVec

    ''' <summary>
    ''' Reduces an arc or circle to ellipse-style data: center, start and end points, two semi-axes
    ''' and a rotation angle. For either mode both semi-axes are the radius and the rotation is 0,
    ''' and clockwise arcs get their ends swapped so that sp→ep runs counterclockwise. A circle's
    ''' start and end are both the point one radius along +x from the center. Other modes leave
    ''' every output unset.
    ''' </summary>
    Private Sub fgGetElpsData(ByRef Ent As entity, ByRef cp As Vector, ByRef sp As Vector,
        ByRef ep As Vector, ByRef r1 As Double, ByRef r2 As Double,
    ByRef rt As Double)
        '	内容：	椭圆の関係データの計算
        '	Version:2.0				'
        Select Case Ent.EntMode
            Case 4 ' Arc
                cp = Ent.EntArc.cp
                sp = Ent.EntArc.sp
                ep = Ent.EntArc.ep
                r2 = Ent.EntArc.r
                r1 = r2
                If Ent.EntArc.flag <> 1 Then
                    Call mdsVclcSwapVec(sp, ep)
                End If
                rt = 0
            Case 3 ' Circle
                cp = Ent.EntCirc.cp
                r2 = Ent.EntCirc.r
                r1 = r2
                ep.x = cp.x + r1
                sp.x = ep.x
                ep.y = cp.y
                sp.y = ep.y
                rt = 0
            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' Moves lpcPoint into a frame centered on lpcCentPnt and turned by the angle whose sine and
    ''' cosine are given: translate, then rotate by −angle. sysVclcEarcAxisOrg undoes this. With
    ''' sine 0 and cosin 1, which is what a rotation of 0 gives, it is a pure translation.
    ''' </summary>
    Private Sub sysVclcEarcAxisRot(ByRef lpcPoint As Vector, ByRef lpRotPnt As Vector, ByRef lpcCentPnt As Vector,
         ByRef sine As Double, ByRef cosin As Double)
        ' 内容：座標の原点をlpcCentPntとし、逆时针均角度seta 回す;座標にでは
        '	RotX = ^Cosin * (px-CenX ) + ^Sine * (CenY -Py )
        ' 	RotY = ^Sine * (CenX- Px ) + ^Cosin * ( CenY - Y )
        '
        ' 入：原座標のラインスロット(lpcPoint)、中心(lpcCentPnt)
        ' 	ラインスロットの序線
        ' 	^Sine =sinθ（座標から、左手螺旋幾何へ逆时计回り)
        ' 	^Consine=COSθ（座標から、左手螺旋幾何へ逆时计回り)
        '
        ' 出力：変換された座標のラインスロット(lpRotPnt) 
        ' version 2.0
        Dim x As Double, y As Double ' ^Sine * (Cpx - Px)
        x = lpcPoint.x - lpcCentPnt.x
        y = lpcPoint.y - lpcCentPnt.y
        '  座標から、逆时针均角度seta 回す
        lpRotPnt.x = cosin * x + sine * y
        lpRotPnt.y = -sine * x + cosin * y
    End Sub ' sysVclcEarcAxisRot

    ''' <summary>
    ''' Works in the ellipse's own frame, with semi-axes lLen along x and sLen along y. For a point
    ''' on an axis it returns a corner point (±lLen, ±sLen) chosen by the point's sign. Otherwise
    ''' lpTanPnt is the point with x = point.x + 10 on the polar line x·px/lLen² + y·py/sLen² = 1 of
    ''' the given point.
    ''' </summary>
    Private Sub sysVclcTouchOval(ByRef lpcOnPnt As Vector, ByRef lpTanPnt As Vector, ByRef lLen As Double, ByRef sLen As Double)
        ' 内容：椭円の外に一点から直線に降りた垂線の計算
        ' 入：│原座標の弧の外の一点(lpcOnPnt)、原座標の直線に接する線の长さ(lLen)
        ' 	直線に垂直方向の長さ(sLen) 
        ' 出：原座標の弧の中の接点(lpTanPnt)
        ' Version:2.0				'
        If (Math.Abs(lpcOnPnt.x) < TOO_SML) Then
            lpTanPnt.x = lLen
            If (lpcOnPnt.y > 0) Then
                lpTanPnt.y = sLen
            Else
                lpTanPnt.y = -sLen
            End If
        ElseIf (Math.Abs(lpcOnPnt.y) < TOO_SML) Then
            lpTanPnt.y = sLen
            If (lpcOnPnt.x > 0) Then
                lpTanPnt.x = lLen
            Else
                lpTanPnt.x = -lLen
            End If
        Else
            ' tan.x と tan.y は同時に失わない、上の条件が満たされしないから
            ' tan.x = lpcOnPnt.x + 10.0の原座標の代数は往々上のプロソースより大きいになる
            ' dx = lpcOnPnt.y / lpcOnPnt.x * ( lpTanPnt.y - lpcOnPnt.y )
            ' の数列は
            lpTanPnt.x = lpcOnPnt.x + 10.0
            lpTanPnt.y = sLen / lLen * sLen / lLen * (lLen * lLen - lpTanPnt.x * lpcOnPnt.x) / lpcOnPnt.y
        End If
    End Sub

    ''' <summary>
    ''' Inverse of sysVclcEarcAxisRot: rotate by +angle, then add the center. Applying both with the
    ''' same sine, cosine and center returns the original point.
    ''' </summary>
    Private Sub sysVclcEarcAxisOrg(ByRef lpPoint As Vector, ByRef lpRotPnt As Vector, ByRef lpcCentPnt As Vector,
         ByRef sine As Double, ByRef cosin As Double)
        ' 内容：座標の原点をlpcCentPntとし、逆时针均角度seta 回す原座標を、なお回す。
        ' RotX = Cosine * px + Sine * py + Cpx
        ' RotY = Sine * px - Cosine * py + Cpy
        ' 入：│ｚ斜視点 lpPoint(Px,Py)、元素に対し幾何中の点 lpcCentPnt(Cpx,Cpy) 
        ' 	ｚ中心が線点	斜視点、元素に対しの回転角度	Sine (Sine)ｚ
        ' 	原座標の斜視点	Cosine (cosθ)ｚ序線
        ' 出力：原座標の斜視点	lpRotPnt(RotX,yzRotY)
        ' Version:2.0					'
        Dim px As Double
        px = lpPoint.x
        lpRotPnt.x = cosin * px - sine * lpPoint.y + lpcCentPnt.x
        lpRotPnt.y = sine * px + cosin * lpPoint.y + lpcCentPnt.y
    End Sub
    ''' <summary>
    ''' Fallback for CalcLine2Tan when the refinement does not settle or both tangent points
    ''' collapse into one. It builds a second point near a shared contact and writes the pair back
    ''' through refP0 and refP1, returning True only in that case. Concentric circles are rejected
    ''' first; for circles and arcs r1 always equals r2, so the first test reduces to a center
    ''' comparison.
    ''' </summary>
    Private Function fgCalcCommonPt(ByRef ent0 As entity, ByRef ent1 As entity, ByRef refP0 As Vector, ByRef refP1 As Vector, ByRef _
           mode As Short) As Boolean
        Dim i As Short
        Dim d1 As Double
        Dim distN As Double
        Dim sine As Double, cosin As Double
        Dim r1(0 To 2) As Double, r2(0 To 2) As Double, rt(0 To 2) As Double
        Dim cp(0 To 2) As Vector, sp(0 To 2) As Vector
        Dim ep(0 To 2) As Vector, TanP(0 To 2) As Vector
        Dim rotP As Vector
        Dim enty(0 To 2) As entity, refP(0 To 2) As Vector
        refP(0) = refP0
        refP(1) = refP1
        '	求取椭円数据
        enty(0) = ent0
        enty(1) = ent1
        For i = 0 To 1
            ' Lines leave these arrays at their zero-initialized values, since fgGetElpsData sets
            ' nothing for them.
            fgGetElpsData(enty(i), cp(i), sp(i), ep(i), r1(i), r2(i), rt(i))
        Next i
        ' 計算　元素が同じ場合までのパラメータを初期化する
        If Math.Abs(r1(0) - r2(0)) < TOO_SML And Math.Abs(r1(1) - r2(1)) < TOO_SML Then
            '両方の元素が円の場合　有効なパラメータを計算できない
            If Math.Abs(cp(0).x - cp(1).x) < TOO_SML And Math.Abs(cp(0).y - cp(1).y) < TOO_SML Then
                Return False
            End If
        End If
        '	cp[0] から enty[1] までの距離計算
        distN = sysVclcCalcDistNear(enty(1), cp(0), refP(0), TanP(0), d1)
        '	cp[1] から enty[0] までの距離計算
        distN = sysVclcCalcDistNear(enty(0), cp(1), refP(1), TanP(1), d1)
        ' Both projections meet at one point, as when two circles touch there. mode 0 refuses this
        ' case; otherwise the second output comes from the polar line of that point in enty(0)'s
        ' frame.
        If Math.Abs(TanP(0).x - TanP(1).x) < TOO_SML And Math.Abs(TanP(0).y - TanP(1).y) < TOO_SML Then
            '条件：cp[0],cp[1]共通の接点が許されない
            If mode = 0 Then
                Return False '交点無し
            End If
            'モードが無限円である場合
            sine = Math.Sin(rt(0))
            cosin = Math.Cos(rt(0))
            ' 求椭円外一点	rotP 到 TanP[1] 上面　の接点
            Call sysVclcEarcAxisRot(TanP(0), rotP, cp(0), sine, cosin)
            TanP(0).x = rotP.x
            TanP(0).y = rotP.y
            Call sysVclcTouchOval(rotP, TanP(1), r1(0), r2(0))
            '	求取斜視点に対し 到 standard	座標　直線の座標
            For i = 0 To 1
                Call sysVclcEarcAxisOrg(TanP(i), refP(i), cp(0), sine, cosin)
            Next i
            refP0 = refP(0)
            refP1 = refP(1)
            Return True
        End If

        ' 点	TanP[i]	平面の座標に転送し、直線に近いか
        For i = 0 To 1
            sine = Math.Sin(rt(i))
            cosin = Math.Cos(rt(i))
            Call sysVclcEarcAxisRot(TanP(i), rotP, cp(i), sine, cosin)
            distN = r2(i) * r2(i) * rotP.x * rotP.x + r1(i) * r1(i) * rotP.y * rotP.y - r1(i) * r1(i) * r2(i) * r2(i)
            If (Math.Abs(distN) < TOO_SML) Then
                ' 垂直の内軸(垂線から長さ，水平側の長さより大きい）の椭円線かの条件は斜視点
                Call sysVclcTouchOval(rotP, TanP(i), r1(i), r2(i))
                Call sysVclcEarcAxisOrg(rotP, refP(0), cp(i), sine, cosin)
                Call sysVclcEarcAxisOrg(TanP(i), refP(1), cp(i), sine, cosin)
                refP0 = refP(0)
                refP1 = refP(1)
                Return True
            End If
        Next i
        Return False
    End Function 'fgCalcCommonPt
    ''' <summary>
    ''' Finds a line tangent to two entities near two reference points by fixed-point iteration.
    ''' Each pass takes the direction between the current two points, projects a far probe on each
    ''' side onto its entity, and repeats until neither point moves by TOO_SML. If the loop does not
    ''' settle or both points coincide, the result comes from fgCalcCommonPt. The integer returns 0
    ''' and 1 convert to False and True, and refP0 and refP1 may be overwritten.
    ''' </summary>
    Public Function CalcLine2Tan(ByRef ent1 As entity, ByRef ent2 As entity, ByRef refP0 As Vector, ByRef refP1 As Vector, ByRef _
             mode As Short, ByRef sp As Vector, ByRef ep As Vector) As Boolean
        ' 入：線１(ent1)	線２(ent2)	基準点１(refP0)		基準点２(refP1)	判定ラインモード(mode)
        ' 出：結果	線１、２の接点	線１上の始点を求める				(sp)	線１上の終点を求める				(ep)	
        ' バージョン：2.0
        Dim i As Short
        Dim j As Short
        Dim flg(0 To 2 * 1) As Short '０：含点に近いの場所	１：含点	から遠い場所
        Dim d1 As Double
        Dim cnt As Short = 0
        Dim DistN As Double, DistF As Double
        Dim px As Double
        Dim py As Double
        Dim a2 As Double
        Dim b2 As Double
        Dim tmpP(0 To 2 * 1) As Vector
        Dim perP(0 To 2 * 1) As Vector
        Dim te As Vector
        Dim ts As Vector
        Dim rP(0 To 2 * 1) As Vector '垂足（ tanP ）の操作変数
        Dim enty(0 To 2 * 1) As entity

        tmpP(0) = refP0
        tmpP(1) = refP1
        enty(0) = ent1
        enty(1) = ent2
        'Big numberを線上に残す
        '	直線に亀点（線の外）を作る
        perP(0).x = tmpP(0).x - LBIGU * (tmpP(1).y - tmpP(0).y)
        perP(0).y = tmpP(0).y + LBIGU * (tmpP(1).x - tmpP(0).x)
        perP(1).x = tmpP(1).x - LBIGU * (tmpP(0).y - tmpP(1).y)
        perP(1).y = tmpP(1).y + LBIGU * (tmpP(0).x - tmpP(1).x)
        '	近似点が有効である場合	の判定
        For i = 0 To 1
            If sysVclcCalcDistNear(enty(i), perP(i), tmpP(i), ts, DistN) < sysVclcCalcDistFar(enty(i), perP(i), tmpP(i), te, DistF) Then
                tmpP(i).x = ts.x
                tmpP(i).y = ts.y
                flg(i) = 0
            Else
                tmpP(i).x = te.x
                tmpP(i).y = te.y
                flg(i) = 1
            End If
        Next i
        '	２点が求められなくなった場合にはIterative方式で求め直す
        Do
            rP(0) = tmpP(0)
            rP(1) = tmpP(1)
            '	sp[0] を求めます
            '	直線に演線を作り、
            a2 = tmpP(1).x - tmpP(0).x
            b2 = tmpP(1).y - tmpP(0).y
            perP(0).x = tmpP(0).x - LBIGU * b2
            perP(0).y = tmpP(0).y + LBIGU * a2
            '	element 1
            Select Case flg(0)
                Case 0
                    d1 = sysVclcCalcDistNear(enty(0), perP(0), tmpP(0), ts, DistN)
                Case 1
                    d1 = sysVclcCalcDistFar(enty(0), perP(0), tmpP(0), ts, DistN)
            End Select
            tmpP(0).x = ts.x
            tmpP(0).y = ts.y
            '	element 2	の場合
            a2 = tmpP(0).x - tmpP(1).x
            b2 = tmpP(0).y - tmpP(1).y
            perP(1).x = tmpP(1).x - LBIGU * b2
            perP(1).y = tmpP(1).y + LBIGU * a2
            Select Case flg(1)
                Case 0
                    d1 = sysVclcCalcDistNear(enty(1), perP(1), tmpP(1), ts, DistN)
                Case 1
                    d1 = sysVclcCalcDistFar(enty(1), perP(1), tmpP(1), ts, DistN)
            End Select
            tmpP(1).x = ts.x
            tmpP(1).y = ts.y
            ' Convergence requires every coordinate of both points to move less than TOO_SML
            ' within one pass.
            If (Math.Abs(tmpP(0).x - rP(0).x) < TOO_SML And Math.Abs(tmpP(0).y - rP(0).y) < TOO_SML And Math.Abs(tmpP(1).x - rP(1).x) < TOO_SML And Math.Abs(tmpP(1).y - rP(1).y) < TOO_SML) Then
                Exit Do
            End If
            cnt = cnt + 1
        Loop Until cnt >= RT_LIMIT  '20はIterative 繁殖の上限(his 78/12/05)
        '	もし2直線が接すことに求めないとき、fgCalcLine2Tan = 0とする
        '	それで交点求めば、fgCalcLine2Tan = 1とする
        '	whereas:	(tmpP[2] - already altered)
        '	接点の存在する為両立して、今回は全部の許されない場合である
        '	交点求めませんて、場合のエラーはデータの整理から回避する
        '	the case where cnt < retval :
        If cnt < RT_LIMIT Then  '20はIterative 繁殖の上限(his 78/12/05)
            '	変数	tmpP[0] and tmpP[1]	はすでに変更できた
            If (Math.Abs(tmpP(0).x - tmpP(1).x) < TOO_SML And Math.Abs(tmpP(0).y - tmpP(1).y) < TOO_SML) Then
                '	その接点	共通接点(tmpP[0] and	tmpP[1])	これは適したありません
                If Not fgCalcCommonPt(enty(0), enty(1), refP0, refP1, mode) Then
                    Return 0
                End If
                sp = refP0
                ep = refP1
                Return 1
            Else
                sp = tmpP(0)
                ep = tmpP(1)
                Return True
            End If
        Else
            '	変数	共通の接点の存在	tmpP[0] and tmpP[1]	が原作表変数と同じ
            '	共通の接点	fgCalcCommonPt 関数を求めて探す
            '	共通の接点は問題の斜視点を求める以外、

            '79/3/27
            If Not fgCalcCommonPt(enty(0), enty(1), refP0, refP1, mode) Then
                Return 0
            Else
                ' 79/3/27
                sp = refP0
                ep = refP1
                Return 1
            End If
        End If
    End Function   'CalcLine2Tan

    ''' <summary>
    ''' The result falls in [0, 2π), unlike Math.Atan2. (1,−1) gives 2π − π/4 ≈ 5.498,
    ''' and (−1,−1) gives π + π/4 ≈ 3.927. The origin returns 0.
    ''' </summary>
    Public Function CalcAtan(ByRef y As Double, ByRef x As Double) As Double
        ' 内容：反三角関数を計算するatan(y/x)
        ' 戻り値：点(x,y)	偏向角 
        ' Version:2.0
        If (x = 0) And (y = 0) Then
            CalcAtan = 0
        ElseIf (x = 0) Then
            If (y >= 0) Then
                CalcAtan = 1.570796326795
            Else
                CalcAtan = PI * 1.5
            End If
        ElseIf (y = 0) Then
            If (x >= 0) Then
                CalcAtan = 0
            Else
                CalcAtan = PI
            End If
        ElseIf ((x > 0) And (y > 0)) Then
            CalcAtan = Math.Atan(y / x)
        ElseIf (x > 0) And (y < 0) Then
            ' In the fourth quadrant Math.Atan is negative, so adding 2π lifts it into range. For
            ' x < 0, Math.Atan gives the angle of the opposite ray, and adding π corrects both
            ' left quadrants.
            CalcAtan = 6.28318530718 + Math.Atan(y / x)
        ElseIf ((x < 0) And (y > 0)) Then
            CalcAtan = PI + Math.Atan(y / x)
        ElseIf ((x < 0) And (y < 0)) Then
            CalcAtan = PI + Math.Atan(y / x)
        End If
    End Function
    ''' <summary>
    ''' Returns the counterclockwise sweep from ray cp→sp to ray cp→ep, in [0, 2π); when the start
    ''' angle is larger, the sweep wraps past 0. Example: sp straight below cp (3π/2 ≈ 4.712) and ep
    ''' to its right (0) give 0 + 6.283 − 4.712 ≈ 1.571. Equal directions give 0.
    ''' </summary>
    Public Function Calc3pa(ByRef cp As Vector, ByRef sp As Vector, ByRef ep As Vector) As Double
        ' 内容：始線と終線の間の角度を計算する(-2*PAI<approach< +2*PAI)
        ' 入：中心座標（cp)、始点座標（sp）、終点座標(ep)
        ' 戻り値:始終線間角度
        ' Version:2.0
        Dim dx As Double, dy As Double
        Dim Ang1 As Double, Ang2 As Double

        dx = sp.x - cp.x
        dy = sp.y - cp.y
        Ang1 = CalcAtan(dy, dx)

        dx = ep.x - cp.x
        dy = ep.y - cp.y
        Ang2 = CalcAtan(dy, dx)

        Dim Ang As Double
        Ang = Ang2 - Ang1
        If (Ang1 > Ang2) Then
            Ang = Ang2 + (6.28318530718 - Ang1) ' 2PAI - Ang1
        End If
        Calc3pa = Ang
    End Function
    '***********************************************************************
    '
    Public Function Calc2PAngle(ByRef cp As Vector, ByRef ep As Vector) As Double
        ' 内容：円心と点を結ぶ直線と正Ｘ軸の間の角度を計算する(-2*PAI<approach<+2*PAI)
        ' 入：円心座標（cp)	終点座標（ep) 
        ' 出：角度 
        ' Version:2.0
        Dim sp As Vector
        ' The helper start point one unit along +x has angle 0, so the result is CalcAtan of ep −
        ' cp; ep = cp + (0,−2) gives 3π/2.
        sp.x = cp.x + 1
        sp.y = cp.y
        Calc2PAngle = Calc3pa(cp, sp, ep)
    End Function ' Calc2PAngle
End Module
