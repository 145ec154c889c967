' Handles extent-history navigation, tool and settings buttons, random colours, a colour-flash
' timer, a dBASE connection helper and conversions between map (world) coordinates and PB1 pixel
' coordinates. PREV and NEXT only move the selection in lstboxAllExtents; the map reloads in that
' list's SelectedIndexChanged handler, and only while g_isHereFromNEXTorPREV is True. Each reload
' saves GIS mode and zoom, forces browse mode at zoom "0" centred on PB1, calls loadMap and then
' restores both values. The conversion routines share the current extent fields (m_EXT_xMin,
' m_EXT_yMax, m_EXT_width, m_EXT_height) and PB1's size, and most return nothing: callers must
' read g_arrayPolyPoints, g_arrayLinePoints, g_TryRealPolyPoints, g_TryRealPolyPoints_WORLD or
' g_BufferPoly_WORLD afterwards. Option Compare Text makes string = and <> comparisons here
' case-insensitive.
Option Compare Text

Imports GarvoTo.Declarations
Imports GarvoTo.modPublic
Imports ADODB

Partial Public Class Form1
    Inherits System.Windows.Forms.Form


    Private Sub lstboxAllExtents_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstboxAllExtents.SelectedIndexChanged
        ' A selection the user makes directly in the list leaves the flag False, so it returns
        ' here without reloading; only btnPREV and btnNEXT set the flag first.
        If g_isHereFromNEXTorPREV = False Then Exit Sub

        Dim CurCursor As Cursor
        CurCursor = Me.Cursor
        Me.Cursor = Cursors.WaitCursor
        ' Mode and zoom are saved so the reload can run as a plain browse at zoom "0" without
        ' losing the active tool's settings, which are restored after loadMap.
        Dim modeTmp As String = GIS.IG88_Mode
        Dim zoomTmp As String = GIS.IG88_Zoom
        GIS.IG88_Mode = "browse"
        ' The centre of PB1 as "x+y", e.g. an 800x600 box gives "400+300"; an odd size gives a
        ' fractional part such as "400.5".
        GIS.IG88_XY = CStr(PB1.Width / 2) & "+" & CStr(PB1.Height / 2)
        GIS.IG88_Extent = lstboxAllExtents.SelectedItem
        GIS.IG88_Zoom = "0"
        loadMap()
        GIS.IG88_Mode = modeTmp
        GIS.IG88_Zoom = zoomTmp
        ' The first entry has no predecessor, so PREV and its label are disabled there.
        If lstboxAllExtents.SelectedIndex = 0 Then
            btnPREV.Enabled = False
            lblLast.Enabled = False
        Else
            btnPREV.Enabled = True
            lblLast.Enabled = True
        End If
        ' The last entry has no successor, so NEXT and its label are disabled there.
        If lstboxAllExtents.SelectedIndex = CInt(lstboxAllExtents.Items.Count - 1) Then
            btnNEXT.Enabled = False
            lblNext.Enabled = False
        Else
            btnNEXT.Enabled = True
            lblNext.Enabled = True
        End If

        g_isHereFromNEXTorPREV = False
        Me.Cursor = CurCursor
    End Sub

    Private Sub btnPREV_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPREV.Click
        ' An empty history has nothing to step to.
        If lstboxAllExtents.Items.Count < 1 Then Exit Sub
        g_isHereFromNEXTorPREV = True
        ' Steps back one entry; at index 0 or with no selection it jumps to Count - 2, e.g. 5
        ' entries and index 0 give index 3, and a single entry gives -1.
        If lstboxAllExtents.SelectedIndex > 0 Then
            lstboxAllExtents.SelectedIndex = CInt(lstboxAllExtents.SelectedIndex) - 1
        Else
            lstboxAllExtents.SelectedIndex = CInt(lstboxAllExtents.Items.Count - 2)
        End If
        g_isHereFromNEXTorPREV = False
    End Sub
    Private Sub btnNEXT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNEXT.Click
        If lstboxAllExtents.Items.Count < 1 Then Exit Sub
        ' NEXT needs a current selection to step from.
        If lstboxAllExtents.SelectedIndex < 0 Then Exit Sub
        g_isHereFromNEXTorPREV = True
        ' At the last entry the index is left unchanged, so no change event fires and no reload
        ' happens.
        If lstboxAllExtents.SelectedIndex <> CInt(lstboxAllExtents.Items.Count - 1) Then
            lstboxAllExtents.SelectedIndex = CInt(lstboxAllExtents.SelectedIndex + 1)
        End If

        g_isHereFromNEXTorPREV = False
    End Sub


    Private Sub txtMeasure_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMeasure.Click

    End Sub

    ''' <summary>
    ''' The hyperlink cursor is loaded once, on the first click of the tool, and reused after that.
    ''' </summary>
    Private m_hyperCurCache As Cursor

    ''' <summary>
    ''' Switches to the hyperlink tool: shows only Panel6, highlights this button, clears the other
    ''' tool flags and puts GIS into query mode at zoom "0".
    ''' </summary>
    Private Sub btnToolHyper_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToolHyper.Click
        '### Collapse the other toobar panels
        m_HandPanHaveMouse = False
        m_isMeasureHaveMouse = False
        Me.Panel1.Visible = False
        Me.Panel2.Visible = False
        Me.Panel3.Visible = False
        Me.Panel4.Visible = False
        Me.Panel5.Visible = False
        Me.Panel6.Visible = True

        Dim mycurs As Cursor
        Me.btnToolHyper.ForeColor = Color.DarkCyan
        ' New Cursor(Type, name) reads the embedded resource "hyper.cur" from the assembly of this
        ' form's type.
        If m_hyperCurCache Is Nothing Then m_hyperCurCache = New Cursor(Me.GetType(), "hyper.cur")
        mycurs = m_hyperCurCache
        Me.btnToolZoomIn.ForeColor = Color.Black
        Me.btnToolZoomOut.ForeColor = Color.Black
        Me.btnToolPan.ForeColor = Color.Black
        Me.btnToolMeasure.ForeColor = Color.Black

        m_isHyper = True
        m_isHandPan = False
        m_isZoomOut = False
        m_isQuery = False
        m_isPan = False
        m_isZoomBox = False
        m_isMeasure = False

        PB1.Cursor = mycurs
        GIS.IG88_Zoom = "0"
        GIS.IG88_Mode = "query"
        Me.Cursor = mycurs
    End Sub

    Private Sub VScrollBar1_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles VScrollBar1.Scroll
        ' List and legend scroll together at 4 pixels per scroll unit, with the legend one unit
        ' above, e.g. NewValue 10 puts lstLayers at -40 and pbLegend at -44.
        lstLayers.Top = -e.NewValue * 4
        pbLegend.Top = (-e.NewValue - 1) * 4
    End Sub

    ''' <summary>
    ''' Settings open only when none of the seven plugin windows is open and, if protection is on,
    ''' the password matches.
    ''' </summary>
    Private Sub btnSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSettings.Click
        '### Check to see if the BookmarkDrawing Tool window is load.
        If g_isDrawingToolOpen Then
            MsgBox("Please close all open plugin windows before entering Settings area. Thanks!")
            Exit Sub
        End If

        '### Check to see if the BookmarkTool window is load.
        If g_isBookmarkToolOpen Then
            MsgBox("Please close all open plugin windows before entering Settings area. Thanks!")
            Exit Sub
        End If

        '### Check to see if the Attribute Viewer window is load.
        If g_isAttributeViewerOpen Then
            MsgBox("Please close all open plugin windows before entering Settings area. Thanks!")
            Exit Sub
        End If

        '### Check to see if the Query Tool window is load.
        If g_isQueryToolOpen Then
            MsgBox("Please close all open plugin windows before entering Settings area. Thanks!")
            Exit Sub
        End If

        '### Check to see if the Abutters Tool window is load.
        If g_isAbuttersToolOpen Then
            MsgBox("Please close all open plugin windows before entering Settings area. Thanks!")
            Exit Sub
        End If

        '### Check to see if the Mapbook form is load.
        If g_isMapbookToolOpen Then
            MsgBox("Please close all open plugin windows before entering Settings area. Thanks!")
            Exit Sub
        End If

        '### Check to see if the Web Publisher form is load.
        If g_isWebPublisherOpen Then
            MsgBox("Please close all open plugin windows before entering Settings area. Thanks!")
            Exit Sub
        End If

        TextBox1.Clear()
        ' Any m_strPasswordProtect value above zero turns the password prompt on.
        If CDbl(m_strPasswordProtect) > 0 Then
            If InputBox("Please enter password:") <> m_strPassword Then
                MsgBox("Password Incorrect")
                Exit Sub
            End If

        End If
        ' With a map open, every selection and buffer global is cleared and PB1 is refreshed to
        ' wipe drawn overlays before the map reloads in browse mode at zoom "0".
        If comboOpenMap.Text <> "" Then
            g_SELECTION_IDs = Nothing
            g_SELECTION_POINTS = Nothing
            g_SELECTION_LINES = Nothing
            g_SELECTION_POLYS = Nothing
            g_HaveBuffer = False
            g_CurrentSelectionType = 0
            g_BufferPoly_FORM = Nothing
            g_BufferPoly_WORLD = Nothing
            PB1.Refresh()
            Dim modeTmp As String = GIS.IG88_Mode
            Dim zoomTmp As String = GIS.IG88_Zoom
            GIS.IG88_Mode = "browse"
            GIS.IG88_XY = CStr(PB1.Width / 2) & "+" & CStr(PB1.Height / 2)
            GIS.IG88_Zoom = "0"
            loadMap()

            GIS.IG88_Mode = modeTmp
            GIS.IG88_Zoom = zoomTmp
        End If
        ' The settings form gets this form as its owner argument and opens modelessly, so this
        ' handler returns immediately.
        Dim objSettings As New frmMapConfig2(Me)
        objSettings.Show()

    End Sub

    Public Function RandomQBColor() As System.Drawing.Color
        ' Random.Next excludes its upper bound, so only QBColor indexes 0 to 14 are drawn.
        Dim vColorNum As Integer = m_Rnd.Next(0, 15)
        ' QBColor returns a value with no alpha byte; subtracting &H1000000 makes the top byte FF
        ' as a signed Int32, e.g. 0 becomes &HFF000000, opaque black.
        Return (Color.FromArgb(QBColor(vColorNum) - &H1000000))
    End Function

    Public Function RandomRGBColor() As System.Drawing.Color

        ' Each channel is drawn from 0 to 254 because Next excludes 255; alpha is always 255.
        Return Color.FromArgb(255, m_Rnd.Next(0, 255), m_Rnd.Next(0, 255), m_Rnd.Next(0, 255))

    End Function

    ''' <summary>
    ''' Each tick swaps TextBox1's text colour between m_CurColor and m_OneRandColor, producing a
    ''' flash.
    ''' </summary>
    Private Sub Timer3_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer3.Tick
        m_ColorTimerInc += 1
        If m_CurColorInc = True Then
            TextBox1.ForeColor = m_CurColor
            m_CurColorInc = False
        Else
            TextBox1.ForeColor = m_OneRandColor
            m_CurColorInc = True
        End If

        ' The count reaches 5 on the fifth tick, after which the colour is reset to m_CurColor,
        ' the timer stops and the counter is cleared for the next flash.
        If m_ColorTimerInc > 4 Then
            TextBox1.ForeColor = m_CurColor
            Timer3.Enabled = False
            m_ColorTimerInc = 0
        End If
    End Sub

    ''' <summary>
    ''' Opens a late-bound ADO connection through the Jet 4.0 dBASE IV driver, where Path is the
    ''' folder holding the .dbf tables; Open throws if it fails, and the caller receives the open
    ''' connection and must close it.
    ''' </summary>
    Function OpenDBFConn(ByVal Path)
        Dim dbfConn
        dbfConn = CreateObject("ADODB.Connection")
        dbfConn.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Path & ";Extended Properties=""DBASE IV;"";")
        OpenDBFConn = dbfConn
    End Function

    'draw a polygon on a form - easy
    Private Sub DrawPolyOnForm(ByVal PointsIn() As System.Drawing.Point, _
            ByVal ColorIn As System.Drawing.Color, ByVal intWidth As Integer)
        Dim frm As System.Drawing.Graphics
        ' Draws on whichever form is active at the time, which need not be this form; GDI drawing
        ' like this is not kept and disappears at the next repaint.
        frm = System.Drawing.Graphics.FromHwnd(Form.ActiveForm.Handle)
        Dim p As New Pen(ColorIn, intWidth)
        frm.DrawPolygon(p, PointsIn)
        p.Dispose()
        frm.Dispose()
    End Sub

    'draw a polygon on a PictureBox
    Private Sub DrawPolyOnPictureBox(ByVal PointsIn() As System.Drawing.Point, _
            ByVal ColorIn As System.Drawing.Color, ByVal intWidth As Integer)
        Dim p As New Pen(ColorIn, intWidth)
        Dim q As System.Drawing.Graphics
        ' Drawing on PB1's Graphics is temporary; the PB1.Refresh in the settings handler erases
        ' it.
        q = PB1.CreateGraphics

        q.DrawPolygon(p, PointsIn)
        p.Dispose()
        q.Dispose()
    End Sub

    'What is this?  Convert a world point to a form point?  A single point?
    'Why the g_arrayPolyPoints variable?  Huh?
    Public Sub ConvertWorldPOINTToForm(ByVal PointIn As System.Drawing.Point)
        ' ReDim (1) makes two elements, but only index 0 receives the converted point; index 1
        ' stays at (0,0).
        g_arrayPolyPoints = Nothing
        ReDim g_arrayPolyPoints(1)
        Dim tmpXmid, tmpYmid, tmpX, tmpY As Double
        Dim tmpXmidPb, tmpYmidPb As Double

        ' Scales the offset from the extent's left edge to PB1's width and mirrors Y against yMax
        ' because screen Y grows downward; e.g. xMin 1000, yMax 2000, width and height 500, PB1
        ' 250x250, point (1250,1750) gives (125,125).
        tmpXmid = PointIn.X - m_EXT_xMin
        tmpYmid = m_EXT_yMax - PointIn.Y


        tmpXmidPb = tmpXmid / m_EXT_width
        tmpYmidPb = tmpYmid / m_EXT_height

        tmpX = tmpXmidPb * PB1.Width
        tmpY = tmpYmidPb * PB1.Height

        ' Assigning a Double to Point's Integer members rounds to the nearest integer, with ties
        ' going to even; a zero extent width or height yields a non-finite Double that fails this
        ' conversion.
        g_arrayPolyPoints(0).X = tmpX
        g_arrayPolyPoints(0).Y = tmpY

    End Sub

    'Converts World Points to Form Points utilizing the PB1 control.
    Public Sub ConvertWorldPointsToForm(ByVal PointsIn() As System.Drawing.Point)
        ' The work is done on a copy, so the caller's array is left unchanged; an empty input
        ' produces an empty result.
        Dim PointsTmp(PointsIn.GetLength(0) - 1) As Point
        Dim intLoop As Integer
        Dim tmpXmid, tmpYmid, tmpX, tmpY As Double
        Dim tmpXmidPb, tmpYmidPb As Double
        Dim intLoop2 As Integer
        Dim tmpSingleX, tmpSingleY As Double
        For intLoop = 0 To PointsIn.GetLength(0) - 1
            tmpSingleX = PointsIn(intLoop).X
            tmpSingleY = PointsIn(intLoop).Y
            PointsTmp(intLoop).x = tmpSingleX
            PointsTmp(intLoop).y = tmpSingleY
        Next


        For intLoop2 = 0 To PointsTmp.GetLength(0) - 1

            tmpXmid = PointsTmp(intLoop2).X - m_EXT_xMin
            tmpYmid = m_EXT_yMax - PointsTmp(intLoop2).Y


            tmpXmidPb = tmpXmid / m_EXT_width
            tmpYmidPb = tmpYmid / m_EXT_height

            tmpX = tmpXmidPb * PB1.Width
            tmpY = tmpYmidPb * PB1.Height
            PointsTmp(intLoop2).X = tmpX
            PointsTmp(intLoop2).Y = tmpY
        Next
        ' The result is handed back only through g_arrayPolyPoints, replacing whatever was stored
        ' there.
        g_arrayPolyPoints = PointsTmp
        '################set polypoints array###################

    End Sub

    'Converts World Points to Form Points utilizing the PB1 control.
    Public Sub ConvertWorldPointsToForm_1138(ByVal PointsIn() As ms1138.CPoint)
        ' Same conversion as ConvertWorldPointsToForm, but it reads ms1138.CPoint input; X and Y
        ' are rounded to whole numbers when copied into Point.
        Dim PointsTmp(PointsIn.GetLength(0) - 1) As Point
        Dim intLoop As Integer
        Dim tmpXmid, tmpYmid, tmpX, tmpY As Double
        Dim tmpXmidPb, tmpYmidPb As Double
        Dim intLoop2 As Integer
        Dim tmpSingleX, tmpSingleY As Double
        For intLoop = 0 To PointsIn.GetLength(0) - 1
            tmpSingleX = PointsIn(intLoop).X
            tmpSingleY = PointsIn(intLoop).Y
            PointsTmp(intLoop).x = tmpSingleX
            PointsTmp(intLoop).y = tmpSingleY
        Next


        For intLoop2 = 0 To PointsTmp.GetLength(0) - 1

            tmpXmid = PointsTmp(intLoop2).X - m_EXT_xMin
            tmpYmid = m_EXT_yMax - PointsTmp(intLoop2).Y


            tmpXmidPb = tmpXmid / m_EXT_width
            tmpYmidPb = tmpYmid / m_EXT_height

            tmpX = tmpXmidPb * PB1.Width
            tmpY = tmpYmidPb * PB1.Height
            PointsTmp(intLoop2).X = tmpX
            PointsTmp(intLoop2).Y = tmpY
        Next
        g_arrayPolyPoints = PointsTmp
        '################set polypoints array###################

    End Sub

    'This is the same as Convert world points to form except the points are offset by the difference
    'between the current extent and the original extent.
    Public Sub ConvertExtentPointsToForm(ByVal PointsIn() As System.Drawing.Point)
        ' Points are shifted by how far the current extent has moved from the original one and are
        ' not mirrored, so input Y must already grow downward; e.g. original xMin 1000 and current
        ' xMin 1100 turn X 300 into 200 before scaling.
        Dim PointsTmp(PointsIn.GetLength(0) - 1) As Point
        Dim intLoop As Integer
        Dim tmpXmid, tmpYmid, tmpX, tmpY As Double
        Dim tmpXmidPb, tmpYmidPb As Double
        Dim intLoop2 As Integer
        Dim tmpSingleX, tmpSingleY As Double
        For intLoop = 0 To PointsIn.GetLength(0) - 1
            tmpSingleX = PointsIn(intLoop).X
            tmpSingleY = PointsIn(intLoop).Y
            PointsTmp(intLoop).x = tmpSingleX
            PointsTmp(intLoop).y = tmpSingleY
        Next


        For intLoop2 = 0 To PointsTmp.GetLength(0) - 1

            tmpXmid = PointsTmp(intLoop2).X - (m_EXT_xMin - m_ORIG_EXT_xMin)
            tmpYmid = PointsTmp(intLoop2).Y - (m_ORIG_EXT_yMax - m_EXT_yMax)


            tmpXmidPb = tmpXmid / m_EXT_width
            tmpYmidPb = tmpYmid / m_EXT_height

            tmpX = tmpXmidPb * PB1.Width
            tmpY = tmpYmidPb * PB1.Height
            PointsTmp(intLoop2).X = tmpX
            PointsTmp(intLoop2).Y = tmpY
        Next
        g_arrayPolyPoints = PointsTmp
        '################set polypoints array###################

    End Sub

    'The same as above for ms1138 points.
    Public Sub ConvertExtentPointsToForm(ByVal PointsIn() As ms1138.CPoint)
        ' Overload of the routine above for ms1138.CPoint input, with identical shift and scaling.
        Dim PointsTmp(PointsIn.GetLength(0) - 1) As Point
        Dim intLoop As Integer
        Dim tmpXmid, tmpYmid, tmpX, tmpY As Double
        Dim tmpXmidPb, tmpYmidPb As Double
        Dim intLoop2 As Integer
        Dim tmpSingleX, tmpSingleY As Double
        For intLoop = 0 To PointsIn.GetLength(0) - 1
            tmpSingleX = PointsIn(intLoop).X
            tmpSingleY = PointsIn(intLoop).Y
            PointsTmp(intLoop).x = tmpSingleX
            PointsTmp(intLoop).y = tmpSingleY
        Next


        For intLoop2 = 0 To PointsTmp.GetLength(0) - 1

            tmpXmid = PointsTmp(intLoop2).X - (m_EXT_xMin - m_ORIG_EXT_xMin)
            tmpYmid = PointsTmp(intLoop2).Y - (m_ORIG_EXT_yMax - m_EXT_yMax)


            tmpXmidPb = tmpXmid / m_EXT_width
            tmpYmidPb = tmpYmid / m_EXT_height

            tmpX = tmpXmidPb * PB1.Width
            tmpY = tmpYmidPb * PB1.Height
            PointsTmp(intLoop2).X = tmpX
            PointsTmp(intLoop2).Y = tmpY
        Next
        g_arrayPolyPoints = PointsTmp
        '################set polypoints array###################

    End Sub

    'sets the global variable g_TryRealPolyPoints_WORLD to a copy of the points, moved by shapeXmin
    'and flipped against shapeYmax.
    Public Sub ConvertExtentPointsToReal_1138(ByVal PointsIn() As ms1138.CPoint, ByVal shapeXmin As Double, ByVal shapeYmax As Double)
        ' Each element gets a new CPoint, so the caller's points are not modified.
        Dim PointsTmp(PointsIn.GetLength(0) - 1) As ms1138.CPoint
        Dim intLoop As Integer

        Dim intLoop2 As Integer
        Dim tmpSingleX, tmpSingleY As Double

        For intLoop = 0 To PointsIn.GetLength(0) - 1
            tmpSingleX = PointsIn(intLoop).X
            tmpSingleY = PointsIn(intLoop).Y
            PointsTmp(intLoop) = New ms1138.CPoint
            PointsTmp(intLoop).x = tmpSingleX
            PointsTmp(intLoop).y = tmpSingleY

        Next
        Dim tmpX, tmpY As Double
        For intLoop2 = 0 To PointsTmp.GetLength(0) - 1

            ' Inverse of the transform in ConvertWorldPointsToFormWorld: with shapeXmin 1000 and
            ' shapeYmax 2000, (50,30) becomes (1050,1970), which that routine maps back to
            ' (50,30).
            tmpX = PointsTmp(intLoop2).X + shapeXmin
            tmpY = shapeYmax - PointsTmp(intLoop2).Y
            PointsTmp(intLoop2).X = tmpX
            PointsTmp(intLoop2).Y = tmpY
        Next

        g_TryRealPolyPoints_WORLD = PointsTmp


    End Sub

    'Converts the World Points to Form Points utilizing the ms1138 control and variables.
    ' Only the xmin and ymax are needed as parameters.
    Public Sub ConvertExtentPointsToForm_1138(ByVal PointsIn() As ms1138.CPoint, ByVal shapeXmin As Double, ByVal shapeYmax As Double)
        ' Like ConvertExtentPointsToForm, except the shift is measured from the shape's own xmin
        ' and ymax rather than the original extent; e.g. shapeXmin 900 with m_EXT_xMin 1000
        ' subtracts 100 from every X before scaling.
        Dim PointsTmp(PointsIn.GetLength(0) - 1) As Point
        Dim intLoop As Integer
        Dim tmpXmid, tmpYmid, tmpX, tmpY As Double
        Dim tmpXmidPb, tmpYmidPb As Double
        Dim intLoop2 As Integer
        Dim tmpSingleX, tmpSingleY As Double
        For intLoop = 0 To PointsIn.GetLength(0) - 1
            tmpSingleX = PointsIn(intLoop).X
            tmpSingleY = PointsIn(intLoop).Y
            PointsTmp(intLoop).x = tmpSingleX
            PointsTmp(intLoop).y = tmpSingleY
        Next


        For intLoop2 = 0 To PointsTmp.GetLength(0) - 1

            tmpXmid = PointsTmp(intLoop2).X - (m_EXT_xMin - shapeXmin)
            tmpYmid = PointsTmp(intLoop2).Y - (shapeYmax - m_EXT_yMax)


            tmpXmidPb = tmpXmid / m_EXT_width
            tmpYmidPb = tmpYmid / m_EXT_height


            tmpX = tmpXmidPb * PB1.Width
            tmpY = tmpYmidPb * PB1.Height
            PointsTmp(intLoop2).X = tmpX
            PointsTmp(intLoop2).Y = tmpY
        Next
        g_arrayPolyPoints = PointsTmp
        '################set polypoints array###################

    End Sub

    'converts a Point-parameter to Form coordinate.
    Public Function ConvertExtentPointToForm_1138(ByVal PointIn As ms1138.CPoint, ByVal shapeXmin As Double, ByVal shapeYmax As Double) As System.Drawing.Point
        ' Single-point form of ConvertExtentPointsToForm_1138 that returns the pixel point instead
        ' of writing a global.
        Dim PointTmp As Point
        Dim tmpY, tmpX, tmpXmid, tmpYmid As Double
        Dim tmpXmidPb, tmpYmidPb As Double
        'CPoint is the world coordinate passed in
        tmpXmid = PointIn.X - (m_EXT_xMin - shapeXmin)
        tmpYmid = PointIn.Y - (shapeYmax - m_EXT_yMax)


        tmpXmidPb = tmpXmid / m_EXT_width
        tmpYmidPb = tmpYmid / m_EXT_height


        tmpX = tmpXmidPb * PB1.Width
        tmpY = tmpYmidPb * PB1.Height
        PointTmp.X = tmpX
        PointTmp.Y = tmpY

        Return PointTmp

    End Function

    'takes a WORLD points array and converts it to FORM points array.  Then sets the global variable
    'g_TryRealPolyPoints to that point or starting location.
    Public Sub ConvertWorldPointsToFormWorld(ByVal PointsIn() As ms1138.CPoint, ByVal shapeXmin As Double, ByVal shapeYmax As Double)
        ' Only translates and mirrors against the shape's xmin and ymax, giving shape-relative
        ' coordinates; nothing is scaled to PB1.
        Dim PointsTmp(PointsIn.GetLength(0) - 1) As ms1138.CPoint
        Dim intLoop As Integer

        Dim tmpSingleX, tmpSingleY As Double
        For intLoop = 0 To PointsIn.GetLength(0) - 1
            PointsTmp(intLoop) = New ms1138.CPoint
            PointsTmp(intLoop).X = PointsIn(intLoop).X
            PointsTmp(intLoop).Y = PointsIn(intLoop).Y
        Next
        ' The same transform is applied in reverse by ConvertExtentPointsToReal_1138.
        For intLoop = 0 To PointsTmp.GetLength(0) - 1
            tmpSingleX = PointsTmp(intLoop).X - shapeXmin
            tmpSingleY = shapeYmax - PointsTmp(intLoop).Y
            PointsTmp(intLoop).X = tmpSingleX
            PointsTmp(intLoop).Y = tmpSingleY
        Next

        g_TryRealPolyPoints = PointsTmp

        ' After the For loop intLoop equals the array length, so intLoop - 1 is the last index;
        ' elements 0 and 1 are overwritten with the last point, and fewer than two points raises
        ' IndexOutOfRangeException.
        g_TryRealPolyPoints(0) = g_TryRealPolyPoints(intLoop - 1)
        g_TryRealPolyPoints(1) = g_TryRealPolyPoints(intLoop - 1)
    End Sub

    'converts FORM pointsarray to WORLD pointsarray and sets the global variable g_BufferPoly_WORLD to the pointsarray.
    Public Sub ConvertFormPointsToWorld(ByVal PointsIn() As System.Drawing.Point)

        ' The caller's array itself is converted and then stored in g_BufferPoly_WORLD, so the
        ' caller's pixel values are overwritten with world values.
        Dim intLoop As Integer
        For intLoop = 0 To PointsIn.GetLength(0) - 1

            Dim tmpXmid, tmpYmid, tmpX, tmpY As Double
            Dim tmpXmidPb, tmpYmidPb As Double

            'the point on the form
            tmpXmid = PointsIn(intLoop).X
            tmpYmid = PB1.Height - PointsIn(intLoop).Y

            'point as form % of PB1
            tmpXmidPb = tmpXmid / PB1.Width
            tmpYmidPb = tmpYmid / PB1.Height

            'get x/y in map coords based on % above
            tmpX = tmpXmidPb * m_EXT_width + m_EXT_xMin
            ' Y is measured up from PB1's bottom and added to yMin; e.g. PB1 250x250 with xMin
            ' 1000, yMin 1500 and width and height 500 turns (125,125) into (1250,1750), the
            ' reverse of the example in ConvertWorldPOINTToForm.
            tmpY = tmpYmidPb * m_EXT_height + m_EXT_yMin

            ' CInt rounds world coordinates to whole units, with ties going to even, and throws
            ' OverflowException outside the Integer range.
            PointsIn(intLoop).X = CInt(tmpX)
            PointsIn(intLoop).Y = CInt(tmpY)
        Next

        g_BufferPoly_WORLD = PointsIn
    End Sub

    ''' <summary>
    ''' Uses the same mirror-and-scale math as ConvertWorldPointsToForm but writes to
    ''' g_arrayLinePoints, so converted lines do not overwrite g_arrayPolyPoints.
    ''' </summary>
    Public Sub ConvertWorldLinePointsToForm(ByVal PointsIn() As System.Drawing.Point)
        Dim PointsTmp(PointsIn.GetLength(0) - 1) As Point
        Dim intLoop As Integer
        Dim tmpXmid, tmpYmid, tmpX, tmpY As Double
        Dim tmpXmidPb, tmpYmidPb As Double
        Dim intLoop2 As Integer
        Dim tmpSingleX, tmpSingleY As Double
        For intLoop = 0 To PointsIn.GetLength(0) - 1
            tmpSingleX = PointsIn(intLoop).X
            tmpSingleY = PointsIn(intLoop).Y
            PointsTmp(intLoop).x = tmpSingleX
            PointsTmp(intLoop).y = tmpSingleY
        Next


        For intLoop2 = 0 To PointsTmp.GetLength(0) - 1

            tmpXmid = PointsTmp(intLoop2).X - m_EXT_xMin
            tmpYmid = m_EXT_yMax - PointsTmp(intLoop2).Y


            tmpXmidPb = tmpXmid / m_EXT_width
            tmpYmidPb = tmpYmid / m_EXT_height


            tmpX = tmpXmidPb * PB1.Width
            tmpY = tmpYmidPb * PB1.Height
            PointsTmp(intLoop2).X = tmpX
            PointsTmp(intLoop2).Y = tmpY
        Next

        g_arrayLinePoints = PointsTmp

    End Sub


End Class
