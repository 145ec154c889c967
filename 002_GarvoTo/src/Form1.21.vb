' Builds an outward buffer around each selected polygon and paints its outline onto the map
' picture, alongside paint-quality handlers, debugging helpers and two small event handlers.
' BufferPoly_ARCS_MultiSel reads g_SELECTION_POLYS and converts each polygon's points into form
' coordinates through g_TryRealPolyPoints. It then walks the edges, shifting each edge sideways by
' the buffer distance toward the side its probe test finds outside. It joins consecutive shifted
' edges with a circular arc around their shared vertex. The collected points are reduced to a
' convex hull, converted with an origin shifted by the selection width, and the shared
' g_arrayPolyPoints outline is drawn onto a copy of PB1's image. DEBUG_DrawCPoint uses the same
' shifted-origin conversion to mark single points on PB1.
Imports System.Data.OleDb

Imports GarvoTo.modPublic
Imports GarvoTo.modDataDeclarations
Imports GarvoTo.modTOCFunctions
Imports GarvoTo.modGeoFunctions
Imports GarvoTo.modFindFunctions
Imports GarvoTo.modEditing
Imports GarvoTo.ModGraphics
Imports GarvoTo.modMapCalculations
Imports GarvoTo.modPromptSelect
Imports GarvoTo.modDrawFunctions
Imports GarvoTo.modDatabaseFunctions
Imports GarvoTo.modMapLayout
Imports GarvoTo.modLayout
Imports GarvoTo.modPostScriptPrint
Imports GarvoTo.modSelectionQueries
Imports GarvoTo.modGetShapeAndPoints
Imports GarvoTo.modTopologyCheck
Imports GarvoTo.modAnnotation
Imports GarvoTo.modData
Imports GarvoTo.frmSelectLayer
Imports GarvoTo.need2work
Imports GarvoTo.modDecimalFunctions
Imports GarvoTo.modGPS
Imports System.Math

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "New Buffer Functions"
    ''' <summary>
    ''' Buffers every polygon in g_SELECTION_POLYS by intBuffer form units, which is both the edge
    ''' shift and the joint-arc radius, and draws the result on PB1. lookStep is the probe step used
    ''' to tell inside from outside. shapeXmin and shapeYmax are used only in the final conversions;
    ''' the per-polygon conversion uses g_SELECTIONSHAPE_xMin and g_SELECTIONSHAPE_yMax instead.
    ''' </summary>
    Public Sub BufferPoly_ARCS_MultiSel(ByVal intBuffer As Integer, ByVal shapeXmin As Double, ByVal shapeYmax As Double, ByVal lookStep As Double)
        Dim u As Integer
        Dim bufferedArray() As ms1138.CPoint
        ' Starts with one empty slot that is filled after the edge loop, and grows by one element
        ' per collected point. It is declared once for the whole call, so points from earlier
        ' polygons stay in it while later polygons are processed.
        Dim combinedArray(0) As ms1138.CPoint
        Dim strDebugInfo As String
        Dim w As Boolean
        Dim p1242Pt As ms1138.CPoint
        Dim p2420Pt As ms1138.CPoint
        Dim GeoInRange As Boolean

        Dim pConvexHullArray() As ms1138.CPoint
        '20120206 adding loop counter
        Dim k As Integer

        ' Counts consecutive short offset edges. It is declared at method level, so the count
        ' carries over from one polygon to the next.
        Dim intCompareBufferCounter As Integer
        Dim CircleArray() As ms1138.CPoint
        Dim w2 As Integer
        Dim buffdiameter As Integer
        Dim intCircleArrayLength As Integer
        ' The two leading empty slots are overwritten with the last collected point once every
        ' polygon is done, so the hull input has no Nothing entries at the front.
        Dim externalArray(1) As ms1138.CPoint
        Dim usgxcomp As Double
        Dim usgycomp As Double
        Dim xcomp As Double
        Dim ycomp As Double
        Dim j As Integer
        Dim midBufferX As Double
        Dim midBufferPlusX As Double
        Dim midBufferPlusY As Double
        Dim midBufferMinusX As Double
        Dim midBufferMinusY As Double
        Dim thetaplus As Double
        Dim thetaminus As Double

        '20120206 - declaring for partial buffer joint
        Dim pGraphPath As System.Drawing.Drawing2D.GraphicsPath

        Dim aa As Integer
        Dim bx As Integer

        Dim fx As Integer

        '** END DECLARATIONS** 

        'CONVERT THE ARRAY OF SELECTED REAL POLYS INTO FORM WORLD
        For fx = 0 To g_SELECTION_POLYS.Length - 1
            ' SetRealPolyPoints loads the selected polygon's points into g_TryRealPolyPoints,
            ' which the next call converts in place to form coordinates.
            SetRealPolyPoints(g_SELECTION_POLYS(fx))
            'check geometry part
            ConvertWorldPointsToFormWorld(g_TryRealPolyPoints, g_SELECTIONSHAPE_xMin, g_SELECTIONSHAPE_yMax)

            Dim geometryPartFormWorld() As ms1138.CPoint
            ' An array assignment shares the array rather than copying it, so
            ' geometryPartFormWorld and g_TryRealPolyPoints are the same points.
            geometryPartFormWorld = g_TryRealPolyPoints

            'turn the last selected feature into a formworld polygon cpoint array
            ProgressBar1.Show()
            ' The maximum is reset for each polygon. The edge loop increments the bar once per
            ' pass, which is one fewer than the point count.
            ProgressBar1.Maximum = geometryPartFormWorld.Length
            ProgressBar1.Refresh()
            ProgressBar1.Value = 0

            txtNotice.Text = " Buffering...   "
            txtNotice.Visible = True
            txtNotice.Refresh()
            'BEGIN NEW BUFFER FUNCTION

            'set up array and start looping
            ReDim bufferedArray(geometryPartFormWorld.GetLength(0))
            bx = 2
            Dim prevOffsetEdgeStart As ms1138.CPoint
            Dim prevOffsetEdgeEnd As ms1138.CPoint
            p1242Pt = New ms1138.CPoint
            p2420Pt = New ms1138.CPoint
            prevOffsetEdgeStart = New ms1138.CPoint
            prevOffsetEdgeEnd = New ms1138.CPoint

            Dim linelength As Double
            Dim linelengthincrease As Double
            linelength = 0.00000000000001
            linelengthincrease = 0.00000000000002
            Dim linelength3 As ms1138.CPoint
            linelength3 = New ms1138.CPoint
            ' The selection's width becomes an Integer, with Visual Basic's rounding. It is used
            ' only to shift the origin of the final conversions.
            buffdiameter = g_SELECTIONSHAPE_xMax - g_SELECTIONSHAPE_xMin
            ' Edge aa runs from point aa to point aa+1. On the last pass the edge is wrapped back
            ' to points 1 and 2. For five points (indexes 0 to 4), the edges are 1-2, 2-3, 3-4 and
            ' then 1-2 again. Point 0 never starts an edge.
            For aa = 1 To geometryPartFormWorld.GetLength(0) - 1
                'progress bar
                ProgressBar1.Increment(1)
                Dim FirstOrSecondArray As Integer
                Dim FirstOrSecondArraySecondSet As Integer
                FirstOrSecondArray = aa
                FirstOrSecondArraySecondSet = aa + 1
                If aa = geometryPartFormWorld.GetLength(0) - 1 Then
                    FirstOrSecondArray = 1
                    FirstOrSecondArraySecondSet = 2
                End If
                'each case will have two sets of points, one point on either end.
                If geometryPartFormWorld(FirstOrSecondArraySecondSet).X > geometryPartFormWorld(FirstOrSecondArray).X _
                    And geometryPartFormWorld(FirstOrSecondArraySecondSet).Y > geometryPartFormWorld(FirstOrSecondArray).Y Then
                    ' The code for the edge direction: 1 NE, 2 NW, 3 SW, 4 SE. If an edge is
                    ' exactly horizontal or vertical, no test matches and u keeps the previous
                    ' edge's value, which is 0 before any edge has matched.
                    u = 1 'northeast
                End If
                If geometryPartFormWorld(FirstOrSecondArraySecondSet).X < geometryPartFormWorld(FirstOrSecondArray).X _
                    And geometryPartFormWorld(FirstOrSecondArraySecondSet).Y > geometryPartFormWorld(FirstOrSecondArray).Y Then
                    u = 2  'northwest
                End If
                If geometryPartFormWorld(FirstOrSecondArraySecondSet).X < geometryPartFormWorld(FirstOrSecondArray).X _
                    And geometryPartFormWorld(FirstOrSecondArraySecondSet).Y < geometryPartFormWorld(FirstOrSecondArray).Y Then
                    u = 3 'southwest
                End If
                If geometryPartFormWorld(FirstOrSecondArraySecondSet).X > geometryPartFormWorld(FirstOrSecondArray).X _
                    And geometryPartFormWorld(FirstOrSecondArraySecondSet).Y < geometryPartFormWorld(FirstOrSecondArray).Y Then
                    u = 4  'southeast
                End If
                Dim yestheta As Double

                ' For northeast edges the start point is the middle argument of GetAngle. For
                ' every other direction the end point is the middle argument, with a reference
                ' point 10 units to its right.
                If geometryPartFormWorld(FirstOrSecondArraySecondSet).X > geometryPartFormWorld(FirstOrSecondArray).X _
                    And geometryPartFormWorld(FirstOrSecondArraySecondSet).Y > geometryPartFormWorld(FirstOrSecondArray).Y Then
                    'NORTHEAST
                    yestheta = GetAngle(geometryPartFormWorld(FirstOrSecondArray).X + 10, geometryPartFormWorld(FirstOrSecondArray).Y, geometryPartFormWorld(FirstOrSecondArray).X, geometryPartFormWorld(FirstOrSecondArray).Y, geometryPartFormWorld(FirstOrSecondArraySecondSet).X, geometryPartFormWorld(FirstOrSecondArraySecondSet).Y)
                Else
                    yestheta = GetAngle(geometryPartFormWorld(FirstOrSecondArray).X, geometryPartFormWorld(FirstOrSecondArray).Y, geometryPartFormWorld(FirstOrSecondArraySecondSet).X, geometryPartFormWorld(FirstOrSecondArraySecondSet).Y, geometryPartFormWorld(FirstOrSecondArraySecondSet).X + 10, geometryPartFormWorld(FirstOrSecondArraySecondSet).Y)

                End If
                strDebugInfo = "THETADEG: " & CStr(yestheta)
                Dim yestheta2 As Double
                ' 57.29577951308232 is 180/π, so the angle is in degrees from here on.
                yestheta2 = yestheta * 57.29577951308232
                strDebugInfo = strDebugInfo & vbNewLine & "THETARAD: " & CStr(yestheta2)
                ' Exact multiples of 90 degrees are nudged by 0.01 degrees. Note that 360 becomes
                ' 0.01, not 360.01.
                If yestheta2 = 360 Then
                    yestheta2 = 0.01 'cannot have tangent of 90
                End If
                If yestheta2 = 90 Then
                    yestheta2 = 90.01 'cannot have tangent of 90
                End If
                If yestheta2 = 180 Then
                    yestheta2 = 180.01 'cannot have tangent of 90
                End If
                If yestheta2 = 270 Then
                    yestheta2 = 270.01 'cannot have tangent of 90
                End If
                'calculate the slope from point to point (then set min/max slope)
                Dim interceptPCua As Double
                Dim MidstepX As Double
                Dim MidstepY As Double
                Dim PCslope As Double
                Dim PCslopePerp As Double
                Dim interceptPCub As Double
                MidstepX = geometryPartFormWorld(FirstOrSecondArray).X + (geometryPartFormWorld(FirstOrSecondArraySecondSet).X - geometryPartFormWorld(FirstOrSecondArray).X) / 2
                MidstepY = geometryPartFormWorld(FirstOrSecondArray).Y + (geometryPartFormWorld(FirstOrSecondArraySecondSet).Y - geometryPartFormWorld(FirstOrSecondArray).Y) / 2
                ' Double division by zero gives Infinity or NaN rather than an error. The checks
                ' below replace that result for horizontal and vertical edges.
                PCslope = (geometryPartFormWorld(FirstOrSecondArraySecondSet).Y - geometryPartFormWorld(FirstOrSecondArray).Y) / (geometryPartFormWorld(FirstOrSecondArraySecondSet).X - geometryPartFormWorld(FirstOrSecondArray).X)
                If geometryPartFormWorld(FirstOrSecondArraySecondSet).Y = geometryPartFormWorld(FirstOrSecondArray).Y Then
                    'can't divide by zero, manually set to small value
                    PCslope = linelength / (geometryPartFormWorld(FirstOrSecondArraySecondSet).X - geometryPartFormWorld(FirstOrSecondArray).X)
                End If
                If geometryPartFormWorld(FirstOrSecondArraySecondSet).X = geometryPartFormWorld(FirstOrSecondArray).X Then
                    'can't divide by zero, manually set to small value
                    PCslope = (geometryPartFormWorld(FirstOrSecondArraySecondSet).Y - geometryPartFormWorld(FirstOrSecondArray).Y) / linelength
                End If
                ' Caps the slope's size just under 10000. A vertical edge with dy = 5 gives 5 /
                ' 1E-14, which becomes 9997.
                If PCslope > 10000 Then
                    PCslope = 9997
                End If
                If PCslope < -10000 Then
                    PCslope = -9998
                End If
                If PCslope = 0 Then
                    PCslope = linelength
                End If
                'so we now have the slope
                'get the perpendicular line
                PCslopePerp = -(1 / PCslope)
                ' PCslope can never be 0 at this point, so the reciprocal is finite. A slope of
                ' 0.5 gives -2, and a slope of 1E-14 gives -1E14, which is capped to -9999.
                If PCslopePerp > 10000 Then
                    PCslopePerp = 9996
                End If
                If PCslopePerp < -10000 Then
                    PCslopePerp = -9999
                End If
                'slope intercept: b = y -mx
                'y = mx +b
                interceptPCua = geometryPartFormWorld(FirstOrSecondArray).Y - PCslope * geometryPartFormWorld(FirstOrSecondArray).X
                interceptPCub = MidstepY - PCslopePerp * MidstepX
                ' The two normals of the edge, wrapped into 0 to 360. For an edge at 30 degrees,
                ' thetaminus is 300 and thetaplus is 120. For an edge at 300 degrees, thetaplus is
                ' 390 - 360 = 30.
                thetaminus = yestheta2 - 90
                If thetaminus < 0 Then
                    thetaminus = 360 + thetaminus
                End If
                thetaplus = yestheta2 + 90
                If thetaplus > 360 Then
                    thetaplus = thetaplus - 360
                End If
                ' The probes start one step from the edge midpoint and move one step further out
                ' on each pass.
                midBufferX = lookStep
                strDebugInfo = strDebugInfo & vbNewLine & "THETA PLUS: " & CStr(thetaminus)
                ' Only thetaminus is converted to radians. Both the probes and the edge offset
                ' move along thetaminus; thetaplus stays in degrees and appears only in the debug
                ' text.
                thetaminus = thetaminus * 0.017453292519943295
                strDebugInfo = strDebugInfo & vbNewLine & "THETAPLUS RAD: " & CStr(thetaminus)
                strDebugInfo = strDebugInfo & vbNewLine & "THETA MINUS: " & CStr(thetaplus)
                Dim pTestPCMiddlePTPlus As ms1138.CPoint
                Dim pTestPClMiddlePTMinus As ms1138.CPoint
                pTestPCMiddlePTPlus = New ms1138.CPoint
                pTestPClMiddlePTMinus = New ms1138.CPoint

                Dim LoopStopCounter As Integer, counterListener As Integer
                Dim bLooping As Boolean
                LoopStopCounter = 10000 'ok i like loops so new loop code:
                counterListener = 0
                strDebugInfo = strDebugInfo & vbNewLine & "cos(thetaplus):" & CStr(System.Math.Cos(thetaminus))
                strDebugInfo = strDebugInfo & vbNewLine & "sin(thetaplus):" & CStr(System.Math.Sin(thetaminus))
                bLooping = False
                Dim bCheck1 As Boolean
                Dim bcheck2 As Boolean
                ' The last probe decides the side. The loop stops at the first probe pair with
                ' one point inside and the other outside, or after 16 passes because
                ' counterListener passes 15 long before LoopStopCounter. bCheck1 and bcheck2 hold
                ' the result for points at most 16 * lookStep from the edge midpoint. With
                ' lookStep 2, that is at most 32 units out on each side.
                While bLooping = False
                    bCheck1 = False
                    bcheck2 = False
                    ' The two probes sit on opposite sides of the edge midpoint, each midBufferX
                    ' away from it along the thetaminus direction.
                    xcomp = System.Math.Cos(thetaminus) * midBufferX
                    ycomp = System.Math.Sin(thetaminus) * midBufferX
                    ' For northwest edges the y component is flipped. The offset code below
                    ' applies the same flip, so the offset and the probes agree on which side is
                    ' plus.
                    If u = 2 Then
                        midBufferPlusX = MidstepX + xcomp
                        midBufferPlusY = MidstepY - ycomp
                        midBufferMinusX = MidstepX - xcomp
                        midBufferMinusY = MidstepY + ycomp
                    Else
                        midBufferPlusX = MidstepX + xcomp
                        midBufferPlusY = MidstepY + ycomp
                        midBufferMinusX = MidstepX - xcomp
                        midBufferMinusY = MidstepY - ycomp
                    End If
                    pTestPCMiddlePTPlus.X = midBufferPlusX
                    pTestPCMiddlePTPlus.Y = midBufferPlusY
                    pTestPClMiddlePTMinus.X = midBufferMinusX
                    pTestPClMiddlePTMinus.Y = midBufferMinusY
                    'method can be called with a point and with a polygon feature class.

                    bCheck1 = PointInPolygon_NODES_1138(pTestPCMiddlePTPlus, geometryPartFormWorld)
                    bcheck2 = PointInPolygon_NODES_1138(pTestPClMiddlePTMinus, geometryPartFormWorld)
                    ' Stops as soon as exactly one probe is inside the polygon. If both are inside
                    ' or both are outside, the loop keeps probing further out.
                    If bCheck1 = True And bcheck2 = False Then
                        bLooping = True
                    End If
                    If bCheck1 = False And bcheck2 = True Then
                        bLooping = True
                    End If
                    midBufferX = midBufferX + lookStep
                    counterListener = counterListener + 1
                    If counterListener > LoopStopCounter Then
                        counterListener = 0
                        GoTo nextone
                    End If
                    If counterListener > 15 Then
                        bLooping = True
                    End If
                End While


                strDebugInfo = strDebugInfo & vbNewLine & "xcomp:" & CStr(xcomp)
                strDebugInfo = strDebugInfo & vbNewLine & "ycomp:" & CStr(ycomp)
                strDebugInfo = strDebugInfo & vbNewLine & "midpointX:" & CStr(MidstepX)
                strDebugInfo = strDebugInfo & vbNewLine & "midpointY:" & CStr(MidstepY)


                Dim offsetEdgeStart As ms1138.CPoint 'the edge moved out by the buffer distance
                Dim offsetEdgeEnd As ms1138.CPoint
                offsetEdgeStart = New ms1138.CPoint
                offsetEdgeEnd = New ms1138.CPoint
                interceptPCub = geometryPartFormWorld(FirstOrSecondArray).Y - PCslopePerp * geometryPartFormWorld(FirstOrSecondArray).X
                Dim interceptPCub2 As Double
                interceptPCub2 = geometryPartFormWorld(FirstOrSecondArraySecondSet).Y - PCslopePerp * geometryPartFormWorld(FirstOrSecondArraySecondSet).X 'Y =MX+B, MX - Y +B therefore we can solve for both B's to really decipher where the line is. first use same slope as point, then use slope of perp line 
                ' The offset vector has length intBuffer along thetaminus. If thetaminus is 315
                ' degrees and intBuffer is 20, the vector is about (14.14, -14.14).
                usgxcomp = System.Math.Cos(thetaminus) * intBuffer
                usgycomp = System.Math.Sin(thetaminus) * intBuffer

                ' The edge moves toward the plus probe when the last plus probe was outside, and
                ' toward the minus probe otherwise. When the probing ran out with both probes
                ' outside, the plus side is used; with both inside, the minus side is used.
                If bCheck1 = False Then
                    If u = 2 Then
                        offsetEdgeStart.X = geometryPartFormWorld(FirstOrSecondArray).X + usgxcomp
                        offsetEdgeStart.Y = geometryPartFormWorld(FirstOrSecondArray).Y - usgycomp
                        offsetEdgeEnd.X = geometryPartFormWorld(FirstOrSecondArraySecondSet).X + usgxcomp
                        offsetEdgeEnd.Y = geometryPartFormWorld(FirstOrSecondArraySecondSet).Y - usgycomp
                    Else
                        offsetEdgeStart.X = geometryPartFormWorld(FirstOrSecondArray).X + usgxcomp
                        offsetEdgeStart.Y = geometryPartFormWorld(FirstOrSecondArray).Y + usgycomp
                        offsetEdgeEnd.X = geometryPartFormWorld(FirstOrSecondArraySecondSet).X + usgxcomp
                        offsetEdgeEnd.Y = geometryPartFormWorld(FirstOrSecondArraySecondSet).Y + usgycomp
                    End If
                Else
                    If u = 2 Then
                        offsetEdgeStart.X = geometryPartFormWorld(FirstOrSecondArray).X - usgxcomp
                        offsetEdgeStart.Y = geometryPartFormWorld(FirstOrSecondArray).Y + usgycomp
                        offsetEdgeEnd.X = geometryPartFormWorld(FirstOrSecondArraySecondSet).X - usgxcomp
                        offsetEdgeEnd.Y = geometryPartFormWorld(FirstOrSecondArraySecondSet).Y + usgycomp
                    Else
                        offsetEdgeStart.X = geometryPartFormWorld(FirstOrSecondArray).X - usgxcomp
                        offsetEdgeStart.Y = geometryPartFormWorld(FirstOrSecondArray).Y - usgycomp
                        offsetEdgeEnd.X = geometryPartFormWorld(FirstOrSecondArraySecondSet).X - usgxcomp
                        offsetEdgeEnd.Y = geometryPartFormWorld(FirstOrSecondArraySecondSet).Y - usgycomp
                    End If
                End If

                'get the original cpoint arc values
                If w = False Then
                    ' w is declared for the whole call, so this block runs only for the first edge
                    ' processed. It seeds the previous-edge points before any joint arc is built.
                    Dim cp1Xcord As Double 'these values create the first buffer cpoint arc that will represent the end points
                    Dim cp1Ycord As Double
                    Dim cp2Xcord As Double
                    Dim cp2Ycord As Double
                    cp1Xcord = offsetEdgeStart.X
                    cp1Ycord = offsetEdgeStart.Y
                    cp2Xcord = offsetEdgeEnd.X
                    cp2Ycord = offsetEdgeEnd.Y
                    p1242Pt.X = cp1Xcord
                    p1242Pt.Y = cp1Ycord
                    p2420Pt.X = cp2Xcord
                    p2420Pt.Y = cp2Ycord
                    prevOffsetEdgeStart = offsetEdgeStart
                    prevOffsetEdgeEnd = offsetEdgeEnd
                    w = True
                End If
                'check for a circle and if it is the same don't add.

                Dim bChecker As Boolean
                bChecker = False
                ' A shifted edge has the same length as its source edge, so this flags source
                ' edges shorter than 10 units and drops their points. Five short edges in a row
                ' are dropped. On the sixth, the counter passes 5, is reset, and that edge is
                ' kept, so at most five consecutive short edges are dropped.
                If CPointDistance(offsetEdgeStart, offsetEdgeEnd) < 10 Then
                    bChecker = True
                    intCompareBufferCounter = intCompareBufferCounter + 1
                Else
                    intCompareBufferCounter = 0
                End If
                If intCompareBufferCounter > 5 Then
                    intCompareBufferCounter = 0
                    bChecker = False
                End If


                ' From the second edge on, the corner at the shared vertex (the start of the
                ' current edge) is rounded. The arc has radius intBuffer and is centred on that
                ' vertex, running from the previous offset end to this edge's offset start.
                If aa > 1 And bChecker = False Then
                    Dim startarcX As Single
                    Dim startarcY As Single

                    pGraphPath = New System.Drawing.Drawing2D.GraphicsPath
                    Dim BIGarc As Single
                    BIGarc = GetAngle(prevOffsetEdgeEnd.X, prevOffsetEdgeEnd.Y, geometryPartFormWorld(FirstOrSecondArray).X, geometryPartFormWorld(FirstOrSecondArray).Y, geometryPartFormWorld(FirstOrSecondArray).X + 10, geometryPartFormWorld(FirstOrSecondArray).Y)
                    Dim smallAngle As Single
                    smallAngle = GetAngle(prevOffsetEdgeEnd.X, prevOffsetEdgeEnd.Y, geometryPartFormWorld(FirstOrSecondArray).X, geometryPartFormWorld(FirstOrSecondArray).Y, offsetEdgeStart.X, offsetEdgeStart.Y)
                    Dim startAngle As Single
                    Dim sweepAngle As Single
                    startAngle = BIGarc * 57.29577951308232
                    sweepAngle = smallAngle * 57.29577951308232
                    ' Picks the quadrant of the vertex relative to the previous offset end. The
                    ' four tests overlap on equal coordinates, and the later block wins: identical
                    ' points take the quadrant 3 branch, and equal X with a smaller Y takes
                    ' quadrant 4.
                    If geometryPartFormWorld(FirstOrSecondArray).X >= prevOffsetEdgeEnd.X And geometryPartFormWorld(FirstOrSecondArray).Y >= prevOffsetEdgeEnd.Y Then
                        'QUADRANT 1
                        BIGarc = (GetAngle(prevOffsetEdgeEnd.X, prevOffsetEdgeEnd.Y, geometryPartFormWorld(FirstOrSecondArray).X, geometryPartFormWorld(FirstOrSecondArray).Y, geometryPartFormWorld(FirstOrSecondArray).X + 10, geometryPartFormWorld(FirstOrSecondArray).Y))
                        BIGarc = BIGarc * 57.29577951308232
                    End If
                    If geometryPartFormWorld(FirstOrSecondArray).X <= prevOffsetEdgeEnd.X And geometryPartFormWorld(FirstOrSecondArray).Y <= prevOffsetEdgeEnd.Y Then
                        'quadrant 3
                        BIGarc = (GetAngle(prevOffsetEdgeEnd.X, prevOffsetEdgeEnd.Y, geometryPartFormWorld(FirstOrSecondArray).X, geometryPartFormWorld(FirstOrSecondArray).Y, geometryPartFormWorld(FirstOrSecondArray).X + 10, geometryPartFormWorld(FirstOrSecondArray).Y))
                        BIGarc = (BIGarc * 57.29577951308232)
                        BIGarc = 360 - BIGarc
                    End If
                    If geometryPartFormWorld(FirstOrSecondArray).X >= prevOffsetEdgeEnd.X And geometryPartFormWorld(FirstOrSecondArray).Y < prevOffsetEdgeEnd.Y Then
                        'quadrant 4
                        BIGarc = (GetAngle(prevOffsetEdgeEnd.X, prevOffsetEdgeEnd.Y, geometryPartFormWorld(FirstOrSecondArray).X, geometryPartFormWorld(FirstOrSecondArray).Y, geometryPartFormWorld(FirstOrSecondArray).X + 10, geometryPartFormWorld(FirstOrSecondArray).Y))
                        BIGarc = BIGarc * 57.29577951308232
                        BIGarc = 360 - BIGarc
                    End If
                    If geometryPartFormWorld(FirstOrSecondArray).X < prevOffsetEdgeEnd.X And geometryPartFormWorld(FirstOrSecondArray).Y >= prevOffsetEdgeEnd.Y Then
                        'quadrant 2
                        BIGarc = (GetAngle(prevOffsetEdgeEnd.X, prevOffsetEdgeEnd.Y, geometryPartFormWorld(FirstOrSecondArray).X, geometryPartFormWorld(FirstOrSecondArray).Y, geometryPartFormWorld(FirstOrSecondArray).X + 10, geometryPartFormWorld(FirstOrSecondArray).Y))
                        BIGarc = BIGarc * 57.29577951308232
                    End If
                    ' In quadrants 1 and 2 the start angle is 360 minus the measured angle; in
                    ' quadrants 3 and 4 the two subtractions cancel. A measured 30 degrees gives a
                    ' start of 330 in quadrant 1 and a start of 30 in quadrant 3. The sweep is the
                    ' angle between the previous offset end and the new offset start.
                    startAngle = 360 - BIGarc
                    startAngle = startAngle
                    ' AddArc takes the bounding square of the circle, so the top-left corner is
                    ' the vertex minus the radius and each side is twice the radius.
                    startarcX = geometryPartFormWorld(FirstOrSecondArray).X - intBuffer
                    startarcY = geometryPartFormWorld(FirstOrSecondArray).Y - intBuffer
                    pGraphPath.AddArc(startarcX, startarcY, intBuffer * 2, intBuffer * 2, startAngle, sweepAngle)
                    pGraphPath.CloseFigure()
                    ' PathPoints holds the arc's Bezier end and control points, not a flattened
                    ' curve. Each one is appended by growing the array by one element.
                    For k = 0 To pGraphPath.PointCount - 1
                        ReDim Preserve combinedArray(combinedArray.Length)
                        combinedArray(combinedArray.Length - 1) = New ms1138.CPoint
                        combinedArray(combinedArray.Length - 1).X = pGraphPath.PathPoints(k).X
                        combinedArray(combinedArray.Length - 1).Y = pGraphPath.PathPoints(k).Y
                    Next
                    pGraphPath.Dispose()

                End If

                ' The shifted edge's two endpoints are appended after its joint arc, so the points
                ' run arc, edge, arc, edge along the ring.
                If bChecker = False Then
                    ReDim Preserve combinedArray(combinedArray.Length)
                    combinedArray(combinedArray.Length - 1) = New ms1138.CPoint
                    combinedArray(combinedArray.Length - 1).X = offsetEdgeStart.X
                    combinedArray(combinedArray.Length - 1).Y = offsetEdgeStart.Y
                    ReDim Preserve combinedArray(combinedArray.Length)
                    combinedArray(combinedArray.Length - 1) = New ms1138.CPoint
                    combinedArray(combinedArray.Length - 1).X = offsetEdgeEnd.X
                    combinedArray(combinedArray.Length - 1).Y = offsetEdgeEnd.Y
                End If

