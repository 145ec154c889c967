' Handles mouse movement and release over the map picture box PB1. On move it shows the map
' coordinate under the cursor, previews drawing strokes, drags the picture during hand pan, tracks
' the zoom-box outline and updates a live distance readout. On release, map clicks send the pixel
' position to GIS as "x+y" and call loadMap; a measure line is painted into the image with a
' rotated label; a dragged box is turned into a new map extent. The handlers share
' m_Point1/m_Point2, ptOriginal/ptLast and the "have mouse" flags, where -1 in a point means no
' point is set.
Option Compare Text
Option Strict Off
Option Explicit On
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub PB1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PB1.MouseMove
        If m_isMapLoaded = False Then Exit Sub

        If g_PMB_isKioskMode = False Then
            Dim mx_d As Double = e.X
            Dim my_d As Double = e.Y
            If mx_d > PB1.Width Then mx_d = PB1.Width
            If mx_d < 0 Then mx_d = 0
            If my_d > PB1.Height Then my_d = PB1.Height
            If my_d < 0 Then my_d = 0

            ' Pixel position is mapped linearly onto the current extent, with Y inverted because
            ' screen Y grows downward. Example: X 200 of width 400, xMin 1000, extent width 500
            ' gives 1000 + 500*200/400 = 1250; Y 100 of height 400, yMax 2000, extent height 300
            ' gives 2000 - 300*100/400 = 1925.
            Dim ltxt As String = CStr(Math.Round(m_EXT_xMin + (m_EXT_width * mx_d) / PB1.Width, 4))
            Dim latxt As String = CStr(Math.Round(m_EXT_yMax - (m_EXT_height * my_d) / PB1.Height, 4))
            lblXY.Text = ltxt
            lblXYY.Text = latxt & "   "
        End If

        If g_IsDrawingMode Then
            Select Case g_DrawMode
                Case "text"
                    Exit Sub
                Case "point"
                    Exit Sub
                Case "line"
                    If m_isMeasureHaveMouse = True Then
                        txtMeasure.Visible = True
                        m_Point2.X = e.X
                        m_Point2.Y = e.Y
                        ' Only the preview is drawn while moving; the line is painted into the
                        ' bitmap on mouse up from the same two points.
                        DrawLine(m_Point1, m_Point2)
                    End If
                    Exit Sub
                Case "brush"
                    If m_isMeasureHaveMouse = True Then
                        ' The dab is centred on the cursor: brush size 10 at (50,50) gives the
                        ' rectangle (45,45,10,10).
                        Dim cR As New Rectangle(CInt(e.X - g_DrawingBrushSize / 2), CInt(e.Y - g_DrawingBrushSize / 2), CInt(g_DrawingBrushSize), CInt(g_DrawingBrushSize))

                        '* Create the graphic objects
                        Dim blueBrush As New SolidBrush(g_DrawingColor)

                        Dim pic As Image
                        pic = PB1.Image
                        ' Painting goes onto a copy of the current image, and the copy then
                        ' replaces PB1.Image, so each move event adds one dab to the picture.
                        Dim bm As New Bitmap(pic)
                        Dim myGraphic As Graphics
                        myGraphic = Graphics.FromImage(bm)
                        myGraphic.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias

                        '* Draw the ellipse
                        myGraphic.FillEllipse(blueBrush, cR)
                        myGraphic.Dispose()
                        blueBrush.Dispose()

                        PB1.Image = bm
                    End If
                    Exit Sub
            End Select
            Exit Sub
        End If

        If m_isHandPan = True Then
            If m_HandPanHaveMouse = True Then
                ' The picture follows the cursor by the offset from m_Point3; the map is only
                ' reloaded on mouse up.
                PB1.Left += e.X - m_Point3.X
                PB1.Top += e.Y - m_Point3.Y
            End If
        End If

        If m_isZoomBox = True Then

            Dim mouseCurrent As Point
            mouseCurrent.X = e.X
            mouseCurrent.Y = e.Y

            If mouseCurrent.X > PB1.Width Then mouseCurrent.X = PB1.Width
            If mouseCurrent.X < PB1.Left Then mouseCurrent.X = 0
            If mouseCurrent.Y > PB1.Height Then mouseCurrent.Y = PB1.Height
            If mouseCurrent.Y < PB1.Top Then mouseCurrent.Y = 0


            If bHaveMouse = True Then
                ' An outline appears only once the drag exceeds 15 pixels on both axes. The ElseIf
                ' belongs to the X test alone, so moving back within 15 pixels horizontally passes
                ' ptLast again and sets it to -1.
                If Math.Abs(mouseCurrent.X - ptOriginal.X) > 15 Then
                    If Math.Abs(mouseCurrent.Y - ptOriginal.Y) > 15 Then
                        If ptLast.X <> -1 Then
                            MyDrawReversibleRectangle(ptOriginal, ptLast)
                        End If
                        ' ptLast keeps the last drawn corner so that outline can be passed to
                        ' MyDrawReversibleRectangle again before the next one; -1 in ptLast.X
                        ' means no outline is on screen.
                        ptLast = mouseCurrent
                        MyDrawReversibleRectangle(ptOriginal, mouseCurrent)
                    End If
                ElseIf ptLast.X <> -1 Then
                    MyDrawReversibleRectangle(ptOriginal, ptLast)
                    ptLast.X = -1
                    ptLast.Y = -1
                    m_BoxHeight = 0
                    m_BoxWidth = 0
                End If
            End If
        End If

        If m_isMeasure = True Then
            If m_isMeasureHaveMouse = True Then
                txtMeasure.Visible = True
                m_Point2.X = e.X
                If m_Point2.X > PB1.Width Then m_Point2.X = PB1.Width
                If m_Point2.X < PB1.Left Then m_Point2.X = 0
                m_Point2.Y = e.Y
                If m_Point2.Y > PB1.Height Then m_Point2.Y = PB1.Height
                If m_Point2.Y < PB1.Top Then m_Point2.Y = 0
                DrawLine(m_Point1, m_Point2)
                ' Pixel length is converted to map units with the horizontal scale only. Example:
                ' points (0,0) and (60,80) are 100 pixels apart; with extent width 500 over 400
                ' pixels that is 1.25 units per pixel, shown as 125.
                Dim dist_pix As Double = Math.Sqrt((m_Point2.X - m_Point1.X) * (m_Point2.X - m_Point1.X) + (m_Point2.Y - m_Point1.Y) * (m_Point2.Y - m_Point1.Y))
                Dim Ratio_units_per_pixel As Double = m_EXT_width / PB1.Width
                txtMeasure.Text = CStr(Math.Round(Ratio_units_per_pixel * dist_pix, 2)) & " " & g_strCurrentMapUnits_ABRV
            End If
        End If

        If m_isPan = True Then

        End If

    End Sub
    Private Sub PB1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PB1.MouseUp
        If Timer3.Enabled = True Then Exit Sub
        If m_isMapLoaded = False Then Exit Sub

        If g_IsDrawingMode Then
            Select Case g_DrawMode
                Case "text"
                    Exit Sub
                Case "point"
                    Exit Sub
                Case "line"
                    Dim DrawingPen As New Pen(g_DrawingColor, CSng(g_DrawingLineSize))
                    Dim pic As Image
                    pic = PB1.Image
                    Dim bm As New Bitmap(pic)
                    ' The image being replaced is kept in g_DrawingLastPic, and the counter cycles
                    ' through 1 to 14, wrapping from 14 back to 1.
                    g_DrawingLastPic = CType(PB1.Image, Bitmap)
                    g_DrawingLastBitmap = g_DrawingLastBitmap + 1
                    If g_DrawingLastBitmap > 14 Then g_DrawingLastBitmap = 1
                    Dim myGraphic As Graphics
                    myGraphic = Graphics.FromImage(bm)
                    myGraphic.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
                    myGraphic.DrawLine(DrawingPen, m_Point1.X, m_Point1.Y, m_Point2.X, m_Point2.Y)
                    myGraphic.Dispose()
                    DrawingPen.Dispose()
                    PB1.Image = bm
                    m_isMeasureHaveMouse = False
                    ' Resetting every point to -1 ends the stroke so the next move does not extend
                    ' it.
                    m_Point1.X = -1
                    m_Point1.Y = -1
                    m_Point2.X = -1
                    m_Point2.Y = -1
                    m_LastPoint1.X = -1
                    m_LastPoint1.Y = -1
                    m_LastPoint2.X = -1
                    m_LastPoint2.Y = -1
                    Exit Sub
                Case "brush"
                    m_isMeasureHaveMouse = False
                    Exit Sub
            End Select
            Exit Sub
        End If

        If m_isHandPan = True Then
            Dim handPanCurs As New System.Windows.Forms.Cursor(Me.GetType, "handpan.cur")
            handPanCurs.Dispose()
            m_HandPanHaveMouse = False
            ' Finds the picture pixel now under the centre of the panel. Example: panel width 800
            ' and picture dragged to X -100 gives 400 + 100 - 1 = 499.
            Dim mx_s_d As Double = (panelPB1.Width / 2) - PB1.Location.X - 1
            Dim my_s_d As Double = (panelPB1.Height / 2) - PB1.Location.Y - 1
            Dim ms As String = CStr(mx_s_d) & "+" & CStr(my_s_d)
            GIS.IG88_XY = ms
            loadMap()
            ' The picture goes back to the panel origin after loadMap, ready for the next drag.
            PB1.Left = 0
            PB1.Top = 0
        End If

        If m_isQuery = True Then
            If Not bHaveMouse Then


                ' GetAsyncKeyState is negative while the key is down. Without Shift the previous
                ' selection is cleared, so the click starts a new selection.
                If GetAsyncKeyState(16) < 0 Then ' Shift key(s) pressed?...
                Else '...add to selection set 
                    g_SELECTION_IDs = Nothing
                End If




                Dim ms As String = CStr(e.X) & "+" & CStr(e.Y)
                GIS.IG88_XY = ms
                loadMap()
                Exit Sub
            End If
        End If

        If m_isPan = True Then
            ' The flag is set before loadMap so it is already in effect during the reload.
            m_PanDontRedrawLine = True
            Dim ms As String = CStr(e.X) & "+" & CStr(e.Y)
            GIS.IG88_XY = ms
            loadMap()
            Exit Sub
        End If

        If m_isZoomOut = True Then
            Dim ms As String = CStr(e.X) & "+" & CStr(e.Y)
            GIS.IG88_XY = ms
            loadMap()
            Exit Sub
        End If

        If m_isMeasure = True Then
            m_isMeasureHaveMouse = False
            ' Any coordinate below 1, including the -1 reset value left when no drag took place,
            ' cancels the measurement without painting anything.
            If m_Point1.X < 1 Or m_Point2.X < 1 Or m_Point1.Y < 1 Or m_Point2.Y < 1 Then
                txtMeasure.Visible = False
                m_Point1.X = -1
                m_Point1.Y = -1
                m_Point2.X = -1
                m_Point2.Y = -1
                m_LastPoint1.X = -1
                m_LastPoint1.Y = -1
                m_LastPoint2.X = -1
                m_LastPoint2.Y = -1
                Exit Sub
            Else
                Dim DrawingPen As New Pen(Color.Red, CSng(3))
                Dim drawingPenB As New Pen(Color.White, CSng(12))
                Dim rBrush1 As New SolidBrush(Color.Cyan)
                Dim pic As Image
                pic = PB1.Image
                Dim bm As New Bitmap(pic)
                Dim myGraphic As Graphics
                myGraphic = Graphics.FromImage(bm)
                myGraphic.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
                myGraphic.DrawLine(DrawingPen, m_Point1.X, m_Point1.Y, m_Point2.X, m_Point2.Y)
                myGraphic.DrawEllipse(DrawingPen, m_Point1.X - 2, m_Point1.Y - 2, CInt(4), CInt(4))
                myGraphic.DrawEllipse(DrawingPen, m_Point2.X - 2, m_Point2.Y - 2, CInt(4), CInt(4))
                Dim bigOne As Boolean = False
                ' Lines longer than 100 pixels get a label centred on the line over a white
                ' backing box; shorter ones get a label shifted below the line.
                If PointDistance(m_Point1, m_Point2) > 100 Then
                    bigOne = True
                End If

                Dim myAngle As Single
                Dim rotation As Boolean = False
                'Rotational quadrant 1
                If m_Point2.X >= m_Point1.X And m_Point2.Y >= m_Point1.Y Then
                    If rotation = False Then
                        ' The third point is m_Point1 moved along X by SW_SHOWDEFAULT, giving a
                        ' horizontal reference direction for the angle.
                        myAngle = GetAngle(m_Point2.X, m_Point2.Y, m_Point1.X, m_Point1.Y, m_Point1.X + SW_SHOWDEFAULT, m_Point1.Y)
                        'Convert Radians to Degrees 
                        myAngle *= (180 / Math.PI)
                        ' The label is placed at the line's midpoint: (100,50) and (300,150) give
                        ' (200,100).
                        DrawRotatedText(myGraphic, txtMeasure.Text, myAngle, (m_Point2.X - m_Point1.X) / 2 + m_Point1.X, (m_Point2.Y - m_Point1.Y) / 2 + m_Point1.Y, bigOne)
                        rotation = True
                    End If
                End If
                'Rotational quadrant 2
                If m_Point2.X <= m_Point1.X And m_Point2.Y <= m_Point1.Y Then
                    If rotation = False Then
                        myAngle = GetAngle(m_Point1.X, m_Point1.Y, m_Point2.X, m_Point2.Y, m_Point2.X + SW_SHOWDEFAULT, m_Point2.Y)
                        'Convert Radians to Degrees 
                        myAngle *= (180 / Math.PI)
                        DrawRotatedText(myGraphic, txtMeasure.Text, myAngle, (m_Point2.X - m_Point1.X) / 2 + m_Point1.X, (m_Point2.Y - m_Point1.Y) / 2 + m_Point1.Y, bigOne)
                        rotation = True
                    End If
                End If
                'Rotational quadrant 3
                If m_Point2.X >= m_Point1.X And m_Point2.Y < m_Point1.Y Then
                    If rotation = False Then
                        myAngle = GetAngle(m_Point2.X, m_Point2.Y, m_Point1.X, m_Point1.Y, m_Point1.X + SW_SHOWDEFAULT, m_Point1.Y)
                        'Convert Radians to Degrees 
                        myAngle *= (180 / Math.PI)
                        ' In these two quadrants the angle is mirrored, so 30 degrees becomes 330
                        ' and the text tilts the other way.
                        myAngle = -myAngle + 360
                        DrawRotatedText(myGraphic, txtMeasure.Text, myAngle, (m_Point2.X - m_Point1.X) / 2 + m_Point1.X, (m_Point2.Y - m_Point1.Y) / 2 + m_Point1.Y, bigOne)
                        rotation = True
                    End If
                End If
                'Rotational quadrant 4
                If m_Point2.X < m_Point1.X And m_Point2.Y >= m_Point1.Y Then
                    If rotation = False Then
                        myAngle = GetAngle(m_Point1.X, m_Point1.Y, m_Point2.X, m_Point2.Y, m_Point2.X + SW_SHOWDEFAULT, m_Point2.Y)
                        'Convert Radians to Degrees 
                        myAngle *= (180 / Math.PI)
                        myAngle = -myAngle + 360
                        DrawRotatedText(myGraphic, txtMeasure.Text, myAngle, (m_Point2.X - m_Point1.X) / 2 + m_Point1.X, (m_Point2.Y - m_Point1.Y) / 2 + m_Point1.Y, bigOne)
                        rotation = True
                    End If
                End If
                myGraphic.Dispose()
                DrawingPen.Dispose()
                drawingPenB.Dispose()
                rBrush1.Dispose()
                PB1.Image = bm
                ' The readout box is hidden because the distance is now painted into the image.
                txtMeasure.Visible = False
                m_Point1.X = -1
                m_Point1.Y = -1
                m_Point2.X = -1
                m_Point2.Y = -1
                m_LastPoint1.X = -1
                m_LastPoint1.Y = -1
                m_LastPoint2.X = -1
                m_LastPoint2.Y = -1
            End If
        End If

        If m_isHyper = True Then
            Dim ms As String = CStr(e.X) & "+" & CStr(e.Y)
            GIS.IG88_XY = ms
            loadMap()
            Exit Sub
        End If

        If m_isZoomBox = True Then
            ' A box no larger than 15 pixels in both directions counts as a plain click: state is
            ' cleared and the click point is sent as with the other tools.
            If ((m_BoxWidth <= 15) And (m_BoxHeight <= 15)) Then
                ptLast.X = -1
                ptLast.Y = -1
                ptOriginal.X = -1
                ptOriginal.Y = -1
                bHaveMouse = False

                m_BoxWidth = 0
                m_BoxHeight = 0
                Dim ms2 As String = CStr(e.X) & "+" & CStr(e.Y)
                GIS.IG88_XY = ms2
                loadMap()
            Else
                bHaveMouse = False
                If ptLast.X <> -1 Then
                    Dim mouseOriginal As New Point
                    mouseOriginal.X = e.X
                    mouseOriginal.Y = e.Y
                    MyDrawReversibleRectangle(ptOriginal, ptLast)
                End If

                ptLast.X = -1
                ptLast.Y = -1
                ptOriginal.X = -1
                ptOriginal.Y = -1

                Dim ar_s As Double = PB1.Height / PB1.Width
                ' The box centre in pixels becomes a fraction of the picture and then a map
                ' coordinate, with Y inverted. Example: picture 400x400, extent xMin 0, yMax 1000,
                ' width and height 1000; box Xmin 100, Ymin 200, 80x40 gives centre (140,220),
                ' fractions 0.35 and 0.55, map centre (350,450).
                Dim ErevWidth As Double = m_BoxXmin + (m_BoxWidth / 2)
                Dim NrevHeight As Double = m_BoxYmin + (m_BoxHeight / 2)
                Dim x1 As Double = ErevWidth / PB1.Width
                Dim y1 As Double = NrevHeight / PB1.Height
                Dim cxEXT As Double = x1 * m_EXT_width + m_EXT_xMin
                Dim cyEXT As Double = m_EXT_yMax - y1 * m_EXT_height
                Dim distEXT_x As Double = m_BoxWidth / PB1.Width
                Dim distEXT_y As Double = m_BoxHeight / PB1.Height
                ' Whichever side is longer in pixels sets the fraction on both axes. In the
                ' example the width fraction 0.2 is used for both, giving 200 by 200 map units and
                ' an extent from (250,350) to (450,550).
                If m_BoxHeight > m_BoxWidth Then
                    distEXT_x = distEXT_y
                Else
                    distEXT_y = distEXT_x
                End If
                Dim distEXT_width As Double = distEXT_x * m_EXT_width
                Dim distEXT_height As Double = distEXT_y * m_EXT_height
                Dim distEXT_half_width As Double = distEXT_width / 2
                Dim distEXT_half_height As Double = distEXT_height / 2
                Dim m_ZoomBoxXmin As Double = cxEXT - distEXT_half_width
                Dim m_ZoomBoxXmax As Double = cxEXT + distEXT_half_width
                Dim m_ZoomBoxYmin As Double = cyEXT - distEXT_half_height
                Dim m_ZoomBoxYmax As Double = cyEXT + distEXT_half_height
                Dim s_Extents As String = m_ZoomBoxXmin & "+" & m_ZoomBoxYmin & "+" & m_ZoomBoxXmax & "+" & m_ZoomBoxYmax
                m_BoxWidth = 0
                m_BoxHeight = 0
                ' Mode and zoom are saved, forced to "browse" and "0" with the XY set to the
                ' picture centre for this one load, then restored so the active tool is unchanged.
                Dim sMode As String = GIS.IG88_Mode
                Dim sZoom As String = GIS.IG88_Zoom
                GIS.IG88_Mode = "browse"
                GIS.IG88_XY = CStr(PB1.Width / 2) & "+" & CStr(PB1.Height / 2)
                GIS.IG88_Extent = s_Extents
                GIS.IG88_Zoom = "0"
                loadMap()
                GIS.IG88_Mode = sMode
                GIS.IG88_Zoom = sZoom
            End If
        End If
    End Sub
    ''' <summary>
    ''' Paints txt as a filled path rotated by angle degrees about (cx, cy), optionally over a white
    ''' box. The font comes from lblMeasureFont, and the label's width is used to size the box.
    ''' </summary>
    Private Sub DrawRotatedText(ByVal gr As Graphics, ByVal txt As String, ByVal angle As Single, ByVal cx As Double, ByVal cy As Double, ByVal drawBacking As Boolean)

        ' Center the text horizontally 
        ' and vertically.
        Dim sf As New StringFormat
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center

        ' Use anti-aliasing.
        gr.SmoothingMode = _
            Drawing2D.SmoothingMode.AntiAlias

        ' The label gets the same text and is refreshed before its width is read below for the
        ' backing box.
        lblMeasureFont.Text = txt
        lblMeasureFont.Refresh()

        Dim xs_GraphicsPath As New Drawing2D.GraphicsPath(Drawing2D.FillMode.Winding)

        ' Add the text as a string
        ' to the GraphicsPath.
        Dim center_x As Integer = CInt(cx)
        Dim center_y As Integer = CInt(cy)
        Dim pos_y As Integer = center_y
        If drawBacking = False Then
            ' Without backing, the text origin is moved 12 pixels down. Rotation still turns about
            ' the true centre, so the label stays beside the line at any angle.
            pos_y = center_y + 12
        End If
        xs_GraphicsPath.AddString( _
            txt, _
            lblMeasureFont.Font.FontFamily, _
            lblMeasureFont.Font.Style, _
            lblMeasureFont.Font.Size, _
            New Point(center_x, pos_y), _
            sf)


        ' Create a matrix to rotate.
        Dim xs_Matrix As New Drawing2D.Matrix
        ' The same matrix turns both the text and the backing box about the line midpoint, keeping
        ' them aligned.
        xs_Matrix.RotateAt(angle, _
            New PointF(center_x, center_y))

        If drawBacking = True Then
            ' Transform the GraphicsPath.
            Dim backingPath As New Drawing2D.GraphicsPath(Drawing2D.FillMode.Winding)
            Dim rect As Rectangle
            rect.Height = 14
            ' The box is 14 pixels high and 20 pixels narrower than the label, centred on the
            ' midpoint before it is rotated.
            rect.Width = lblMeasureFont.Width - 20
            rect.X = CInt(center_x - rect.Width / 2)
            rect.Y = CInt(center_y - rect.Height / 2 - 1)
            backingPath.AddRectangle(rect)
            backingPath.Transform(xs_Matrix)


            gr.FillPath(Brushes.White, backingPath)
            backingPath.Dispose()
        End If
        ' The text is filled and then outlined after the backing is filled, so it is drawn on top
        ' of the white box.
        xs_GraphicsPath.Transform(xs_Matrix)
        gr.FillPath(Brushes.DarkCyan, xs_GraphicsPath)
        gr.DrawPath(Pens.DarkCyan, xs_GraphicsPath)
        xs_GraphicsPath.Dispose()
        xs_Matrix.Dispose()
        sf.Dispose()
    End Sub


#Region " Windows Form Designer generated code "

#End Region

End Class
