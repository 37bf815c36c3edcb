' Computes tangent constructions between picked points and 2-D entities: the touching point of a
' line from a point, a line touching two entities, a circle centred at a point and touching an
' entity, and a circle of given radius touching two entities or passing through a point and
' touching one. Each public _kCalcTangent* wrapper first snaps a picked point onto its entity with
' czGetNearPrjVt, then passes that point to a worker as its starting control point. The workers
' either solve in closed form (line/line, line/circle, circle/circle radius cases) or iterate. An
' iteration repeatedly takes the entity point nearest to or farthest from a moving reference
' point, keeping the near/far choice made on the first query, until the control point moves less
' than NERZERO6 on each axis or a pass limit is reached. Results go out through ByRef arguments,
' with a Boolean or 0/1/2 status.
Option Strict Off
Option Explicit On
''' <summary>
''' Entity type codes as read from ckType: 1 reads the Line member (two end points), 2 Circ and 3
''' Arc (center and radius), 4 Oval and 5 Earc (center, two radii and an angle); the dispatching
''' routines fail for any other code.
''' </summary>
Public Class mCalTgn
	Inherits mCalCrs
	'=========================================================
	'  class mCalTgn
	'     Extra class for Class mCalc
	'=========================================================
	'
	'=====================================================================================
	'   Calculate tangent line connecting one pnt to one ent
	'Arguments
	'   vt0(R)      :coordinate value 1st point
	'   vt1(R)      :coordinate value 2nd point
	'   pcEntTr(R)  :target entity object ( Element type is 'CMxEnt' )
	'   pVtTr(R/W)  :address to save tangent point  on entity object
	'Returns     : 1/0=calculation OK/NG
	'Note :
	'      if calculation OK, tangent pt .  coordinate are set to pVtTr
	'======================================================================================
	Public Function _kCalcTangentLinePT(ByVal vt0 As Vector, ByVal vt1 As Vector, ByVal pcEntTr As CMxEnt, ByRef pVtTr As Vector) As Boolean

		' Only element 0 is used; it receives the tangent point from _kCalcTangLinePT.
		Dim control_point(3) As Vector
		Dim pVtc As Vector
		' vt1 is snapped onto the entity to give the starting control point, while vt0 stays the
		' fixed point the tangent line must pass through. The snap fails for unknown types, a
		' zero-length line, or a point at a circle or ellipse center.
		If czGetNearPrjVt(pcEntTr, vt1, pVtc) = False Then
			_kCalcTangentLinePT = False
			Exit Function
		End If
		Dim n As Integer
		n = _kCalcTangLinePT(vt0, pVtc, pcEntTr, control_point(0))
		' pVtTr is assigned before the status is checked, so the caller's vector is overwritten
		' even when the result is False.
		pVtTr = control_point(0)
		' The worker returns 1 on success and 0 on failure.
		If n <= 0 Then
			_kCalcTangentLinePT = False
			Exit Function
		End If
		_kCalcTangentLinePT = True
		Exit Function
	End Function
	'==========================================================================================
	'   Calculate tangent line connecting one ent to another ent
	'Arguments
	'   vt0(R)        :coordinate value 1st point
	'   vt1(R)        :coordinate value 2nd point
	'   pcEnt0(R)     :pointer to target objet 1st
	'   pcEnt1(R)     :pointer to target objet 2nd
	'   vtTrs(R/W)    :coordinate value tangent points
	'Returns     : 1/0=calculation OK/NG
	'Note :
	'      if calculation OK, control pt .  coordinate are set to pVtTr
	'===========================================================================================
	Public Function _kCalcTangentLineTT(ByVal vt0 As Vector, ByVal vt1 As Vector, ByVal pcEnt0 As CMxEnt, ByVal pcEnt1 As CMxEnt, ByRef vtTrs() As Vector) As Boolean
		' Each picked point is snapped onto its own entity. _kCalcLine2Tan writes both touching
		' points into vtTrs(0) and vtTrs(1), so vtTrs must already hold at least two elements.
		Dim pVt0p, pVt1p As Vector
		If czGetNearPrjVt(pcEnt0, vt0, pVt0p) = False Then
			_kCalcTangentLineTT = False
			Exit Function
		End If
		If czGetNearPrjVt(pcEnt1, vt1, pVt1p) = False Then
			_kCalcTangentLineTT = False
			Exit Function
		End If
		' _kCalcLine2Tan returns 2 on success and 0 on failure.
		If _kCalcLine2Tan(pVt0p, pVt1p, pcEnt0, pcEnt1, vtTrs) <= 0 Then
			_kCalcTangentLineTT = False
			Exit Function
		End If
		_kCalcTangentLineTT = True
		Exit Function
	End Function
	'==========================================================================================
	'   Calculate tangent circle connecting one pt to one ent
	'Arguments
	'   vtC(R)      :coordinate value 1st point
	'   vtT(R)      :coordinate value 2nd point
	'   pcEntTr(R)  :target entity object( 1st )  ( Element type is 'CMxEnt' )
	'   pvtT(R/W)   :address to save tangent point    on entity object
	'   pdR(R/W)    :pointer to distance circle.center - tangent pt
	'Returns     : 1/0=calculation OK/NG
	'Note : if calculation OK, control pt .  coordinate are set to pVtTr
	'===========================================================================================
	Public Function _kCalcTangentCircCT(ByVal vtC As Vector, ByVal vtT As Vector, ByVal pcEntTr As CMxEnt, ByRef pvtT As Vector, ByRef pdR As Double) As Boolean

		Dim pVte0 As Vector

		' Only the snapped version of vtT is used, as the search start; vtC is the circle center
		' and is passed on unchanged.
		If czGetNearPrjVt(pcEntTr, vtT, pVte0) = False Then
			_kCalcTangentCircCT = False
			Exit Function
		End If
		' _kCalcCircTCp always returns 1, so this wrapper fails only when the snap above fails.
		If _kCalcCircTCp(vtC, pVte0, pcEntTr, pvtT, pdR) <= 0 Then
			_kCalcTangentCircCT = False
			Exit Function
		End If
		_kCalcTangentCircCT = True
		Exit Function
	End Function

	'=============================================================================================
	'   Calculate tangent circle of radius dR connecting two ents
	'Arguments
	'   dR(R)        :circle radius
	'   vtT0(R)      :coordinate value 1st point
	'   vtT1(R)      :coordinate value 2nd point
	'   pcEntTr0(R)  :target entity object( 1st )  ( Element type is 'CMxEnt' )
	'   pcEntTr1(R)  :target entity object( 2nd )  ( Element type is 'CMxEnt' )
	'   vtTrs(R/W)   :address to save tangent point    on entiy object
	'   pvtC(R/W)    :addess to save coordinate value of cetner pt.
	'Returns     : 1/0=calculation OK/NG
	'Note : if calculation OK, control pt .  coordinate are set to pVtTr
	'==========================================================================================
	Public Function _kCalcTangentCircR2T(ByVal dR As Double, ByVal vtT0 As Vector, ByVal vtT1 As Vector,
	 ByVal pcEntTr0 As CMxEnt, ByVal pcEntTr1 As CMxEnt, ByRef vtTrs() As Vector, ByRef pvtC As Vector) As Boolean

		Dim pVte0, pVte1 As Vector
		' Both picked points are snapped first; a failure on either entity returns False before
		' the solver runs, leaving vtTrs and pvtC untouched.
		If czGetNearPrjVt(pcEntTr0, vtT0, pVte0) = False Then
			_kCalcTangentCircR2T = False
			Exit Function
		End If
		If czGetNearPrjVt(pcEntTr1, vtT1, pVte1) = False Then
			_kCalcTangentCircR2T = False
			Exit Function
		End If
		' On success vtTrs(0) and vtTrs(1) receive the touching points on pcEntTr0 and pcEntTr1
		' and pvtC the center; vtTrs needs at least two elements.
		If _kCalcCirc2TR(dR, pVte0, pVte1, pcEntTr0, pcEntTr1, vtTrs, pvtC) <= 0 Then
			_kCalcTangentCircR2T = False
			Exit Function
		End If
		_kCalcTangentCircR2T = True
		Exit Function
	End Function
	'==========================================================================================
	'   Calculate tangent point of a line from one pnt to one entity object
	'Arguments
	'   vt0(R)      :coordinate value of the point
	'   vt1(R)      :coordinate value of initial control pt on entity object
	'   pcEntTr(R)  :target entity object ( Element type is 'CMxEnt' )
	'   pVtTr(W)    :address to save tangent point on entity object
	'Returns     : 1/0=calculation OK/NG
	'===========================================================================================
	Public Function _kCalcTangLinePT(ByVal vt0 As Vector, ByVal vt1 As Vector, ByVal pcEntTr As CMxEnt, ByRef pVtTr As Vector) As Integer

		Dim fl As Integer
		Dim n As Integer = 0
		Dim dist0, dist1 As Double
		Dim dirx, diry As Double
		Dim elli_a, elli_b As Double
		Dim elli_rot As Double = 0.0
		Dim rot_sin, rot_cos As Double
		Dim control_point, line_point, new_point, new_point1, last_control_point As Vector
		Dim tangent_point, base_point, center_dir, result_point As Vector
		Dim elli_center, elli_axis0, elli_axis1, rot_point As Vector
		Dim entType As Integer

		entType = pcEntTr.ckType
		base_point = vt0
		' A line (type 1) is not iterated: the result is the point kVecCalcDistNear returns for
		' vt0, and a reported distance below NERZERO6, meaning vt0 lies on the line, gives 0.
		If entType = 1 Then
			kVecCalcDistNear(pcEntTr, vt0, vt0, tangent_point, dist0)
			If dist0 < NERZERO6 Then
				_kCalcTangLinePT = 0
			Else
				pVtTr = tangent_point
				_kCalcTangLinePT = 1
			End If
			Exit Function
		End If
		' center_dir is the vector from vt0 to the entity center; for a type outside 2 to 5 it
		' keeps its zero default, so the next test returns 0.
		Select Case entType
			Case 2
				center_dir = _kVecCalcSubVec(pcEntTr.Circ.m_vtc, vt0)
			Case 3
				center_dir = _kVecCalcSubVec(pcEntTr.Arc.m_vtc, vt0)
			Case 4
				center_dir = _kVecCalcSubVec(pcEntTr.Oval.m_vtc, vt0)
			Case 5
				center_dir = _kVecCalcSubVec(pcEntTr.Earc.m_vtc, vt0)
		End Select
		' With vt0 at the center no tangent direction exists, so the routine returns 0.
		If _hypot(center_dir.X, center_dir.Y) < NERZERO6 Then
			_kCalcTangLinePT = 0
			Exit Function
		End If
		control_point = vt1
		' line_point lies LBIGU times (base − control) rotated by 90° ((x,y) → (−y,x)) away from
		' the control point, far out along the normal of the line from base to control. Example:
		' base (0,0), control (1,2) gives (1 + 2·LBIGU, 2 − LBIGU). The entity point nearest to or
		' farthest from so distant a point is where the entity faces that way, so a fixed point of
		' this update is a point whose tangent passes through the base point.
		line_point.X = control_point.X - LBIGU * (base_point.Y - control_point.Y)
		line_point.Y = control_point.Y + LBIGU * (base_point.X - control_point.X)
		' Both searches always run, since VB's < evaluates both sides. The one returning the
		' smaller value sets fl, 0 for near and 1 for far, and the loop below reuses that choice
		' unchanged.
		If kVecCalcDistNear(pcEntTr, line_point, control_point, new_point, dist0) < kVecCalcDistFar(pcEntTr, line_point, control_point, new_point1, dist1) Then
			control_point = new_point
			fl = 0
		Else
			control_point = new_point1
			fl = 1
		End If
		' Tests whether the base point lies on the entity: its nearest entity point must match it
		' within NERZERO6 on both axes. If so, the tangent comes straight from the ellipse
		' equation instead of the iteration.
		kVecCalcDistNear(pcEntTr, base_point, base_point, new_point, dist0)
		If (Math.Abs(new_point.X - base_point.X) < NERZERO6) And (Math.Abs(new_point.Y - base_point.Y) < NERZERO6) Then
			' the point lies on the entity object
			_kGetElpsData(pcEntTr, elli_center, elli_axis0, elli_axis1, elli_a, elli_b, elli_rot)
			' The base point is moved into the entity's own axis frame, centred on elli_center and
			' turned by elli_rot, so the tangent can be written with the axis-aligned equation
			' using elli_a and elli_b.
			rot_sin = Math.Sin(elli_rot)
			rot_cos = Math.Cos(elli_rot)
			kVecCalcEarcAxisRot(base_point, rot_point, elli_center, rot_sin, rot_cos)
			' At local x ≈ 0 the tangent is horizontal, so the point (a, ±b) on it is used, the
			' sign following local y.
			If Math.Abs(rot_point.X) < NERZERO6 Then
				tangent_point.X = elli_a
				If rot_point.Y > 0.0 Then
					tangent_point.Y = elli_b
				Else
					tangent_point.Y = -elli_b
				End If
			ElseIf Math.Abs(rot_point.Y) < NERZERO6 Then
				tangent_point.Y = elli_b
				If rot_point.X > 0.0 Then
					tangent_point.X = elli_a
				Else
					tangent_point.X = -elli_a
				End If
			Else
				' General case: take local x 10 units beyond the touching point and solve x·x0/a²
				' + y·y0/b² = 1 for y. Example with a = b = 1 and touching point (0.6, 0.8): x =
				' 10.6, y = (1 − 6.36)/0.8 = −6.7, and 10.6·0.6 − 6.7·0.8 = 1.
				tangent_point.X = rot_point.X + 10.0
				tangent_point.Y = elli_b / elli_a * elli_b / elli_a * (elli_a * elli_a - tangent_point.X * rot_point.X) / rot_point.Y
			End If
			' Back to world coordinates. On this path pVtTr is a second point on the tangent line,
			' not the touching point, because the touching point is the base point itself.
			kVecCalcEarcAxisOrg(tangent_point, result_point, elli_center, rot_sin, rot_cos)
			pVtTr = result_point
			_kCalcTangLinePT = 1
			Exit Function
		End If
		' Up to 20 passes. Each pass rebuilds the distant normal point from the current control
		' point and re-runs the search chosen by fl.
		Do
			last_control_point = control_point
			dirx = base_point.X - control_point.X
			diry = base_point.Y - control_point.Y
			line_point.X = control_point.X - LBIGU * diry
			line_point.Y = control_point.Y + LBIGU * dirx
			Select Case fl
				Case 0
					kVecCalcDistNear(pcEntTr, line_point, control_point, new_point, dist0)
				Case 1
					kVecCalcDistFar(pcEntTr, line_point, control_point, new_point, dist0)
			End Select
			control_point = new_point
			' Converged when the control point moved less than NERZERO6 on both axes; leaving here
			' keeps n below 20, which marks success afterwards.
			If (Math.Abs(control_point.X - last_control_point.X) < NERZERO6) And (Math.Abs(control_point.Y - last_control_point.Y) < NERZERO6) Then
				Exit Do
			End If
			n += 1
		Loop While n < 20
		' n reaches 20 only when every pass ran without converging, and that gives 0.
		If n < 20 Then
			' If the converged point coincides with the base point, the result is offset from it
			' by (line_point − control_point) rotated by 90° and divided by 100.
			If (Math.Abs(control_point.X - base_point.X) < NERZERO6) And (Math.Abs(control_point.Y - base_point.Y) < NERZERO6) Then
				pVtTr.X = control_point.X - (line_point.Y - control_point.Y) / 100.0
				pVtTr.Y = control_point.Y + (line_point.X - control_point.X) / 100.0
				_kCalcTangLinePT = 1
			Else
				pVtTr = control_point
				_kCalcTangLinePT = 1
			End If
		Else
			_kCalcTangLinePT = 0
		End If
	End Function
	'==========================================================================================
	'   Calculate tangent line connecting one entity object to another entity object
	'Arguments
	'  vt0,vt1:        initial control pts on entity objects
	'  pcEnt0,pcEnt1:  target entity objects
	'  pvtT:           tangent pts  (address to save)
	'Returns     : tangent pt count
	'       =0 : program error
	'===========================================================================================
	Public Function _kCalcLine2Tan(ByVal vt0 As Vector, ByVal vt1 As Vector, ByVal pcEnt0 As CMxEnt, ByVal pcEnt1 As CMxEnt, ByRef pvtT() As Vector) As Integer

		' fl(k) holds the near/far choice (0/1) for entity k, fixed on the first search as in
		' _kCalcTangLinePT.
		Dim fl(1) As Integer
		Dim n As Integer ' number to start control
		Dim chg1, chg2 As Double
		Dim all_movement As Double
		Dim control_point(1) As Vector, line_point(1) As Vector
		Dim new_point, new_point1 As Vector
		Dim last_control_point(1) As Vector
		Dim dirx, diry As Double
		Dim dist0, dist1 As Double
		Dim ent_point(1) As Vector
		'//////////////////////////////////////////////////////////
		control_point(0) = vt0
		control_point(1) = vt1
		' Each control point gets a distant point along the normal of the segment joining the two
		' control points, in opposite directions; vt0 (0,0) and vt1 (4,0) give (0, 4·LBIGU) and
		' (4, −4·LBIGU).
		line_point(0).X = control_point(0).X - LBIGU * (control_point(1).Y - control_point(0).Y)
		line_point(0).Y = control_point(0).Y + LBIGU * (control_point(1).X - control_point(0).X)
		line_point(1).X = control_point(1).X - LBIGU * (control_point(0).Y - control_point(1).Y)
		line_point(1).Y = control_point(1).Y + LBIGU * (control_point(0).X - control_point(1).X)
		' The first search for each entity chooses near or far as in _kCalcTangLinePT and records
		' the choice in fl(n).
		For n = 0 To 1
			Dim pcEnt As CMxEnt
			If n = 0 Then
				pcEnt = pcEnt0
			Else
				pcEnt = pcEnt1
			End If
			chg1 = kVecCalcDistNear(pcEnt, line_point(n), control_point(n), new_point, dist0)
			chg2 = kVecCalcDistFar(pcEnt, line_point(n), control_point(n), new_point1, dist1)
			If chg1 < chg2 Then
				control_point(n) = new_point
				fl(n) = 0
			Else
				control_point(n) = new_point1
				fl(n) = 1
			End If
		Next n
		' n is reset because the For loop left it at 2; from here it counts passes.
		n = 0
		' Each pass moves control point 0 using the current control point 1, then moves control
		' point 1 using the already updated control point 0, so the second update sees the first
		' one's result. A fixed point is a pair whose joining line touches both entities.
		Do
			last_control_point(0) = control_point(0)
			last_control_point(1) = control_point(1)
			'/// control_point[0]  ->  line_point[0] -> control_point[1] -> control_point[0]
			dirx = control_point(1).X - control_point(0).X
			diry = control_point(1).Y - control_point(0).Y
			line_point(0).X = control_point(0).X - LBIGU * diry
			line_point(0).Y = control_point(0).Y + LBIGU * dirx
			Select Case fl(0)
				Case 0
					kVecCalcDistNear(pcEnt0, line_point(0), control_point(0), new_point, all_movement)
				Case 1
					kVecCalcDistFar(pcEnt0, line_point(0), control_point(0), new_point, all_movement)
			End Select
			control_point(0) = new_point
			dirx = control_point(0).X - control_point(1).X
			diry = control_point(0).Y - control_point(1).Y
			line_point(1).X = control_point(1).X - LBIGU * diry
			line_point(1).Y = control_point(1).Y + LBIGU * dirx
			Select Case fl(1)
				Case 0
					kVecCalcDistNear(pcEnt1, line_point(1), control_point(1), new_point, all_movement)
				Case 1
					kVecCalcDistFar(pcEnt1, line_point(1), control_point(1), new_point, all_movement)
			End Select
			control_point(1) = new_point
			' Stops only when both control points moved less than NERZERO6 on both axes in the
			' same pass.
			If (Math.Abs(control_point(0).X - last_control_point(0).X) < NERZERO6) And (Math.Abs(control_point(0).Y - last_control_point(0).Y) < NERZERO6) And (Math.Abs(control_point(1).X - last_control_point(1).X) < NERZERO6) And (Math.Abs(control_point(1).Y - last_control_point(1).Y) < NERZERO6) Then
				Exit Do
			End If
			n += 1
		Loop While n < 20
		If n < 20 Then
			' If the two control points collapsed onto one spot, their joining line has no
			' direction. kCalcCommonPt must then succeed, but only its status is used here and the
			' converged points are still returned.
			If (Math.Abs(control_point(0).X - control_point(1).X) < NERZERO6) And (Math.Abs(control_point(0).Y - control_point(1).Y) < NERZERO6) Then
				If kCalcCommonPt(pcEnt0, pcEnt1, ent_point) = False Then
					_kCalcLine2Tan = 0
					Exit Function
				End If
			End If
			pvtT(0) = control_point(0)
			pvtT(1) = control_point(1)
			_kCalcLine2Tan = 2
			Exit Function
		Else
			' Without convergence the result falls back to the pair found by kCalcCommonPt, and
			' its failure fails the whole routine. ent_point is passed ByVal, but as an array its
			' element writes are still seen here.
			If kCalcCommonPt(pcEnt0, pcEnt1, ent_point) = False Then
				_kCalcLine2Tan = 0
				Exit Function
			Else
				pvtT(0) = ent_point(0)
				pvtT(1) = ent_point(1)
				_kCalcLine2Tan = 2
				Exit Function
			End If
		End If
	End Function
	'==========================================================================================
	'   Calculate tangent circle connecting one pnt to one entity object
	'Arguments
	'   vtC: coordinate value center pt.
	'   vtT: coordinate value tangent pt.
	'   pcTar: target entity object   ( element type is 'CMxEnt' )
	'   pdR:  circle radius
	'Returns: calculation OK/NG  1/0
	'===========================================================================================
	Public Function _kCalcCircTCp(ByVal vtC As Vector, ByVal vtT As Vector, ByVal pcEnt As CMxEnt, ByRef pvtT As Vector, ByRef pdR As Double) As Integer

		Dim pvte0, pvte1 As Vector
		Dim dR0, dr1 As Double

		' Both searches run from the center vtC, starting at vtT. The one returning the smaller
		' value supplies the touching point and the distance written to pdR, which is the circle
		' radius. The status is always 1.
		If (kVecCalcDistNear(pcEnt, vtC, vtT, pvte0, dR0) < kVecCalcDistFar(pcEnt, vtC, vtT, pvte1, dr1)) Then
			pvtT = pvte0
			pdR = dR0
		Else
			pvtT = pvte1
			pdR = dr1
		End If

		_kCalcCircTCp = 1 'TRUE
	End Function
	'==========================================================================================
	'							INPUT: dR = △R
	'		calculate center pt from dR & tangent points vtT0 & vtT1 to fit circle on tangent entity point
	'Arguments
	'   dR(R)        :circle radius
	'   vtT0(R)      :coordinate value 1st point
	'   vtT1(R)      :coordinate value 2nd point
	'   pcEntTr(R)   :target entity object of vtT0
	'   pcEntTr1(R)  :target entity object of vtT1
	'   vtTrs(W)     :address to save tangent points( number is 3 )
	' 	 pvtC(W)     :address to save coordinate value of center pt.
	'Returns     : 1/0=calculation OK/NG
	'===========================================================================================
	Public Function _kCalcCirc2TR(ByVal dR As Double, ByVal vtT0 As Vector, ByVal vtT1 As Vector, ByVal pcEnt0 As CMxEnt, ByVal pcEnt1 As CMxEnt, ByRef vtTrs() As Vector, ByRef pvtC As Vector) As Integer

		Dim fl0, fl1 As Integer
		Dim i, n As Integer
		' found adds i + 1 for each start center that converges: 1 or 2 when only that start did,
		' 3 when both did.
		Dim found As Integer = 0
		Dim cnt As Integer = 0
		Dim fl_end As Integer
		Dim all_movement As Double
		Dim work_vt(1) As Double
		Dim chg0, chg1 As Double
		Dim primeinn, primeext As Double
		Dim emit_p00, emit_p01, new_p00, d_p As Vector
		Dim d_p0, d_p1 As Vector
		Dim new_pp0 As Vector
		Dim work1(1) As Vector, work2(1) As Vector
		Dim pout0, pout1 As Vector
		' The entity arguments may be swapped in the iteration below, so the caller's order is
		' kept here for czSetTangentPts at the end.
		Dim pcEntTr0 As CMxEnt = pcEnt0, pcEntTr1 As CMxEnt = pcEnt1

		' Closed-form cases are dispatched first, with the line always as the first argument of
		' circ2TRlinCar; circle/arc pairs pass their arguments reversed, while tangent points are
		' always set in the caller's order. Type 4 or 5 in either place leaves the Select through
		' Exit Select and falls through to the iteration. Unknown types give 0.
		Select Case pcEnt0.ckType
			Case 1
				Select Case pcEnt1.ckType
					Case 4
						Exit Select
					Case 5
						Exit Select
					Case 1
						If circ2TRlinLin(pcEnt0.Line, pcEnt1.Line, vtT0, vtT1, dR, pvtC) = True Then
							Call czSetTangentPts(pvtC, vtT0, vtT1, pcEnt0, pcEnt1, vtTrs)
							_kCalcCirc2TR = 1
							Exit Function
						Else : _kCalcCirc2TR = 0
							Exit Function
						End If
					Case 2, 3
						If circ2TRlinCar(pcEnt0, pcEnt1, vtT0, vtT1, dR, pvtC) = True Then
							Call czSetTangentPts(pvtC, vtT0, vtT1, pcEnt0, pcEnt1, vtTrs)
							_kCalcCirc2TR = 1
							Exit Function
						Else : _kCalcCirc2TR = 0
							Exit Function
						End If
					Case Else
						_kCalcCirc2TR = 0
						Exit Function
				End Select
			Case 2, 3
				Select Case pcEnt1.ckType
					Case 4
						Exit Select
					Case 5
						Exit Select
					Case 1
						If circ2TRlinCar(pcEnt1, pcEnt0, vtT1, vtT0, dR, pvtC) = True Then
							Call czSetTangentPts(pvtC, vtT0, vtT1, pcEnt0, pcEnt1, vtTrs)
							_kCalcCirc2TR = 1
							Exit Function
						Else : _kCalcCirc2TR = 0
							Exit Function
						End If
					Case 2, 3
						If circ2TRcarCar(pcEnt1, pcEnt0, vtT1, vtT0, dR, pvtC) = True Then
							Call czSetTangentPts(pvtC, vtT0, vtT1, pcEnt0, pcEnt1, vtTrs)
							_kCalcCirc2TR = 1
							Exit Function
						Else : _kCalcCirc2TR = 0
							Exit Function
						End If
					Case Else
						_kCalcCirc2TR = 0
						Exit Function
				End Select
			Case 4
				Exit Select
			Case 5
				Exit Select
			Case Else
				_kCalcCirc2TR = 0
				Exit Function
		End Select

		'///////////////////////////////////////////////////////////////
		If (_kCalcCirc2PR(vtT0, vtT1, dR, work2(0)) = False) Or (_kCalcCirc2PR(vtT1, vtT0, dR, work2(1)) = False) Then
			' If either _kCalcCirc2PR call fails, the only start center is the midpoint of vtT0
			' and vtT1 (n = 1); otherwise both results serve as starts (n = 2).
			work1(0) = _kVecCalcAddVec(vtT0, vtT1)
			work1(0) = _kVecCalcMulVec(0.5, work1(0))
			n = 1
		Else
			work1(0) = work2(0)
			work1(1) = work2(1)
			n = 2
		End If
		' emit_p00 and emit_p01 are the control points paired with pcEnt0 and pcEnt1, and they are
		' swapped together with the entities.
		emit_p00 = vtT0
		emit_p01 = vtT1

		i = 0
		Do While (i <= (n - 1))
			fl_end = 0
			new_pp0 = work1(i)
			' Runs at most twice per start: once in the current entity order and, if that fails to
			' converge, once more with the entities and their control points swapped. fl_end makes
			' the second pass the last either way.
			Do
				' search vtT0 -> work1[i]
				fl0 = fgGetValDistNear(pcEnt0, work1(i), emit_p00, pout0, all_movement)
				' search vtT1 -> work1[i]
				fl1 = fgGetValDistNear(pcEnt1, work1(i), emit_p01, pout1, all_movement)
				cnt = 0

				' Up to 60 passes. Each pass finds the point on each entity for the current
				' center, steps dR from it toward the center, and intersects the lines through
				' those two points perpendicular to the entity-to-center directions to get the
				' next center.
				Do
					new_p00 = work1(i)
					Select Case fl0
						Case 0
							kVecCalcDistNear(pcEnt0, work1(i), pout0, d_p, all_movement)
						Case 1
							kVecCalcDistFar(pcEnt0, work1(i), pout0, d_p, all_movement)
					End Select
					pout0 = d_p
					' 中心点が制御点に向かう方向の計算
					d_p0 = _kVecCalcSubVec(work1(i), pout0)
					primeinn = _hypot(d_p0.X, d_p0.Y)
					' A center lying on the entity gives no direction; chg0 = 0 then leaves
					' work2(0) on the entity point itself.
					If Math.Abs(primeinn) < TOO_SML Then
						chg0 = 0
					Else : chg0 = dR / primeinn
					End If
					' 円周上点を求める
					work2(0) = _kVecCalcMulVec(chg0, d_p0)
					work2(0) = _kVecCalcAddVec(work2(0), pout0)
					' 円周上点と中心点が同じ方向になる制御点への方向の計算
					Select Case fl1
						Case 0
							kVecCalcDistNear(pcEnt1, work1(i), pout1, d_p, all_movement)
						Case 1
							kVecCalcDistFar(pcEnt1, work1(i), pout1, d_p, all_movement)
					End Select
					pout1 = d_p
					d_p1 = _kVecCalcSubVec(work1(i), pout1)
					primeinn = _hypot(d_p1.X, d_p1.Y)
					If Math.Abs(primeinn) < TOO_SML Then
						chg0 = 0
					Else : chg0 = dR / primeinn
					End If
					work2(1) = _kVecCalcMulVec(chg0, d_p1)
					work2(1) = _kVecCalcAddVec(work2(1), pout1)
					' ／＼　の角度と、1V円・2V円の角度は等しいか？
					primeext = kVecCalcExtPrd(d_p0, d_p1)
					' chg1 is the step from work2(0) along d_p0 rotated by 90°: ((work2(1) −
					' work2(0))·d_p1) / kVecCalcExtPrd(d_p0, d_p1). With the 2-D cross product
					' this lands on the line through work2(1) perpendicular to d_p1. An exactly
					' zero cross value or a step above 10000 falls back to 1.
					If Math.Abs(primeext) = 0 Then
						chg1 = 1.0
					Else
						work2(1) = _kVecCalcSubVec(work2(1), work2(0))
						chg1 = kVecCalcInnPrd(work2(1), d_p1)
						chg1 = chg1 / primeext
						If Math.Abs(chg1) > 10000 Then
							chg1 = 1.0
						End If
					End If
					' Example with entities along the x and y axes, dR 1, center (2,1): pout0
					' (2,0), d_p0 (0,1), work2(0) (2,1); pout1 (0,1), d_p1 (2,0), work2(1) (1,1).
					' The cross value is −2, the inner product −2 and chg1 1, so the new center is
					' (1,1), one unit from both axes.
					work1(i).X = work2(0).X - chg1 * d_p0.Y
					work1(i).Y = work2(0).Y + chg1 * d_p0.X
					' Convergence on the center's movement; found then gains 1 for the first start
					' or 2 for the second.
					If (Math.Abs(work1(i).X - new_p00.X) < NERZERO6) And (Math.Abs(work1(i).Y - new_p00.Y) < NERZERO6) Then
						found += (i + 1)
						fl_end = 1
						Exit Do
					End If
					cnt += 1
				Loop While cnt < 60
				If fl_end <> 0 Then
					Exit Do
				End If
				' No convergence in 60 passes: the entities and their control points are swapped
				' and the search restarts from the saved start center. The swap is not undone, so
				' a later start also runs in swapped order.
				Dim p As Vector
				p = emit_p00
				emit_p00 = emit_p01
				emit_p01 = p
				Dim pcEnt As CMxEnt
				pcEnt = pcEnt0
				pcEnt0 = pcEnt1
				pcEnt1 = pcEnt

				work1(i) = new_pp0
				fl_end = 1
			Loop
			i += 1
		Loop

		' found is 0 when neither start converged, 1 or 2 when only that start did, and 3 when
		' both did.
		Select Case found
			Case 0
				_kCalcCirc2TR = 0
				Exit Function
			Case 3
				' 中心点が2つとも、tangent点に対して同じ間隔になったらOKとする
				i = 0
				' When both converged, the center whose distances to the two control points differ
				' least from dR in total wins; totals 0.1 and 0.3 pick work1(0). The total is
				' symmetric, so the earlier swaps do not change it.
				Do While (i <= 1)
					work_vt(i) = 0.0
					d_p = _kVecCalcSubVec(emit_p00, work1(i))
					all_movement = _hypot(d_p.X, d_p.Y)
					work_vt(i) = work_vt(i) + Math.Abs(all_movement - dR)
					d_p = _kVecCalcSubVec(emit_p01, work1(i))
					all_movement = _hypot(d_p.X, d_p.Y)
					work_vt(i) = work_vt(i) + Math.Abs(all_movement - dR)
					i += 1
				Loop
				If work_vt(0) < work_vt(1) Then
					found = 1
				Else
					found = 2
				End If
			Case 1, 2
			Case Else
				_kCalcCirc2TR = 0
				Exit Function
		End Select

		' Tangent points are set against the entities in the caller's order saved at the top.
		pvtC = work1(found - 1)
		Call czSetTangentPts(pvtC, vtT0, vtT1, pcEntTr0, pcEntTr1, vtTrs)
		_kCalcCirc2TR = 1
		Exit Function

	End Function
	'==========================================================================================
	'   Calculate tangent circle of radius dR through one pnt and touching one entity object
	'Arguments
	'   dR(R)       :circle radius
	'   vtT(R)      :coordinate value tangent pt
	'   vtP(R)      :coordinate value point
	'   vtOnEnt(R)  :coordinate value initial control pt on entity object
	'   pcEnt(R)    :target entity object ( Element type is 'CMxEnt' )
	'   pvtTr(W)    :address to save tangent point
	'   pvtC(W)     :address to save coordinate value of center pt.
	'Returns     : 1/0=calculation OK/NG
	'=======================================================================================

	Public Function _kCalcTangCircRTP(ByVal dR As Double, ByVal vtT As Vector, ByVal vtP As Vector, ByVal vtOnEnt As Vector, ByVal pcEnt As CMxEnt, ByRef pvtTr As Vector, ByRef pvtC As Vector) As Integer

		Dim vts_pa, perp_prj, prj_xy, prj_yx As Vector
		Dim workp0, vt_r As Vector
		Dim work2(1) As Vector, work1(1) As Vector
		Dim pp(1) As Vector
		Dim ncross, cnt, emit_nohit As Integer
		Dim n As Integer = 0, fls As Integer = 0
		Dim vt_i, new_lo, new_lu, t As Double
		Dim work_vt(2) As Double
		Dim dInnPrd As Double

		'======= PREPARATION
		vts_pa = vtOnEnt
		' A line entity with vtP on it (distance below NERZERO6) is solved directly, with the
		' center dR from vtP along the line's normal.
		If pcEnt.ckType = 1 Then
			Dim pLine As CMxLine
			pLine = pcEnt.Line
			pp(0) = pLine.m_vts0
			pp(1) = pLine.m_vts1
			If _kVecCalcPerLin(pp(0), pp(1), vtP, workp0) < NERZERO6 Then
				vt_i = _kVecCalcPerLin(pp(0), pp(1), vtT, workp0)
				' If vtT is also on the line, the side comes from where a radius-dR circle around
				' vtP crosses the line: the lower crossing for a vertical line, otherwise the one
				' with larger X. The vector to it, rotated by PID2, gives the center; no crossing
				' gives 0.
				If vt_i < NERZERO6 Then
					' 接線点と制御点が同じ場合
					n = kVecCalcCrossLnCr(vtP, dR, pp, work2)
					If n = 0 Then
						_kCalcTangCircRTP = 0
						Exit Function
					End If
					If Math.Abs(work2(0).X - work2(1).X) < NERZERO6 Then
						If work2(0).Y <= work2(1).Y Then
							pp(0) = work2(0)
						Else
							pp(0) = work2(1)
						End If
					Else
						If work2(0).X <= work2(1).X Then
							pp(0) = work2(1)
						Else
							pp(0) = work2(0)
						End If
					End If
					pp(0) = _kVecCalcSubVec(pp(0), vtP)
					perp_prj = _kVecCalcRotVec(PID2, pp(0))
					perp_prj = _kVecCalcAddVec(perp_prj, vtP)
					pvtC = perp_prj
					fgGetValDistNear(pcEnt, pvtC, vts_pa, pvtTr, t)
					_kCalcTangCircRTP = 1
					Exit Function
				End If
				' 制御点を起点に単位ベクトルの方向を求める
				perp_prj = _kVecCalcSubVec(vtT, workp0)
				' Otherwise the center is on vtT's side: vtP plus the unit normal from the foot
				' workp0 toward vtT, scaled by dR. Example on the x axis with vtP (3,0), vtT
				' (5,2), dR 4: foot (5,0), vt_i 2, center (3,0) + (0,2)·4/2 = (3,4).
				perp_prj = _kVecCalcMulVec(dR / vt_i, perp_prj)
				perp_prj = _kVecCalcAddVec(perp_prj, vtP)
				pvtC = perp_prj
				fgGetValDistNear(pcEnt, pvtC, vts_pa, pvtTr, t)
				_kCalcTangCircRTP = 1
				Exit Function
			End If
		End If

		' General case, with the same start scheme as _kCalcCirc2TR using vts_pa and vtP; if the
		' two start centers coincide, that center is the answer without iterating.
		If (_kCalcCirc2PR(vts_pa, vtP, dR, work2(0)) = False) Or (_kCalcCirc2PR(vtP, vts_pa, dR, work2(1)) = False) Then
			work1(0) = _kVecCalcAddVec(vts_pa, vtP)
			work1(0) = _kVecCalcMulVec(0.5, work1(0))
			emit_nohit = 1
		Else
			If kVecCalcCheckEquPnt(work2(0), work2(1)) Then
				pvtC = work2(0)
				fgGetValDistNear(pcEnt, pvtC, vts_pa, pvtTr, t)
				_kCalcTangCircRTP = 1
				Exit Function
			End If
			work1(0) = work2(0)
			work1(1) = work2(1)
			emit_nohit = 2
		End If

		' Each start is iterated up to 500 times as in _kCalcCirc2TR, with vtP acting as a second
		' entity whose nearest point is always vtP itself; no retry with swapped roles is made.
		n = 0
		Do While (n <= (emit_nohit - 1))
			cnt = 0
			' ncross is the near/far choice (0/1) for the entity search and stays fixed for this
			' start.
			ncross = fgGetValDistNear(pcEnt, work1(n), vts_pa, pp(0), t)
			Do
				workp0 = work1(n)
				Select Case ncross
					Case 0
						kVecCalcDistNear(pcEnt, work1(n), pp(0), perp_prj, t)
					Case 1
						kVecCalcDistFar(pcEnt, work1(n), pp(0), perp_prj, t)
				End Select
				pp(0) = perp_prj
				prj_xy = _kVecCalcSubVec(work1(n), perp_prj)
				vt_i = _hypot(prj_xy.X, prj_xy.Y)
				If Math.Abs(vt_i) < NERZERO6 Then
					new_lu = 0.0
				Else : new_lu = dR / vt_i
				End If
				work2(0) = _kVecCalcMulVec(new_lu, prj_xy)
				work2(0) = _kVecCalcAddVec(work2(0), perp_prj)
				prj_yx = _kVecCalcSubVec(work1(n), vtP)
				vt_i = _hypot(prj_yx.X, prj_yx.Y)
				If Math.Abs(vt_i) < NERZERO6 Then
					new_lu = 0.0
				Else
					new_lu = dR / vt_i
				End If
				work2(1) = _kVecCalcMulVec(new_lu, prj_yx)
				work2(1) = _kVecCalcAddVec(work2(1), vtP)
				' Same intersection step as in _kCalcCirc2TR, except that a cross value below
				' NERZERO6 or a step above 10000 is replaced by 1.
				new_lo = kVecCalcExtPrd(prj_xy, prj_yx)
				If Math.Abs(new_lo) < NERZERO6 Then
					new_lu = 1.0
				Else
					work2(1) = _kVecCalcSubVec(work2(1), work2(0))
					dInnPrd = kVecCalcInnPrd(work2(1), prj_yx)
					new_lu = dInnPrd / new_lo
					If Math.Abs(new_lu) > 10000 Then
						new_lu = 1.0
					End If
				End If
				work1(n).X = work2(0).X - new_lu * prj_xy.Y
				work1(n).Y = work2(0).Y + new_lu * prj_xy.X
				' fls adds n + 1 per converged start, so 3 means both converged.
				If kVecCalcCheckEquPnt(work1(n), workp0) Then
					fls += (n + 1)
					Exit Do
				End If
				cnt += 1
			Loop While (cnt < 500)
			n += 1
		Loop

		Select Case fls
			Case 0
				_kCalcTangCircRTP = 0
				Exit Function
			' Both converged: keep the center whose distance from vtT is closest to dR.
			Case 3
				' 中心点が同じtangent点から等間隔になったらOKとする
				n = 0
				Do While (n <= 1)
					vt_r = _kVecCalcSubVec(vtT, work1(n))
					work_vt(n) = Math.Abs(_hypot(vt_r.X, vt_r.Y) - dR)
					n += 1
				Loop
				If work_vt(0) < work_vt(1) Then
					fls = 1
				Else
					fls = 2
				End If
			Case 1, 2
			Case Else
				_kCalcTangCircRTP = 0
				Exit Function
		End Select

		' The touching point is searched from the chosen center, starting at vts_pa.
		pvtC = work1(fls - 1)
		fgGetValDistNear(pcEnt, pvtC, vts_pa, pvtTr, t)
		_kCalcTangCircRTP = 1
		Exit Function
	End Function


	''' <summary>
	''' Finds a pair of points where the two entities meet or touch and writes them to pHit(0) and
	''' pHit(1). The incoming pHit values serve as search start points, so the array must hold at
	''' least two elements. Returns False for concentric circles or when no meeting point is found.
	''' </summary>
	Friend Function kCalcCommonPt(ByVal pcEnt0 As CMxEnt, ByVal pcEnt1 As CMxEnt, ByVal pHit() As Vector) As Boolean
		Dim axay, cxdx, sine, cosin As Double
		Dim elli_a(2), elli_b(2), angle(2) As Double
		Dim center(2), hangou(2), rouku(2), vtt, pHit1(2) As Vector
		Dim lp As Integer

		_kGetElpsData(pcEnt0, center(0), hangou(0), rouku(0), elli_a(0), elli_b(0), angle(0))
		_kGetElpsData(pcEnt1, center(1), hangou(1), rouku(1), elli_a(1), elli_b(1), angle(1))

		' Two circles (equal axes within NERZERO6) with the same center have no single meeting
		' point.
		If ((Math.Abs(elli_a(0) - elli_b(0)) < NERZERO6) And (Math.Abs(elli_a(1) - elli_b(1)) < NERZERO6)) Then
			If (Math.Abs(center(0).X - center(1).X) < NERZERO6) And (Math.Abs(center(0).Y - center(1).Y) < NERZERO6) Then
				kCalcCommonPt = False
				Exit Function
			End If
		End If
		' pHit1(0) is the point on entity 1 nearest the center of entity 0, and pHit1(1) the point
		' on entity 0 nearest the center of entity 1; axay is only scratch.
		kVecCalcDistNear(pcEnt1, center(0), pHit(0), pHit1(0), axay)
		kVecCalcDistNear(pcEnt0, center(1), pHit(1), pHit1(1), axay)
		' If both searches land on the same spot, it is taken as the contact. It is moved into
		' entity 0's axis frame, kVecCalcTouchOval derives a second point from it using entity 0's
		' axes, and both are turned back into world coordinates.
		If (Math.Abs(pHit1(0).X - pHit1(1).X) < NERZERO6) And (Math.Abs(pHit1(0).Y - pHit1(1).Y) < NERZERO6) Then
			sine = Math.Sin(angle(0))
			cosin = Math.Cos(angle(0))
			kVecCalcEarcAxisRot(pHit1(0), vtt, center(0), sine, cosin)
			pHit1(0).X = vtt.X
			pHit1(0).Y = vtt.Y
			kVecCalcTouchOval(vtt, pHit1(1), elli_a(0), elli_b(0))
			For lp = 0 To 1
				kVecCalcEarcAxisOrg(pHit1(lp), pHit(lp), center(0), sine, cosin)
			Next lp
			kCalcCommonPt = True
			Exit Function
		End If
		' Otherwise each search result, which lies on one entity, is tested against the other
		' entity's ellipse equation; a point passing the test is common to both.
		For lp = 0 To 1
			sine = Math.Sin(angle(lp))
			cosin = Math.Cos(angle(lp))
			kVecCalcEarcAxisRot(pHit1(lp), vtt, center(lp), sine, cosin)
			' cxdx = b²x² + a²y² - a²b² (a = elli_a, b = elli_b), which is zero when the point lies
			' on ellipse lp. Example: a=2, b=1, point (2,0) gives 4 + 0 - 4 = 0. The NERZERO6 test
			' is on this scaled value, so the tolerance in x²/a² + y²/b² shrinks as a²b² grows.
			cxdx = elli_b(lp) * elli_b(lp) * vtt.X * vtt.X + elli_a(lp) * elli_a(lp) * vtt.Y * vtt.Y - elli_a(lp) * elli_a(lp) * elli_b(lp) * elli_b(lp)
			If (Math.Abs(cxdx) < NERZERO6) Then
				kVecCalcTouchOval(vtt, pHit1(lp), elli_a(lp), elli_b(lp))
				kVecCalcEarcAxisOrg(vtt, pHit(0), center(lp), sine, cosin)
				kVecCalcEarcAxisOrg(pHit1(lp), pHit(1), center(lp), sine, cosin)
				kCalcCommonPt = True
				Exit Function
			End If
		Next lp
		kCalcCommonPt = False
	End Function


	Friend Function circ2TRlinLin(ByVal lin1 As CMxLine, ByVal lin2 As CMxLine, ByVal hit1 As Vector, ByVal hit2 As Vector, ByVal r As Double, ByRef cp As Vector) As Boolean
		Dim p1(1), p2(1) As Vector, p3, p4, pp1, pp2 As Vector
		Dim norm, naisenp, hitdist, hypo As Double

		p1(0) = lin1.m_vts0
		p1(1) = lin1.m_vts1
		p2(0) = lin2.m_vts0
		p2(1) = lin2.m_vts1
		' 2直線が平行ならエラーとする
		p3 = _kVecCalcSubVec(p1(0), p1(1))
		hypo = _hypot(p3.X, p3.Y)
		p4 = _kVecCalcSubVec(p2(0), p2(1))
		norm = _hypot(p4.X, p4.Y)
		' Parallel lines (|cos| within NERZERO6 of 1) do not meet and are rejected.
		If (Math.Abs(Math.Abs(kVecCalcInnPrd(p3, p4) / (hypo * norm)) - 1.0) < NERZERO6) Then
			circ2TRlinLin = False
			Exit Function
		End If
		' 2直線の交点が求まらなかったらエラーとする
		If (kVecCalcCross2Lin(p1, p2, pp1) = False) Then
			circ2TRlinLin = False
			Exit Function
		End If
		' p3 and p4 run from the intersection pp1 to the two hit points. p4 is rescaled to p3's
		' length, so their sum pp2 lies along the bisector of the angle holding both hit points.
		p3 = _kVecCalcSubVec(hit1, pp1)
		hypo = _hypot(p3.X, p3.Y)
		p4 = _kVecCalcSubVec(hit2, pp1)
		norm = _hypot(p4.X, p4.Y)
		If (norm < 1.0E-20) Then
			circ2TRlinLin = False
			Exit Function
		End If
		p4 = _kVecCalcMulVec(hypo / norm, p4)
		pp2 = _kVecCalcAddVec(p3, p4)
		hitdist = _hypot(pp2.X, pp2.Y)
		' A zero sum means the hit points lie in opposite directions from pp1.
		If (Math.Abs(hitdist) < NERZERO6) Then
			circ2TRlinLin = False
			Exit Function
		End If
		If (hypo * hitdist < 1.0E-20) Then
			circ2TRlinLin = False
			Exit Function
		End If
		' With the 2-D cross product, naisenp is the sine of the half angle, and the center lies r
		' / naisenp from pp1 along the bisector. Example with the two axes, hit1 (3,0), hit2
		' (0,5), r 1: p4 becomes (0,3), pp2 (3,3), naisenp ≈ 0.7071, cp = (3,3)·(1/0.7071/4.243) =
		' (1,1).
		naisenp = Math.Abs(kVecCalcExtPrd(p3, pp2) / (hypo * hitdist))
		pp2 = _kVecCalcMulVec(r / naisenp / hitdist, pp2)
		cp = _kVecCalcAddVec(pp2, pp1)
		circ2TRlinLin = True
	End Function

	'******************************************************************************************
	'** circ2TRlinCar : 半径Rの円に2直線を接するように移動すると、中間面となり、円弧cinp
	'**					  を求めることができる。２直線と中間面の交点がPとQになる。
	'					  中間面の２直線に平行な直線プラスマイナス半径Rシフトした直線が中間面円
	'					  弧とクロスするPとする。プラスマイナス２通りがある。
	'					  P'を終点とする半直径に垂直な制御点と中間面のもう一方の円弧とクロス
	'					  する点Q1を求める。
	'					  ｜QP，QQ1｜のままの長さでPからの方向にあり、円弧と交わる座標Coを
	'					  求め、あとはCoから直線２本にレイを引く。
	'******************************************************************************************
	Friend Function circ2TRlinCar(ByVal line As CMxEnt, ByVal carc As CMxEnt, ByVal lHit As Vector, ByVal cHit As Vector, ByVal r As Double, ByRef cp As Vector) As Boolean

		Dim pLine(1), pOrg, pLine1, proj As Vector
		Dim carcX3(3) As Vector
		Dim work2(3), bigr, bigkinnen As Double
		Dim n, m As Integer


		pLine(0) = line.Line.m_vts0
		pLine(1) = line.Line.m_vts1
		' Type 2 reads the Circ data and anything else the Arc data; callers pass only types 2 and
		' 3 here.
		If carc.ckType = 2 Then
			pOrg = carc.Circ.m_vtc
			bigr = carc.Circ.m_dR
		Else
			pOrg = carc.Arc.m_vtc
			bigr = carc.Arc.m_dR
		End If
		' bigkinnen is the circle center's distance to the line, and pLine1 the foot of that
		' perpendicular.
		bigkinnen = _kVecCalcPerLin(pLine(0), pLine(1), pOrg, pLine1)
		' Line tangent to the circle: the center follows in closed form. It lies bigr − r from
		' pOrg toward the line along the normal, then 2·√(bigr·r) across on cHit's side. Example
		' with bigr 4, r 1: 3 along the normal and 4 across, which is 5 = bigr + r from pOrg and r
		' from the line.
		If Math.Abs(bigkinnen - bigr) < NERZERO6 Then
			'中心点が直線に垂線が降ろした足と、中心点のの中間の位置
			bigkinnen = _kVecCalcPerLin(pLine1, pOrg, cHit, proj)
			proj = _kVecCalcSubVec(cHit, proj)
			pLine1 = _kVecCalcSubVec(pLine1, pOrg)
			' If cHit lies on the normal it gives no side, so the normal rotated by PID2, of
			' length bigr, is used instead.
			If (bigkinnen < NERZERO6) Then
				proj = _kVecCalcRotVec(PID2, pLine1)
				bigkinnen = bigr
			End If
			proj = _kVecCalcMulVec(2.0 * Math.Sqrt(bigr * r) / bigkinnen, proj)
			pLine1 = _kVecCalcMulVec((bigr - r) / bigr, pLine1)
			pLine1 = _kVecCalcAddVec(pLine1, pOrg)
			cp = _kVecCalcAddVec(pLine1, proj)
			circ2TRlinCar = True
			Exit Function
		Else
			' Otherwise cHit's distance from the line selects the side; cHit on the line gives
			' False.
			bigkinnen = _kVecCalcPerLin(pLine(0), pLine(1), cHit, pLine1)
			If bigkinnen < NERZERO6 Then
				circ2TRlinCar = False
				Exit Function
			End If
		End If

		' The line is shifted by r toward cHit, giving the locus of centers at distance r from it
		' on that side.
		proj = _kVecCalcSubVec(cHit, pLine1)
		proj = _kVecCalcMulVec(r / bigkinnen, proj)
		pLine(0) = _kVecCalcAddVec(proj, pLine(0))
		pLine(1) = _kVecCalcAddVec(proj, pLine(1))

		' lHit's distance from the circle center decides which circles are crossed with the
		' shifted line: radii bigr + r and |bigr − r| when it is outside, only |bigr − r| when
		' inside. lHit on the circle gives False.
		proj = _kVecCalcSubVec(lHit, pOrg)
		bigkinnen = _hypot(proj.X, proj.Y)
		If (Math.Abs(bigkinnen - bigr) < NERZERO6) Then
			circ2TRlinCar = False
			Exit Function
		End If
		If (bigkinnen > bigr) Then
			m = kVecCalcCrossLnCr(pOrg, bigr + r, pLine, carcX3)
			Dim work1(3) As Vector
			n = m
			m += kVecCalcCrossLnCr(pOrg, Math.Abs(bigr - r), pLine, work1)
			' Appends the second set of crossings after the first m entries.
			For k As Integer = n To m - 1
				carcX3(k) = work1(k - n)
			Next k
		Else
			m = kVecCalcCrossLnCr(pOrg, Math.Abs(bigr - r), pLine, carcX3)
		End If
		If (m = 0) Then
			circ2TRlinCar = False
			Exit Function
		End If
		' With several crossings, keep the one whose distances to lHit and cHit are closest to r
		' in total; m is first lowered to the last index.
		If (m > 1) Then
			m -= 1
			For n = 0 To m
				proj = _kVecCalcSubVec(carcX3(n), lHit)
				work2(n) = Math.Abs(_hypot(proj.X, proj.Y) - r)
				proj = _kVecCalcSubVec(carcX3(n), cHit)
				work2(n) += Math.Abs(_hypot(proj.X, proj.Y) - r)
			Next n
			For n = 1 To m
				If (work2(n) < work2(0)) Then
					carcX3(0) = carcX3(n)
					work2(0) = work2(n)
				End If
			Next n
		End If
		cp = carcX3(0)
		circ2TRlinCar = True
	End Function

	Friend Function circ2TRcarCar(ByVal car1 As CMxEnt, ByVal car2 As CMxEnt, ByVal hit1 As Vector, ByVal hit2 As Vector, ByVal r As Double, ByRef cp As Vector) As Boolean

		Dim nstart, i, j, k As Integer
		Dim ans As Double
		Dim side(2), ratio(2), bigrm(2) As Double
		Dim crosspp(2), carc3(2), center(2), start_cp(2) As Vector
		Dim control_pt(2), vtt As Vector
		Dim ncand As Integer = 0, ncross As Integer

		'------------------------------------------------------------------
		'Prepar the preliminary information
		If (car1.ckType = 2) Then
			center(0) = car1.Circ.m_vtc
			bigrm(0) = car1.Circ.m_dR
		Else
			center(0) = car1.Arc.m_vtc
			bigrm(0) = car1.Arc.m_dR
		End If
		If (car2.ckType = 2) Then
			center(1) = car2.Circ.m_vtc
			bigrm(1) = car2.Circ.m_dR
		Else
			center(1) = car2.Arc.m_vtc
			bigrm(1) = car2.Arc.m_dR
		End If
		control_pt(0) = hit1
		control_pt(1) = hit2
		' Start centers as in _kCalcCirc2TR: two from _kCalcCirc2PR, or only the midpoint of the
		' hit points.
		If (_kCalcCirc2PR(hit1, hit2, r, start_cp(0)) = False) Or (_kCalcCirc2PR(hit2, hit1, r, start_cp(1)) = False) Then
			start_cp(0) = _kVecCalcAddVec(hit1, hit2)
			start_cp(0) = _kVecCalcMulVec(0.5, start_cp(0))
			nstart = 1
		Else
			nstart = 2
		End If

		'-----------------------------------------------------------------
		' Process for getting center pt by the tangent 1 point method and
		' also count the items which is located in the figureground.
		For i = 0 To (nstart - 1)
			For j = 0 To 1
				vtt = _kVecCalcSubVec(center(j), start_cp(i))
				ans = _hypot(vtt.X, vtt.Y)
				side(j) = -1.0
				Dim pcEnt As CMxEnt
				If j = 0 Then
					pcEnt = car1
				Else
					pcEnt = car2
				End If
				' side(j) becomes +1, an offset radius of bigrm + r, only when the start center is
				' outside circle j and the near search returns less than the far one. Otherwise it
				' is −1, giving |bigrm − r|; with bigrm 5 and r 1 that is 6 or 4. Both searches
				' always run, and crosspp and ratio are only scratch here.
				If ((ans > bigrm(j)) And (kVecCalcDistNear(pcEnt, start_cp(i), control_pt(j), crosspp(0), ratio(0)) < kVecCalcDistFar(pcEnt, start_cp(i), control_pt(j), crosspp(1), ratio(1)))) Then side(j) = 1.0
			Next j
			' Centers of radius-r circles touching both lie where the two offset circles cross.
			' With two crossings, the one whose distances to both hit points are closest to r in
			' total is kept.
			ncross = kVecCalcCross2Cir(center(0), Math.Abs(side(0) * r + bigrm(0)), center(1), Math.Abs(side(1) * r + bigrm(1)), crosspp)
			If (ncross <> 0) Then
				If (ncross > 1) Then
					For j = 0 To 1
						ratio(j) = 0.0
						For k = 0 To 1
							vtt = _kVecCalcSubVec(control_pt(k), crosspp(j))
							ans = _hypot(vtt.X, vtt.Y)
							ratio(j) = ratio(j) + Math.Abs(ans - r)
						Next k
					Next j
					If (ratio(1) < ratio(0)) Then crosspp(0) = crosspp(1)
				End If
				' Each start adds at most one candidate, so carc3 holds at most two.
				carc3(ncand) = crosspp(0)
				ncand += 1
			End If
		Next i
		If (ncand = 0) Then
			circ2TRcarCar = False
			Exit Function
		End If
		' Two candidates are ranked the same way; totals 0.4 and 0.1 keep carc3(1).
		If (ncand > 1) Then
			For j = 0 To 2 - 1
				ratio(j) = 0.0
				For k = 0 To 2 - 1
					vtt = _kVecCalcSubVec(control_pt(k), carc3(j))
					ans = _hypot(vtt.X, vtt.Y)
					ratio(j) = ratio(j) + Math.Abs(ans - r)
				Next k
			Next j
			If (ratio(1) < ratio(0)) Then carc3(0) = carc3(1)
		End If
		cp = carc3(0)
		circ2TRcarCar = True
	End Function

	'=======================================================================
	' fgGetValDistNear		: 基準点(tp1)から、指定されたエンティティ(ent)上の点で一番距離が
	'						　小さい点（一番距離が大きい点）の座標値をセットする
	' 引　数	p1		: 基準点－座標値－＜入力＞
	' 				p2		: ノンゼロベクトル－座標値－＜入力＞
	'   			tp		:	交点－座標値－＜出力＞
	'		  dist	:	近傍点と遠点差分ベクトル+－＜出力＞
	'================================================================
	Friend Function fgGetValDistNear(ByVal ent As CMxEnt, ByVal p1 As Vector, ByVal p2 As Vector, ByRef tp As Vector, ByRef dist As Double) As Short
		Dim p3, p4 As Vector
		Dim dist1, dist2 As Double

		'--- 近距離点取得
		If (kVecCalcDistNear(ent, p1, p2, p3, dist1) < kVecCalcDistFar(ent, p1, p2, p4, dist2)) Then
			tp = p3
			dist = dist1
			Return 0
		Else
			tp = p4
			dist = dist2
			Return 1
		End If

	End Function

	'****************************************************************************************
	'*** czGetNearPrjVt		: Get near point on the axis of the entity object
	'Arguments
	'   ent(R)   :target entity object
	'   pt(R)    :coordinate value of the point
	'   ppt(W)   :address to save projected point on the entity object
	'******************************************************************************************
	Friend Function czGetNearPrjVt(ByVal ent As CMxEnt, ByVal pt As Vector, ByRef ppt As Vector) As Boolean
		' Lines project perpendicularly onto the infinite line, circles and arcs radially onto the
		' full circle, and ovals and elliptic arcs radially from the ellipse center; arc limits
		' are not applied.
		Select Case ent.ckType
			Case 1
				Return _kGetPrjVt_Line(pt, ent.Line.m_vts0, ent.Line.m_vts1, ppt)
			Case 2
				Return _kGetPrjVt_Circ(pt, ent.Circ.m_vtc, ent.Circ.m_dR, ppt)
			Case 3
				Return _kGetPrjVt_Circ(pt, ent.Arc.m_vtc, ent.Arc.m_dR, ppt)
			Case 4
				Return _getPrjVt_Elli(pt, ent.Oval.m_vtc, ent.Oval.m_dRl, ent.Oval.m_dRs, ent.Oval.m_dAngle, ppt)
			Case 5
				Return _getPrjVt_Elli(pt, ent.Earc.m_vtc, ent.Earc.m_dRl, ent.Earc.m_dRs, ent.Earc.m_dAngle, ppt)
			Case Else
				Return False
		End Select
	End Function


	'****************************************************************************************
	'*** czSetTangentPts	: Set the tangent points of the circle at pvtC on both entity objects
	'Arguments
	'   pvtC(R)           :coordinate value of center pt.
	'   vtT0, vtT1(R)     :coordinate values of the control pts on pcEnt0, pcEnt1
	'   vtTrs(W)          :address to save the tangent points on pcEnt0, pcEnt1
	'******************************************************************************************
	Private Sub czSetTangentPts(ByVal pvtC As Vector, ByVal vtT0 As Vector, ByVal vtT1 As Vector, ByVal pcEnt0 As CMxEnt, ByVal pcEnt1 As CMxEnt, ByRef vtTrs() As Vector)
		Dim dist As Double
		' Each touching point is taken from the center by whichever search returns less, starting
		' at that entity's control point; vtTrs needs two elements.
		fgGetValDistNear(pcEnt0, pvtC, vtT0, vtTrs(0), dist)
		fgGetValDistNear(pcEnt1, pvtC, vtT1, vtTrs(1), dist)
	End Sub

	''' <summary>
	''' Gives the parameter t of the projection of (x, y) on the line from pVt0 to pVt1, with 0 at
	''' pVt0 and 1 at pVt1. Example (0,0)→(4,0) with point (1,3): t = 4/16 = 0.25. A zero-length
	''' segment gives 0.
	''' </summary>
	Private Sub _kProjT_Get(ByVal pVt0 As Vector, ByVal pVt1 As Vector, ByVal x As Double, ByVal y As Double, ByRef pT As Double)
		Dim a As Double
		Dim b As Double
		Dim ai As Double
		Dim bi As Double
		Dim fLnth As Double
		a = pVt1.X - pVt0.X
		b = pVt1.Y - pVt0.Y
		ai = x - pVt0.X
		bi = y - pVt0.Y
		fLnth = a * a + b * b
		If fLnth = 0.0 Then
			pT = 0.0
			Exit Sub
		End If
		pT = (a * ai + b * bi) / fLnth
	End Sub

	''' <summary>
	''' Projects pVtm onto the line through pVt0 with direction pdDir; the formula needs pdDir of
	''' unit length, which _kGetPrjVt_Line provides.
	''' </summary>
	Private Sub _kProjVtT_PD_Get(ByVal pVt0 As Vector, ByVal pdDir As Vector, ByVal pVtm As Vector, ByRef pVtmPrj As Vector, ByRef pT As Double)
		Dim dVtm As Vector
		Dim work As Double

		dVtm.X = pVtm.X - pVt0.X
		dVtm.Y = pVtm.Y - pVt0.Y
		work = pdDir.X * dVtm.X + pdDir.Y * dVtm.Y
		pVtmPrj.X = (pVt0.X + work * pdDir.X)
		pVtmPrj.Y = (pVt0.Y + work * pdDir.Y)
		If pT Then
			pT = work
		End If
	End Sub


	''' <summary>
	''' The result lies on the infinite line and is not clamped between the end points; a line
	''' shorter than 1e-20 returns pVt0 and False.
	''' </summary>
	Private Function _kGetPrjVt_Line(ByVal pVt As Vector, ByVal pVt0 As Vector, ByVal pVt1 As Vector, ByRef pVtPj As Vector) As Boolean
		Dim dVt As Vector
		Dim dLen As Double

		dVt.X = pVt1.X - pVt0.X
		dVt.Y = pVt1.Y - pVt0.Y
		dLen = _hypot(dVt.X, dVt.Y)
		If dLen < 1.0E-20 Then
			pVtPj = pVt0
			Return False
		End If
		dVt.X = dVt.X / dLen
		dVt.Y = dVt.Y / dLen
		_kProjVtT_PD_Get(pVt0, dVt, pVt, pVtPj, Nothing)

		Return True
	End Function


	''' <summary>
	''' Example with center (0,0), dR 2, point (3,4): unit direction (0.6,0.8), result (1.2,1.6). A
	''' point at the center yields (cx + dR, cy) but returns False, which callers treat as failure.
	''' </summary>
	Private Function _kGetPrjVt_Circ(ByVal pVt As Vector, ByVal pVtC As Vector, ByVal dR As Double, ByRef pVtPj As Vector) As Boolean
		Dim dVt As Vector
		Dim dRL As Double

		dVt.X = pVt.X - pVtC.X
		dVt.Y = pVt.Y - pVtC.Y
		dRL = _hypot(dVt.X, dVt.Y)
		If dRL < 1.0E-20 Then
			pVtPj.X = pVtC.X + dR
			pVtPj.Y = pVtC.Y
			Return False
		End If
		dVt.X = dVt.X / dRL
		dVt.Y = dVt.Y / dRL
		pVtPj.X = pVtC.X + dR * dVt.X
		pVtPj.Y = pVtC.Y + dR * dVt.Y

		Return True
	End Function


	''' <summary>
	''' The offset is rotated into the ellipse frame and scaled by 1/dRl and 1/dRs. Dividing the
	''' unscaled local vector by that scaled length lands on the ellipse along the ray from its
	''' center. Example with dRl 2, dRs 1, angle 0, offset (2,2): length √5, result ≈ (0.894,
	''' 0.894), and 0.894²/4 + 0.894² = 1. A point at the center returns False with pVtPj unchanged.
	''' </summary>
	Private Function _getPrjVt_Elli(ByVal pVt As Vector, ByVal pVtC As Vector, ByVal dRl As Double, ByVal dRs As Double, ByVal dAngle As Double, ByRef pVtPj As Vector) As Boolean
		Dim cos As Double
		Dim sin As Double
		Dim dVt As Vector
		Dim dVtX As Vector
		Dim dLen As Double
		'
		cos = System.Math.Cos(dAngle)
		sin = System.Math.Sin(dAngle)
		'・点の情報を取得する
		dVt.X = pVt.X - pVtC.X
		dVt.Y = pVt.Y - pVtC.Y
		'・全てのベクトル情報を橢円に対する回転ベクトルの逆回転とする
		kmRotateDir(dVt, dVtX, -sin, cos)

		dVt.X = dVtX.X / dRl
		dVt.Y = dVtX.Y / dRs
		'・近点での単位ベクトルを求める
		dLen = _hypot(dVt.X, dVt.Y)
		If dLen < 1.0E-20 Then
			Return False
		End If
		dVt.X = dVtX.X / dLen
		dVt.Y = dVtX.Y / dLen
		'・点の座標値を元の座標に戻す
		kmRotateDir(dVt, dVtX, sin, cos)
		pVtPj.X = dVtX.X + pVtC.X
		pVtPj.Y = dVtX.Y + pVtC.Y

		Return True
	End Function


	''' <summary>
	''' Rotates by the angle whose sine and cosine are given; passing −sin rotates backwards, as
	''' _getPrjVt_Elli does to enter the ellipse frame.
	''' </summary>
	Private Sub kmRotateDir(ByVal dVtI As Vector, ByRef dVtO As Vector, ByVal sinA As Double, ByVal cosA As Double)
		dVtO.X = dVtI.X * cosA - dVtI.Y * sinA
		dVtO.Y = dVtI.X * sinA + dVtI.Y * cosA
	End Sub


End Class
