Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Data.SqlClient
Imports System.Math
Imports System.Runtime.InteropServices
Imports ms1138
Imports Microsoft.VisualBasic.Compatibility

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "CODE FROM FORM1.vb Click Events"
    '#########################################################################################################
    '#########################################################################################################
    '#########################################################################################################
    '#########################################################################################################
    'CLICK EVENTS FOR EACH OF HTE TWO CONTEXT MENUS (ZOOM IN/OUT)
    Private Sub CMenuClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim TXT As String
        ' sender must be a MenuItem; any other object fails this conversion at run time.
        Dim MSGBX As MenuItem = sender
        TXT = MSGBX.Text
        MsgBox(TXT)
    End Sub

#End Region

#Region "code from form1.vb comboPlugsTest drop down event"

    ''' <summary>
    ''' Marks, for each segment after the first, its number where its offset line meets the previous
    ''' one. With exactly two points the wrap reads index 2 and fails; three or more are needed for
    ''' any drawing.
    ''' </summary>
    Public Sub BufferLine_UseParallels(ByVal inPolyPoints() As Point, ByVal intBuffer As Integer)
        Dim iStart As Long = 0
        Dim xx As Long
        Dim bItemFound As Boolean
        Dim xCoor As Point, yCoor As Point, NewYpoint_Start As Point
        Dim useFirstPointNext As Boolean, Point_First1 As Point, Point_First2 As Point
        Dim arrP As Point, arrP2 As Point
        Dim YtopX As Int32
        Dim msg As String

        ' Every point is listed in a modal box before any drawing; msg starts as Nothing, which VB
        ' concatenation treats as empty.
        For xx = iStart To inPolyPoints.GetLength(0) - 1

            msg += vbNewLine & inPolyPoints(xx).X & "   " & inPolyPoints(xx).Y
        Next
        MsgBox(msg)
        Dim zeroOfGISdivided As Double = 0.00000000000001

        For YtopX = 1 To inPolyPoints.GetLength(0) - 1
            ' Same pairing as a closed ring: with 5 points the passes use (1,2), (2,3), (3,4),
            ' then wrap to (1,2).
            Dim ii As Integer = YtopX, jj As Integer = YtopX + 1
            'GET THE CORRECT PAIR UP NODES TO WORK WITH
            If YtopX = inPolyPoints.GetLength(0) - 1 Then ii = 1 : jj = 2
            ' Segments shorter than 3 units draw nothing, but the bookkeeping after the If still
            ' runs with the arrP values of an earlier segment.
            Dim Line_PointPoint_Distance As Double = Math.Sqrt(Math.Pow((inPolyPoints(jj).X - inPolyPoints(ii).X), 2) + Math.Pow((inPolyPoints(jj).Y - inPolyPoints(ii).Y), 2))
            'rescale
            If Line_PointPoint_Distance < 3 Then
                'don't rescale, there will be errors with decimals if we do
            Else

                'THESE VAR NAMES ARE FROM ARCVIEW, THEN CUT PASTED INTO HERE, CHANGING .Extent.### to inPolyPoint() arrays
                Dim shapeXmin As Double = inPolyPoints(ii).X
                Dim shapeYmin As Double = inPolyPoints(ii).Y
                Dim shapeXmax As Double = inPolyPoints(jj).X
                Dim shapeYmax As Double = inPolyPoints(jj).Y

                Dim thetaX As Double
                Dim thetaY As Double
                Dim midpointX As Double
                Dim midpointY As Double
                Dim slopeManual As Double
                Dim slopeej As Double
                Dim thetaL_ARCVIEW As Double = GetAngle(inPolyPoints(ii).X, inPolyPoints(ii).Y, inPolyPoints(jj).X, inPolyPoints(jj).Y, inPolyPoints(jj).X + 5, inPolyPoints(jj).Y)
                Dim thetaL_GIS As Double = thetaL_ARCVIEW * (180 / Math.PI)
                If thetaL_GIS = 360 Then thetaL_GIS = 0.01
                If thetaL_GIS = 90 Then thetaL_GIS = 90.01
                If thetaL_GIS = 180 Then thetaL_GIS = 180.01
                If thetaL_GIS = 270 Then thetaL_GIS = 270.01
                midpointX = inPolyPoints(ii).X + (inPolyPoints(jj).X - inPolyPoints(ii).X) / 2
                midpointY = inPolyPoints(ii).Y + (inPolyPoints(jj).Y - inPolyPoints(ii).Y) / 2
                ' VB's / always yields Double, so a vertical segment gives Infinity or NaN here
                ' instead of an exception; the checks below replace it.
                slopeManual = ((inPolyPoints(jj).Y - inPolyPoints(ii).Y) / (inPolyPoints(jj).X - inPolyPoints(ii).X))
                If inPolyPoints(jj).Y = inPolyPoints(ii).Y Then  'divide by Null problem
                    slopeManual = zeroOfGISdivided / (inPolyPoints(jj).X - inPolyPoints(ii).X)
                End If
                ' When both checks match (two equal points) this one wins: 0 over the tiny value
                ' is 0, which is then replaced by the tiny value itself.
                If inPolyPoints(jj).X = inPolyPoints(ii).X Then  'divide by Null problem
                    slopeManual = (inPolyPoints(jj).Y - inPolyPoints(ii).Y) / zeroOfGISdivided
                End If
                If slopeManual > 1000 Then slopeManual = 997
                If slopeManual < -1000 Then slopeManual = -998
                If slopeManual = 0 Then slopeManual = zeroOfGISdivided

                ' A near-zero slope gives about -1E14 here, which is clamped to -999 just below.
                slopeej = -(1 / slopeManual)
                ' The 0.15 floor comes after slopeej is derived, so only d sees it.
                If slopeManual > 0 And slopeManual < 0.15 Then slopeManual = 0.15
                If slopeej > 1000 Then slopeej = 996
                If slopeej < -1000 Then slopeej = -999
                Dim d As Double = inPolyPoints(ii).Y - (slopeManual * inPolyPoints(ii).X)
                Dim d2 As Double = midpointY - (slopeej * midpointX)
                If d > 10000 Then d = 999
                If d2 > 10000 Then d2 = 999
                If d < -10000 Then d = -999
                If d2 < -10000 Then d2 = -999
                Dim thetaLplus As Double
                thetaLplus = thetaL_GIS - 90 : If thetaLplus < 0 Then thetaLplus = 360 + thetaLplus
                Dim YtopX1, YtopX2 As Double
                YtopX1 = inPolyPoints(ii).Y - (slopeej * inPolyPoints(ii).X)
                YtopX2 = inPolyPoints(jj).Y - (slopeej * inPolyPoints(jj).X)
                If YtopX1 > 10000 Then YtopX1 = 999
                If YtopX2 > 10000 Then YtopX2 = 999
                If YtopX1 < -10000 Then YtopX1 = -999
                If YtopX2 < -10000 Then YtopX2 = -999
                ' Abs makes XC non-negative, so both offset points move right or stay, and their Y
                ' is read off the perpendicular through each vertex.
                Dim XC As Double = Math.Abs((System.Math.Cos(thetaLplus * (Math.PI / 180))) * intBuffer)
                arrP.X = CInt(inPolyPoints(ii).X + XC)
                arrP.Y = CInt(slopeej * arrP.X + YtopX1)
                arrP2.X = CInt(inPolyPoints(jj).X + XC)
                arrP2.Y = CInt(slopeej * arrP2.X + YtopX2)

                ' Only the first segment that passes the length check fills these; the flag is
                ' never cleared.
                If useFirstPointNext = False Then
                    xCoor.X = arrP.X : xCoor.Y = arrP.Y : yCoor.X = arrP2.X : yCoor.Y = arrP2.Y
                    Point_First1.X = arrP.X : Point_First1.Y = arrP.Y
                    Point_First2.X = arrP2.X : Point_First2.Y = arrP2.Y
                    useFirstPointNext = True
                End If
                ' False only on the first pass, so the first segment draws no label; later passes
                ' intersect the previous offset line with this one.
                If bItemFound = True Then
                    '-------------- ACTUAL LINE INTERSECTION FULL AND LEAN -------------(maybe not divide by zero)
                    'TEST IF EITHER POINT IS A PERFECT VERTICAL LINE (WHEN X1-X2= 0 YOU DO DIVIDE BY ZERO)
                    Dim slope1, slope2 As Double
                    'slope of Perp line 1
                    If Point_First2.X - Point_First1.X Then
                        slope1 = (Point_First2.Y - Point_First1.Y) / (Point_First2.X - Point_First1.X)
                    Else
                        slope1 = (Point_First2.Y - Point_First1.Y) / zeroOfGISdivided
                    End If
                    'slope of Perp line 2
                    If arrP2.X - arrP.X Then
                        slope2 = (arrP2.Y - arrP.Y) / (arrP2.X - arrP.X)
                    Else
                        slope2 = (arrP2.Y - arrP.Y) / zeroOfGISdivided
                    End If
                    If slope1 > 1000 Then slope1 = 995
                    If slope1 < -1000 Then slope1 = -994
                    If slope2 > 1000 Then slope2 = 993
                    If slope2 < -1000 Then slope2 = -992
                    'YInt of Perp line 1
                    Dim YT3 As Double = -((slope1 * Point_First1.X) - Point_First1.Y)
                    'YInt of Perp line 2
                    Dim YT4 As Double = -((slope2 * arrP.X) - arrP.Y)
                    ' Parallel lines are nudged apart so the intersection below has a non-zero
                    ' denominator.
                    If slope1 = slope2 And YT3 <> YT4 Then slope2 += 0.01 : YT4 += 0.01
                    ' Coincident lines fall back to Point_First1 as the label position.
                    If Math.Round(slope1, 2) = Math.Round(slope2, 2) And YT3 = YT4 Then slope2 += 0.01 : YT4 += 0.01 : NewYpoint_Start.X = Point_First1.X : NewYpoint_Start.Y = Point_First1.Y 'set start point

                    'SCREWS UP IF LINES ARE OFF FROM EACH OTHER AND BUFFER IN PERFECT X ORIENTATION (00:51 PM)12/4/2008
                    If slope1 = 0 Then ' if slope1 is 0 then YT3 is the y 
                        NewYpoint_Start.Y = Point_First1.Y
                        NewYpoint_Start.X = (Point_First1.Y - YT4) / slope2
                    ElseIf slope2 = 0 Then ' if slope2 is 0 y=b just the y intercept
                        NewYpoint_Start.Y = arrP.Y
                        NewYpoint_Start.X = (arrP.Y - YT3) / slope1
                    Else
                        ' Same intersection as y = slope1*x + YT3 against y = slope2*x + YT4;
                        ' slope1 1, YT3 0, slope2 -1, YT4 4 gives y 2 and x 2.
                        NewYpoint_Start.Y = ((YT3 * (slope2 / slope1)) - YT4) / ((slope2 / slope1) - 1)
                        NewYpoint_Start.X = ((NewYpoint_Start.Y - YT3) / slope1)
                    End If
                    '-------------- ^^^ ACTUAL LINE INTERSECTION FULL AND LEAN ^^^ UP THERE -------------(maybe not divide by zero)
                    Dim newNewImg As Image = PB1.Image
                    ' New Bitmap copies the shown image; drawing goes onto the copy, which then
                    ' replaces PB1.Image.
                    Dim newNewBMP As Bitmap = New Bitmap(newNewImg)
                    Dim newNewGRAPHIC As Graphics = Graphics.FromImage(newNewBMP)
                    PB1.Refresh()


                    Dim solidBrushRed As Object = New SolidBrush(Color.Navy)
                    ' The label is the loop counter, so each mark carries its segment number.
                    newNewGRAPHIC.DrawString(CStr(YtopX), Me.lblXY.Font, solidBrushRed, NewYpoint_Start.X, NewYpoint_Start.Y)
                    newNewGRAPHIC.Dispose()
                    CType(solidBrushRed, IDisposable).Dispose()

                    PB1.Image = newNewBMP
                    PB1.Refresh()
                End If

            End If
            Point_First1.X = arrP.X : Point_First1.Y = arrP.Y
            Point_First2.X = arrP2.X : Point_First2.Y = arrP2.Y
            bItemFound = True
        Next
    End Sub


    Private Sub comboPlugsTest_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles comboPlugsTest.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Offsets each polygon edge by intBuffer toward the side found outside the polygon, joins
    ''' consecutive offset edges at their intersections and draws the outline. Needs three or more
    ''' points for the same wrap reason.
    ''' </summary>
    Public Sub BufferPoly_UseParallels_REAL(ByVal inPolyPoints() As CPoint, ByVal intBuffer As Integer, ByVal shapeXmin As Double, ByVal shapeYmax As Double, ByVal lookStep As Double)
        Dim insertedPoint As Boolean = False
        Dim PB1grfx As Bitmap
        Dim PB1img As Image
        Dim enterPoint1_New As CPoint
        Dim enterPoint2_New As CPoint
        Dim firstLine As Boolean
        Dim NewYpoint() As CPoint
        Dim NewYptX As Integer
        Dim i As Integer
        Dim tempThing As Boolean

        ' VB array bounds are upper indexes, so 5 points give 11 slots, 0 to 10; corners are
        ' stored from slot 1 on, at most one per pass.
        Dim tempArr(inPolyPoints.GetLength(0) * 2) As CPoint

        Me.ProgressBar1.Show() : Me.ProgressBar1.Maximum = inPolyPoints.Length
        Me.txtNotice.Text = " Buffering...   " : Me.txtNotice.Visible = True : Me.txtNotice.Refresh()
        ReDim NewYpoint(inPolyPoints.GetLength(0))
        ' Slots 0 and 1 are reserved for the last corner, which is written there on the
        ' second-to-last pass.
        Dim NewYpoint_index As Integer = 2 ' index into the array of the intersection points of the plotted new lines

        Dim Point_First1 As New CPoint, Point_First2 As New CPoint
        enterPoint1_New = New CPointClass : enterPoint2_New = New CPointClass
        Dim noSlopeln1 As Double = 0.00000000000001
        Dim noSlopeln2 As Double = 0.00000000000002
        Dim Lpoint1 As New CPointClass
        For i = 1 To inPolyPoints.GetLength(0) - 1

            Me.ProgressBar1.Increment(1) '' FOR LIL PROGRESS BAR FOR DELAY PART OF CLICK MAPPER PROGRAM
            ' Pairs run (1,2), (2,3) ... and the last pass wraps back to (1,2) instead of reading
            ' index Length, so index 0 never starts an edge. With 5 points: (1,2), (2,3), (3,4),
            ' (1,2).
            Dim iii As Integer = i, jjj As Integer = i + 1
            'GET THE CORRECT PAIR UP NODES TO WORK WITH
            If i = inPolyPoints.GetLength(0) - 1 Then iii = 1 : jjj = 2
            ' Declared inside the loop without an initializer, so VB keeps the previous pass's
            ' value here; a horizontal or vertical edge matches none of the four tests below and
            ' inherits the last quadrant, or 0 on the first edge.
            Dim bItemQval As Integer

            ' Quadrants by direction from iii to jjj: 1 is +X +Y, 2 is -X +Y, 3 is -X -Y, 4 is +X
            ' -Y; only quadrant 2 changes the sign of the Y offset below.
            If inPolyPoints(jjj).X > inPolyPoints(iii).X And inPolyPoints(jjj).Y > inPolyPoints(iii).Y Then bItemQval = 1
            If inPolyPoints(jjj).X < inPolyPoints(iii).X And inPolyPoints(jjj).Y > inPolyPoints(iii).Y Then bItemQval = 2
            If inPolyPoints(jjj).X < inPolyPoints(iii).X And inPolyPoints(jjj).Y < inPolyPoints(iii).Y Then bItemQval = 3
            If inPolyPoints(jjj).X > inPolyPoints(iii).X And inPolyPoints(jjj).Y < inPolyPoints(iii).Y Then bItemQval = 4
            'FOR ARCVEIW EQUATION--MAKE SURE THETA IS ALWAYS IN THE FIRST QUADRANT: THIS WORKS (Y axis is opposite though B1602: c=a+a)
            Dim thetaRAD As Double
            ' Quadrant 1 measures from a point 10 units right of iii; every other quadrant from a
            ' point 10 units right of jjj.
            If inPolyPoints(jjj).X > inPolyPoints(iii).X And inPolyPoints(jjj).Y > inPolyPoints(iii).Y Then
                thetaRAD = GetAngle(inPolyPoints(iii).X + 10, inPolyPoints(iii).Y, inPolyPoints(iii).X, inPolyPoints(iii).Y, inPolyPoints(jjj).X, inPolyPoints(jjj).Y)   ''dx,dy = look at the shape whose angle you want to find. HOWEVER, the function always treats the angle as positive!

            Else
                thetaRAD = GetAngle(inPolyPoints(iii).X, inPolyPoints(iii).Y, inPolyPoints(jjj).X, inPolyPoints(jjj).Y, inPolyPoints(jjj).X + 10, inPolyPoints(jjj).Y)   ''dx,dy = look at the shape whose angle you want to find. HOWEVER, the function always treats the angle as positive!
            End If
            Dim errMsg As String = "THETADEG: " & CStr(thetaRAD)
            Dim thetaDEG As Double = (thetaRAD) * (180 / Math.PI)
            errMsg &= vbNewLine & "THETARAD: " & CStr(thetaDEG)
            ' Only exact compass angles are nudged by 0.01 degree; 89.999 passes unchanged.
            If thetaDEG = 360 Then thetaDEG = 0.01
            If thetaDEG = 90 Then thetaDEG = 90.01
            If thetaDEG = 180 Then thetaDEG = 180.01
            If thetaDEG = 270 Then thetaDEG = 270.01

            Dim midpointX As Double, midpointY As Double, slopeManual As Double, slopeej As Double

            midpointX = inPolyPoints(iii).X + (inPolyPoints(jjj).X - inPolyPoints(iii).X) / 2
            midpointY = inPolyPoints(iii).Y + (inPolyPoints(jjj).Y - inPolyPoints(iii).Y) / 2
            slopeManual = ((inPolyPoints(jjj).Y - inPolyPoints(iii).Y) / (inPolyPoints(jjj).X - inPolyPoints(iii).X))
            If inPolyPoints(jjj).Y = inPolyPoints(iii).Y Then  'divide by Null problem
                slopeManual = noSlopeln1 / (inPolyPoints(jjj).X - inPolyPoints(iii).X)
            End If
            If inPolyPoints(jjj).X = inPolyPoints(iii).X Then  'divide by Null problem
                slopeManual = (inPolyPoints(jjj).Y - inPolyPoints(iii).Y) / noSlopeln1
            End If

            If slopeManual > 10000 Then slopeManual = 9997    '99999 has been too big sometimes from vb to GDI to Maps?
            If slopeManual < -10000 Then slopeManual = -9998
            Dim incrNext As Double
            If slopeManual = 0 Then slopeManual = noSlopeln1    ' so we can divide it
            '------------- PERP LINE SLOPE-----------
            slopeej = -(1 / slopeManual)

            If slopeej > 10000 Then slopeej = 9996    '99999 has been too big sometimes from vb to GDI to Maps?
            If slopeej < -10000 Then slopeej = -9999


            '--------------- slopes and YInt Mne -------------
            Dim d As Double = inPolyPoints(iii).Y - (slopeManual * inPolyPoints(iii).X)
            Dim d2 As Double = midpointY - (slopeej * midpointX)
            '------------ BUFFER DEWD DEAL ~~~~~~~~~~~~~
            Dim thetaLplus As Double
            ' Both perpendicular directions, wrapped into 0 to 360: a 30 degree edge gives 300 and
            ' 120.
            thetaLplus = thetaDEG - 90 : If thetaLplus < 0 Then thetaLplus = 360 + thetaLplus
            Dim thetaLplus2 As Double = thetaDEG + 90 : If thetaLplus2 > 360 Then thetaLplus2 = thetaLplus2 - 360
            Dim XC As Double, YC As Double
            'NEED TO SET NEXT STEP TO LOOK ANGLE FOR BORDER POINTS
            incrNext = lookStep

            errMsg &= vbNewLine & "THETA PLUS: " & CStr(thetaLplus)
            ' Cos and Sin take radians.
            thetaLplus = thetaLplus * (Math.PI / 180) 'convert to rad
            errMsg &= vbNewLine & "THETAPLUS RAD: " & CStr(thetaLplus)
            errMsg &= vbNewLine & "THETA MINUS: " & CStr(thetaLplus2)
            '--------- SEARCH POINT ~~~~~~~~~~
            Dim Bpoint1 As New CPointClass, Bpoint2 As New CPointClass
            Dim ii As Integer = 10000
            Dim timesRan As Integer = 0
            errMsg &= vbNewLine & "cos(thetaplus):" & Cos(thetaLplus)
            errMsg &= vbNewLine & "sin(thetaplus):" & Sin(thetaLplus)
            Dim pt1inside As Boolean
            Dim bStop As Boolean = False
            While bStop = False
                Dim pt2inside As Boolean
                pt1inside = False : pt2inside = False
                ' Probe 1 is the midpoint plus this offset and probe 2 the midpoint minus it;
                ' quadrant 2 flips the Y sign on both.
                XC = Cos(thetaLplus) * incrNext
                YC = Sin(thetaLplus) * incrNext
                Dim ptX1, ptY1, ptX2, ptY2 As Double
                If bItemQval = 2 Then
                    ptX1 = midpointX + XC
                    ptY1 = midpointY - YC
                    ptX2 = midpointX - XC
                    ptY2 = midpointY + YC
                Else
                    ptX1 = midpointX + XC
                    ptY1 = midpointY + YC
                    ptX2 = midpointX - XC
                    ptY2 = midpointY - YC
                End If
                Bpoint1.X = ptX1 : Bpoint1.Y = ptY1 : Bpoint2.X = ptX2 : Bpoint2.Y = ptY2

                '@@@@@@@@@@@@@@@@@@@  convert extent points to form points, gDI+ needs these !!!
                Dim formPB1F As Point
                Dim formPB1I As Point
                Dim R As Rectangle

                Dim R_search As Rectangle
                If insertedPoint = True Then
                    Dim solidBrushRed As Object = New SolidBrush(Color.Navy)
                    Dim PB1G As Object = New SolidBrush(Color.DarkGoldenrod)
                    Dim GRAPH_verticePen As New Pen(Color.Yellow, 6)
                    Dim vertexPen As New Pen(Color.Red, 2)
                    PB1img = PB1.Image

                    PB1grfx = New Bitmap(PB1img)
                    Dim g As Graphics = Graphics.FromImage(PB1grfx)

                    'USE EXTENT POINTS FOR AREA AROUND IMAGE == CONVERT THE EXTENTS OF THE CUT OUT EXTENTS SHAPE TO COORDINATES ON THE FORM
                    formPB1F = New Point
                    formPB1F = ConvertExtentPointToForm_1138(Bpoint1, shapeXmin, shapeYmax)
                    formPB1I = New Point
                    'converting extent point to form point # 2
                    formPB1I = ConvertExtentPointToForm_1138(Bpoint2, shapeXmin, shapeYmax)


                    ' Markers are a 6x6 circle centred on the first point and a 2x2 circle on the
                    ' second, drawn only while insertedPoint is True.
                    R = New Rectangle(formPB1F.X - 3, formPB1F.Y - 3, 6, 6)
                    g.DrawEllipse(GRAPH_verticePen, R)
                    R_search = New Rectangle(formPB1I.X - 1, formPB1I.Y - 1, 2, 2)
                    g.DrawEllipse(vertexPen, R_search)
                    PB1.Image = PB1grfx
                    PB1.Refresh()

                End If

                'NOW WITH THE BUFFER POINTS CHECK TO SEE IF THEY ARE INSDIE THE POLY OR NOT
                pt1inside = PointInPolygon_NODES_1138(Bpoint1, inPolyPoints)
                pt2inside = PointInPolygon_NODES_1138(Bpoint2, inPolyPoints)

                If pt1inside = True And pt2inside = False Then
                    'inside to outside
                End If
                If pt1inside = False And pt2inside = True Then
                    'outside to inside
                End If

                incrNext += lookStep
                timesRan += 1
                If timesRan > ii Then timesRan = 0 : GoTo skiplinkjj
                ' The loop ends after 16 passes, so probe distances run lookStep, 2*lookStep ...
                ' 16*lookStep; with lookStep 2 the last probe sits 32 units from the midpoint.
                If timesRan > 15 Then
                    bStop = True
                End If

            End While


            errMsg &= vbNewLine & "xcomp:" & CStr(XC)
            errMsg &= vbNewLine & "ycomp:" & CStr(YC)
            'find 2 linepoints perp to line
            'puse linepoint upper and lower into the line pint eq. till the result is the buffer sitance

            errMsg &= vbNewLine & "midpointX:" & CStr(midpointX)
            errMsg &= vbNewLine & "midpointY:" & CStr(midpointY)


            Dim enterPoint1 As New CPointClass, enterPoint2 As New CPointClass
            Dim YT5 As Double = inPolyPoints(iii).Y - (slopeej * inPolyPoints(iii).X)
            Dim YT6 As Double = inPolyPoints(jjj).Y - (slopeej * inPolyPoints(jjj).X)


            ' Both vertices move by the same vector, so the offset edge stays parallel to the
            ' polygon edge at distance intBuffer.
            Dim XCx As Double = Cos(thetaLplus) * intBuffer
            Dim YCy As Double = Sin(thetaLplus) * intBuffer
            ' The side is chosen from the last probe only, taken 16 times lookStep from the
            ' midpoint: if probe 1 lies outside the polygon the offset goes toward it, otherwise
            ' toward probe 2's side, whatever probe 2 returned.
            If pt1inside = False Then
                If bItemQval = 2 Then

                    enterPoint1.X = inPolyPoints(iii).X + XCx
                    enterPoint1.Y = inPolyPoints(iii).Y - YCy
                    enterPoint2.X = inPolyPoints(jjj).X + XCx
                    enterPoint2.Y = inPolyPoints(jjj).Y - YCy
                Else
                    enterPoint1.X = inPolyPoints(iii).X + XCx
                    enterPoint1.Y = inPolyPoints(iii).Y + YCy
                    enterPoint2.X = inPolyPoints(jjj).X + XCx
                    enterPoint2.Y = inPolyPoints(jjj).Y + YCy
                End If
            Else
                If bItemQval = 2 Then
                    enterPoint1.X = inPolyPoints(iii).X - XCx
                    enterPoint1.Y = inPolyPoints(iii).Y + YCy
                    enterPoint2.X = inPolyPoints(jjj).X - XCx
                    enterPoint2.Y = inPolyPoints(jjj).Y + YCy
                Else
                    enterPoint1.X = inPolyPoints(iii).X - XCx
                    enterPoint1.Y = inPolyPoints(iii).Y - YCy
                    enterPoint2.X = inPolyPoints(jjj).X - XCx
                    enterPoint2.Y = inPolyPoints(jjj).Y - YCy
                End If
            End If

            ' The first edge's offset ends seed Point_First1, Point_First2 and the running edge
            ' that later edges are intersected with.
            If firstLine = False Then
                'TESTING FIRST POINT OK IF NOT
                Dim ptX1, ptY1, ptX2, ptY2 As Double
                ptX1 = enterPoint1.X : ptY1 = enterPoint1.Y : ptX2 = enterPoint2.X : ptY2 = enterPoint2.Y
                Point_First1.X = ptX1 : Point_First1.Y = ptY1
                Point_First2.X = ptX2 : Point_First2.Y = ptY2
                enterPoint1_New = enterPoint1
                enterPoint2_New = enterPoint2
                firstLine = True
            End If

            If insertedPoint = True Then

                '@@@@@@@@@@@@@@@@@@@  convert extent points to form points, gDI+ needs these !!!
                Dim formPB1F As Point
                Dim formPB1I As Point
                Dim R As Rectangle

                Dim R_search As Rectangle

                Dim solidBrushRed As Object = New SolidBrush(Color.Navy)
                Dim PB1g As Object = New SolidBrush(Color.DarkGoldenrod)
                Dim GRAPH_verticePen As New Pen(Color.DarkGoldenrod, 6)
                Dim vertexPen As New Pen(Color.Navy, 2)

                'FOR MYSTERY REASONS THE GRAPHIC ASSOCIATE WONT HOLD THE NEXT ITEM IN

                PB1img = PB1.Image

                PB1grfx = New Bitmap(PB1img)

                Dim g As Graphics = Graphics.FromImage(PB1grfx)

                'USE EXTENT POINTS FOR AREA AROUND IMAGE == CONVERT THE EXTENTS OF THE CUT OUT EXTENTS SHAPE TO COORDINATES ON THE FORM
                formPB1F = New Point

                formPB1F = ConvertExtentPointToForm_1138(enterPoint1, shapeXmin, shapeYmax)
                formPB1I = New Point
                formPB1I = ConvertExtentPointToForm_1138(enterPoint2, shapeXmin, shapeYmax)

                R = New Rectangle(formPB1F.X - 3, formPB1F.Y - 3, 6, 6)
                g.DrawEllipse(GRAPH_verticePen, R)
                R_search = New Rectangle(formPB1I.X - 1, formPB1I.Y - 1, 2, 2)
                g.DrawEllipse(vertexPen, R_search)
                PB1.Image = PB1grfx
                PB1.Refresh()

            End If
            ' tempThing is False on the first pass only, so the first edge just seeds the running
            ' offset edge and yields no corner.
            If tempThing = True Then
                ' Both offset ends coincide only when the edge's two vertices do; the point is
                ' appended only when its X and its Y both differ from the last stored point.
                If enterPoint2.X = enterPoint1.X And enterPoint2.Y = enterPoint1.Y Then
                    If enterPoint2.X <> Lpoint1.X And enterPoint2.Y <> Lpoint1.Y Then
                        Lpoint1.X = enterPoint2.X
                        Lpoint1.Y = enterPoint2.Y
                        NewYptX += 1
                        tempArr(NewYptX) = New CPointClass
                        tempArr(NewYptX).X = Lpoint1.X
                        tempArr(NewYptX).Y = Lpoint1.Y
                    End If

                    If enterPoint2_New.X = enterPoint2.X Then GoTo skipLink1
                    enterPoint1_New.X = enterPoint2_New.X
                    enterPoint1_New.Y = enterPoint2_New.Y
                    enterPoint2_New.X = enterPoint2.X
                    enterPoint2_New.Y = enterPoint2.Y
                    GoTo skipLink1

                Else

                    'slope of the line
                    Dim slope1, slope2 As Double
                    'slope of Perp line 1
                    If enterPoint2_New.X - enterPoint1_New.X Then
                        slope1 = (enterPoint2_New.Y - enterPoint1_New.Y) / (enterPoint2_New.X - enterPoint1_New.X)
                    Else
                        slope1 = (enterPoint2_New.Y - enterPoint1_New.Y) / noSlopeln1
                    End If
                    'slope of Perp line 2
                    If enterPoint2.X - enterPoint1.X Then
                        slope2 = (enterPoint2.Y - enterPoint1.Y) / (enterPoint2.X - enterPoint1.X)
                    Else
                        slope2 = (enterPoint2.Y - enterPoint1.Y) / noSlopeln2
                    End If

                    ' Zero slopes get two different tiny values, so when both lines are horizontal
                    ' slope2/slope1 is 2, not 1, and the intersection denominator stays non-zero.
                    If slope1 = 0 Then slope1 = noSlopeln1
                    If slope2 = 0 Then slope2 = noSlopeln1 + noSlopeln1


                    Dim YT9 As Double = -((slope1 * enterPoint1_New.X) - enterPoint1_New.Y)
                    Dim YT10 As Double = -((slope2 * enterPoint1.X) - enterPoint1.Y)
                    If slope1 = slope2 And YT9 <> YT10 Then
                    End If
                    ' Parallel offset edges give no corner: only the far end of the running edge
                    ' moves on, and the jump to skipLink1 bypasses the reset under skiplinkjj.
                    If slope1 = slope2 And YT9 <> YT10 Then enterPoint2_New.X = enterPoint2.X : enterPoint2_New.Y = enterPoint2.Y : GoTo skipLink1
                    ' Coincident edges, compared at two decimals, are handled the same way as
                    ' parallel ones.
                    If Math.Round(slope1, 2) = Math.Round(slope2, 2) And YT9 = YT10 Then enterPoint2_New.X = enterPoint2.X : enterPoint2_New.Y = enterPoint2.Y : GoTo skipLink1

                    'SCREWS UP IF LINES ARE OFF FROM EACH OTHER AND BUFFER IN PERFECT X ORIENTATION (00:51 PM)12/4/2008
                    If slope1 = 0 Then ' if slope1 is 0 then YT9 is the y 
                        Lpoint1.Y = enterPoint2_New.Y
                        Lpoint1.X = (YT10 - enterPoint2_New.Y) / slope2
                    ElseIf slope2 = 0 Then ' if slope2 is 0 y=b just the y intercept
                        Lpoint1.Y = enterPoint1.Y
                        Lpoint1.X = (YT9 - enterPoint1.Y) / slope1
                    Else
                        ' Solves y = slope1*x + YT9 and y = slope2*x + YT10 for y first; with
                        ' slope1 1, YT9 0, slope2 -1, YT10 4 the ratio is -1, y = (0 - 4) / -2 = 2
                        ' and x = 2.
                        Lpoint1.Y = ((YT9 * (slope2 / slope1)) - YT10) / ((slope2 / slope1) - 1)
                        Lpoint1.X = ((Lpoint1.Y - YT9) / slope1)
                    End If
                    NewYpoint(NewYpoint_index) = Lpoint1
                    NewYpoint_index += 1
                    If i = inPolyPoints.GetLength(0) - 2 Then NewYpoint(0) = Lpoint1 : NewYpoint(1) = Lpoint1
                    NewYptX += 1
                    tempArr(NewYptX) = New CPointClass
                    tempArr(NewYptX).X = Lpoint1.X : tempArr(NewYptX).Y = Lpoint1.Y
                End If
            End If

