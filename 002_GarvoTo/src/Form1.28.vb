' Polygon buffering and the parcel tools behind this form. For each polygon edge, the buffer
' routine measures the edge's direction angle and probes points on both sides of the edge midpoint
' with PointInPolygon_NODES_1138 to pick a side. It then shifts both endpoints by the buffer
' distance and fills each corner with arc points sampled from a GraphicsPath. The collected points
' are filtered, closed into a ring and passed through the extent conversion helpers, and a polygon
' built from g_TryRealPolyPoints_WORLD is appended to g_BUFFER_POLYS. The other handlers run the
' owner and parcel searches when Enter is pressed, and export the selected parcels' joined records
' to a tab-separated Labels.txt that is then opened. Option Compare Text makes every string
' comparison here case-insensitive.
Option Compare Text

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region


    ''' <summary>
    ''' Vertices are read from index 1 upward, and each pass treats points i and i+1 as one edge. On
    ''' the last pass the edge 1→2 is reused so that nothing past the end is read. For example, with
    ''' five points (indices 0–4) the edges visited are 1→2, 2→3, 3→4 and then 1→2 again.
    ''' </summary>
    Sub BufferPoly_ARCS_EXACT(ByVal inPolyPoints() As ms1138.CPoint, ByVal intBuffer As Integer, ByVal shapeXmin As Double, ByVal shapeYmax As Double, ByVal lookStep As Double)
        '****************************************************
        'Purpose: Offsets each edge of the polygon by the
        '         buffer distance, adds arcs at the
        '         corners and appends the result to the
        '         list of buffer polygons
        '
        'Parameters: inPolyPoints - points of the polygon to buffer
        '            intBuffer - buffer distance
        '            shapeXmin - left edge of the shape extent
        '            shapeYmax - top edge of the shape extent
        '            lookStep - Variable to determine search 
        '                       distance away from each point
        '                       to test whether the new point is
        '                       in the current polygon or not
        'Date: 9/22/06
        '****************************************************

        Dim showBufferProgress As Boolean = False

        'Show progress bar
        Me.ProgressBar1.Show()
        ' The bar's maximum is the point count, but the loop below increments it only Length-1
        ' times, so the bar stops one step short of full.
        Me.ProgressBar1.Maximum = inPolyPoints.Length
        Me.ProgressBar1.Refresh()
        Me.ProgressBar1.Value = 0

        'Display message to user
        Me.txtNotice.Text = " Buffering...   "
        Me.txtNotice.Visible = True
        Me.txtNotice.Refresh()

        'Declare variables
        Dim storage As String
        ' counter records the edge's quadrant: 1 means up-right (X and Y both grow), 2 up-left, 3
        ' down-left and 4 down-right. A purely horizontal or vertical edge matches none of these,
        ' so counter keeps the previous edge's value, or 0 on the first edge.
        Dim counter As Integer
        Dim logicStorage As Boolean

        ' Slot 0 starts empty and is filled after the loop with a copy of slot 1. Every real point
        ' is appended after it.
        Dim buffPoints() As ms1138.CPoint
        ReDim buffPoints(0)

        Dim intPointCount As Integer
        Dim finalPoints(inPolyPoints.GetLength(0)) As ms1138.CPoint
        Dim finalPointCount As Integer = 2
        Dim cleanCount As Integer

        Dim X1, Y1 As ms1138.CPoint
        X1 = New ms1138.CPoint
        Y1 = New ms1138.CPoint
        ' storeX1 and storeY1 carry the previous edge's two offset points into the next pass.
        ' storeY1, the offset of the previous edge's end vertex, is where the next corner arc is
        ' measured from.
        Dim storeX1 As New ms1138.CPoint
        Dim storeY1 As New ms1138.CPoint
        Dim secondPoint As Boolean
        ' ztolerance stands in for a zero rise or run so the slope stays finite.
        Dim ztolerance As Double = 0.00000000000001
        Dim ytolerance As Double = 0.00000000000002
        Dim holdDilation As New ms1138.CPoint

        'Get length of passed variables
        Dim shapexlen As Integer = CInt(g_SELECTIONSHAPE_xMax - g_SELECTIONSHAPE_xMin)

        For intPointCount = 1 To inPolyPoints.GetLength(0) - 1        'done
            Me.ProgressBar1.Increment(1)

            Dim nextpoint, lastpoint As Integer

            lastpoint = intPointCount
            nextpoint = intPointCount + 1

            ' Wrap-around: on the final index, lastpoint+1 would fall outside the array, so the
            ' first real edge is processed again.
            If intPointCount = inPolyPoints.GetLength(0) - 1 Then
                lastpoint = 1
                nextpoint = 2
            End If

            If inPolyPoints(nextpoint).X > inPolyPoints(lastpoint).X And inPolyPoints(nextpoint).Y > inPolyPoints(lastpoint).Y Then
                counter = 1
            End If

            If inPolyPoints(nextpoint).X < inPolyPoints(lastpoint).X And inPolyPoints(nextpoint).Y > inPolyPoints(lastpoint).Y Then
                counter = 2
            End If

            If inPolyPoints(nextpoint).X < inPolyPoints(lastpoint).X And inPolyPoints(nextpoint).Y < inPolyPoints(lastpoint).Y Then
                counter = 3
            End If

            If inPolyPoints(nextpoint).X > inPolyPoints(lastpoint).X And inPolyPoints(nextpoint).Y < inPolyPoints(lastpoint).Y Then

                counter = 4

            End If

            Dim thetaVal As Double

            ' GetAngle's result is multiplied by 180/π below, so it is treated as radians. For
            ' up-right edges the reference point lies 10 units along +X from lastpoint. For every
            ' other edge it lies 10 units along +X from nextpoint, and the coordinate pairs are
            ' passed in a different order.
            If inPolyPoints(nextpoint).X > inPolyPoints(lastpoint).X And inPolyPoints(nextpoint).Y > inPolyPoints(lastpoint).Y Then

                thetaVal = GetAngle(inPolyPoints(lastpoint).X + 10 _
                                  , inPolyPoints(lastpoint).Y _
                                  , inPolyPoints(lastpoint).X _
                                  , inPolyPoints(lastpoint).Y _
                                  , inPolyPoints(nextpoint).X _
                                  , inPolyPoints(nextpoint).Y)

            Else

                thetaVal = GetAngle(inPolyPoints(lastpoint).X _
                                  , inPolyPoints(lastpoint).Y _
                                  , inPolyPoints(nextpoint).X _
                                  , inPolyPoints(nextpoint).Y _
                                  , inPolyPoints(nextpoint).X + 10 _
                                  , inPolyPoints(nextpoint).Y)

            End If

            storage = "THETADEG: " & CStr(thetaVal)

            ' 57.29577951308232 is 180/π, so this converts radians to degrees.
            Dim thetaValDEG As Double = thetaVal * 57.29577951308232

            storage = storage & vbCrLf & "THETARAD: " & CStr(thetaValDEG)


            ' An angle of exactly 90, 180 or 270 degrees is nudged up by 0.01. Exactly 360 becomes
            ' 0.01. An angle of exactly 0 is left as it is.
            If thetaValDEG = 360 Then
                thetaValDEG = 0.01
            End If

            If thetaValDEG = 90 Then
                thetaValDEG = 90.01
            End If

            If thetaValDEG = 180 Then
                thetaValDEG = 180.01
            End If

            If thetaValDEG = 270 Then
                thetaValDEG = 270.01
            End If

            ' The probe points below are placed around this edge midpoint. For example, edge
            ' (0,0)→(4,2) gives a midpoint of (2,1).
            Dim xmid As Double = inPolyPoints(lastpoint).X + (inPolyPoints(nextpoint).X - inPolyPoints(lastpoint).X) / 2
            Dim ymid As Double = inPolyPoints(lastpoint).Y + (inPolyPoints(nextpoint).Y - inPolyPoints(lastpoint).Y) / 2


            ' Dividing Doubles by zero yields Infinity or NaN rather than throwing, so the raw
            ' slope is computed first and then replaced for flat or vertical edges. For edge
            ' (0,0)→(4,2), baseSlope is 0.5 and perpSlope is -2.
            Dim baseSlope As Double = (inPolyPoints(nextpoint).Y - inPolyPoints(lastpoint).Y) / (inPolyPoints(nextpoint).X - inPolyPoints(lastpoint).X)

            If inPolyPoints(nextpoint).Y = inPolyPoints(lastpoint).Y Then
                baseSlope = ztolerance / (inPolyPoints(nextpoint).X - inPolyPoints(lastpoint).X)
            End If

            ' A vertical edge gets rise/ztolerance, which is enormous. For example, a rise of 3
            ' gives 3e14, which the clamp below turns into 9997. This check runs last, so for a
            ' duplicate vertex (both deltas zero) it leaves 0, which the zero test then replaces
            ' with ztolerance.
            If inPolyPoints(nextpoint).X = inPolyPoints(lastpoint).X Then
                baseSlope = (inPolyPoints(nextpoint).Y - inPolyPoints(lastpoint).Y) / ztolerance
            End If

            ' Clamping to ±10000 keeps the slopes finite. The replacement values (9997, -9998,
            ' 9996, -9999) differ, so each tells which clamp fired.
            If baseSlope > 10000 Then
                baseSlope = 9997
            End If
            If baseSlope < -10000 Then
                baseSlope = -9998
            End If

            If baseSlope = 0 Then
                baseSlope = ztolerance
            End If

            Dim perpSlope As Double = -1 / baseSlope

            If perpSlope > 10000 Then
                perpSlope = 9996
            End If
            If perpSlope < -10000 Then
                perpSlope = -9999
            End If

            ' These are intercepts b in y = m·x + b: one for the edge line through lastpoint, and
            ' one for the perpendicular through the midpoint.
            Dim lastAlpha As Double = inPolyPoints(lastpoint).Y - (baseSlope * inPolyPoints(lastpoint).X)
            Dim midAlpha As Double = ymid - (perpSlope * xmid)

            ' The two normals to the edge are the angle ±90 degrees, wrapped into 0–360. For
            ' example, theta 30 gives thetaPlus 300 and thetaMinus 120. Only thetaPlus is later
            ' converted to radians and used for geometry.
            Dim thetaPlus As Double = thetaValDEG - 90
            If thetaPlus < 0 Then

                thetaPlus = 360 + thetaPlus

            End If
            Dim thetaMinus As Double = thetaValDEG + 90
            If thetaMinus > 360 Then
                thetaMinus = thetaMinus - 360
            End If
            Dim tryMinus As Double

            ' The probe distance starts at lookStep and grows by lookStep on each pass of the loop
            ' below.
            tryMinus = lookStep




            storage = storage & vbCrLf & "THETA PLUS: " & CStr(thetaPlus)
            ' 0.017453292519943295 is π/180, so this converts degrees to radians for Math.Cos and
            ' Math.Sin.
            thetaPlus = thetaPlus * 0.017453292519943295
            storage = storage & vbCrLf & "THETAPLUS RAD: " & CStr(thetaPlus)

            storage = storage & vbCrLf & "THETA MINUS: " & CStr(thetaMinus)
        
            Dim leftPoint As New ms1138.CPoint
            Dim rightPoint As New ms1138.CPoint

            Dim maxLoops As Integer = 10000
            Dim loopCount As Integer = 0

            storage = storage & vbCrLf & "cos(thetaplus):" & CStr(Math.Cos(thetaPlus))
            storage = storage & vbCrLf & "sin(thetaplus):" & CStr(Math.Sin(thetaPlus))

            Dim tryPoint1Hits As Boolean
            Dim tryPoint2Hits As Boolean
            Dim stopBuffer As Boolean = False
            Dim xcomp, ycomp As Double

            ' Each pass places two probe points on opposite sides of the midpoint, tryMinus away
            ' along the thetaPlus normal. loopCount passes 15 long before maxLoops, so the loop
            ' ends after its sixteenth pass. The hit flags that remain come from a probe
            ' 16·lookStep out; with lookStep 0.5, that is 8 units.
            While stopBuffer = False
                tryPoint1Hits = False
                tryPoint2Hits = False

                xcomp = Math.Cos(thetaPlus) * tryMinus
                ycomp = Math.Sin(thetaPlus) * tryMinus

                Dim tryX1, tryX2, tryY1, tryY2 As Double

                ' For up-left edges (counter 2), the Y component is applied with the opposite
                ' sign. The offset step below uses the same sign flip, so the probes and offsets
                ' agree.
                If counter = 2 Then


                    tryX1 = xmid + xcomp
                    tryY1 = ymid - ycomp
                    tryX2 = xmid - xcomp
                    tryY2 = ymid + ycomp

                Else

                    tryX1 = xmid + xcomp
                    tryY1 = ymid + ycomp
                    tryX2 = xmid - xcomp
                    tryY2 = ymid - ycomp

                End If

                leftPoint.X = tryX1
                leftPoint.Y = tryY1

                rightPoint.X = tryX2
                rightPoint.Y = tryY2


                ' When showBufferProgress is set, both probes are drawn onto a copy of PB1's
                ' image: the left probe as a yellow 6-pixel circle and the right probe as a red
                ' 2-pixel circle.
                If showBufferProgress = True Then

                    Dim bfSB As New SolidBrush(Color.Navy)
                    Dim bfSB2 As New SolidBrush(Color.DarkGoldenrod)

                    Dim myPen, myPen2 As Pen
                    myPen = New Pen(Color.Yellow, 6)
                    myPen2 = New Pen(Color.Red, 2)
                    Dim bmpImage As Image = PB1.Image
                    Dim bmap As New Bitmap(bmpImage)
                    Dim g As Graphics = System.Drawing.Graphics.FromImage(bmap)

                    Dim testPtLeft As New Point
                    Dim testPtRight As New Point
                    testPtLeft = ConvertExtentPointToForm_1138(leftPoint, shapeXmin + shapexlen, shapeYmax - shapexlen)
                    testPtRight = ConvertExtentPointToForm_1138(rightPoint, shapeXmin + shapexlen, shapeYmax - shapexlen)

                    Dim rect1 As New Rectangle(testPtLeft.X - 3, testPtLeft.Y - 3, 6, 6)
                    g.DrawEllipse(myPen, rect1)

                    Dim rect2 As New Rectangle(testPtRight.X - 1, testPtRight.Y - 1, 2, 2)
                    g.DrawEllipse(myPen2, rect2)

                    PB1.Image = bmap
                    PB1.Refresh()


                End If

                ' Both probes are tested against the unbuffered input polygon. Only tryPoint1Hits,
                ' from the last pass, decides the offset side further down.
                tryPoint1Hits = PointInPolygon_NODES_1138(leftPoint, inPolyPoints)
                tryPoint2Hits = PointInPolygon_NODES_1138(rightPoint, inPolyPoints)

                If tryPoint1Hits = True And tryPoint2Hits = False Then

                End If

                If tryPoint1Hits = False And tryPoint2Hits = True Then

                End If


                tryMinus = tryMinus + lookStep
                loopCount = loopCount + 1
                If loopCount > maxLoops Then
                    loopCount = 0
                    GoTo bType
                End If

                If loopCount > 15 Then


                    stopBuffer = True

                End If

            End While

            storage = storage & vbCrLf & "xcomp:" & CStr(xcomp)
            storage = storage & vbCrLf & "ycomp:" & CStr(ycomp)
            storage = storage & vbCrLf & "midpointX:" & CStr(xmid)
            storage = storage & vbCrLf & "midpointY:" & CStr(ymid)
            Dim firstOffsetPoint As New ms1138.CPoint
            Dim secondOffsetPoint As New ms1138.CPoint

            Dim lastAlphaN, midAlphaN As Double
            lastAlphaN = inPolyPoints(lastpoint).Y - perpSlope * inPolyPoints(lastpoint).X
            midAlphaN = inPolyPoints(nextpoint).Y - perpSlope * inPolyPoints(nextpoint).X


            ' This is the buffer vector along the thetaPlus normal. For example, intBuffer 10 at
            ' 300 degrees gives (5, -8.66).
            Dim xcomp1, ycomp1 As Double
            xcomp1 = Math.Cos(thetaPlus) * intBuffer
            ycomp1 = Math.Sin(thetaPlus) * intBuffer

            ' If the left probe lies outside the polygon, both endpoints move toward its side;
            ' otherwise they move the opposite way. The counter 2 Y flip mirrors the probe
            ' placement.
            If tryPoint1Hits = False Then

                If counter = 2 Then
                    firstOffsetPoint.X = inPolyPoints(lastpoint).X + xcomp1
                    firstOffsetPoint.Y = inPolyPoints(lastpoint).Y - ycomp1

                    secondOffsetPoint.X = inPolyPoints(nextpoint).X + xcomp1
                    secondOffsetPoint.Y = inPolyPoints(nextpoint).Y - ycomp1
                Else
                    firstOffsetPoint.X = inPolyPoints(lastpoint).X + xcomp1
                    firstOffsetPoint.Y = inPolyPoints(lastpoint).Y + ycomp1

                    secondOffsetPoint.X = inPolyPoints(nextpoint).X + xcomp1
                    secondOffsetPoint.Y = inPolyPoints(nextpoint).Y + ycomp1
                End If

            Else
                If counter = 2 Then
                    firstOffsetPoint.X = inPolyPoints(lastpoint).X - xcomp1
                    firstOffsetPoint.Y = inPolyPoints(lastpoint).Y + ycomp1

                    secondOffsetPoint.X = inPolyPoints(nextpoint).X - xcomp1
                    secondOffsetPoint.Y = inPolyPoints(nextpoint).Y + ycomp1
                Else
                    firstOffsetPoint.X = inPolyPoints(lastpoint).X - xcomp1
                    firstOffsetPoint.Y = inPolyPoints(lastpoint).Y - ycomp1

                    secondOffsetPoint.X = inPolyPoints(nextpoint).X - xcomp1
                    secondOffsetPoint.Y = inPolyPoints(nextpoint).Y - ycomp1
                End If


            End If

            ' On the first edge only, the offsets are copied into X1/Y1 and storeX1/storeY1.
            ' secondPoint then stays True for every later edge.
            If secondPoint = False Then

                Dim diffx As Double
                Dim diffy As Double
                Dim x2_nextpt, y2_nextpt As Double

                diffx = firstOffsetPoint.X
                diffy = firstOffsetPoint.Y

                x2_nextpt = secondOffsetPoint.X
                y2_nextpt = secondOffsetPoint.Y


                X1.X = diffx
                X1.Y = diffy

                Y1.X = x2_nextpt
                Y1.Y = y2_nextpt

                storeX1 = firstOffsetPoint
                storeY1 = secondOffsetPoint

                secondPoint = True

            End If

            Dim drawArcs As Boolean = False

            ' From the second edge on, a corner arc is built around lastpoint, the vertex shared
            ' with the previous edge. Its bounding square runs from (X − intBuffer, Y − intBuffer)
            ' with side 2·intBuffer, so the radius is intBuffer.
            If intPointCount > 1 And drawArcs = False Then

                Dim g_arcpath As New System.Drawing.Drawing2D.GraphicsPath


                Dim innerArcStartAngle As Single

                innerArcStartAngle = CSng(GetAngle(storeY1.X _
                                    , storeY1.Y _
                                    , inPolyPoints(lastpoint).X _
                                    , inPolyPoints(lastpoint).Y _
                                    , inPolyPoints(lastpoint).X + 10 _
                                    , inPolyPoints(lastpoint).Y))


                ' The sweep is the angle at the vertex between the previous edge's end offset
                ' (storeY1) and this edge's start offset.
                Dim outerArcStartAngle As Single = CSng(GetAngle(storeY1.X _
                                                                  , storeY1.Y _
                                                            , inPolyPoints(lastpoint).X _
                                                            , inPolyPoints(lastpoint).Y _
                                                            , firstOffsetPoint.X _
                                                            , firstOffsetPoint.Y))

                Dim innerArcStartAngleDEG As Single = CSng(innerArcStartAngle * 57.29577951308232)
                Dim outerArcStartAngleDEG As Single = CSng(outerArcStartAngle * 57.29577951308232)

                ' The four tests cover every position of storeY1 relative to the vertex, so at
                ' least one branch always runs. Where tests overlap on equal coordinates, the
                ' later branch wins. Branches 2 and 3 store 360 minus the angle in degrees;
                ' branches 1 and 4 store the plain angle.
                If inPolyPoints(lastpoint).X >= storeY1.X And inPolyPoints(lastpoint).Y >= storeY1.Y Then
                    innerArcStartAngle = CSng(GetAngle(storeY1.X _
                                    , storeY1.Y _
                                    , inPolyPoints(lastpoint).X _
                                    , inPolyPoints(lastpoint).Y _
                                    , inPolyPoints(lastpoint).X + 10 _
                                    , inPolyPoints(lastpoint).Y))
                    innerArcStartAngle = innerArcStartAngle * 57.29577951308232
                End If

                If inPolyPoints(lastpoint).X <= storeY1.X And inPolyPoints(lastpoint).Y <= storeY1.Y Then
                    innerArcStartAngle = CSng(GetAngle(storeY1.X _
                                    , storeY1.Y _
                                    , inPolyPoints(lastpoint).X _
                                    , inPolyPoints(lastpoint).Y _
                                    , inPolyPoints(lastpoint).X + 10 _
                                    , inPolyPoints(lastpoint).Y))
                    innerArcStartAngle = innerArcStartAngle * 57.29577951308232
                    innerArcStartAngle = 360 - innerArcStartAngle
                End If

                If inPolyPoints(lastpoint).X >= storeY1.X And inPolyPoints(lastpoint).Y < storeY1.Y Then
                    innerArcStartAngle = CSng(GetAngle(storeY1.X _
                                    , storeY1.Y _
                                    , inPolyPoints(lastpoint).X _
                                    , inPolyPoints(lastpoint).Y _
                                    , inPolyPoints(lastpoint).X + 10 _
                                    , inPolyPoints(lastpoint).Y))
                    innerArcStartAngle = innerArcStartAngle * 57.29577951308232
                    innerArcStartAngle = 360 - innerArcStartAngle
                End If

                If inPolyPoints(lastpoint).X < storeY1.X And inPolyPoints(lastpoint).Y >= storeY1.Y Then
                    innerArcStartAngle = CSng(GetAngle(storeY1.X _
                                    , storeY1.Y _
                                    , inPolyPoints(lastpoint).X _
                                    , inPolyPoints(lastpoint).Y _
                                    , inPolyPoints(lastpoint).X + 10 _
                                    , inPolyPoints(lastpoint).Y))
                    innerArcStartAngle = innerArcStartAngle * 57.29577951308232
                End If

                ' This final 360-minus step is the angle handed to AddArc, which measures degrees
                ' clockwise from +X. The net effect is that branches 1 and 4 become 360−a and
                ' branches 2 and 3 become a.
                innerArcStartAngleDEG = 360 - innerArcStartAngle

                innerArcStartAngleDEG = innerArcStartAngleDEG

                Dim tValx, tValy As Single
                tValx = inPolyPoints(lastpoint).X - intBuffer
                tValy = inPolyPoints(lastpoint).Y - intBuffer

                Dim sweepAngleInc As Single
                ' The sweep is divided into g_SweepAngleDiv equal arcs. For example, a 90-degree
                ' sweep with g_SweepAngleDiv 6 gives six 15-degree arcs starting at start,
                ' start+15, … start+75.
                sweepAngleInc = CSng(outerArcStartAngleDEG / CDbl(g_SweepAngleDiv))

                For v As Integer = 0 To CInt(CDbl(g_SweepAngleDiv) - 1)
                    g_arcpath.AddArc(tValx, tValy, intBuffer * 2, intBuffer * 2, innerArcStartAngleDEG + (v * sweepAngleInc), sweepAngleInc)
                Next

                g_arcpath.CloseFigure()

                Dim pCount As Integer
                ' Path points are copied starting at index 1, so the path's first point is not
                ' kept. Each append grows buffPoints by one slot.
                For pCount = 1 To g_arcpath.PointCount - 1

                    ReDim Preserve buffPoints(buffPoints.Length)
                    buffPoints(buffPoints.Length - 1) = New ms1138.CPoint

                    buffPoints(buffPoints.Length - 1).X = g_arcpath.PathPoints(pCount).X
                    buffPoints(buffPoints.Length - 1).Y = g_arcpath.PathPoints(pCount).Y
                Next

                g_arcpath.Dispose()

            End If

            If drawArcs = False Then
                ' With drawArcs False, both offset endpoints of every edge are appended after that
                ' edge's corner arc, which keeps the output in edge order.
                ReDim Preserve buffPoints(buffPoints.Length)

                buffPoints(buffPoints.Length - 1) = New ms1138.CPoint

                buffPoints(buffPoints.Length - 1).X = firstOffsetPoint.X
                buffPoints(buffPoints.Length - 1).Y = firstOffsetPoint.Y

                ReDim Preserve buffPoints(buffPoints.Length)
                buffPoints(buffPoints.Length - 1) = New ms1138.CPoint

                buffPoints(buffPoints.Length - 1).X = secondOffsetPoint.X
                buffPoints(buffPoints.Length - 1).Y = secondOffsetPoint.Y
            End If

            If showBufferProgress = True Then
                Dim gP1 As New ms1138.CPoint
                Dim gP2 As New ms1138.CPoint
                gP1.X = firstOffsetPoint.X
                gP1.Y = firstOffsetPoint.Y

                gP2.X = secondOffsetPoint.X
                gP2.Y = secondOffsetPoint.Y

                Dim bfSB As New SolidBrush(Color.Navy)
                Dim bfSB2 As New SolidBrush(Color.DarkGoldenrod)

                Dim myPen, myPen2 As Pen
                myPen = New Pen(Color.DarkGoldenrod, 6)
                myPen2 = New Pen(Color.Navy, 2)
                Dim bmpImage As Image = PB1.Image
                Dim bmap As New Bitmap(bmpImage)
                Dim g As Graphics = System.Drawing.Graphics.FromImage(bmap)

                Dim testPtLeft As New Point
                Dim testPtRight As New Point
                testPtLeft = ConvertExtentPointToForm_1138(gP1, shapeXmin + shapexlen, shapeYmax - shapexlen)
                testPtRight = ConvertExtentPointToForm_1138(gP2, shapeXmin + shapexlen, shapeYmax - shapexlen)

                Dim rect1 As New Rectangle(testPtLeft.X - 3, testPtLeft.Y - 3, 6, 6)
                g.DrawEllipse(myPen, rect1)
                PB1.Image = bmap
                PB1.Refresh()

                Dim rect2 As New Rectangle(testPtRight.X - 3, testPtRight.Y - 3, 6, 6)
                g.DrawEllipse(myPen2, rect2)
                PB1.Image = bmap

                PB1.Refresh()

            End If


' The current offsets become storeX1/storeY1, so the next edge's corner arc starts from this
' edge's end offset.
bType:

            storeX1.X = firstOffsetPoint.X
            storeX1.Y = firstOffsetPoint.Y

            storeY1.X = secondOffsetPoint.X
            storeY1.Y = secondOffsetPoint.Y
            logicStorage = True

        Next

        ' Slot 0 takes a copy of slot 1, so that point appears twice before filtering.
        buffPoints(0) = buffPoints(1)
        Dim buffPointsClean(buffPoints.Length) As ms1138.CPoint
        Dim bufferCount As Integer
        For bufferCount = 0 To buffPoints.Length - 1


            ' Only points with both X and Y above zero are kept; anything on or below either axis
            ' is dropped.
            If buffPoints(bufferCount).X > 0 And buffPoints(bufferCount).Y > 0 Then
                buffPointsClean(cleanCount) = buffPoints(bufferCount)
                cleanCount = cleanCount + 1
            End If

        Next

        Dim buffPointsFinal() As ms1138.CPoint
        ' One extra slot is sized so that the ring can be closed by repeating its first point at
        ' the end.
        ReDim buffPointsFinal(cleanCount)

        For bufferCount = 0 To cleanCount - 1

            buffPointsFinal(bufferCount) = buffPointsClean(bufferCount)

        Next

        buffPointsFinal(cleanCount) = buffPointsFinal(0)

        ' Both conversion helpers receive the kept ring and the same shifted origin used in the
        ' drawing code, first toward form coordinates and then back toward real coordinates.
        Call ConvertExtentPointsToForm_1138(buffPointsFinal, shapeXmin + shapexlen, shapeYmax - shapexlen)
        Call ConvertExtentPointsToReal_1138(buffPointsFinal, shapeXmin + shapexlen, shapeYmax - shapexlen)

        ' g_BUFFER_POLYS is created on first use and otherwise grows by one. The new entry is
        ' built from g_TryRealPolyPoints_WORLD, not from buffPointsFinal.
        If g_BUFFER_POLYS Is Nothing = True Then
            ReDim g_BUFFER_POLYS(0)
        Else
            ReDim Preserve g_BUFFER_POLYS(g_BUFFER_POLYS.Length)
        End If

        g_BUFFER_POLYS(g_BUFFER_POLYS.Length - 1) = CPointsToCPoly(g_TryRealPolyPoints_WORLD)

        ' The ±99999 starting values mean that any coordinate inside that range replaces them on
        ' the first comparison. Results are stored in Integer variables.
        Dim xMaxG As Integer = -99999
        Dim xMinG As Integer = 99999
        Dim yMaxG As Integer = -99999
        Dim yMinG As Integer = 99999

        Dim intPointCounter As Integer

        For intPointCounter = 0 To g_arrayPolyPoints.Length - 1

            If g_arrayPolyPoints(intPointCounter).X < xMinG Then
                xMinG = g_arrayPolyPoints(intPointCounter).X
            End If

            If g_arrayPolyPoints(intPointCounter).X > xMaxG Then
                xMaxG = g_arrayPolyPoints(intPointCounter).X
            End If

            If g_arrayPolyPoints(intPointCounter).Y < yMinG Then
                yMinG = g_arrayPolyPoints(intPointCounter).Y
            End If

            If g_arrayPolyPoints(intPointCounter).Y > yMaxG Then
                yMaxG = g_arrayPolyPoints(intPointCounter).Y
            End If

        Next

        Me.ProgressBar1.Hide()
        'Hide "buffering" message
        Me.txtNotice.Visible = False

        Exit Sub

    End Sub

    Private Sub txtOSName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtOSName.TextChanged

    End Sub

    Private Sub txtOSName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtOSName.KeyPress
        ' Character code 13 is Enter. The search click handler is called directly, with the form
        ' as sender and the key event as its EventArgs.
        If Asc(e.KeyChar) = 13 Then
            Call btnOSSearch_Click(Me, e) 'call the search sub
        End If
    End Sub

    Private Sub txtPSParcelID_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPSParcelID.TextChanged

    End Sub

    Private Sub txtPSParcelID_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPSParcelID.KeyPress
        ' Enter in the parcel ID box runs the parcel search the same way the owner name box runs
        ' its search.
        If Asc(e.KeyChar) = 13 Then
            Call btnPSSearch_Click(Me, e) 'call the search sub
        End If
    End Sub

    Private Sub btnViewTextTable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnViewTextTable.Click
        'show the attribute table in a text editor
        Dim osg_JCol As Collection
        Dim ocol As Collection


        'Make sure we have something in the list
        If lstSelParcelIDs.Items.Count < 1 Then
            MsgBox("No parcels in current selection list")
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor


        Dim fgMapName As String = g_CurrentMapName
        Dim fgLayerName As String
        Dim TextFilePath As String
        Dim sql As String
        Dim rs As ADODB.Recordset

        fgLayerName = m_ParcelLayerName
        TextFilePath = g_DocumentsPath & "Labels.txt"

        ' readGis looks up the layer's join field key in the map's .gis file. The first character
        ' of the result is dropped. An empty result would make Remove(0, 1) throw.
        Dim ParcelJNFLD As String = readGis(g_ProjectPath & fgMapName & ".gis", "#LAY_" & fgLayerName & "_JNFLD")
        ParcelJNFLD = ParcelJNFLD.Remove(0, 1)

        Dim sTab As String = ""
        Dim sJnFld As String = ""

        ' With Option Compare Text this test is case-insensitive, so "none" also skips the join
        ' lookup. sTab and sJnFld are read from the file only inside this block.
        If ParcelJNFLD <> "NONE" Then
            sTab = readGis(g_ProjectPath & fgMapName & ".gis", "#LAY_" & fgLayerName & "_JNFL")
            sTab = sTab.Remove(0, 1)
            sJnFld = readGis(g_ProjectPath & fgMapName & ".gis", "#LAY_" & fgLayerName & "_JNFLFLD")
            sJnFld = sJnFld.Remove(0, 1)
        End If

        ' A relative table path is rooted in the user application data folder when g_UseUserDir is
        ' above zero, and otherwise in the startup folder. An empty sTab never matches, so it
        ' passes through unchanged.
        If sTab.StartsWith("..\Data\Tables\") = True Then
            If CDbl(g_UseUserDir) > 0 Then
                sTab = sTab.Replace("..\Data\Tables\", Application.UserAppDataPath & "\Data\Tables\")
            Else
                sTab = sTab.Replace("..\Data\Tables\", Application.StartupPath & "\Data\Tables\")
            End If
        End If

        'HEADER CREATION - THIS IS ALL WE DO SO FAR TO ADD JOIN TABLES
        'TO THE LAYER - GET FIELDS FROM EACH JOIN TABLE AND ADD THEIR 
        'NAMES TO THE COLLECTION
        '
        'this returns the field names for the current layer in this map
        ocol = GetFieldNames(fgMapName, fgLayerName)
        ' The text header below is built from the joined field names in osg_JCol.
        osg_JCol = GetJoinedFieldNames(fgMapName, fgLayerName)

        'Make sure no other worksheets are open
        If System.IO.File.Exists(TextFilePath) = False Then
            ' File.Create returns an open stream, so it is closed at once to release the file for
            ' the writer.
            System.IO.File.Create(TextFilePath).Close()
        Else
            Try
                ' If another program holds Labels.txt open, the delete throws. The handler then
                ' restores the cursor and exits before anything is written.
                System.IO.File.Delete(TextFilePath)
            Catch ex As Exception
                Me.Cursor = Nothing
                MsgBox("An export document is already open." _
                    & vbNewLine & "Please close it and try again.")
                Exit Sub
            End Try

            System.IO.File.Create(TextFilePath).Close()
        End If

        Dim i As Integer
        Dim selStr As String
        ' strArray starts with one empty slot. The first ID fills it and each later ID is
        ' appended, so the array length equals the selection count.
        Dim strArray(0) As String
        Dim csvstr As String

        'Loop through selected list
        For i = 0 To lstSelParcelIDs.Items.Count - 1

            If strArray(0) = "" Then
                strArray(0) = lstSelParcelIDs.Items.Item(i)
            Else
                ReDim Preserve strArray(UBound(strArray) + 1)
                strArray(UBound(strArray)) = lstSelParcelIDs.Items.Item(i)
            End If

        Next

        ' selStr comes from CreateInClause over the IDs with a single quote as its second
        ' argument. It then selects rows from the join table through the join field.
        selStr = CreateInClause(strArray, "'")

        csvstr = BuildTextHeader(osg_JCol, vbTab, True)

        rs = GetRecordsFromQuery(sTab, sJnFld, selStr)

        ' The header, recordset, output path, tab separator and an empty final argument go to
        ' FillTextTableFromRecordSet, which writes Labels.txt before it is opened.
        FillTextTableFromRecordSet(csvstr, rs, TextFilePath, vbTab, "")

        Try
            ' Mono's Process.Start does not hand a document to the desktop (it reports "Access denied"),
            ' so xdg-open gets it and opens it in the program associated with its type.
            System.Diagnostics.Process.Start("xdg-open", """" & Replace(TextFilePath, "\", "/") & """")
        Catch ex As Exception
            ' On failure the cursor is restored before the message box appears, matching the
            ' normal exit below.
            Me.Cursor = Nothing
            MsgBox("There was an error viewing the table")
            Exit Sub
        End Try

        Me.Cursor = Nothing

    End Sub


End Class
