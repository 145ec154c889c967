Option Strict Off
Option Explicit On

Imports System.Math
Imports GarvoTo.modPublic


''' <summary>
''' Geometry helpers. The Set*Points routines leave their results in the shared arrays
''' g_arrayPolyPoints, g_TryRealPolyPoints, g_TryRealPolyPoints_WORLD and g_arrayLinePoints rather
''' than returning them.
''' </summary>
Module modGeoFunctions
	'Function that calcualtes the distance between two screen points
Public Function PointDistance(ByVal Point1 As System.Drawing.Point, ByVal Point2 As System.Drawing.Point) As Double

	' The squares are summed as Integer, so the sum must stay below 2^31. Example: (0,0) to (3,4)
	' gives 5.
	PointDistance = System.Math.Sqrt((Point2.X - Point1.X) * (Point2.X - Point1.X) + (Point2.Y - Point1.Y) * (Point2.Y - Point1.Y))

End Function

'Returns the distance between two CPoints
Public Function CPointDistance(ByVal cPoint1 As ms1138.CPoint, ByVal cPoint2 As ms1138.CPoint) As Double

	CPointDistance = System.Math.Sqrt((cPoint2.X - cPoint1.X) * (cPoint2.X - cPoint1.X) + (cPoint2.Y - cPoint1.Y) * (cPoint2.Y - cPoint1.Y))

End Function

''' <summary>
''' Fills aPoints(1) to aPoints(intPointNumber); indices 0 and intPointNumber + 1 stay Nothing. X
''' uses Sin and Y uses Cos, so the points start on +Y and turn toward +X. Example: 4 points of
''' radius 10 around (0,0) give (0,10), (10,0), (0,-10), (-10,0), within rounding.
''' </summary>
Public Sub BuildCircle(ByRef aPoints() As ms1138.CPoint, ByVal centerPoint As ms1138.CPoint, ByVal dblRadius As Double, ByVal intPointNumber As Integer)
    Dim dblDeltaX As Double
    Dim dblDeltaY As Double
    Dim dblAngle As Double
    Dim dblIncrement As Double
    Dim intCounter As Integer

    'Calculate angle increment
    dblIncrement = (2 * PI) / intPointNumber

    ReDim aPoints(0 To intPointNumber + 1)
	
	dblAngle = 0
	For intCounter = 1 To intPointNumber
		'Calculate deltaX and deltaY
		dblDeltaX = dblRadius * Sin(dblAngle)
        dblDeltaY = dblRadius * Cos(dblAngle)
		
		aPoints(intCounter) = New ms1138.CPointClass
		aPoints(intCounter).X = centerPoint.X + dblDeltaX
		aPoints(intCounter).Y = centerPoint.Y + dblDeltaY

		dblAngle = dblAngle + dblIncrement
	Next intCounter
End Sub