skiplinkjj:
            ' The current offset edge becomes the one the next edge is intersected with.
            enterPoint1_New.X = enterPoint1.X : enterPoint1_New.Y = enterPoint1.Y
            enterPoint2_New.X = enterPoint2.X : enterPoint2_New.Y = enterPoint2.Y

skipLink1:
            tempThing = True
        Next i

        ' Slot 0 repeats the first corner. With no corner stored there is no outline to draw.
        If NewYptX = 0 Then Me.ProgressBar1.Hide() : Me.txtNotice.Visible = False : Exit Sub
        tempArr(0) = tempArr(1)

        Dim kn As Integer                                 'this block creates a new array for the buffer to draw
        Dim tempArrCleaned(tempArr.Length) As CPoint    'keeping only the found points with positive coordinates
        For i = 0 To NewYptX                              'because the buffer array of found points was returning null (0,0's)
            ' Only points with both coordinates above zero are kept; a corner at or below zero on
            ' either axis drops out of the outline.
            If CDbl(tempArr(i).X) > 0 And CDbl(tempArr(i).Y) > 0 Then
                tempArrCleaned(kn) = tempArr(i)
                kn += 1
            End If
        Next
        Dim tempArr2(kn) As CPoint
        For i = 0 To kn - 1
            tempArr2(i) = tempArrCleaned(i)
        Next
        ' The extra last slot repeats the first kept point so the ring closes.
        tempArr2(kn) = tempArr2(0)
        ' CInt rounds half to even, so a width of 2.5 gives Keep 2; shapeXmin grows and shapeYmax
        ' shrinks by that amount.
        Dim Keep As Integer = CInt(g_SELECTIONSHAPE_xMax - g_SELECTIONSHAPE_xMin)
        ConvertExtentPointsToForm_1138(tempArr2, shapeXmin + Keep, shapeYmax - Keep)
        ConvertExtentPointsToReal_1138(tempArr2, shapeXmin + Keep, shapeYmax - Keep)


        PB1img = PB1.Image
        PB1grfx = New Bitmap(PB1img)
        ' Drawing goes onto a copy of the shown image, which replaces PB1.Image once the outline
        ' is on it.
        Dim grfx As Graphics = Graphics.FromImage(PB1grfx)
        PB1.Refresh()

        grfx.DrawPolygon(g_PEN_Buffer, g_arrayPolyPoints)
        grfx.Dispose()
        PB1.Image = PB1grfx
        PB1.Refresh()

        Me.ProgressBar1.Hide() : Me.txtNotice.Visible = False

    End Sub

#End Region

End Class
