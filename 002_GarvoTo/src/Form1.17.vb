' Draws outward buffer outlines around a polygon on the PB1 picture box in three different ways,
' and handles form events for the map view. Those events stamp typed text onto the image, show or
' hide the coordinate labels, pick a layer for the context menu, reveal hypertext lines on a
' timer, set the zoom factor, and close the program with an optional machine shutdown. Every
' routine that draws copies PB1.Image into a new Bitmap, draws on that copy, disposes the Graphics
' and assigns the copy back to PB1.Image, so earlier drawing stays. The buffer routines walk the
' points from index 1 and rely on modGeoFunctions for angles, quadrants and point-in-polygon
' tests. For the shutdown, AdjustToken must run before ExitWindowsEx.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports System.Threading
Imports System.Drawing.Drawing2D
Imports VB = Microsoft.VisualBasic
Imports ADODB
Imports System.Runtime.InteropServices
Imports Microsoft.Win32

Partial Public Class Form1
    Inherits System.Windows.Forms.Form




    ''' <summary>
    ''' Builds one buffer point per vertex by offsetting that vertex by bufferSize along a direction
    ''' Zeta, chosen from the quadrants of its two neighbouring points, then draws the closed
    ''' outline of those points onto PB1.
    ''' </summary>
    Public Sub BufferPoly(ByVal myPoints() As Point, ByVal bufferSize As Integer)
        Dim sngAngle1, sngAngle2 As Double
        Dim newBM As Bitmap
        Dim Quadrant As Integer
        Dim Quadrant2 As Integer
        Dim i As Image
        Dim G As Graphics
        Dim myCount As Integer
        Dim arrPoint As Point
        ' Has the same number of slots as myPoints, and slot myCount receives the offset point for
        ' the vertex at intPoint2.
        Dim bufferPoints(myPoints.GetLength(0) - 1) As Point

        ' Each pass looks at three consecutive points with intPoint2 as the corner; with five
        ' points the triples are 1-2-3, 2-3-4, 3-4-1 and 4-1-2, so index 0 is only ever read by
        ' the point-in-polygon test.
        For myCount = 1 To myPoints.GetLength(0) - 1
            Dim intTrue As Integer = 0
            Dim whichOne As Integer = 0
            Dim intPoint1 As Integer
            Dim intPoint2 As Integer
            Dim intPoint3 As Integer
            Dim X As Double
            Dim Y As Double
            Dim Radius As Double
            Dim Zeta As Double

            intPoint1 = myCount
            intPoint2 = myCount + 1

            ' When the corner is the last point, the third point wraps round to index 1.
            If intPoint2 = myPoints.GetLength(0) - 1 Then
                intPoint3 = 1
            Else
                intPoint3 = myCount + 2
            End If

            ' On the final pass (myCount = length - 1) intPoint2 would be past the end of the
            ' array, so the triple is replaced by the last point, point 1 and point 2.
            If intPoint2 = myPoints.GetLength(0) Then
                intPoint1 = myPoints.GetLength(0) - 1
                intPoint2 = 1
                intPoint3 = 2
            End If

            ' Takes the angle at the corner between both neighbours and converts it from radians
            ' with 180 / 3.14159, so the value is in degrees even though the variable is named
            ' Radius.
            Radius = GetAngle(myPoints(intPoint1).X, myPoints(intPoint1).Y, myPoints(intPoint2).X, myPoints(intPoint2).Y, myPoints(intPoint3).X, myPoints(intPoint3).Y)
            Radius = Radius * (180 / 3.14159) 'need in degrees

            ' Both calls pass the corner as the middle point and a point 5 pixels to its right as
            ' the third, so each neighbour's direction is measured against a horizontal ray from
            ' the corner.
            sngAngle1 = modGeoFunctions.GetAngle(myPoints(intPoint1).X, myPoints(intPoint1).Y, myPoints(intPoint2).X, myPoints(intPoint2).Y, myPoints(intPoint2).X + 5, myPoints(intPoint2).Y)
            sngAngle2 = modGeoFunctions.GetAngle(myPoints(intPoint3).X, myPoints(intPoint3).Y, myPoints(intPoint2).X, myPoints(intPoint2).Y, myPoints(intPoint2).X + 5, myPoints(intPoint2).Y)

            sngAngle1 = sngAngle1 * (180 / 3.14159) 'need in degrees
            sngAngle2 = sngAngle2 * (180 / 3.14159) 'need in degrees

            ' The quadrant pair decides both the Zeta formula and whichOne, the diagonal direction
            ' the offset is applied in; the If blocks below are separate, but their quadrant pairs
            ' do not overlap, so at most one of them sets the values.
            Quadrant = modGeoFunctions.GetQuadrant(myPoints(intPoint1), myPoints(intPoint2))
            Quadrant2 = modGeoFunctions.GetQuadrant(myPoints(intPoint3), myPoints(intPoint2))

            'METHOD 1
            If Quadrant = 1 And Quadrant2 = 1 Then
                intTrue = 1
                Zeta = modGeoFunctions.GetZeta_METHOD_1(sngAngle1, sngAngle2, Radius)
                whichOne = 1
            End If

            ' And binds tighter than Or, so this reads as (1 and 2) or (2 and 1); both operators
            ' evaluate every operand.
            If Quadrant = 1 And Quadrant2 = 2 Or Quadrant = 2 And Quadrant2 = 1 Then
                intTrue = 2
                Zeta = modGeoFunctions.GetZeta_METHOD_1(sngAngle1, sngAngle2, Radius)
                If sngAngle1 <= sngAngle2 Then
                    If sngAngle1 < 180 - sngAngle2 Then
                        whichOne = 1
                    Else
                        whichOne = 2
                    End If
                Else
                    If sngAngle2 < 180 - sngAngle1 Then
                        whichOne = 1
                    Else
                        whichOne = 2
                    End If
                End If
            End If

            If Quadrant = 2 And Quadrant2 = 2 Then
                intTrue = 3
                Zeta = modGeoFunctions.GetZeta_METHOD_1(sngAngle1, sngAngle2, Radius)

                whichOne = 2
            End If

            'METHOD 2
            If Quadrant = 2 And Quadrant2 = 3 Or Quadrant = 3 And Quadrant2 = 2 Then
                ' Half the corner angle is added to the angle of whichever neighbour lies in
                ' quadrant 2; for example a corner of 90 with that neighbour at 120 gives Zeta =
                ' 165.
                intTrue = 4
                If Quadrant = 2 Then
                    Zeta = Radius / 2 + sngAngle1
                Else
                    Zeta = Radius / 2 + sngAngle2
                End If

                If Quadrant = 2 Then
                    If sngAngle1 < sngAngle2 Then
                        whichOne = 2
                    Else
                        whichOne = 3
                    End If
                Else
                    If sngAngle2 < sngAngle1 Then
                        whichOne = 2
                    Else
                        whichOne = 3
                    End If
                End If
            End If

            If Quadrant = 3 And Quadrant2 = 3 Then
                intTrue = 5
                Zeta = modGeoFunctions.GetZeta_METHOD_2(sngAngle1, sngAngle2, Radius)
                whichOne = 3
            End If

            If Quadrant = 3 And Quadrant2 = 4 Or Quadrant = 4 And Quadrant2 = 3 Then
                intTrue = 6
                Zeta = modGeoFunctions.GetZeta_METHOD_2(sngAngle1, sngAngle2, Radius)
                If sngAngle1 >= sngAngle2 Then
                    If 180 - sngAngle1 < sngAngle2 Then
                        whichOne = 3
                    Else
                        whichOne = 4
                    End If
                Else
                    If 180 - sngAngle2 < sngAngle1 Then
                        whichOne = 3
                    Else
                        whichOne = 4
                    End If
                End If

            End If

            If Quadrant = 4 And Quadrant2 = 4 Then
                intTrue = 7
                Zeta = modGeoFunctions.GetZeta_METHOD_2(sngAngle1, sngAngle2, Radius)
                whichOne = 4
            End If

            'METHOD 3

            If Quadrant = 1 And Quadrant2 = 4 Or Quadrant = 4 And Quadrant2 = 1 Then 'OK
                intTrue = 8

                If Quadrant = 4 Then
                    Zeta = Radius / 2 + (360 - sngAngle1)
                Else
                    Zeta = Radius / 2 + (360 - sngAngle2)
                End If

                If Quadrant = 4 Then
                    If sngAngle1 < sngAngle2 Then
                        whichOne = 1
                    Else
                        whichOne = 4
                    End If
                Else
                    If sngAngle2 < sngAngle1 Then
                        whichOne = 1
                    Else
                        whichOne = 4
                    End If
                End If
            End If


            If Quadrant = 1 And Quadrant2 = 3 Or Quadrant = 3 And Quadrant2 = 1 Then

                If Quadrant = 3 Then
                    If sngAngle1 <= 135 And sngAngle2 <= 45 Then
                        intTrue = 9
                        Zeta = Radius / 2 + (360 - sngAngle1)
                        whichOne = 4
                    Else
                        intTrue = 12
                        Zeta = Radius / 2 + (sngAngle2)
                        whichOne = 2
                    End If
                Else
                    If sngAngle2 <= 135 And sngAngle1 <= 45 Then
                        intTrue = 9
                        Zeta = Radius / 2 + (360 - sngAngle2)
                        whichOne = 4
                    Else
                        intTrue = 12
                        Zeta = Radius / 2 + (sngAngle1)
                        whichOne = 2
                    End If
                End If
            End If

            If Quadrant = 2 And Quadrant2 = 4 Or Quadrant = 4 And Quadrant2 = 2 Then

                If Quadrant = 4 Then
                    If sngAngle1 <= 45 And sngAngle2 <= 135 Then
                        intTrue = 10
                        Zeta = Radius / 2 + (360 - sngAngle1)
                        whichOne = 1
                    Else
                        intTrue = 11
                        Zeta = Radius / 2 + (sngAngle2)
                        whichOne = 3
                    End If
                Else
                    If sngAngle2 <= 45 And sngAngle1 <= 135 Then
                        intTrue = 10
                        Zeta = Radius / 2 + (360 - sngAngle2)
                        whichOne = 1
                    Else
                        intTrue = 11
                        Zeta = Radius / 2 + (sngAngle1)
                        whichOne = 3
                    End If
                End If
            End If


            ' Zeta can exceed 360 when the 360-minus branches run; one subtraction brings it back
            ' into range before it is converted to radians.
            If Zeta > 360 Then Zeta = Zeta - 360
            Zeta = Zeta * (3.14159 / 180)

            ' Both offsets are absolute values, so only whichOne decides their signs: 1 is
            ' up-left, 2 up-right, 3 down-right and 4 down-left, with Y growing downward.
            X = Math.Abs(Math.Cos(Zeta) * bufferSize)
            Y = Math.Abs(Math.Sin(Zeta) * bufferSize)
            Dim pixDif As Integer = 1
            Dim pNdx As Point

            ' arrPoint is a probe one pixel from the corner in the same diagonal as the offset,
            ' used below to test which side of the outline that diagonal points to.
            Select Case whichOne
                Case 1
                    ' With Option Strict Off the Double results are converted implicitly to the
                    ' Integer fields of Point, so the offset is rounded to whole pixels.
                    pNdx.X = myPoints(intPoint2).X - X
                    pNdx.Y = myPoints(intPoint2).Y - Y
                    arrPoint.X = myPoints(intPoint2).X - pixDif
                    arrPoint.Y = myPoints(intPoint2).Y - pixDif
                Case 2
                    pNdx.X = myPoints(intPoint2).X + X
                    pNdx.Y = myPoints(intPoint2).Y - Y
                    arrPoint.X = myPoints(intPoint2).X + pixDif
                    arrPoint.Y = myPoints(intPoint2).Y - pixDif
                Case 3
                    pNdx.X = myPoints(intPoint2).X + X
                    pNdx.Y = myPoints(intPoint2).Y + Y
                    arrPoint.X = myPoints(intPoint2).X + pixDif
                    arrPoint.Y = myPoints(intPoint2).Y + pixDif
                Case 4
                    pNdx.X = myPoints(intPoint2).X - X
                    pNdx.Y = myPoints(intPoint2).Y + Y
                    arrPoint.X = myPoints(intPoint2).X - pixDif
                    arrPoint.Y = myPoints(intPoint2).Y + pixDif
            End Select

            ' If the probe falls inside the polygon, the offset point is mirrored through the
            ' corner; with the corner at (100,100), a point at (93,93) becomes (107,107).
            If modGeoFunctions.PointInPolygon_NODES(arrPoint, myPoints) Then 'the points should be OUTSIDE
                pNdx.X = 2 * myPoints(intPoint2).X - pNdx.X
                pNdx.Y = 2 * myPoints(intPoint2).Y - pNdx.Y
            End If

            bufferPoints(myCount) = pNdx
        Next

        'Prepare the image and set the new points.
        bufferPoints(0) = bufferPoints(1)

        ' Slot 0 was set from slot 1 because the loop never fills it, which places that point at
        ' both ends of the outline before it is drawn on a copy of the current image.
        i = PB1.Image
        newBM = New Bitmap(i)
        G = Graphics.FromImage(newBM)

        G.DrawPolygon(g_PEN_Buffer, bufferPoints)
        G.Dispose()

        PB1.Image = newBM

    End Sub

    ''' <summary>
    ''' Enter stamps the text box contents onto the image at the text box's Left and Top and hides
    ''' the box; Escape hides the box without drawing.
    ''' </summary>
    Private Sub txtDrawingText_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDrawingText.KeyPress

        If (e.KeyChar = ChrW(13)) Then
            Dim myBrush As New SolidBrush(g_DrawingColor)
            Dim newBM As Bitmap
            Dim i As Image
            Dim G As Graphics

            i = PB1.Image
            newBM = New Bitmap(i)
            g_DrawingLastPic = PB1.Image

            ' The image from before the stamp is kept in g_DrawingLastPic, and g_DrawingLastBitmap
            ' counts stamps in the range 1 to 14: after 14 it wraps to 1.
            g_DrawingLastBitmap = g_DrawingLastBitmap + 1

            If g_DrawingLastBitmap > 14 Then
                g_DrawingLastBitmap = 1
            End If
            G = Graphics.FromImage(newBM)

            ' The text box's Left and Top are used directly as bitmap pixel coordinates.
            G.DrawString(Me.txtDrawingText.Text, g_DrawingFont, myBrush, txtDrawingText.Left, txtDrawingText.Top)
            G.Dispose()
            myBrush.Dispose()
            PB1.Image = newBM

            txtDrawingText.Visible = False
            txtDrawingText.Text = ""
            e.Handled = True
        End If

        ' Character 27 is Escape; setting Handled stops the key from reaching the text box.
        If (e.KeyChar = ChrW(27)) Then
            txtDrawingText.Visible = False
            txtDrawingText.Text = ""
            e.Handled = True

        End If
    End Sub

    ''' <summary>
    ''' Only sets smoothing and interpolation modes on the Graphics supplied for this paint; nothing
    ''' is drawn here.
    ''' </summary>
    Private Sub PB1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PB1.Paint
        With e.Graphics
            .SmoothingMode = SmoothingMode.AntiAlias
            .InterpolationMode = InterpolationMode.HighQualityBicubic
        End With
    End Sub


    Private Sub TrackBar1_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles TrackBar1.Scroll
        ' The zoom factor is kept as a string one above the slider position, so slider value 3
        ' stores "4".
        m_ZoomFactor = CStr(TrackBar1.Value + 1)
    End Sub

    ''' <summary>
    ''' Offsets each edge of the polygon by intBuffer toward the outside, intersects each offset
    ''' edge with the one before it, and draws the closed polygon formed by those intersections,
    ''' also keeping it in g_BufferPoly_FORM.
    ''' </summary>
    Public Sub BufferPoly_UseParallels(ByVal inPolyPoints() As Point, ByVal intBuffer As Integer)
        Dim makeFirstX As Boolean
        Dim firstPoint1 As Point
        Dim firstPoint2 As Point
        Dim bnAreWeParallel As Boolean
        Dim pointBufferX As Point
        Dim pointBufferY As Point
        Dim LastX As Point
        Dim xCnt As Integer
        ' Sized at twice the input length because each pass can add up to two points; xCnt is the
        ' last used index and filling starts at 1.
        Dim pointsFinal(inPolyPoints.GetLength(0) * 2) As Point
        Dim i As Integer
        Dim arrPoint1 As Point
        Dim arrPoint2 As Point
        Dim newBM As Bitmap
        Dim i2 As Image
        Dim G As Graphics
        Dim bufferPoints(inPolyPoints.GetLength(0)) As Point
        Dim arrTwo As Integer


        arrTwo = 2
        Dim NearlyZero As Double = 0.00000000000001
        Dim X As Integer

        ' Edges run 1-2, 2-3 and so on, and the last pass reuses edge 1-2; with five points the
        ' edges are 1-2, 2-3, 3-4 and then 1-2 again, so the final intersection joins the last
        ' offset edge back to the first.
        For X = 1 To inPolyPoints.GetLength(0) - 1
            Dim arrayOne As Integer
            Dim arrayTwo As Integer

            Dim sngAngle1, sngAngle2 As Double
            Dim Radius As Double
            Dim Zeta As Double

            arrayOne = X
            arrayTwo = X + 1

            If X = inPolyPoints.GetLength(0) - 1 Then
                arrayOne = 1
                arrayTwo = 2
            End If

            Radius = modGeoFunctions.GetAngle(inPolyPoints(arrayOne).X, inPolyPoints(arrayOne).Y, inPolyPoints(arrayTwo).X, inPolyPoints(arrayTwo).Y, inPolyPoints(arrayTwo).X + 5, inPolyPoints(arrayTwo).Y)
            Zeta = Radius * (180.0 / Math.PI)

            ' Angles of exactly 0/360, 90, 180 or 270 degrees are nudged by 0.01 so the
            ' trigonometry below never sees an axis-aligned edge.
            If Zeta = 360 Then Zeta = 0.01
            If Zeta = 90 Then Zeta = 90.01
            If Zeta = 180 Then Zeta = 180.01
            If Zeta = 270 Then Zeta = 270.01

            Dim XMIDPT As Double
            Dim YMIDPT As Double

            XMIDPT = inPolyPoints(arrayOne).X + (inPolyPoints(arrayTwo).X - inPolyPoints(arrayOne).X) / 2
            YMIDPT = inPolyPoints(arrayOne).Y + (inPolyPoints(arrayTwo).Y - inPolyPoints(arrayOne).Y) / 2

            Dim slope1, slope2 As Double
            Dim yint1, yint2 As Double

            ' VB's / operator always returns a Double, so a vertical or horizontal edge gives
            ' Infinity or NaN here rather than an exception; the next lines replace those cases
            ' with near-zero divisions and clamp the result.
            slope1 = (inPolyPoints(arrayTwo).Y - inPolyPoints(arrayOne).Y) / (inPolyPoints(arrayTwo).X - inPolyPoints(arrayOne).X)
            If inPolyPoints(arrayTwo).Y = inPolyPoints(arrayOne).Y Then slope1 = NearlyZero / (inPolyPoints(arrayTwo).X - inPolyPoints(arrayOne).X)
            If inPolyPoints(arrayTwo).X = inPolyPoints(arrayOne).X Then slope1 = (inPolyPoints(arrayTwo).Y - inPolyPoints(arrayOne).Y) / NearlyZero
            If slope1 > 1000 Then slope1 = 997
            If slope1 < -1000 Then slope1 = -998
            If slope1 = 0 Then slope1 = NearlyZero

            ' This is the slope perpendicular to the edge; slope1 was made non-zero just above so
            ' the division is finite.
            slope2 = -(1 / slope1)
            If slope2 > 1000 Then slope2 = 996
            If slope2 < -1000 Then slope2 = -999

            yint1 = inPolyPoints(arrayOne).Y - (slope1 * inPolyPoints(arrayOne).X)
            yint2 = YMIDPT - (slope2 * XMIDPT)

            ' These are the two directions perpendicular to the edge, each wrapped into the range
            ' 0 to 360 degrees; only sngAngle1 is used below, after conversion to radians.
            sngAngle1 = Zeta - 90.0
            If sngAngle1 < 0 Then sngAngle1 = 360 + sngAngle1
            sngAngle2 = Zeta + 90.0
            If sngAngle2 > 360 Then sngAngle2 = sngAngle2 - 360


            Dim a1, b1, a2, b2 As Double
            Dim lastSlope1 As Double
            Dim lastSlope2 As Double
            Dim calcX1, calcX2, calcY1, calcY2 As Double
            Dim RadiusTest As Double
            Dim insidePointX As Point
            Dim insidePointY As Point
            Dim doneYet As Boolean
            Dim bnTrueInside1, bnTrueInside2 As Boolean

            'Find an inside point
            RadiusTest = 2
            sngAngle1 = sngAngle1 * (Math.PI / 180.0)
            Dim outCount As Integer = 100

            Dim doThisManyTimes As Integer = 0

            doneYet = False
            ' Probes two points on opposite sides of the edge's midpoint, stepping outward one
            ' pixel at a time from 2, until exactly one probe is inside the polygon; that probe
            ' shows which side is the interior.
            Do While doneYet = False

                bnTrueInside1 = False
                bnTrueInside2 = False

                ' Because both offsets are absolute values, the probes always lie on a line
                ' running from upper-left to lower-right through the midpoint.
                a1 = Math.Abs(Math.Cos(sngAngle1) * RadiusTest)
                b1 = Math.Abs(Math.Sin(sngAngle1) * RadiusTest)

                calcX1 = XMIDPT + a1
                calcY1 = YMIDPT + b1

                calcX2 = XMIDPT - a1
                calcY2 = YMIDPT - b1

                insidePointY.X = calcX1
                insidePointY.Y = calcY1
                insidePointX.X = calcX2
                insidePointX.Y = calcY2

                bnTrueInside1 = PointInPolygon_NODES(insidePointY, inPolyPoints)

                bnTrueInside2 = PointInPolygon_NODES(insidePointX, inPolyPoints)

                'Check if the two opposite ends are inside the poly
                If bnTrueInside1 = True And bnTrueInside2 = False Then
                    doneYet = True
                End If
                If bnTrueInside1 = False And bnTrueInside2 = True Then
                    doneYet = True
                End If

                'Increase by one
                RadiusTest = RadiusTest + 1

                'Failsafe
                doThisManyTimes = doThisManyTimes + 1

                ' After 101 probes without a decision, the offset and intersection steps are
                ' skipped, and FinishThis records pointBufferX and pointBufferY as they were on
                ' the previous pass, or (0,0) on the first pass.
                If doThisManyTimes > outCount Then
                    doThisManyTimes = 0
                    GoTo FinishThis
                End If

            Loop


            lastSlope1 = inPolyPoints(arrayOne).Y - (slope2 * inPolyPoints(arrayOne).X)
            lastSlope2 = inPolyPoints(arrayTwo).Y - (slope2 * inPolyPoints(arrayTwo).X)

            ' Unlike the probe offsets, a2 and b2 keep their signs, so the shift follows the
            ' perpendicular direction itself.
            a2 = Math.Cos(sngAngle1) * intBuffer
            b2 = Math.Sin(sngAngle1) * intBuffer

            ' If the plus-side probe is outside, both edge endpoints move by (+a2, -b2); otherwise
            ' they move the opposite way, so the offset edge always lands on the side found to be
            ' outside.
            If bnTrueInside1 = False Then
                pointBufferX.X = inPolyPoints(arrayOne).X + a2
                pointBufferX.Y = inPolyPoints(arrayOne).Y - b2

                pointBufferY.X = inPolyPoints(arrayTwo).X + a2
                pointBufferY.Y = inPolyPoints(arrayTwo).Y - b2
            Else
                pointBufferX.X = inPolyPoints(arrayOne).X - a2
                pointBufferX.Y = inPolyPoints(arrayOne).Y + b2

                pointBufferY.X = inPolyPoints(arrayTwo).X - a2
                pointBufferY.Y = inPolyPoints(arrayTwo).Y + b2
            End If


            ' On the first edge only, its offset endpoints are saved as the previous segment to
            ' intersect on the next pass.
            If makeFirstX = False Then
                firstPoint1.X = pointBufferX.X
                firstPoint1.Y = pointBufferX.Y
                firstPoint2.X = pointBufferY.X
                firstPoint2.Y = pointBufferY.Y

                arrPoint1.X = pointBufferX.X
                arrPoint1.Y = pointBufferX.Y

                arrPoint2.X = pointBufferY.X
                arrPoint2.Y = pointBufferY.Y

                makeFirstX = True
            End If

            'Set up my markers
            Dim blueBrush As New SolidBrush(Color.Navy)
            Dim goldBrush As New SolidBrush(Color.DarkGoldenrod)

            Dim pensY As New Pen(Color.Navy, 4)
            Dim pensX As New Pen(Color.DarkGoldenrod, 4)

            Dim iMarker As Image
            Dim newBMMarker As Bitmap
            Dim GMarker As Graphics

            ' Marks the two offset endpoints on the image, a small navy circle at the start and a
            ' larger goldenrod one at the end.
            iMarker = PB1.Image
            newBMMarker = New Bitmap(iMarker)

            GMarker = Graphics.FromImage(newBMMarker)
            PB1.Refresh()


            Dim newRect1X As Rectangle = New Rectangle(pointBufferX.X - 1, pointBufferX.Y - 1, 2, 2)
            GMarker.DrawEllipse(pensY, newRect1X)       'draw the marker

            Dim newRect3Y As Rectangle = New Rectangle(pointBufferY.X - 2, pointBufferY.Y - 2, 4, 4)
            GMarker.DrawEllipse(pensX, newRect3Y)       'draw the marker

            PB1.Image = newBMMarker
            GMarker.Dispose()
            pensY.Dispose()
            pensX.Dispose()
            blueBrush.Dispose()
            goldBrush.Dispose()
            PB1.Refresh()

            Dim Slope11 As Double
            Dim Slope22 As Double
            Dim YInt111 As Double
            Dim YInt22 As Double


            ' False only on the first pass, because SKIPPER sets it at the end of every pass; from
            ' the second edge on, the previous offset segment (firstPoint1 to arrPoint2) is
            ' intersected with the current one.
            If bnAreWeParallel = True Then


                ' A current offset edge that has shrunk to a point is added as a vertex if it
                ' differs from the last one, and then becomes the new previous end without any
                ' intersection being computed.
                If pointBufferY.X = pointBufferX.X And pointBufferY.Y = pointBufferX.Y Then
                    If pointBufferY.X <> LastX.X Or pointBufferY.Y <> LastX.Y Then
                        LastX.X = pointBufferY.X
                        LastX.Y = pointBufferY.Y

                        xCnt = xCnt + 1

                        pointsFinal(xCnt).X = LastX.X
                        pointsFinal(xCnt).Y = LastX.Y
                    End If

                    If arrPoint2.X <> pointBufferY.X Then
                        firstPoint1.X = arrPoint2.X
                        firstPoint1.Y = arrPoint2.Y
                        arrPoint2.X = pointBufferY.X
                        arrPoint2.Y = pointBufferY.Y
                    End If

                    GoTo SKIPPER
                End If

                ' Vertical segments divide by NearlyZero instead of zero and are then clamped to
                ' about ±100000 so the intercepts stay finite.
                If arrPoint2.X - firstPoint1.X <> 0 Then
                    Slope11 = (arrPoint2.Y - firstPoint1.Y) / (arrPoint2.X - firstPoint1.X)
                Else
                    Slope11 = (arrPoint2.Y - firstPoint1.Y) / NearlyZero
                End If

                If pointBufferY.X - pointBufferX.X <> 0 Then
                    Slope22 = (pointBufferY.Y - pointBufferX.Y) / (pointBufferY.X - pointBufferX.X)
                Else
                    Slope22 = (pointBufferY.Y - pointBufferX.Y) / NearlyZero
                End If


                If Slope11 > 100000 Then Slope11 = 99995
                If Slope11 < -100000 Then Slope11 = -99994

                If Slope22 > 100000 Then Slope22 = 99993
                If Slope22 < -100000 Then Slope22 = -99992

                ' The two zero replacements differ, so two horizontal segments can never compare
                ' equal in the parallel checks that follow.
                If Slope11 = 0 Then Slope11 = 0.02
                If Slope22 = 0 Then Slope22 = 0.01

                ' Each intercept b comes from y = slope·x + b at a known point on that segment.
                YInt111 = -((Slope11 * firstPoint1.X) - firstPoint1.Y)
                YInt22 = -((Slope22 * pointBufferX.X) - pointBufferX.Y)

                If Slope11 = Slope22 And YInt111 <> YInt22 Then
                    MsgBox("Slope1 = Slope2 And YInt1 <> YInt2")
                End If

                If Slope11 = Slope22 And YInt111 <> YInt22 Then
                    MsgBox("parallel but different lines")
                    arrPoint2.X = pointBufferY.X
                    arrPoint2.Y = pointBufferY.Y
                    GoTo SKIPPER
                End If

                ' For parallel or coincident segments only the previous end moves forward;
                ' firstPoint1 keeps its old value, so the previous segment is stretched rather
                ' than replaced.
                If Math.Round(Slope11, 2) = Math.Round(Slope22, 2) And YInt111 = YInt22 Then
                    arrPoint2.X = pointBufferY.X
                    arrPoint2.Y = pointBufferY.Y
                    MsgBox("same line!")
                    GoTo SKIPPER
                Else

                    If Slope11 = 0 Then
                        LastX.Y = arrPoint2.Y
                        LastX.X = (YInt22 - arrPoint2.Y) / Slope22

                    Else
                        If Slope22 = 0 Then
                            LastX.Y = pointBufferX.Y
                            LastX.X = (YInt111 - pointBufferX.Y) / Slope11
                        Else

                            ' Solves y = s1·x + b1 together with y = s2·x + b2 for y, then takes x
                            ' from the first line; for s1 = 1, b1 = 0, s2 = -1, b2 = 10 this gives
                            ' y = (0 - 10)/(-1 - 1) = 5 and x = 5.
                            LastX.Y = ((YInt111 * (Slope22 / Slope11)) - YInt22) / ((Slope22 / Slope11) - 1)
                            LastX.X = (LastX.Y - YInt111) / Slope11

                            ' For an almost horizontal previous segment the slope is scaled and x
                            ' (or both coordinates) recomputed; the second branch needs txtQuick
                            ' to hold text that CDbl can convert, or it throws.
                            If Slope11 > -0.04 And Slope11 < 0.04 Then
                                If LastX.X = arrPoint2.X And LastX.Y = arrPoint2.Y Then
                                    Slope11 = Slope11 * 1.14594594

                                    LastX.X = (LastX.Y - YInt111) / Slope11
                                Else
                                    Slope11 = Slope11 * CDbl(txtQuick.Text)

                                    YInt111 = -((Slope11 * firstPoint1.X) - firstPoint1.Y)

                                    LastX.Y = ((YInt111 * (Slope22 / Slope11)) - YInt22) / ((Slope22 / Slope11) - 1)
                                    LastX.X = (LastX.Y - YInt111) / Slope11

                                End If


                            End If


                        End If
                    End If
                End If

                ' The intersection is also written into bufferPoints from slot 2 upward, and slots
                ' 0 and 1 are filled on pass length - 2; the drawn outline comes from pointsFinal.
                bufferPoints(arrTwo) = LastX
                arrTwo = arrTwo + 1

                If X = inPolyPoints.GetLength(0) - 2 Then
                    bufferPoints(0) = LastX
                    bufferPoints(1) = LastX
                End If


                Dim i20 As Image
                Dim newBM0 As Bitmap
                Dim G0 As Graphics

                i20 = PB1.Image
                newBM0 = New Bitmap(i20)

                G0 = Graphics.FromImage(newBM0)
                PB1.Refresh()


                Dim newRect0X As Rectangle = New Rectangle(LastX.X - 1.5, LastX.Y - 1.5, 3, 3)

                'Set up my markers
                Dim blueBrush2 As New SolidBrush(Color.Green)

                ' Labels each intersection with its pass number on the image in green.
                G0.DrawString(CStr(X), lblXY.Font, blueBrush2, CSng(LastX.X), CSng(LastX.Y))

                xCnt = xCnt + 1
                pointsFinal(xCnt).X = LastX.X
                pointsFinal(xCnt).Y = LastX.Y

                PB1.Image = newBM0

            End If