''' <summary>
''' Winding test. It sums the angles seen from (X,Y) along every edge, including the closing edge
''' from index num_polygon_points back to index 0, so the array needs indices 0 to
''' num_polygon_points. The point is inside only when the rounded sum has magnitude 6.283 (2*PI to
''' three places). A NaN angle makes the result False.
''' </summary>
Public Function PointInPolygonNoFluff(ByVal X As Single, ByVal Y As Single, ByVal num_polygon_points As Integer, ByVal polygon_points() As System.Drawing.Point) As Boolean
    Dim i As Integer
    Dim winding_angle As Single

    'Add the first angle.
    winding_angle = GetAngleNoFluff(polygon_points(num_polygon_points).X, polygon_points(num_polygon_points).Y, X, Y, polygon_points(0).X, polygon_points(0).Y)
    'Add the other angles.
	For i = 0 To num_polygon_points - 1
		winding_angle = winding_angle + GetAngleNoFluff(polygon_points(i).X, polygon_points(i).Y, X, Y, polygon_points(i + 1).X, polygon_points(i + 1).Y)
	Next i

    'See if the total is 0 (outside) or 2*PI (inside).
	If Abs(Math.Round(winding_angle, 3)) = 6.283 Then
		PointInPolygonNoFluff = True
	Else
		PointInPolygonNoFluff = False
    End If
End Function
''' <summary>
''' Returns the angle at B, in radians, between BA and BC, by the law of cosines with a = |BC|, B =
''' |AC| and C = |AB|. Example: A(1,0), B(0,0), C(0,1) gives (2 - 1 - 1) / (-2) = 0, and Acos(0) =
''' PI/2. If B coincides with A or C, the divisor is zero and the result is NaN.
''' </summary>
Public Function GetAngleNoFluff(ByVal Ax As Single, ByVal Ay As Single, ByVal Bx As Single, ByVal By As Single, ByVal Cx As Single, ByVal Cy As Single) As Single
    Dim a As Single
    Dim B As Single
    Dim C As Single

    'get distance between B and C
    a = Sqrt(Pow(Bx - Cx, 2) + Pow(By - Cy, 2))
    'get distance between A and C
    B = Sqrt(Pow(Ax - Cx, 2) + Pow(Ay - Cy, 2))
    'get distance between A and B
    C = Sqrt(Pow(Ax - Bx, 2) + Pow(Ay - By, 2))

    ' The unqualified Acos binds to this module's Single version, not to Math.Acos.
    GetAngleNoFluff = Acos((Pow(B, 2) - Pow(a, 2) - Pow(C, 2)) / (-2 * a * C))
End Function

''' <summary>
''' Same winding test with Double coordinates, but the angles come from GetAngleNoFluff, so they are
''' worked in Single. The sum rounded to a whole number must be 6, which accepts totals from about
''' 5.5 to 6.5.
''' </summary>
Public Function PointInPolygon(ByVal X As Double, ByVal Y As Double, ByVal num_polygon_points As Integer, ByVal polygon_points() As System.Drawing.Point) As Boolean
	Dim i As Integer
	Dim winding_angle As Double

	'Add the first angle.
	winding_angle = GetAngleNoFluff(polygon_points(num_polygon_points).X, polygon_points(num_polygon_points).Y, X, Y, polygon_points(0).X, polygon_points(0).Y)
	'Add the other angles.
	For i = 0 To num_polygon_points - 1
		winding_angle = winding_angle + GetAngleNoFluff(polygon_points(i).X, polygon_points(i).Y, X, Y, polygon_points(i + 1).X, polygon_points(i + 1).Y)
	Next i

	'See if the total is 0 (outside) or 2*PI (inside).
    If Abs(Math.Round(winding_angle, 0)) = 6 Then
        PointInPolygon = True
    Else
        PointInPolygon = False
    End If
End Function
''' <summary>
''' Guarded law-of-cosines angle. Zero side lengths are replaced by 1 so the divisor is never zero.
''' Math.Acos returns NaN if the ratio still falls outside -1 to 1.
''' </summary>
Public Function GetAngle(ByVal Ax As Double, ByVal Ay As Double, ByVal Bx As Double, ByVal By As Double, ByVal Cx As Double, ByVal Cy As Double) As Double
	Dim a As Double
	Dim B As Double
	Dim C As Double
	Dim Top As Double
	Dim Bottom As Double

	'get distance between B and C
	a = Sqrt(Pow(Bx - Cx, 2) + Pow(By - Cy, 2))
	'get distance between A and C
	B = Sqrt(Pow(Ax - Cx, 2) + Pow(Ay - Cy, 2))
	'get distance between A and B
	C = Sqrt(Pow(Ax - Bx, 2) + Pow(Ay - By, 2))
	If a = 0 Then a = 1
	If B = 0 Then B = 1
	If C = 0 Then C = 1
	Top = Pow(B, 2) - Pow(a, 2) - Pow(C, 2)
	Bottom = -2 * a * C
	If Bottom = 0 Then Bottom = 0.00000000000001
    ' When Top and Bottom match in size to two decimals, the ratio is close to +1 or -1, so Top is
    ' moved 1E-14 toward zero.
    If Abs(Math.Round(Top, 2)) = Abs(Math.Round(Bottom, 2)) Then
        If Top < 0 Then
            Top = Top + 0.00000000000001
        Else
            Top = Top - 0.00000000000001
        End If
    End If
    GetAngle = Math.Acos(Top / Bottom)
End Function

''' <summary>
''' Uses acos(x) = PI/2 - atan(x / sqrt(1 - x^2)); 2 * Atan(1) is PI/2. At x = 1 or -1 the division
''' gives an infinity and Atan returns -PI/2 or PI/2, so the results are 0 and PI. For |x| &gt; 1,
''' Sqrt gives NaN.
''' </summary>
Public Function Acos(ByVal X As Single) As Single
	Acos = Atan(-X / Sqrt(-X * X + 1)) + 2 * Atan(1)
End Function

'===PROBLEM AREA=================
Public Sub SetPolyPoints(ByVal PolyIn As ms1138.CPolygon)
    Dim pPoint As ms1138.CPoint
    Dim pGeom As ms1138.IShape
    Dim pPart As ms1138.CPart
    Dim CurrentPoint As ms1138.CPoint
    Dim Polygon_Points() As System.Drawing.Point
    Dim lAnswer As Integer
    Dim LastTotal As Integer
    Dim u As Integer
    Dim i As Integer

    'Convert the Geometry to a IShape
    pGeom = PolyIn

    'Get the Number of Total Points in the Polygon
    If Not pGeom.IsNull Then
        For	Each pPart In  PolyIn
            For	Each CurrentPoint In  pPart
                LastTotal = LastTotal + 1
            Next
            Exit For
        Next
    End If

    'Load the Polygon_Points Array with the XY Coords of the CPolygon Point
    ReDim Polygon_Points(LastTotal)
    If Not pGeom.IsNull Then
        For	Each pPart In  PolyIn
            For	Each CurrentPoint In  pPart
                ' Under Option Strict Off, assigning a Double to Point.X rounds it to the nearest
                ' whole number.
                Polygon_Points(i).X = CurrentPoint.X
                Polygon_Points(i).Y = CurrentPoint.Y
                i = i + 1
            Next
            Exit For
        Next
    End If

	' With a null or empty polygon LastTotal is 0, so the write to index 1 below throws
	' IndexOutOfRangeException.
	ReDim g_arrayPolyPoints(LastTotal)

	g_arrayPolyPoints(0) = Polygon_Points(0)
	g_arrayPolyPoints(1) = Polygon_Points(0)
	' u - 1 stops at LastTotal - 1, so the spare last slot of Polygon_Points is never read.
	For u = 2 To LastTotal
        g_arrayPolyPoints(u) = Polygon_Points(u - 1)
	Next u

	pGeom = Nothing
	pPart = Nothing
	CurrentPoint = Nothing
	Polygon_Points = Nothing
End Sub


''' <summary>
''' Same layout as SetPolyPoints, but keeps the CPoint objects themselves, in map coordinates, in
''' g_TryRealPolyPoints.
''' </summary>
Public Sub SetRealPolyPoints(ByVal PolyIn As ms1138.CPolygon)
	Dim pPoint As ms1138.CPoint
	Dim pGeom As ms1138.IShape
	Dim pPart As ms1138.CPart
	Dim CurrentPoint As ms1138.CPoint
	Dim Polygon_Points() As ms1138.CPoint
	Dim lAnswer As Integer
	Dim LastTotal As Integer
	Dim u As Integer
	Dim i As Integer
	
	pGeom = PolyIn
	
	If Not pGeom.IsNull Then
		For	Each pPart In  PolyIn
			For	Each CurrentPoint In  pPart
				LastTotal = LastTotal + 1
			Next 
			Exit For
		Next 
	End If
	
	ReDim Polygon_Points(LastTotal)
	If Not pGeom.IsNull Then
		For	Each pPart In  PolyIn
			For	Each CurrentPoint In  pPart
				Polygon_Points(i) = CurrentPoint
				i = i + 1
			Next 
			Exit For
		Next 
	End If
	
	ReDim g_TryRealPolyPoints(LastTotal)
	g_TryRealPolyPoints(0) = Polygon_Points(0)
	g_TryRealPolyPoints(1) = Polygon_Points(0)
	For u = 2 To LastTotal
		g_TryRealPolyPoints(u) = Polygon_Points(u - 1)
	Next u
	' Arrays are reference types, so both names refer to one array, and a change made through
	' either is seen through the other.
	g_TryRealPolyPoints_WORLD = g_TryRealPolyPoints
	
	Polygon_Points = Nothing
End Sub


''' <summary>
''' Unlike the polygon routines, this counts and copies the vertices of every part, joined in order
''' into one array.
''' </summary>
Public Sub SetLinePoints(ByVal LineIn As ms1138.CPolyLine)
    Dim pGeom As ms1138.IShape
    Dim pPart As ms1138.CPart
    Dim CurrentPoint As ms1138.CPoint
    Dim Line_Points() As System.Drawing.Point
    Dim lAnswer As Integer
    Dim LastTotal As Integer
    Dim u As Integer
    Dim i As Integer

    'Convert the Geometry to a IShape
    pGeom = LineIn

    'Get the Number of Total Points in the Polygon
    If Not pGeom.IsNull Then
        For	Each pPart In  LineIn
            For	Each CurrentPoint In  pPart
                LastTotal = LastTotal + 1
            Next
        Next
    End If

    'Load the line_Points Array with the XY Coords of the CPolygon Point
    ReDim Line_Points(LastTotal)
    If Not pGeom.IsNull Then
        For	Each pPart In  LineIn
            For	Each CurrentPoint In  pPart
                Line_Points(i).X = CurrentPoint.X
                Line_Points(i).Y = CurrentPoint.Y
                i = i + 1
            Next
        Next
    End If

	ReDim g_arrayLinePoints(LastTotal)

	' g_arrayLinePoints becomes Line_Points itself: LastTotal + 1 entries, with the last one left
	' at (0,0).
	g_arrayLinePoints = Line_Points
	Line_Points = Nothing
End Sub

''' <summary>
''' A difference of zero counts as positive, so a point on an axis falls in quadrant 1, 2 or 4, and
''' pA equal to pB gives 1.
''' </summary>
Public Function GetQuadrant(ByVal pA As System.Drawing.Point, ByVal pB As System.Drawing.Point) As Integer
	Dim a As Long
	Dim B As Long
	Dim quad As Integer

	a = pA.X - pB.X
	B = pA.Y - pB.Y

	If a >= 0 Then
		If B >= 0 Then
			quad = 1
		Else
			quad = 4
		End If
	Else
		If B >= 0 Then
			quad = 2
		Else
			quad = 3
		End If
	End If

	GetQuadrant = quad
End Function

''' <summary>
''' Angles are in degrees. Returns half of theta plus the smaller angle; 30, 90 and theta 60 give
''' 60.
''' </summary>
Public Function GetZeta_METHOD_1(ByVal angleL1 As Double, ByVal angleL2 As Double, ByVal theta As Double) As Double
	'Gets zeta value when the angles were oriented
	'clockwise (with the axis.  That is to continue along the
	'Hot Side of one line and not end up in the zone of the angle
	'being considered when it should almost be, you add half the angle.

	If angleL1 <= angleL2 Then
		GetZeta_METHOD_1 = theta / 2 + angleL1
	Else
		GetZeta_METHOD_1 = theta / 2 + angleL2
	End If
End Function

''' <summary>
''' Returns half of theta plus 360 minus the larger angle; 30, 90 and theta 60 give 300.
''' </summary>
Public Function GetZeta_METHOD_2(ByVal angleL1 As Double, ByVal angleL2 As Double, ByVal theta As Double) As Double
	'Gets zeta value when the angles were oriented AGAINST
	'clockwise (with the axis.  That is to continue along the
	'Hot Side of one line and not end up in the zone of the angle
	'being considered when it should almost be, you add half the angle.

	If angleL1 >= angleL2 Then
		GetZeta_METHOD_2 = theta / 2 + (360 - angleL1)
	Else
		GetZeta_METHOD_2 = theta / 2 + (360 - angleL2)
	End If
End Function

''' <summary>
''' Even-odd crossing test. Count2 runs one ahead of i and wraps to 0, so the edge from the last
''' node back to the first is always tested; a closing node equal to the first adds only a
''' zero-length edge. An edge counts only when one end is below the point's Y and the other is at or
''' above it. This skips horizontal edges and keeps the divisor nonzero. Example: the square (0,0),
''' (10,0), (10,10), (0,10) with point (5,5) has one crossing, the edge at X = 0, so the result is
''' True. An empty array returns False.
''' </summary>
Public Function PointInPolygon_NODES(ByVal inPoint As System.Drawing.Point, ByVal inPoints() As System.Drawing.Point) As Boolean
    ' PointInPolygon_NODES
    ' Returns TRUE if the point is inside the node polygon
    ' PARAMETERS:
    ' inPoint  - the point that you are looking for
    ' inPoints - an array of CPoint's which are the nodes of the polygon
    '
    ' NOTE: The nodes must be an enclosed polygon

    Dim pCount As Integer
    Dim Count2 As Integer
    Dim oddNodes As Boolean
    Dim i As Integer



    pCount = inPoints.GetLength(0)
    For i = 0 To (pCount - 1)
		Count2 = Count2 + 1
		If (Count2 = pCount) Then Count2 = 0
        If (((inPoints(i).Y < inPoint.Y) And (inPoints(Count2).Y >= inPoint.Y)) Or ((inPoints(Count2).Y < inPoint.Y) And (inPoints(i).Y >= inPoint.Y))) Then
            ' VB "/" divides as Double even for Integer coordinates, so the crossing X is not
            ' truncated.
            If (inPoints(i).X + (inPoint.Y - inPoints(i).Y) / (inPoints(Count2).Y - inPoints(i).Y) * (inPoints(Count2).X - inPoints(i).X) < inPoint.X) Then
                If oddNodes Then
					oddNodes = 0
				Else
					oddNodes = 1
                End If
            End If
		End If
	Next i


    PointInPolygon_NODES = oddNodes
End Function

''' <summary>
''' Same test on CPoint nodes in map coordinates.
''' </summary>
Public Function PointInPolygon_NODES_1138(ByVal inPoint As ms1138.CPoint, ByVal inPoints() As ms1138.CPoint) As Boolean
    ' PointInPolygon_NODES
    ' Returns TRUE if the point is inside the node polygon
    ' PARAMETERS:
    ' inPoint  - the point that you are looking for
    ' inPoints - an array of CPoint's which are the nodes of the polygon
    '
    ' NOTE: The nodes must be an enclosed polygon

    Dim pCount As Integer
    Dim Count2 As Integer
    Dim oddNodes As Boolean
    Dim i As Integer



    pCount = inPoints.GetLength(0)
	For i = 0 To (pCount - 1)
		Count2 = Count2 + 1
		If (Count2 = pCount) Then Count2 = 0
        If (((inPoints(i).Y < inPoint.Y) And (inPoints(Count2).Y >= inPoint.Y)) Or ((inPoints(Count2).Y < inPoint.Y) And (inPoints(i).Y >= inPoint.Y))) Then
            If (inPoints(i).X + (inPoint.Y - inPoints(i).Y) / (inPoints(Count2).Y - inPoints(i).Y) * (inPoints(Count2).X - inPoints(i).X) < inPoint.X) Then
                If oddNodes Then
					oddNodes = 0
				Else
					oddNodes = 1
                End If
            End If
		End If
	Next i


    PointInPolygon_NODES_1138 = oddNodes
End Function

'You're defining the AB in Line one and it's variables
'The CD line is the line on the Hot Side
'If you had just an angle to follow then it's not the answer
'But it is the farthest that you can go.
'The larger the number the more difficult

Public Sub FindLineIntersection(ByVal x11 As Single, ByVal y11 As Single, ByVal x12 As Single, ByVal y12 As Single, ByVal x21 As Single, ByVal y21 As Single, ByVal x22 As Single, ByVal y22 As Single, ByRef inter_x As Single, ByRef inter_y As Single, ByRef inter_x1 As Single, ByRef inter_y1 As Single, ByRef inter_x2 As Single, ByRef inter_y2 As Single)

	' Intersects the two infinite lines. ua is the position along the first segment (0 at x11,y11,
	' 1 at x12,y12) and ub is the position along the second. inter_x and inter_y give the line
	' crossing; inter_x1/y1 and inter_x2/y2 use ua and ub clamped to 0..1, so they stay on the
	' segments. Example: (0,0)-(2,2) with (0,2)-(2,0) gives denom = 8, ua = ub = 0.5 and a
	' crossing at (1,1).
	Dim dx1 As Single
	Dim dy1 As Single
	Dim dx2 As Single
	Dim dy2 As Single
	Dim denom As Single
	Dim ua As Single
	Dim ub As Single

	'Compute the denominator.
	'If denom is zero,
	'then the lines are parallel.
	dx1 = x12 - x11
	dy1 = y12 - y11
	dx2 = x22 - x21
	dy2 = y22 - y21
    On Error Resume Next
	denom = (dy1 * dx2 - dx1 * dy2)
    'If denom is not zero,
	'then compute the ua and ub parameters.
	ua = ((x11 - x21) * dy2 + (y21 - y11) * dx2) / denom
    ' If the lines are parallel or the division raised an error, all six outputs become 1.0E+38
    ' and nothing else is computed.
    If Err.Number <> 0 Or denom = 0 Then
		inter_x = 1.0E+38
		inter_y = 1.0E+38
		inter_x1 = 1.0E+38
		inter_y1 = 1.0E+38
		inter_x2 = 1.0E+38
		inter_y2 = 1.0E+38
		Exit Sub
	End If
    On Error GoTo 0

	' Negating denom matches the reversed order of terms in this numerator; in the example ub is
	' also 0.5.
	ub = ((x21 - x11) * dy1 + (y11 - y21) * dx1) / -denom

	inter_x = x11 + dx1 * ua
	inter_y = y11 + dy1 * ua

	If ua < 0 Then
		ua = 0
	ElseIf ua > 1 Then 
		ua = 1
	End If
	If ub < 0 Then
		ub = 0
	ElseIf ub > 1 Then 
		ub = 1
	End If
	inter_x1 = x11 + dx1 * ua
	inter_y1 = y11 + dy1 * ua
	inter_x2 = x21 + dx2 * ub
	inter_y2 = y21 + dy2 * ub
End Sub

''' <summary>
''' Quick reject first: the X ranges and Y ranges of the two segments must overlap, otherwise (0,0)
''' is returned before any division.
''' </summary>
Function DoLineSegsIntersect(ByVal Line1_A As ms1138.CPoint, ByVal Line1_B As ms1138.CPoint, ByVal Line2_A As ms1138.CPoint, ByVal Line2_B As ms1138.CPoint) As ms1138.CPoint
    'Determines if two segments intersect and finds the point of intersection
    '    PARAMETERS:
    '        Line1_A: 1st point defining Line 1
    '        Line1_B: 2nd point defining Line 1
    '        Line2_A: 1st point defining Line 2
    '        Line2_B: 2nd point defining Line 2
    '        dx1:     coordinate delta in the X axis between Line1_A and Line1_B
    '        dy1:     coordinate delta in the Y axis between Line1_A and Line1_B
    '        dx2:     coordinate delta in the X axis between Line2_A and Line_2B
    '        dy2:     coordinate delta in the Y axis between Line2_A and Line_2B
    '    RETURNS: 
    '        X and Y defining the point of intersection
    '                    A Point with 0,0 coordinates indicates that no valid intersection was found


    Dim DoLineSegsIntersect_Out As ms1138.CPoint = New ms1138.CPointClass

    Dim TotalDenom As Double
    Dim dx1 As Double
    Dim dx2 As Double
    Dim dy1 As Double
    Dim dy2 As Double
    Dim ua As Double
    Dim ub As Double
    Dim X As Double
    Dim Y As Double

    Dim mxL1A As Double
    Dim mxL1B As Double
    Dim myL1A As Double
    Dim myL1B As Double
    Dim mxL2A As Double
    Dim mxL2B As Double
    Dim myL2A As Double
    Dim myL2B As Double

    Dim mxL1max As Double
    Dim myL1max As Double
    Dim mxL1min As Double
    Dim myL1min As Double

    Dim mxL2max As Double
    Dim myL2max As Double
    Dim mxL2min As Double
    Dim myL2min As Double

    Dim mxOverlapMin As Double
    Dim myOverlapMin As Double
    Dim mxOverlapMax As Double
    Dim myOverlapMax As Double

    'Set the orientation of each point in each
    mxL1A = Line1_A.X
    mxL1B = Line1_B.X
    mxL2A = Line2_A.X
    mxL2B = Line2_B.X

    myL1A = Line1_A.Y
    myL1B = Line1_B.Y
    myL2A = Line2_A.Y
    myL2B = Line2_B.Y

    If Line1_A.X < Line1_B.X Then
        mxL1min = Line1_A.X
        mxL1max = Line1_B.X
    Else
        mxL1max = Line1_A.X
        mxL1min = Line1_B.X
    End If

    If Line1_A.Y < Line1_B.Y Then
        myL1min = Line1_A.Y
        myL1max = Line1_B.Y
    Else
        myL1max = Line1_A.Y
        myL1min = Line1_B.Y
    End If

    If Line2_A.X < Line2_B.X Then
        mxL2min = Line2_A.X
        mxL2max = Line2_B.X
    Else
        mxL2max = Line2_A.X
        mxL2min = Line2_B.X
    End If

    If Line2_A.Y < Line2_B.Y Then
        myL2min = Line2_A.Y
        myL2max = Line2_B.Y
    Else
        myL2max = Line2_A.Y
        myL2min = Line2_B.Y
    End If

    If mxL1min > mxL2min Then mxOverlapMin = mxL1min Else mxOverlapMin = mxL2min
    If mxL1max < mxL2max Then mxOverlapMax = mxL1max Else mxOverlapMax = mxL2max
    If myL1min > myL2min Then myOverlapMin = myL1min Else myOverlapMin = myL2min
    If myL1max < myL2max Then myOverlapMax = myL1max Else myOverlapMax = myL2max

    'Here we make a quick comparison to see if the two line segments CAN intersect
	If mxOverlapMin > mxOverlapMax Then
        DoLineSegsIntersect_Out.X = 0
        DoLineSegsIntersect_Out.Y = 0
        Return (DoLineSegsIntersect_Out)
	End If

	If myOverlapMin > myOverlapMax Then
        DoLineSegsIntersect_Out.X = 0
        DoLineSegsIntersect_Out.Y = 0
        Return (DoLineSegsIntersect_Out)
	End If

	'We've gotten this far so do an intersection of the line segments
	'Compute the denominator.
	'If denom is zero,
	'then the lines are parallel.
	dx1 = mxL1B - mxL1A
	dy1 = myL1B - myL1A
	dx2 = mxL2B - mxL2A
	dy2 = myL2B - myL2A

    On Error Resume Next
	TotalDenom = (dy1 * dx2 - dx1 * dy2)
    'If denom is not zero,
	'then compute the ua and ub parameters.
	ua = ((mxL1A - mxL2A) * dy2 + (myL2A - myL1A) * dx2) / TotalDenom
    If Err.Number Then
        DoLineSegsIntersect_Out.X = 0
        DoLineSegsIntersect_Out.Y = 0
        Return (DoLineSegsIntersect_Out)
	End If
    On Error GoTo 0

	ub = ((mxL2A - mxL1A) * dy1 + (myL1A - myL2A) * dx1) / -TotalDenom

	X = mxL1A + dx1 * ua
	Y = myL1A + dy1 * ua

	
	' The comparisons are inclusive, so a crossing that lies on the edge of the overlap box, such as
	' a shared endpoint, is also reported.
	If X >= mxOverlapMin And X <= mxOverlapMax Then
		If Y >= myOverlapMin And Y <= myOverlapMax Then
            DoLineSegsIntersect_Out.X = X
            DoLineSegsIntersect_Out.Y = Y
            Return (DoLineSegsIntersect_Out)
		End If
	End If

    'If we got this far then there is no intersection of the linesegments set return values to 0
    DoLineSegsIntersect_Out.X = 0
	DoLineSegsIntersect_Out.Y = 0
    Return (DoLineSegsIntersect_Out)
End Function
 ''' <summary>
 ''' Copies each point into a new CPointClass inside a single part; the input points themselves are
 ''' not added. An empty array gives a polygon with one empty part.
 ''' </summary>
 Public Function CPointsToCPoly(ByVal inPoints() As ms1138.CPoint) As ms1138.CPolygon
	Dim polyOUT As ms1138.CPolygon
	Dim ptTemp As ms1138.CPoint
	Dim CPSeg As ms1138.CPart
	Dim z As Integer
	Dim tempPT As ms1138.CPoint
	polyOUT = New ms1138.CPolygonClass
	
	CPSeg = New ms1138.CPartClass
	polyOUT.Add(CPSeg)
	For z = 0 To inPoints.Length - 1
		tempPT = New ms1138.CPointClass
        tempPT.X = inPoints(z).X
		tempPT.Y = inPoints(z).Y
		' Item(1) is the part added above, so the part collection counts from 1.
		polyOUT.Item(1).Add(tempPT)
	Next
	CPointsToCPoly = polyOUT
End Function
End Module