nextone:
                ' Stores this edge's offset for the next pass's joint arc, including on the jump
                ' target of the probe loop.
                prevOffsetEdgeStart.X = offsetEdgeStart.X
                prevOffsetEdgeStart.Y = offsetEdgeStart.Y
                prevOffsetEdgeEnd.X = offsetEdgeEnd.X
                prevOffsetEdgeEnd.Y = offsetEdgeEnd.Y
                GeoInRange = True

            Next

            ' Fills the empty first slot with the first collected point. This needs at least one
            ' point to have been appended; otherwise index 1 does not exist.
            combinedArray(0) = combinedArray(1)
            ' Keeps only points with both coordinates strictly positive. Points with any zero or
            ' negative form coordinate are dropped from the buffer outline.
            ReDim CircleArray(combinedArray.Length)
            intCircleArrayLength = 0
            For j = 0 To combinedArray.Length - 1
                If combinedArray(j).X > 0 And combinedArray(j).Y > 0 Then
                    CircleArray(intCircleArrayLength) = combinedArray(j)
                    intCircleArrayLength = intCircleArrayLength + 1
                End If
            Next
            Dim CircleArray3() As ms1138.CPoint
            ReDim CircleArray3(intCircleArrayLength)
            For j = 0 To intCircleArrayLength - 1
                CircleArray3(j) = CircleArray(j)
            Next
            ' Repeats the first kept point at the end to close the ring. If no point was kept,
            ' that slot stays Nothing, and the Nothing check below skips it.
            CircleArray3(intCircleArrayLength) = CircleArray3(0)
            ' Adds each polygon's kept points to the single array shared by all polygons.
            For w2 = 0 To CircleArray3.Length - 1
                If Not CircleArray3(w2) Is Nothing Then
                    If CircleArray3(w2).X > 0 And CircleArray3(w2).Y > 0 Then
                        ReDim Preserve externalArray(externalArray.Length)
                        externalArray(externalArray.Length - 1) = New ms1138.CPoint
                        externalArray(externalArray.Length - 1) = CircleArray3(w2)
                    End If
                End If
            Next
        Next



        ' Overwrites the two starting empty slots with the last collected point, so the hull
        ' routine gets no Nothing entries.
        externalArray(0) = externalArray(externalArray.Length - 1)
        externalArray(1) = externalArray(externalArray.Length - 1)


        'this is it for the new big circle method. this externalArray is the big buffer arcs that encapsulate the original array:

        pConvexHullArray = GetConvexHull_CPoint(externalArray)
        ' Both conversions shift the origin by the selection width, in the same way
        ' DEBUG_DrawCPoint shifts its origin by subExtent.
        ConvertExtentPointsToForm_1138(pConvexHullArray, shapeXmin + buffdiameter, shapeYmax - buffdiameter)
        ConvertExtentPointsToReal_1138(pConvexHullArray, shapeXmin + buffdiameter, shapeYmax - buffdiameter)
        'bitmap stuff
        Dim MyImage As System.Drawing.Image
        Dim MyBitmap As System.Drawing.Bitmap
        MyImage = PB1.Image
        ' Copies PB1's current image, so PB1.Image must not be Nothing. Drawing happens on the
        ' copy, and the copy then replaces the picture.
        MyBitmap = New Bitmap(MyImage)
        Dim g As Graphics
        g = Graphics.FromImage(MyBitmap)
        Dim maxX As Integer, minX As Integer, maxY As Integer, minY As Integer
        g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        PB1.Refresh()
        ' Draws whatever outline the shared g_arrayPolyPoints holds after the conversions above.
        ' This method never assigns that array itself.
        g.DrawPolygon(g_PEN_Buffer, g_arrayPolyPoints)
        g.Dispose()

        Dim xI As Integer

        ' Sentinels of ±99999, so the first point whose coordinates lie inside that range replaces
        ' each of them.
        minX = 99999
        maxX = -99999
        minY = 99999
        maxY = -99999
        For xI = 0 To g_arrayPolyPoints.Length - 1
            If g_arrayPolyPoints(xI).X < minX Then minX = g_arrayPolyPoints(xI).X
            If g_arrayPolyPoints(xI).X > maxX Then maxX = g_arrayPolyPoints(xI).X
            If g_arrayPolyPoints(xI).Y < minY Then minY = g_arrayPolyPoints(xI).Y
            If g_arrayPolyPoints(xI).Y > maxY Then maxY = g_arrayPolyPoints(xI).Y

        Next

        ' Putting the new bitmap into PB1 and refreshing is what makes the buffer outline visible.
        PB1.Image = MyBitmap
        PB1.Refresh()
        ProgressBar1.Hide()

        txtNotice.Visible = False
    End Sub