' The current offset edge becomes the previous segment for the next pass.
FinishThis:
            firstPoint1.X = pointBufferX.X
            firstPoint1.Y = pointBufferX.Y
            arrPoint2.X = pointBufferY.X
            arrPoint2.Y = pointBufferY.Y

' The degenerate and parallel cases jump here and keep the previous segment they set themselves.
SKIPPER:
            bnAreWeParallel = True
        Next X

        ' Slot 0 was never filled by the loop, so it copies the first intersection.
        pointsFinal(0) = pointsFinal(1)


        Dim point23(inPolyPoints.GetLength(0) * 2) As Point

        Dim A As Integer = 0

        ' Keeps only points with both coordinates above zero, which drops unused (0,0) slots and
        ' also any point on or beyond the image's top or left edge.
        For i = 0 To xCnt
            If pointsFinal(i).X > 0 And pointsFinal(i).Y > 0 Then
                point23(A) = pointsFinal(i)
                A = A + 1
            End If
        Next

        ' One slot larger than the number of kept points so the last slot can repeat the first and
        ' close the outline.
        Dim point24(A) As Point

        For i = 0 To A - 1

            point24(i) = point23(i)
        Next

        point24(A) = point24(0)


        g_BufferPoly_FORM = point24


        i2 = PB1.Image
        newBM = New Bitmap(i2)
        G = Graphics.FromImage(newBM)
        PB1.Refresh()

        G.DrawPolygon(g_PEN_Buffer, point24)
        G.Dispose()
        PB1.Image = newBM
        PB1.Refresh()


    End Sub


    ''' <summary>
    ''' Scales every vertex about the origin (0,0) by dblMultiplier and draws that in yellow, then
    ''' shifts the scaled shape back toward the original and draws it again with the buffer pen.
    ''' </summary>
    Public Sub BufferPoly_UseMultiples(ByVal inPolyPoints() As Point, ByVal dblMultiplier As Double)

        Dim NewBuff() As Point
        Dim i As Integer
        Dim boFoundIt As Boolean
        Dim X As Integer
        Dim xpix, ypix As Double
        ReDim NewBuff(inPolyPoints.GetLength(0) - 1)

        ' Each coordinate is multiplied and then rounded to whole pixels when stored in the Point.
        For i = 0 To inPolyPoints.GetLength(0) - 1
            NewBuff(i).X = inPolyPoints(i).X * dblMultiplier
            NewBuff(i).Y = inPolyPoints(i).Y * dblMultiplier
        Next i

        Dim newBM As Bitmap
        Dim G As Graphics
        Dim i2 As Image
        Dim myPen As New Pen(Color.Yellow, 2)

        i2 = PB1.Image
        newBM = New Bitmap(i2)

        G = Graphics.FromImage(newBM)
        PB1.Refresh()
        G.DrawPolygon(myPen, NewBuff)
        G.Dispose()
        myPen.Dispose()
        PB1.Image = newBM

        For i = 0 To NewBuff.GetLength(0) - 1
            Dim angle1, angle2 As Double

            ' Compares each vertex's angle at the origin, measured from the positive X axis, with
            ' that of its scaled copy; the first vertex whose angles agree to four decimals
            ' becomes the anchor for the shift.
            angle1 = GetAngle(inPolyPoints(i).X, inPolyPoints(i).Y, 0, 0, 10, 0)
            angle2 = GetAngle(NewBuff(i).X, NewBuff(i).Y, 0, 0, 10, 0)

            If System.Math.Round(angle1, 4) = System.Math.Round(angle2, 4) Then
                Dim radius As Double
                Dim nothing1 As Double
                Dim nothing2 As Double
                Dim pntSub As Point

                ' The distance the anchor moved is raised to 1/multiplier and halved; with the
                ' anchor moving from (10,0) to (20,0) and a multiplier of 2, 10 becomes about 3.16
                ' and then about 1.58.
                radius = Math.Sqrt((NewBuff(i).X - inPolyPoints(i).X) ^ 2 + (NewBuff(i).Y - inPolyPoints(i).Y) ^ 2)
                radius = radius ^ (1 / dblMultiplier)
                radius = radius / 2

                nothing1 = Math.Abs(Math.Cos(angle1 + 3.1415926535897) * radius)
                nothing2 = Math.Abs(Math.Sin(angle1 + 3.1415926535897) * radius)

                ' pntSub lies that distance from the original anchor toward the upper left, since
                ' both absolute offsets are subtracted; xpix and ypix are the shift that puts the
                ' scaled anchor onto pntSub.
                pntSub.X = CInt(inPolyPoints(i).X - nothing1)
                pntSub.Y = CInt(inPolyPoints(i).Y - nothing2)
                xpix = NewBuff(i).X - pntSub.X
                ypix = NewBuff(i).Y - pntSub.Y

                boFoundIt = True
                Exit For
            End If
        Next i

        ' The same shift is applied to every scaled point; if no vertex matched, only the yellow
        ' outline is left on the image.
        If boFoundIt = True Then
            For X = 0 To NewBuff.GetLength(0) - 1

                NewBuff(X).X = NewBuff(X).X - xpix
                NewBuff(X).Y = NewBuff(X).Y - ypix
            Next X

            Dim newBM2 As Bitmap
            Dim G2 As Graphics
            Dim i3 As Image


            i3 = PB1.Image
            newBM2 = New Bitmap(i3)
            G2 = Graphics.FromImage(newBM2)
            PB1.Refresh()

            G2.DrawPolygon(g_PEN_Buffer, NewBuff)
            G2.Dispose()
            PB1.Image = newBM2

        End If
    End Sub

    ''' <summary>
    ''' The coordinate labels appear only once a map is loaded and never in kiosk mode.
    ''' </summary>
    Private Sub PB1_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles PB1.MouseEnter
        If m_isMapLoaded = False Then Exit Sub

        If g_PMB_isKioskMode = False Then

            lblX1.Visible = True
            lblY1.Visible = True
            lblXY.Visible = True
            lblXYY.Visible = True
        End If

    End Sub

    ''' <summary>
    ''' Hides and clears the labels even if no map was loaded, which is harmless since they are
    ''' already hidden then.
    ''' </summary>
    Private Sub PB1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PB1.MouseLeave
        If g_PMB_isKioskMode = False Then
            lblX1.Visible = False
            lblY1.Visible = False
            lblXY.Visible = False
            lblXYY.Visible = False
            lblXY.Text = ""
            lblXYY.Text = ""
        End If
    End Sub

    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click

        ' m_strPasswordProtect is parsed as a number, and any value above zero means a password is
        ' required to close.
        If CDbl(m_strPasswordProtect) > 0 Then

            ' Under Option Compare Text this comparison ignores letter case.
            If InputBox("Please enter password:") <> m_strPassword Then
                MsgBox("Password Incorrect")
                Exit Sub
            End If
        End If

        'User wants to close app!
        ' Close, not Dispose, so that Form1_Closed empties Temp and releases the licence seat.
        Me.Close()
        ' Application.Exit returns to this method, so the shutdown block below still runs when
        ' that option is set.
        System.Windows.Forms.Application.Exit()

        If g_PMB_isShutdownOnClose = True Then
            'Shutdown Windows!

            AdjustToken()
            ' The shutdown privilege enabled by AdjustToken just above must be in place before
            ' this call.
            ExitWindowsEx(1, &HFFFF)
        End If

    End Sub

    ''' <summary>
    ''' A right-click works out which layer row is under the mouse, stores that layer name in
    ''' g_contextSel and opens ContextMenu1 there; a click below the last row leaves g_contextSel
    ''' empty.
    ''' </summary>
    Private Sub lstLayers_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstLayers.MouseUp
        If e.Button = MouseButtons.Right Then
            g_contextSel = ""

            If lstLayers.Items.Count < 1 Then
                Exit Sub
            End If

            Dim tmpListNum As Integer = -1

            If lstLayers.TopIndex > 0 Then
                ' The row is the first visible index plus the whole number of item heights down to
                ' the click; with TopIndex 4, ItemHeight 13 and e.Y 30 it is 4 + Int(2.3) = 6.
                tmpListNum = lstLayers.TopIndex + CInt(VB.Int(e.Y / lstLayers.ItemHeight))
            Else
                If CInt(VB.Int(e.Y / lstLayers.ItemHeight)) > lstLayers.Items.Count - 1 Then
                    Exit Sub
                End If
                tmpListNum = CInt(VB.Int(e.Y / lstLayers.ItemHeight))
            End If

            ' Scrolled lists can still produce an index past the end, so the range is checked
            ' again here.
            If tmpListNum < 0 Or tmpListNum > lstLayers.Items.Count - 1 Then
                Exit Sub
            End If

            g_contextSel = lstLayers.Items(tmpListNum)

            'Coordinates are relative to the ListBox
            ContextMenu1.Show(lstLayers, New Point(e.X, e.Y))
        End If
    End Sub

    Private Sub ContextMenu1_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles ContextMenu1.Popup

    End Sub

    ''' <summary>
    ''' Each tick reveals one more of the four hypertext lines; ticks 4 to 7 leave the text as it
    ''' is, and the ninth tick clears everything and stops the timer.
    ''' </summary>
    Private Sub Timer4_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer4.Tick

        TextBox1.Visible = True

        ' The counter still advances when no hypertext is set, so the box is shown empty until the
        ' timer stops.
        If m_isHyperText = True Then
            Select Case g_intTextTimer
                Case Is = 0
                    TextBox1.Text = m_strHyperText1
                Case Is = 1
                    TextBox1.Text = m_strHyperText1 & vbCrLf & m_strHyperText2
                Case Is = 2
                    TextBox1.Text = m_strHyperText1 & vbCrLf & m_strHyperText2 & vbCrLf & m_strHyperText3
                Case Is = 3
                    TextBox1.Text = m_strHyperText1 & vbCrLf & m_strHyperText2 & vbCrLf & m_strHyperText3 & vbCrLf & m_strHyperText4
            End Select
        End If

        g_intTextTimer = g_intTextTimer + 1


        ' The counter passes 7 on the eighth increment, which happens on the ninth tick.
        If g_intTextTimer > 7 Then
            m_isHyperText = False
            g_intTextTimer = 0
            Timer4.Enabled = False
            TextBox1.Visible = False

            m_strHyperText1 = ""
            m_strHyperText2 = ""
            m_strHyperText3 = ""
            m_strHyperText4 = ""
        End If


    End Sub

    ''' <summary>
    ''' Enables SeShutdownPrivilege in this process's token, which ExitWindowsEx needs to shut the
    ''' machine down.
    ''' </summary>
    Private Sub AdjustToken()
        Const TOKEN_ADJUST_PRIVILEGES As Integer = &H20
        Const TOKEN_QUERY As Integer = &H8
        Const SE_PRIVILEGE_ENABLED As Integer = &H2
        Dim hToken As Integer
        Dim tkpNew As TOKEN_PRIVILEGES
        Dim tkpOld As TOKEN_PRIVILEGES
        Dim lngReturn As Integer

        ' Opens the process token with the rights needed to both read and change its privileges,
        ' which the two calls below use.
        OpenProcessToken(GetCurrentProcess(), TOKEN_ADJUST_PRIVILEGES Or TOKEN_QUERY, hToken)
        LookupPrivilegeValue("", "SeShutdownPrivilege", tkpNew.TheLuid)
        tkpNew.PrivilegeCount = 1
        tkpNew.Attributes = SE_PRIVILEGE_ENABLED
        ' Passing 0 as the second argument enables privileges instead of disabling them all; the
        ' previous state is written into tkpOld, whose size is given by Marshal.SizeOf.
        AdjustTokenPrivileges(hToken, 0, tkpNew, Marshal.SizeOf(tkpOld), tkpOld, lngReturn)
    End Sub
End Class
