Imports GarvoTo.modPublic

' Navigation, layers on and off and measure, driven through Form1's own controls.
Public Class NavigationTests
    ' Raises PB1's mouse events as a user's mouse does (the handlers are Private).
    Private Shared Sub Mouse(f As GarvoTo.Form1, what As String, x As Integer, y As Integer)
        ' OnMouseDown, OnMouseMove and OnMouseUp are protected on Control, so the method is found
        ' by the name built from what and invoked on PB1. The event then reaches every handler
        ' subscribed to PB1, as real input would. The arguments are the left button, one click,
        ' zero wheel delta, and the given pixel. A suffix with no OnMouse method makes GetMethod
        ' return Nothing, and the Invoke call then fails.
        GetType(Control).GetMethod("OnMouse" & what, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance) _
            .Invoke(f.PB1, {New MouseEventArgs(MouseButtons.Left, 1, x, y, 0)})
    End Sub

    Private Shared Function CentreX() As Double
        ' This is the midpoint of the current extent's x range, read from the shared modPublic
        ' globals, so it reflects whatever the last redraw set. For example, xMin 1000 and xMax
        ' 3000 give 2000.
        Return (m_EXT_xMin + m_EXT_xMax) / 2
    End Function

    ' Pixels of the streets' colour (200 60 40).
    Private Shared Function StreetPixels(img As Drawing.Bitmap) As Integer
        Dim n = 0
        ' Only every second column is sampled, so the count is about half the matching pixels;
        ' callers compare it only with zero.
        For x = 0 To img.Width - 1 Step 2
            For y = 0 To img.Height - 1
                Dim c = img.GetPixel(x, y)
                ' The loose thresholds also count the softened edge pixels of street lines, not
                ' only the exact street colour.
                If c.R > 150 And c.G < 100 And c.B < 100 Then n += 1
            Next
        Next
        Return n
    End Function

    ' Each redraw about the picture centre drifts by half a pixel (about 1 ft here), hence the margins.
    <Fact>
    Public Sub ButtonsZoomPanGoFullAndRefresh()
        MainWindow.Use(Sub(f)
            ' The buttons zoom and pan about PB1's centre: the whole picture must be in view.
            Assert.Equal(f.Map.ClientSize, f.panelPB1.Size)
            ' These are snapshots of the opening extent; every later check is measured against
            ' them.
            Dim w = m_EXT_width, x = m_EXT_xMin, y = m_EXT_yMin
            Dim locus = f.pbLocus.Image
            f.btnZoomIn.PerformClick()
            Assert.InRange(m_EXT_width, w / 2 - 2, w / 2 + 2)
            ' The scale box shows the larger side of the new extent times this fixed factor,
            ' rounded to a whole number. The check recomputes the same value from the globals.
            Assert.Equal(CStr(Math.Round(Math.Max(m_EXT_width, m_EXT_height) * 0.130548302870630181111)), f.cboSetScale.Text)
            ' A zoom also redraws the locus picture, so pbLocus must hold a new Image object.
            Assert.NotSame(locus, f.pbLocus.Image)
            f.btnZoomOut.PerformClick()
            Assert.InRange(m_EXT_width, w - 4, w + 4)
            f.btnEast.PerformClick()
            ' East moves the view by a fifth of the width. For example, w 1000 and xMin 0 give
            ' xMin near 200.
            Assert.InRange(m_EXT_xMin, x + w / 5 - 4, x + w / 5 + 4)
            f.btnNorth.PerformClick()
            ' North moves by a fifth of the current height, which the pans before it leave
            ' unchanged.
            Assert.InRange(m_EXT_yMin, y + m_EXT_height / 5 - 4, y + m_EXT_height / 5 + 4)
            f.btnWest.PerformClick()
            f.btnSouth.PerformClick()
            ' West and South undo the two pans. The drift of four redraws adds up, hence the wider
            ' ±10 margin.
            Assert.InRange(m_EXT_xMin, x - 10, x + 10)
            Assert.InRange(m_EXT_yMin, y - 10, y + 10)
            f.btnZoomIn.PerformClick()
            f.btnZoomFull.PerformClick()
            ' Even after a zoom-in, Zoom Full restores the opening xMin, compared to 3 decimal
            ' places.
            Assert.Equal(x, m_EXT_xMin, 3)
            Dim img = f.PB1.Image
            f.btnRefresh.PerformClick()
            ' Refresh replaces PB1's bitmap rather than redrawing into it, and leaves the extent
            ' as it was.
            Assert.NotSame(img, f.PB1.Image)
            Assert.InRange(m_EXT_width, w - 4, w + 4)
        End Sub)
    End Sub

    <Fact>
    Public Sub ScaleBoxThenPrevAndNextStepThroughTheExtents()
        MainWindow.Use(Sub(f)
            Dim w = m_EXT_width
            ' Setting SelectedIndex fires the scale handler. If "100" were not an item, IndexOf
            ' would give -1 and the box would be cleared instead.
            f.cboSetScale.SelectedIndex = f.cboSetScale.Items.IndexOf("100")
            Assert.InRange(Math.Max(m_EXT_width, m_EXT_height) * 0.130548302870630181111, 99.5, 100.5)
            ' After a single scale change, Prev returns to the opening extent, and nothing earlier
            ' is left to step back to.
            f.btnPREV.PerformClick()
            Assert.InRange(m_EXT_width, w - 4, w + 4)
            Assert.False(f.btnPREV.Enabled)
            f.btnZoomIn.PerformClick()
            ' Prev steps back from the zoom-in to the scale-100 extent, and the scale box shows
            ' "100" again.
            f.btnPREV.PerformClick()
            Assert.Equal("100", f.cboSetScale.Text)
            ' Next re-applies the zoom-in that Prev stepped back from.
            f.btnNEXT.PerformClick()
            Assert.InRange(m_EXT_width, w / 2 - 4, w / 2 + 4)
        End Sub)
    End Sub

    <Fact>
    Public Sub MouseToolsZoomBoxClickZoomOutHandPanAndCoordinates()
        MainWindow.Use(Sub(f)
            Mouse(f, "Move", 0, 0)
            ' Pixel (0,0) is the top-left corner, so lblXY shows xMin rounded to 4 places.
            Assert.Equal(CStr(Math.Round(m_EXT_xMin, 4)), f.lblXY.Text)
            ' px is map units per pixel. For example, a width of 2000 over a 400-pixel PB1 gives
            ' 5.
            Dim w = m_EXT_width, px = w / f.PB1.Width
            ' The box dragged from pixel 100 to 300 has its middle at pixel 200, so the new centre
            ' is expected there.
            Dim cx = m_EXT_xMin + 200 * px
            f.btnToolZoomIn.PerformClick()
            ' The new width is the box's 200 pixels in map units. With px 5 that is 1000.
            Mouse(f, "Down", 100, 100) : Mouse(f, "Move", 300, 250) : Mouse(f, "Up", 300, 250)
            Assert.InRange(m_EXT_width, 200 * px - 2, 200 * px + 2)
            Assert.InRange(CentreX(), cx - 2, cx + 2)
            ' px is recomputed at the zoomed scale, and the single click at pixel 100 should
            ' become the new centre.
            w = m_EXT_width : px = w / f.PB1.Width : cx = m_EXT_xMin + 100 * px
            ' Down and Up at the same pixel, with no box, zooms in by two about the clicked point.
            Mouse(f, "Down", 100, 100) : Mouse(f, "Up", 100, 100)
            Assert.InRange(m_EXT_width, w / 2 - 1, w / 2 + 1)
            Assert.InRange(CentreX(), cx - 1, cx + 1)
            f.btnToolZoomOut.PerformClick()
            Mouse(f, "Down", 100, 100) : Mouse(f, "Up", 100, 100)
            ' A zoom-out click doubles the width back to the w saved just before the zoom-in
            ' click. The px from that step therefore still matches the current scale.
            Assert.InRange(m_EXT_width, w - 1, w + 1)
            cx = CentreX()
            f.btnHandPan.PerformClick()
            Mouse(f, "Down", 400, 300) : Mouse(f, "Move", 500, 350) : Mouse(f, "Up", 500, 350)
            ' Dragging the picture 100 pixels right moves the view left, so the centre drops by
            ' 100 pixels' worth of map units.
            Assert.InRange(CentreX(), cx - 100 * px - 1, cx - 100 * px + 1)
            ' After the drag PB1 is back at Left 0, so the pan was redrawn into the picture and
            ' not left as a shifted control.
            Assert.Equal(0, f.PB1.Left)
        End Sub)
    End Sub

    <Fact>
    Public Sub LayerListTurnsStreetsOffAndOnWithARedraw()
        MainWindow.Use(Sub(f)
            Dim i = f.lstLayers.Items.IndexOf("streets")
            ' PB1.Image is read afresh after each change, because each redraw hands PB1 a new
            ' bitmap.
            Assert.True(StreetPixels(f.PB1.Image) > 0)
            ' Clearing the item's selection fires the list's handler, which redraws the map
            ' without the streets.
            f.lstLayers.SetSelected(i, False)
            Assert.Equal(0, StreetPixels(f.PB1.Image))
            f.lstLayers.SetSelected(i, True)
            Assert.True(StreetPixels(f.PB1.Image) > 0)
        End Sub)
    End Sub

    <Fact>
    Public Sub MeasureShowsTheDistanceAndStampsTheLine()
        MainWindow.Use(Sub(f)
            f.btnToolMeasure.PerformClick()
            ' The drag is 300 pixels across and 200 down, a length of √130000, about 360.56
            ' pixels, converted to map units and rounded to 2 places.
            Mouse(f, "Down", 100, 100) : Mouse(f, "Move", 400, 300)
            Assert.True(f.txtMeasure.Visible)
            Assert.Equal(CStr(Math.Round(m_EXT_width / f.PB1.Width * Math.Sqrt(300 ^ 2 + 200 ^ 2), 2)) & " ft", f.txtMeasure.Text)
            ' The distance box shows only while the button is held, and it hides on release.
            Mouse(f, "Up", 400, 300)
            Assert.False(f.txtMeasure.Visible)
            ' Pixel (175,150) is a quarter of the way along the segment from (100,100) to
            ' (400,300), so it lies on the stamped line.
            Dim c = CType(f.PB1.Image, Drawing.Bitmap).GetPixel(175, 150)
            Assert.True(c.R > 200 And c.G < 60 And c.B < 60, c.ToString())
        End Sub)
    End Sub
End Class