#End Region

#Region " Draw Functions"
    ''' <summary>
    ''' Sets smoothing and interpolation quality on this paint event's Graphics. The settings affect
    ''' only drawing done with that object during this paint pass.
    ''' </summary>
    Private Sub pbLocus_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pbLocus.Paint
        Dim g As System.Drawing.Graphics = e.Graphics
        g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
        ' Clears only the local reference. The Graphics belongs to the paint event and is not
        ' disposed here.
        g = Nothing

    End Sub
    ''' <summary>
    ''' Gives the legend picture the same per-paint quality settings as pbLocus.
    ''' </summary>
    Private Sub pbLegend_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pbLegend.Paint
        Dim g As System.Drawing.Graphics = e.Graphics
        g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
        g = Nothing

    End Sub

    ''' <summary>
    ''' Gives the logo picture the same per-paint quality settings as pbLocus.
    ''' </summary>
    Private Sub pbLogo_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pbLogo.Paint
        Dim g As System.Drawing.Graphics = e.Graphics
        g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
        g = Nothing

    End Sub

#End Region

#Region " DEBUGGING"
    ''' <summary>
    ''' Lists each point as "index: X , Y", with each entry preceded by a line break. For an empty
    ''' array the loop never runs and the result is Nothing; a Nothing array throws on Length.
    ''' </summary>
    Public Function DEBUG_CPointArrayToString(ByVal inArray() As ms1138.CPoint) As String
        Dim ix As Integer
        Dim strMessage As String

        For ix = 0 To inArray.Length - 1
            strMessage = strMessage & vbNewLine & ix & ": " & inArray(ix).X & " , " & inArray(ix).Y
        Next

        DEBUG_CPointArrayToString = strMessage
    End Function

    ''' <summary>
    ''' Marks one point on PB1 with a 12-pixel circle drawn with a pen 6 pixels wide. The point is
    ''' converted to form coordinates with its origin shifted by subExtent, matching the buffer's
    ''' final conversion. The picture is again drawn on a copy that then replaces PB1's image.
    ''' </summary>
    Public Sub DEBUG_DrawCPoint(ByVal InCPoint As ms1138.CPoint, ByVal shapeXmin As Double, ByVal shapeYmax As Double, ByVal subExtent As Integer, ByVal intColor As Integer)
        '1 Yellow 2 Green 3 Red 4 Blue

        Dim colYYY As New Pen(System.Drawing.Color.Yellow, 6)
        Dim colGGG As New Pen(System.Drawing.Color.Green, 6)
        Dim colRRR As New Pen(System.Drawing.Color.Red, 6)
        Dim colBBB As New Pen(System.Drawing.Color.Blue, 6)

        Dim MyImage As System.Drawing.Image
        Dim MyBitmap As System.Drawing.Bitmap

        MyImage = PB1.Image
        MyBitmap = New Bitmap(MyImage)
        Dim Circlearea As System.Drawing.Rectangle
        Dim g As System.Drawing.Graphics
        g = System.Drawing.Graphics.FromImage(MyBitmap)
        Dim ptPoint As Point
        ptPoint = New Point

        ptPoint = ConvertExtentPointToForm_1138(InCPoint, shapeXmin + subExtent, shapeYmax - subExtent)
        ' Centres the 12 by 12 square on the converted point by moving its corner back 6 pixels on
        ' each axis.
        Circlearea = New System.Drawing.Rectangle(ptPoint.X - 6, ptPoint.Y - 6, 12, 12)

        ' Only the values 1 to 4 draw anything. Any other value still copies and replaces the
        ' image, but with no circle on it.
        If intColor = 1 Then
            g.DrawEllipse(colYYY, Circlearea)
        End If

        If intColor = 2 Then
            g.DrawEllipse(colGGG, Circlearea)
        End If

        If intColor = 3 Then
            g.DrawEllipse(colRRR, Circlearea)
        End If

        If intColor = 4 Then
            g.DrawEllipse(colBBB, Circlearea)
        End If

        ' Releases the Graphics and all four pens, including the three that were not used.
        g.Dispose()
        colYYY.Dispose()
        colGGG.Dispose()
        colRRR.Dispose()
        colBBB.Dispose()


        PB1.Image = MyBitmap
        PB1.Refresh()

    End Sub

    ''' <summary>
    ''' Has no Handles clause, so it runs only if attached with AddHandler or called directly. It
    ''' opens the help picture form without blocking the main form.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim form As New frmHelpPic
        form.Show()
    End Sub

#End Region


    ''' <summary>
    ''' Any scale choice in the combo box reruns the minimum-scale button handler, passing the form
    ''' as sender and the combo box's event arguments.
    ''' </summary>
    Private Sub cboSetScale_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboSetScale.SelectedIndexChanged

        Call btnLyrSetMinScale_Click(Me, e)

    End Sub

    Private Sub GroupBox3_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox3.Enter

    End Sub
End Class
