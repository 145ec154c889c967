' Buffers one polygon for Form1. Each edge of inPolyPoints is shifted sideways by intBuffer, and
' neighbouring shifted edges are joined with arcs around their shared vertex, built with a
' GraphicsPath. The side to shift toward is chosen by walking two probes out from the edge
' midpoint and testing them with PointInPolygon_NODES_1138 until exactly one of them lies inside.
' The collected outline keeps only points with positive X and Y, goes through
' GetConvexHull_CPoint, and one polygon is appended to the shared g_BUFFER_POLYS. Along the way it
' reads g_SELECTIONSHAPE_xMin/xMax, g_SweepAngleDiv, g_TryRealPolyPoints_WORLD and
' g_arrayPolyPoints, and drives ProgressBar1, txtNotice and, while testing, PB1.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Data.OleDb
Imports Microsoft.Win32
Imports Microsoft.VisualBasic.FileIO

Partial Public Class Form1
	Inherits System.Windows.Forms.Form

#Region "Vars"
#End Region
    '# BufferPoly_ARCS - Buffer a polygon, return one polygon  #
    '#############################################################################
#Region "BufferPoly_ARCS"

    '#buffER A POLYGON
    Public Sub BufferPoly_ARCS(ByVal inPolyPoints() As ms1138.CPoint, ByVal intBuffer As Integer, ByVal shapeXmin As Double, ByVal shapeYmax As Double, ByVal lookStep As Double)
        ' Vertices are read from index 1 upward, and index 0 reaches only the point-in-polygon
        ' test, which receives the whole array. FIRSTLOOP starts False and flips to True after the
        ' first edge, so the seeding block below runs once per call.
        Dim FIRSTLOOP As Boolean
        ' k is never reset, so an edge with zero rise or run keeps the k of the previous edge (0
        ' on the first); only the value 2 changes any sign later.
        Dim k As Integer
        Dim PointCount As Integer
        Dim SHOWTEST As Boolean
        Dim isinpolyplus As Boolean
        Dim isinpoly As Boolean
        Dim PointPlus As ms1138.CPoint
        Dim PointMinus As ms1138.CPoint
        Dim PointPlusBuffer As ms1138.CPoint
        Dim PointMinusBuffer As ms1138.CPoint
        Dim PointMinusX As Double
        Dim PointMinusY As Double
        Dim PointPlusX As Double
        Dim PointPlusY As Double
        Dim zz As Double
        Dim zzz As Double
        '
        Dim NODE1 As Integer
        Dim NODE2 As Integer
        Dim matching_NODE1_YESNO As Boolean
        Dim lineBuffered As Boolean
        Dim polysliverpoly() As ms1138.CPoint
        Dim shpPoints As Integer
        Dim IPOINTPLUS As ms1138.CPoint
        Dim IPOINTMINUS As ms1138.CPoint
        Dim PointFrom As ms1138.CPoint
        Dim PointTo As ms1138.CPoint
        Dim Center_point As ms1138.CPoint
        Dim hullpoints() As ms1138.CPoint
        Dim positivePoints() As ms1138.CPoint
        Dim hullInputPoints() As ms1138.CPoint
        Dim tIndex As Integer
        Dim epsilon As Double
        Dim epsilon2 As Double
        Dim SEARCH_RADIUSINCR As Integer
        Dim testtext As String

        SHOWTEST = False
        ' Starts with one empty slot at index 0. Points are appended after it, and slot 0 is
        ' filled from slot 1 once the edge loop ends.
        Dim minbufferpolypoints(0) As ms1138.CPoint
        With Me

            ' The maximum is the vertex count and each edge pass adds one, so the bar ends one
            ' short of full.
            .ProgressBar1.Show()
            .ProgressBar1.Maximum = inPolyPoints.Length
            .ProgressBar1.Refresh()
            .ProgressBar1.Value = 0
            .txtNotice.Text = " Buffering...   "
            .txtNotice.Visible = True
            .txtNotice.Refresh()

        End With

        Dim q As Integer
        Dim n_SUP As Integer
        Dim DIRTY As Boolean
        Dim bounds As Integer
        Dim negrecip As Double
        Dim Slope As Double
        Dim MidpointX As Double
        Dim MidpointY As Double
        Dim StepDistance As Double
        Dim Theta2 As Double
        Dim ThetaRad_use As Double
        Dim thetaPlusDegree As Double
        Dim thetaMinusDegree As Double
        Dim xcomp As Double
        Dim ycomp As Double
        Dim b_INTER As Double
        Dim r_INTERCEPT As Double
        Dim Y1intercept As Double
        Dim y2intercept As Double
        Dim myCircle As Object
        Dim myCircle2 As Object
        Dim myPen1 As Drawing.Pen
        Dim myPen2 As Drawing.Pen
        Dim myRectangle1 As Drawing.Rectangle
        Dim myRectangle2 As Drawing.Rectangle
        Dim pt1 As Drawing.Point
        Dim pt2 As Drawing.Point
        Dim theBitMap As Bitmap
        Dim theImage As Image
        Dim graph_ic As Graphics
        Dim polySPLUSX As Double
        Dim polySPLUSY As Double
        Dim polySMINUSX As Double
        Dim polySMINUSY As Double
        Dim arcIndex As Integer
        Dim path11 As System.Drawing.Drawing2D.GraphicsPath
        Dim swpAng As Single
        Dim cnx As Single
        Dim cny As Single
        Dim pathIndex As Integer
        Dim ang1 As Single
        Dim degrees1 As Single
        Dim ang2 As Single
        Dim degrees2 As Single
        Dim myCircle3 As Object
        Dim myCircle4 As Object
        Dim theBitMap2 As Bitmap
        Dim theImage2 As Image
        Dim graphic_3 As Graphics
        Dim myPen1_3 As Drawing.Pen
        Dim myPen1_4 As Drawing.Pen
        Dim myRectangle1_3 As Drawing.Rectangle
        Dim myRectangle1_4 As Drawing.Rectangle
        Dim pointArrB2_2 As ms1138.CPoint
        Dim pointArrB2_4 As ms1138.CPoint
        Dim pt1_3 As Drawing.Point
        Dim pt1_4 As Drawing.Point

        Dim polyXmin As Integer
        Dim polyXmax As Integer
        Dim polyYmin As Integer
        Dim polyYmax As Integer

        Dim tempindex As Integer

        ReDim polysliverpoly(inPolyPoints.GetLength(0))
        shpPoints = 2

        IPOINTPLUS = New ms1138.CPoint
        IPOINTMINUS = New ms1138.CPoint
        PointFrom = New ms1138.CPoint
        PointTo = New ms1138.CPoint
        ' epsilon replaces a zero rise or run in the slope division.
        epsilon = 1.0E-14
        epsilon2 = 2.0E-14
        Center_point = New ms1138.CPoint
        ' The width of the global selection shape, truncated by CInt. It shifts the origin handed
        ' to every conversion call to (shapeXmin + width, shapeYmax - width).
        SEARCH_RADIUSINCR = CInt(g_SELECTIONSHAPE_xMax - g_SELECTIONSHAPE_xMin)

        ' Each pass offsets one edge from NODE1 to NODE2 and, from the second pass on, adds a
        ' joining arc around NODE1.
        For q = 1 To inPolyPoints.GetLength(0) - 1
            Me.ProgressBar1.Increment(1)

            'coordinates of the points on the line
            NODE1 = q
            NODE2 = q + 1

            ' On the last pass q + 1 would index past the array, so edge 1→2 is used again. With
            ' five elements the edges are 1-2, 2-3, 3-4 and then 1-2 once more.
            If q = inPolyPoints.GetLength(0) - 1 Then
                NODE1 = 1
                NODE2 = 2
            Else
            End If

            ' k encodes where NODE2 lies from NODE1: 1 larger X and Y, 2 smaller X and larger Y, 3
            ' both smaller, 4 larger X and smaller Y. The comparisons are strict.
            If inPolyPoints(NODE2).X > inPolyPoints(NODE1).X And inPolyPoints(NODE2).Y > inPolyPoints(NODE1).Y Then
                k = 1
            End If
            If inPolyPoints(NODE2).X < inPolyPoints(NODE1).X And inPolyPoints(NODE2).Y > inPolyPoints(NODE1).Y Then
                k = 2
            End If
            If inPolyPoints(NODE2).X < inPolyPoints(NODE1).X And inPolyPoints(NODE2).Y < inPolyPoints(NODE1).Y Then
                k = 3
            End If
            If inPolyPoints(NODE2).X > inPolyPoints(NODE1).X And inPolyPoints(NODE2).Y < inPolyPoints(NODE1).Y Then
                k = 4
            End If
            ' get the angle
            If inPolyPoints(NODE2).X > inPolyPoints(NODE1).X And inPolyPoints(NODE2).Y > inPolyPoints(NODE1).Y Then
                Theta2 = GetAngle(CDbl(inPolyPoints(NODE1).X + 10), CDbl(inPolyPoints(NODE1).Y), CDbl(inPolyPoints(NODE1).X), CDbl(inPolyPoints(NODE1).Y), CDbl(inPolyPoints(NODE2).X), CDbl(inPolyPoints(NODE2).Y))
            Else
                Theta2 = GetAngle(CDbl(inPolyPoints(NODE1).X), CDbl(inPolyPoints(NODE1).Y), CDbl(inPolyPoints(NODE2).X), CDbl(inPolyPoints(NODE2).Y), CDbl(inPolyPoints(NODE2).X) + 10, CDbl(inPolyPoints(NODE2).Y))
            End If


            testtext = "THETADEG: " & Theta2
            ' Theta2 is in radians and ThetaRad_use holds degrees. Exact values of 90, 180 and 270
            ' are raised by 0.01 and 360 becomes 0.01, so the perpendicular angles below never
            ' come out exactly 0, 90, 180 or 270 from these inputs.
            ThetaRad_use = Theta2 * (180.0# / Math.PI) 'from radians to degrees.
            testtext = testtext & vbCrLf & "THETARAD: " & ThetaRad_use
            If ThetaRad_use = 360 Then
                ThetaRad_use = 0.01
            End If
            If ThetaRad_use = 90 Then
                ThetaRad_use = 90.01
            End If
            If ThetaRad_use = 180 Then
                ThetaRad_use = 180.01
            End If
            If ThetaRad_use = 270 Then
                ThetaRad_use = 270.01
            End If

            ' calculates the midpoint of the line in the shape
            MidpointX = CDbl(inPolyPoints(NODE1).X) + ((inPolyPoints(NODE2).X - inPolyPoints(NODE1).X) / 2.0#)
            MidpointY = CDbl(inPolyPoints(NODE1).Y) + ((inPolyPoints(NODE2).Y - inPolyPoints(NODE1).Y) / 2.0#)
            ' For a vertical edge the first division is by a zero Double run, giving Infinity or
            ' NaN without an exception, and the tests below replace it. A vertical rise of 5 gives
            ' 5e14, clamped to 9997, so negrecip is about -0.0001. A horizontal run of 4 gives
            ' 2.5e-15, and negrecip -4e14 is clamped to -9999.
            Slope = (CDbl(inPolyPoints(NODE2).Y - inPolyPoints(NODE1).Y)) / CDbl(inPolyPoints(NODE2).X - inPolyPoints(NODE1).X)
            If inPolyPoints(NODE2).Y = inPolyPoints(NODE1).Y Then
                Slope = epsilon / CDbl(inPolyPoints(NODE2).X - inPolyPoints(NODE1).X)
            End If
            If inPolyPoints(NODE2).X = inPolyPoints(NODE1).X Then
                Slope = CDbl(inPolyPoints(NODE2).Y - inPolyPoints(NODE1).Y) / epsilon
            End If

            If Slope > 10000 Then
                Slope = 9997.0#
            End If
            If Slope < -10000 Then
                Slope = -9998.0#
            End If


            ' Keeps -1 / Slope finite in the next step.
            If Slope = 0 Then
                Slope = epsilon
            End If

            negrecip = -1.0# / Slope
            If negrecip > 10000 Then
                negrecip = 9996.0#
            End If
            If negrecip < -10000 Then
                negrecip = -9999.0#
            End If
            ' b_INTER is the edge line's Y intercept, and r_INTERCEPT is that of the perpendicular
            ' through the midpoint.
            b_INTER = CDbl(inPolyPoints(NODE1).Y) - (Slope * CDbl(inPolyPoints(NODE1).X))

            r_INTERCEPT = MidpointY - (negrecip * MidpointX)

            ' The plus direction is the edge angle minus 90°, wrapped into 0–360, and the minus
            ' direction is the edge angle plus 90°. An edge at 30° gives plus 300° (5.236 rad) and
            ' minus 120°. Only plus is converted to radians, and minus reaches only the trace
            ' text.
            thetaPlusDegree = ThetaRad_use - 90.0#

            If thetaPlusDegree < 0.0# Then
                thetaPlusDegree = 360.0# + thetaPlusDegree
            End If
            thetaMinusDegree = ThetaRad_use + 90.0#
            If thetaMinusDegree > 360.0# Then
                thetaMinusDegree = thetaMinusDegree - 360.0#
            End If
            ' The first probe pair sits one lookStep from the midpoint.
            StepDistance = lookStep
            testtext = testtext & vbCrLf & "THETA PLUS: " & thetaPlusDegree
            thetaPlusDegree = thetaPlusDegree * (Math.PI / 180.0#)
            testtext = testtext & vbCrLf & "THETAPLUS RAD: " & thetaPlusDegree
            testtext = testtext & vbCrLf & "THETA MINUS: " & thetaMinusDegree

            PointPlus = New ms1138.CPoint
            PointMinus = New ms1138.CPoint
            bounds = 10000
            n_SUP = 0
            testtext = testtext & vbCrLf & "cos(thetaplus):" & Math.Cos(thetaPlusDegree)
            testtext = testtext & vbCrLf & "sin(thetaplus):" & Math.Sin(thetaPlusDegree)
            ' DIRTY turns True only when the step limit ends the search without finding a probe
            ' pair that straddles the boundary.
            DIRTY = False


            ' The probe walks out from the edge midpoint along the perpendicular in steps of
            ' lookStep. It stops at the first probe pair with one point inside and one outside.
            ' Otherwise n_SUP passes 15 on the sixteenth pass and the last and farthest probe
            ' decides the side. With lookStep 0.5 that probe sits 8 units out.
            While DIRTY = False
                isinpolyplus = False
                isinpoly = False


                ' Both probes sit symmetric about the midpoint at the current StepDistance. For a
                ' plus angle of 300° and a step of 0.5, zz is 0.25 and zzz is -0.433, so for k
                ' other than 2 the plus probe is at midpoint + (0.25, -0.433). For k = 2 the Y
                ' part is negated.
                zz = Math.Cos(thetaPlusDegree) * StepDistance
                zzz = Math.Sin(thetaPlusDegree) * StepDistance


                If k = 2 Then
                    PointPlusX = MidpointX + zz
                    PointPlusY = MidpointY - zzz

                    PointMinusX = MidpointX - zz
                    PointMinusY = MidpointY + zzz
                Else
                    PointPlusX = MidpointX + zz
                    PointPlusY = MidpointY + zzz

                    PointMinusX = MidpointX - zz
                    PointMinusY = MidpointY - zzz
                End If

                PointPlus.X = PointPlusX
                PointPlus.Y = PointPlusY
                PointMinus.X = PointMinusX
                PointMinus.Y = PointMinusY

                ' Debug drawing. It copies PB1's image into a new Bitmap, rings the plus probe in
                ' yellow and the minus probe in red, and puts the bitmap back. SHOWTEST is set
                ' False at the top.
                If SHOWTEST = True Then 'Show test points
                    myCircle2 = New System.Drawing.SolidBrush(System.Drawing.Color.Navy)
                    myCircle = New System.Drawing.SolidBrush(System.Drawing.Color.DarkGoldenrod)
                    myPen2 = New System.Drawing.Pen(System.Drawing.Color.Yellow, 6)
                    myPen1 = New System.Drawing.Pen(System.Drawing.Color.Red, 2)
                    theImage = Me.PB1.Image
                    theBitMap = New Bitmap(theImage)
                    graph_ic = Graphics.FromImage(theBitMap)

                    pt2 = New System.Drawing.Point()


                    pt2 = ConvertExtentPointToForm_1138(PointPlus, shapeXmin + SEARCH_RADIUSINCR, shapeYmax - SEARCH_RADIUSINCR)
                    pt1 = New System.Drawing.Point()

                    pt1 = ConvertExtentPointToForm_1138(PointMinus, shapeXmin + SEARCH_RADIUSINCR, shapeYmax - SEARCH_RADIUSINCR)

                    myRectangle1 = New System.Drawing.Rectangle(pt2.X - 3, pt2.Y - 3, 6, 6)

                    graph_ic.DrawEllipse(myPen2, myRectangle1)


                    myRectangle2 = New System.Drawing.Rectangle(pt1.X - 1, pt1.Y - 1, 2, 2)


                    graph_ic.DrawEllipse(myPen1, myRectangle2)

                    Me.PB1.Image = theBitMap
                    Me.PB1.Refresh()

                End If

                'find out if the plus and minus points are inside the polygon
                isinpolyplus = PointInPolygon_NODES_1138(PointPlus, inPolyPoints)
                isinpoly = PointInPolygon_NODES_1138(PointMinus, inPolyPoints)
                If isinpolyplus = True And isinpoly = False Then
                    Exit While
                End If
                If isinpolyplus = False And isinpoly = True Then
                    Exit While
                Else

                End If
                StepDistance = StepDistance + lookStep
                n_SUP = n_SUP + 1

                If n_SUP > bounds Then
                    n_SUP = 0
                    GoTo Search_BufferAreaPrevious
                End If
                If n_SUP > 15 Then
                    DIRTY = True

                End If
            End While

            ' The trace records the components of the last probe step.
            testtext = testtext & vbCrLf & "xcomp:" & zz
            testtext = testtext & vbCrLf & "ycomp:" & zzz
            testtext = testtext & vbCrLf & "midpointX:" & MidpointX
            testtext = testtext & vbCrLf & "midpointY:" & MidpointY

            PointPlusBuffer = New ms1138.CPoint
            PointMinusBuffer = New ms1138.CPoint
            ' These are the intercepts of the perpendiculars through each end of the edge.
            Y1intercept = CDbl(inPolyPoints(NODE1).Y) - (negrecip * (inPolyPoints(NODE1).X))

            y2intercept = CDbl(inPolyPoints(NODE2).Y) - (negrecip * (inPolyPoints(NODE2).X))
            ' The offset uses the same plus angle as the probes, scaled by intBuffer instead of
            ' the step. isinpolyplus still holds the result of the pair that ended the search.
            xcomp = Math.Cos(thetaPlusDegree) * intBuffer 'Higher the buffer, the more buffering
            ycomp = Math.Sin(thetaPlusDegree) * intBuffer
            ' Both ends of the edge shift by the same vector, so the offset edge stays parallel to
            ' the original. If the deciding plus probe fell outside the polygon the shift goes toward
            ' it, otherwise the opposite way. With intBuffer 10 and a plus angle of 0 rad, xcomp
            ' is 10 and ycomp is 0.
            If isinpolyplus = False Then
                ' The k = 2 sign flip on Y matches the probe above, so the shift follows the same
                ' direction that was tested.
                If k = 2 Then
                    PointPlusBuffer.X = CDbl(inPolyPoints(NODE1).X) + xcomp
                    PointPlusBuffer.Y = CDbl(inPolyPoints(NODE1).Y) - ycomp

                    PointMinusBuffer.X = CDbl(inPolyPoints(NODE2).X) + xcomp
                    PointMinusBuffer.Y = CDbl(inPolyPoints(NODE2).Y) - ycomp
                Else
                    PointPlusBuffer.X = CDbl(inPolyPoints(NODE1).X) + xcomp
                    PointPlusBuffer.Y = CDbl(inPolyPoints(NODE1).Y) + ycomp


                    PointMinusBuffer.X = CDbl(inPolyPoints(NODE2).X) + xcomp
                    PointMinusBuffer.Y = CDbl(inPolyPoints(NODE2).Y) + ycomp
                End If
            Else
                If k = 2 Then
                    PointPlusBuffer.X = CDbl(inPolyPoints(NODE1).X) - xcomp
                    PointPlusBuffer.Y = CDbl(inPolyPoints(NODE1).Y) + ycomp


                    PointMinusBuffer.X = CDbl(inPolyPoints(NODE2).X) - xcomp
                    PointMinusBuffer.Y = CDbl(inPolyPoints(NODE2).Y) + ycomp
                Else
                    PointPlusBuffer.X = CDbl(inPolyPoints(NODE1).X) - xcomp
                    PointPlusBuffer.Y = CDbl(inPolyPoints(NODE1).Y) - ycomp


                    PointMinusBuffer.X = CDbl(inPolyPoints(NODE2).X) - xcomp
                    PointMinusBuffer.Y = CDbl(inPolyPoints(NODE2).Y) - ycomp
                End If
            End If

            ' The first edge seeds PointFrom and PointTo, so the arc on the second pass has a
            ' previous edge end to start from.
            If FIRSTLOOP = False Then
                polySPLUSX = PointPlusBuffer.X
                polySPLUSY = PointPlusBuffer.Y
                polySMINUSX = PointMinusBuffer.X
                polySMINUSY = PointMinusBuffer.Y
                IPOINTPLUS.X = polySPLUSX
                IPOINTPLUS.Y = polySPLUSY
                IPOINTMINUS.X = polySMINUSX
                IPOINTMINUS.Y = polySMINUSY
                PointFrom = PointPlusBuffer
                PointTo = PointMinusBuffer
                FIRSTLOOP = True
            End If

            ' The flag is reset to False on every pass, so for every q above 1 an arc is added and
            ' the edge endpoints are always appended.
            matching_NODE1_YESNO = False
            If q > 1 And matching_NODE1_YESNO = False Then
                ' The join arc is centred on NODE1. It bridges from the previous offset edge's end
                ' (PointTo) to this edge's start (PointPlusBuffer). The angle between those two,
                ' seen from NODE1, becomes the sweep degrees2.
                path11 = New System.Drawing.Drawing2D.GraphicsPath
                ang1 = GetAngle(PointTo.X, PointTo.Y, inPolyPoints(NODE1).X, inPolyPoints(NODE1).Y, CDbl(inPolyPoints(NODE1).X + 10), CDbl(inPolyPoints(NODE1).Y))
                ang2 = GetAngle(PointTo.X, PointTo.Y, inPolyPoints(NODE1).X, inPolyPoints(NODE1).Y, PointPlusBuffer.X, PointPlusBuffer.Y)
                degrees1 = (ang1 * 57.29577951308232#)
                degrees2 = (ang2 * 57.29577951308232#)

                ' Together the four tests cover every position of PointTo, and each recomputes
                ' ang1 in degrees, replacing the value above. Where tests overlap, the last match
                ' wins. The net effect is that ang1 becomes 360 minus the angle when PointTo has
                ' larger Y than NODE1 or coincides with it, and stays as is otherwise.
                If inPolyPoints(NODE1).X >= PointTo.X And inPolyPoints(NODE1).Y >= PointTo.Y Then
                    ang1 = GetAngle(PointTo.X, PointTo.Y, inPolyPoints(NODE1).X, inPolyPoints(NODE1).Y, CDbl(inPolyPoints(NODE1).X + 10), CDbl(inPolyPoints(NODE1).Y))
                    ang1 = (ang1 * 57.29577951308232#)
                End If
                If inPolyPoints(NODE1).X <= PointTo.X And inPolyPoints(NODE1).Y <= PointTo.Y Then
                    ang1 = GetAngle(PointTo.X, PointTo.Y, inPolyPoints(NODE1).X, inPolyPoints(NODE1).Y, CDbl(inPolyPoints(NODE1).X + 10), CDbl(inPolyPoints(NODE1).Y))
                    ang1 = (ang1 * 57.29577951308232#)
                    ang1 = 360.0F - ang1
                End If
                If inPolyPoints(NODE1).X >= PointTo.X And inPolyPoints(NODE1).Y < PointTo.Y Then
                    ang1 = GetAngle(PointTo.X, PointTo.Y, inPolyPoints(NODE1).X, inPolyPoints(NODE1).Y, CDbl(inPolyPoints(NODE1).X + 10), CDbl(inPolyPoints(NODE1).Y))
                    ang1 = (ang1 * 57.29577951308232#)
                    ang1 = 360.0F - ang1
                End If
                If inPolyPoints(NODE1).X < PointTo.X And inPolyPoints(NODE1).Y >= PointTo.Y Then
                    ang1 = GetAngle(PointTo.X, PointTo.Y, inPolyPoints(NODE1).X, inPolyPoints(NODE1).Y, CDbl(inPolyPoints(NODE1).X + 10), CDbl(inPolyPoints(NODE1).Y))
                    ang1 = (ang1 * 57.29577951308232#)
                End If
                ' Start angle of the arc. With a raw angle of 30°, a PointTo below NODE1 gives 330
                ' and a PointTo above gives 30.
                degrees1 = 360.0F - ang1
                degrees1 = degrees1
                ' This is the bounding square of a circle of radius intBuffer around NODE1, i.e.
                ' (x - r, y - r, 2r, 2r). cnx and cny are Single, so the corner loses precision.
                cnx = inPolyPoints(NODE1).X - intBuffer
                cny = inPolyPoints(NODE1).Y - intBuffer
                ' The sweep is split into g_SweepAngleDiv consecutive arcs in GDI+ degrees,
                ' measured clockwise from the X axis. A sweep of 90 with a divisor of 6 gives six
                ' 15° arcs starting at degrees1, degrees1 + 15 and so on up to degrees1 + 75. A
                ' divisor of 0 makes the loop run no times.
                swpAng = degrees2 / CDbl(g_SweepAngleDiv)
                For arcIndex = 0 To CInt(CDbl(g_SweepAngleDiv) - 1)
                    path11.AddArc(cnx, cny, intBuffer * 2, intBuffer * 2, degrees1 + (arcIndex * swpAng), swpAng)

                Next arcIndex
                path11.CloseFigure()
                ' Path points from index 1 onward are appended, skipping the path's first point.
                ' The array grows by one element per point.
                For pathIndex = 1 To path11.PointCount - 1

                    ReDim Preserve minbufferpolypoints(minbufferpolypoints.Length)
                    minbufferpolypoints(minbufferpolypoints.Length - 1) = New ms1138.CPoint
                    minbufferpolypoints(minbufferpolypoints.Length - 1).X = path11.PathPoints(pathIndex).X
                    minbufferpolypoints(minbufferpolypoints.Length - 1).Y = path11.PathPoints(pathIndex).Y
                Next pathIndex
                ' A new path is built and disposed for each vertex.
                path11.Dispose()
            End If


            ' The start and end of this offset edge follow the arc points. The outline therefore
            ' runs arc, edge, arc, edge around the polygon.
            If matching_NODE1_YESNO = False Then
                ReDim Preserve minbufferpolypoints(minbufferpolypoints.Length)
                minbufferpolypoints(minbufferpolypoints.Length - 1) = New ms1138.CPoint
                minbufferpolypoints(minbufferpolypoints.Length - 1).X = PointPlusBuffer.X
                minbufferpolypoints(minbufferpolypoints.Length - 1).Y = PointPlusBuffer.Y

                ReDim Preserve minbufferpolypoints(minbufferpolypoints.Length)

                minbufferpolypoints(minbufferpolypoints.Length - 1) = New ms1138.CPoint
                minbufferpolypoints(minbufferpolypoints.Length - 1).X = PointMinusBuffer.X
                minbufferpolypoints(minbufferpolypoints.Length - 1).Y = PointMinusBuffer.Y

            End If


            If SHOWTEST = True Then
                pointArrB2_2 = New ms1138.CPoint
                pointArrB2_4 = New ms1138.CPoint

                pointArrB2_2.X = PointPlusBuffer.X
                pointArrB2_2.Y = PointPlusBuffer.Y
                pointArrB2_4.X = PointMinusBuffer.X
                pointArrB2_4.Y = PointMinusBuffer.Y
                myCircle3 = New System.Drawing.SolidBrush(System.Drawing.Color.Navy)
                myCircle4 = New System.Drawing.SolidBrush(System.Drawing.Color.DarkGoldenrod)
                myPen1_3 = New System.Drawing.Pen(System.Drawing.Color.DarkGoldenrod, 6)
                myPen1_4 = New System.Drawing.Pen(System.Drawing.Color.Navy, 2)
                theImage2 = Me.PB1.Image
                theBitMap2 = New Bitmap(theImage2)
                graphic_3 = Graphics.FromImage(theBitMap2)
                pt1_3 = New System.Drawing.Point()


                pt1_3 = ConvertExtentPointToForm_1138(pointArrB2_2, shapeXmin + SEARCH_RADIUSINCR, shapeYmax - SEARCH_RADIUSINCR) ' convert
                pt1_4 = New System.Drawing.Point()

                pt1_4 = ConvertExtentPointToForm_1138(pointArrB2_4, shapeXmin + SEARCH_RADIUSINCR, shapeYmax - SEARCH_RADIUSINCR) ' convert
                myRectangle1_3 = New System.Drawing.Rectangle(pt1_3.X - 3, pt1_3.Y - 3, 6, 6)

                graphic_3.DrawEllipse(myPen1_3, myRectangle1_3)


                Me.PB1.Image = theBitMap2
                Me.PB1.Refresh()

                myRectangle1_4 = New System.Drawing.Rectangle(pt1_4.X - 3, pt1_4.Y - 3, 6, 6)

                graphic_3.DrawEllipse(myPen1_4, myRectangle1_4)

                Me.PB1.Image = theBitMap2
                Me.PB1.Refresh()
            End If

' Every pass ends here. PointFrom and PointTo take this edge's offset ends, so the next arc starts
' from this edge's end.
Search_BufferAreaPrevious:
            PointFrom.X = PointPlusBuffer.X
            PointFrom.Y = PointPlusBuffer.Y
            PointTo.X = PointMinusBuffer.X
            PointTo.Y = PointMinusBuffer.Y
            lineBuffered = True
        Next q

        'keep only the points with positive coordinates
        minbufferpolypoints(0) = minbufferpolypoints(1)
        ' Points with X and Y both above 0 are packed to the front, and PointCount counts them.
        ' positivePoints is sized one larger than the input.
        ReDim positivePoints(minbufferpolypoints.Length)
        For tIndex = 0 To minbufferpolypoints.Length - 1
            If minbufferpolypoints(tIndex).X > 0 And minbufferpolypoints(tIndex).Y > 0 Then
                positivePoints(PointCount) = minbufferpolypoints(tIndex)
                PointCount = PointCount + 1
            End If
        Next
        ' Holds the kept points plus a copy of the first at the end, closing the ring. With 40
        ' kept points it has 41 elements, and element 40 equals element 0.
        ReDim hullInputPoints(PointCount)
        For tIndex = 0 To PointCount - 1
            hullInputPoints(tIndex) = positivePoints(tIndex)
        Next
        hullInputPoints(PointCount) = hullInputPoints(0)
        ' The convex hull replaces the arc-and-edge outline. It is then passed to the form and
        ' real conversions with the same shifted origin used for the probes.
        hullpoints = modDrawFunctions.GetConvexHull_CPoint(hullInputPoints)
        ConvertExtentPointsToForm_1138(hullpoints, shapeXmin + SEARCH_RADIUSINCR, shapeYmax - SEARCH_RADIUSINCR)
        ConvertExtentPointsToReal_1138(hullpoints, shapeXmin + SEARCH_RADIUSINCR, shapeYmax - SEARCH_RADIUSINCR)

        ' g_BUFFER_POLYS is created on the first call and grows by one slot on each call after
        ' that. The new slot is built by CPointsToCPoly from the shared g_TryRealPolyPoints_WORLD
        ' array.
        If g_BUFFER_POLYS Is Nothing Then
            ReDim g_BUFFER_POLYS(0)
        Else
            ReDim Preserve g_BUFFER_POLYS(g_BUFFER_POLYS.Length)
        End If
        g_BUFFER_POLYS(g_BUFFER_POLYS.Length - 1) = modGeoFunctions.CPointsToCPoly(g_TryRealPolyPoints_WORLD)

        ' Extent of g_arrayPolyPoints, seeded with ±99999. The locals are Integer, so under Option
        ' Strict Off a fractional coordinate is rounded implicitly, halves to even, and 12.5 gives
        ' 12.
        polyXmax = -99999
        polyXmin = 99999
        polyYmax = -99999
        polyYmin = 99999

        For tempindex = 0 To g_arrayPolyPoints.Length - 1
            If (g_arrayPolyPoints(tempindex).X) < polyXmin Then polyXmin = g_arrayPolyPoints(tempindex).X
            If (g_arrayPolyPoints(tempindex).X) > polyXmax Then polyXmax = g_arrayPolyPoints(tempindex).X
            If (g_arrayPolyPoints(tempindex).Y) < polyYmin Then polyYmin = g_arrayPolyPoints(tempindex).Y
            If (g_arrayPolyPoints(tempindex).Y) > polyYmax Then polyYmax = g_arrayPolyPoints(tempindex).Y
        Next
        ' Progress bar and notice are hidden once the buffer polygon is stored.
        ProgressBar1.Hide()
        Me.txtNotice.Visible = False
    End Sub

#End Region


End Class
