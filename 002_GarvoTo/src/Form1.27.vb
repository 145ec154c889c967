' Buffers the currently selected parcels, then selects and highlights the parcels that fall inside
' the buffer. The selected IDs and polygons are copied first. The map is zoomed to full extent,
' and each polygon is generalized and passed to one of two buffer routines. The rings in
' g_BUFFER_POLYS are then generalized, their self-intersecting loops are collapsed, and they are
' generalized again. After that the selection globals are cleared, the map is redrawn and zoomed
' to the buffer, and one item-feature query per original parcel returns ID lines that are
' highlighted. All of this goes through shared globals and GIS properties, so mode, zoom and
' extent are saved before each loadMap call and restored afterwards.
Option Compare Text

Imports ms1138

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

#Region "Buffer                                                                     "
    Private Sub btnBufferAndSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBufferAndSelect.Click
        Dim lobjCurs As Cursor
        Dim lintIndex As Integer
        Dim strBufferDist As String
        Dim lintIndex2 As Integer
        Dim strID As String
        Dim arrID() As Integer

        lobjCurs = Me.Cursor
        Me.Cursor = Cursors.WaitCursor

        ' A missing selection array means there is nothing to buffer, so the handler stops before
        ' any state changes.
        If g_SELECTION_IDs Is Nothing Then
            MsgBox("Please select a parcel")
            Me.Cursor = Nothing
            Exit Sub
        End If
        Dim bFirstBuff As Boolean
        ' An empty first entry in g_REAL_SELECTION_PARCELIDs marks this as a first buffer. That
        ' flag later decides whether to zoom to the selection.
        Dim strSelectedParcels As String = g_REAL_SELECTION_PARCELIDs(0)

        If strSelectedParcels = "" Then
            bFirstBuff = True
        Else
            bFirstBuff = False
            ' Style 4 shows Yes/No buttons, and a return of 7 means No, which cancels the handler.
            If MsgBox("Selected parcels already exist." & vbCrLf _
             & "Buffering will add to the selection.  Continue with buffer?", 4) = 7 Then
                Me.Cursor = Nothing
                Exit Sub
            End If
        End If

        If IsNumeric(cboBufferDist.Text) = False Then
            MsgBox("Please enter numbers only for buffer size.")
            cboBufferDist.Text = "20"
            Me.Cursor = Nothing
            Exit Sub
        End If
        ' The text is compared numerically here because IsNumeric has already passed. Any invalid
        ' size resets the box to 20.
        If cboBufferDist.Text >= 99999 Then
            MsgBox("Buffer must be less than 99999")
            cboBufferDist.Text = "20"
            Me.Cursor = Nothing
            Exit Sub
        End If
        Dim pt As CPoint
        Dim pt1 As CPoint
        Dim pt2 As CPoint
        Dim pt3 As CPoint
        Dim pt4 As CPoint
        Dim DistTol As Double
        Dim i As Integer
        Dim lintSeg2 As Integer
        Dim lintLoopPoints As Integer
        Dim lintSeg1 As Integer
        Dim lintPrevParts As Integer
        Dim lintNumPoints As Integer
        Dim lintPointIndex As Integer
        Dim Parts As Integer
        Dim sString As String
        Dim objGeneralizeShapes As GeneralizeShapes
        Dim arrPrevIDs() As Integer
        Dim arrPrevPolys() As CPolygon
        Dim strPrevMode As String, strPrevZoom As String, strPrevExtent As String
        ' The IDs and polygons are snapshotted into local arrays because the selection globals are
        ' set to Nothing later, while the query loop still needs these IDs.
        ReDim arrPrevIDs(UBound(g_SELECTION_IDs))
        For i = 0 To UBound(g_SELECTION_IDs)
            arrPrevIDs(i) = g_SELECTION_IDs(i)
        Next
        ReDim arrPrevPolys(UBound(g_SELECTION_POLYS))
        For i = 0 To UBound(g_SELECTION_POLYS)
            arrPrevPolys(i) = New CPolygonClass
            arrPrevPolys(i) = g_SELECTION_POLYS(i)
        Next

        ' The buffer flag is cleared and the picture refreshed before any new buffer is computed.
        g_HaveBuffer = False
        PB1.Refresh()
        'zoom to full extent
        strPrevMode = GIS.IG88_Mode
        strPrevZoom = GIS.IG88_Zoom
        ' Browse mode with zoom "0", centred on the picture box, loads the full-extent view. Mode
        ' and zoom are restored right after loadMap.
        GIS.IG88_Mode = "browse"
        GIS.IG88_XY = CStr(PB1.Width / 2) & "+" & CStr(PB1.Height / 2)
        GIS.IG88_Zoom = "0"
        loadMap()
        GIS.IG88_Mode = strPrevMode
        GIS.IG88_Zoom = strPrevZoom

        strBufferDist = cboBufferDist.Text

        ' The multiplication coerces the text to a number and stores it back as a string. For
        ' example, "20" with a factor of 1.1 gives "22", and CInt later rounds any fraction.
        strBufferDist = strBufferDist * g_BufferPercentIncrease

        DistTol = CDbl(g_LookStep)
        strID = arrPrevIDs(0)
        g_BUFFER_POLYS = Nothing
        g_BUFFERED_POLYS = Nothing
        g_BUFFERED_IDs = Nothing
        ' Each new slot is indexed by the loop counter, so g_BUFFERED_IDs and g_BUFFERED_POLYS
        ' stay aligned with the saved arrays.
        For lintIndex2 = 0 To UBound(arrPrevIDs)
            If lintIndex2 = 0 Then
                ReDim g_BUFFERED_IDs(0)
                g_BUFFERED_IDs(0) = arrPrevIDs(lintIndex2)
            Else
                ReDim Preserve g_BUFFERED_IDs(UBound(g_BUFFERED_IDs) + 1)
                g_BUFFERED_IDs(lintIndex2) = arrPrevIDs(lintIndex2)
            End If
        Next
        For Parts = 0 To UBound(arrPrevPolys)
            If Parts = 0 Then
                ReDim g_BUFFERED_POLYS(0)
                g_BUFFERED_POLYS(0) = arrPrevPolys(Parts)
            Else
                ReDim Preserve g_BUFFERED_POLYS(UBound(g_BUFFERED_POLYS) + 1)
                g_BUFFERED_POLYS(Parts) = arrPrevPolys(Parts)
            End If
        Next
        objGeneralizeShapes = New GeneralizeShapes
        For i = 0 To UBound(arrPrevPolys)
            ' Generalization is skipped when the tolerance is negative. LetPolyline2, Generalize
            ' and GetResultCPoly must run in that order, and the result replaces the same array
            ' slot.
            If CDbl(g_dblGenTol) >= 0 Then
                objGeneralizeShapes.LetPolyline2(arrPrevPolys(i))
                objGeneralizeShapes.Generalize(CDbl(g_dblGenTol), False)
                objGeneralizeShapes.GetResultCPoly(arrPrevPolys(i))
            End If
        Next
        For Parts = 0 To UBound(arrPrevPolys)
            Call SetRealPolyPoints(arrPrevPolys(Parts))
            ' Points are converted relative to the selection shape's xMin and yMax before
            ' buffering.
            ConvertWorldPointsToFormWorld(g_TryRealPolyPoints, g_SELECTIONSHAPE_xMin, g_SELECTIONSHAPE_yMax)
            ' The origin passed to the buffer routine is pushed out by the shape's width. For
            ' example, xMin 1000 and xMax 1300 give a shift of 300, so the origin becomes x 700
            ' and y yMax+300.
            Dim lngShiftPoly As Integer = g_SELECTIONSHAPE_xMax - g_SELECTIONSHAPE_xMin

            ' Cancelling here exits with the cursor reset, even if earlier parts were already
            ' buffered.
            If g_TryRealPolyPoints.Length > 500 Then
                If MsgBox("The selected polygon contains a large number of points." & vbCrLf & "Buffering could take a while.  Continue?", 4) = 7 Then
                    Me.Cursor = Nothing
                    Exit Sub
                End If
            End If
            ' A value of 0 picks the exact-arc routine, and any other value picks BufferPoly_ARCS.
            If CDbl(g_isRubberBandBuffer) = 0 Then
                BufferPoly_ARCS_EXACT(g_TryRealPolyPoints, CInt(strBufferDist), g_SELECTIONSHAPE_xMin - lngShiftPoly, g_SELECTIONSHAPE_yMax + lngShiftPoly, DistTol)
            Else
                BufferPoly_ARCS(g_TryRealPolyPoints, CInt(strBufferDist), g_SELECTIONSHAPE_xMin - lngShiftPoly, g_SELECTIONSHAPE_yMax + lngShiftPoly, DistTol)
            End If
        Next
        'simplify poly
        For Parts = 0 To UBound(g_BUFFER_POLYS)
            ' The gate tests g_dblGenTol, while the tolerance applied to the buffer rings is
            ' g_dblGenBufferTol.
            If CDbl(g_dblGenTol) >= 0 Then
                objGeneralizeShapes.LetPolyline2(g_BUFFER_POLYS(Parts))
                objGeneralizeShapes.Generalize(CDbl(g_dblGenBufferTol), False)
                objGeneralizeShapes.GetResultCPoly(g_BUFFER_POLYS(Parts))
            End If
        Next
        'implement clipping of hole
        '   first check for & remove self intersection
        For Parts = 0 To UBound(g_BUFFER_POLYS)
            ' Every segment of ring Item(1) is compared with each later segment. The last segment
            ' wraps back to point 1, and indices are 1-based.
            For lintSeg1 = 1 To g_BUFFER_POLYS(Parts).Item(1).Count
                If lintSeg1 = g_BUFFER_POLYS(Parts).Item(1).Count Then
                    pt1 = g_BUFFER_POLYS(Parts).Item(1).Item(lintSeg1)
                    pt2 = g_BUFFER_POLYS(Parts).Item(1).Item(1)
                Else
                    pt1 = g_BUFFER_POLYS(Parts).Item(1).Item(lintSeg1)
                    pt2 = g_BUFFER_POLYS(Parts).Item(1).Item(lintSeg1 + 1)
                End If
                For lintSeg2 = lintSeg1 + 1 To g_BUFFER_POLYS(Parts).Item(1).Count
                    If lintSeg2 = g_BUFFER_POLYS(Parts).Item(1).Count Then
                        pt3 = g_BUFFER_POLYS(Parts).Item(1).Item(lintSeg2)
                        pt4 = g_BUFFER_POLYS(Parts).Item(1).Item(1)
                    Else
                        pt3 = g_BUFFER_POLYS(Parts).Item(1).Item(lintSeg2)
                        pt4 = g_BUFFER_POLYS(Parts).Item(1).Item(lintSeg2 + 1)
                    End If
                    pt = New CPoint
                    pt = DoLineSegsIntersect(pt1, pt2, pt3, pt4)
                    ' A returned point with positive X and Y counts as a crossing.
                    If pt.X > 0 And pt.Y > 0 Then
                        lintNumPoints = g_BUFFER_POLYS(Parts).Item(1).Count
                        ' For example, with 20 points, seg1=3 and seg2=8, the loop is points 4..8
                        ' (5 points) and the remainder is 20-5+4=19. Because 5<19, those five
                        ' points collapse onto the crossing point.
                        lintLoopPoints = lintSeg2 - (lintSeg1 + 1) + 1
                        lintPrevParts = lintNumPoints - lintLoopPoints + 4
                        If lintLoopPoints < lintPrevParts Then
                            For lintPointIndex = lintSeg1 + 1 To lintSeg2
                                g_BUFFER_POLYS(Parts).Item(1).Item(lintPointIndex).X = pt.X
                                g_BUFFER_POLYS(Parts).Item(1).Item(lintPointIndex).Y = pt.Y
                            Next
                        Else 'case when ring overlaps entire feature
                            ' When the loop is the larger part, every point outside seg1+1..seg2
                            ' collapses onto the crossing point instead, which keeps the inner
                            ' loop.
                            For lintPointIndex = 1 To g_BUFFER_POLYS(Parts).Item(1).Count
                                If lintPointIndex < lintSeg1 + 1 Or lintPointIndex > lintSeg2 Then
                                    g_BUFFER_POLYS(Parts).Item(1).Item(lintPointIndex).X = pt.X
                                    g_BUFFER_POLYS(Parts).Item(1).Item(lintPointIndex).Y = pt.Y
                                End If
                            Next
                        End If
                    End If
                    pt = Nothing
                Next

            Next
        Next
        ' Generalization runs again on rings whose loops were collapsed into repeated points.
        For Parts = 0 To UBound(g_BUFFER_POLYS)
            If CDbl(g_dblGenTol) >= 0 Then
                objGeneralizeShapes.LetPolyline2(g_BUFFER_POLYS(Parts))
                objGeneralizeShapes.Generalize(CDbl(g_dblGenBufferTol), False)
                objGeneralizeShapes.GetResultCPoly(g_BUFFER_POLYS(Parts))
            End If
        Next
        objGeneralizeShapes = Nothing
        'add to selections
        g_HaveBuffer = True
        GroupBox1.Enabled = True
        ' The selection globals are emptied so the buffer is drawn without the old selection. The
        ' saved arrays keep the IDs for the queries below.
        g_SELECTION_IDs = Nothing
        g_SELECTION_POINTS = Nothing
        g_SELECTION_LINES = Nothing
        g_SELECTION_POLYS = Nothing
        g_CurrentSelectionType = 0
        RedrawMap()
        Dim retExtent As String = GetExtentOfPolys(g_BUFFER_POLYS)
        ' A return of "-1" skips the zoom to the buffer's extent.
        If retExtent <> "-1" Then
            'zoom to buffer
            strPrevMode = GIS.IG88_Mode
            strPrevZoom = GIS.IG88_Zoom
            GIS.IG88_Mode = "browse"
            GIS.IG88_XY = CStr(PB1.Width / 2) & "+" & CStr(PB1.Height / 2)
            GIS.IG88_Extent = retExtent
            GIS.IG88_Zoom = "0"
            loadMap()
            GIS.IG88_Mode = strPrevMode
            GIS.IG88_Zoom = strPrevZoom
        End If
        'render the search features
        For i = 0 To UBound(arrPrevIDs)
            ReDim arrID(0)
            strPrevExtent = GIS.IG88_Extent

            ' Each query runs at the original full extent so that matches are not limited to the
            ' current view. The previous extent is restored after loadMap.
            GIS.IG88_Extent = m_ORIG_EXT_xMin & "+" & m_ORIG_EXT_yMin & "+" & m_ORIG_EXT_xMax & "+" & m_ORIG_EXT_yMax

            GIS.IG88_Zoom = "0"
            GIS.IG88_Mode = "itemfeaturequery"
            GIS.strSLAYER = "PSearchA"
            GIS.strQLAYER = "PSearchB"
            GIS.strQITEM = "GISID"
            GIS.strQSTRING = CStr(arrPrevIDs(i))
            ' The tolerance sent to the query is the raw box value, not the percentage-scaled
            ' distance used for the drawn buffer.
            GIS.strEXTRA = "&map_PSearchB_tolerance=" & cboBufferDist.Text
            loadMap()
            GIS.IG88_Mode = strPrevMode
            GIS.IG88_Zoom = strPrevZoom
            GIS.IG88_Extent = strPrevExtent
            sString = GetOutText(GIS.IG88_Output)

            Dim arrResult() As String = Split(sString, vbCrLf)
            Dim strWhat As String
            For lintIndex = 0 To UBound(arrResult)
                strWhat = arrResult(lintIndex)

                strWhat = strWhat.Trim()
                If strWhat <> "" Then
                    ' A zero in arrID(0) means the array is still empty, so the first parsed ID
                    ' fills that slot and later IDs grow the array by one.
                    If CInt(arrID(0)) <> 0 Then
                        ReDim Preserve arrID(UBound(arrID) + 1)
                    End If
                    arrID(UBound(arrID)) = CInt(strWhat)
                End If
            Next
            HLFeatures(m_ParcelLayerName, arrID)
            ' Selection text is added only when the match count is below g_AddSelTextLimit.
            If arrID.Length < g_AddSelTextLimit Then
                AddSelectionText()
            End If
            arrResult = Nothing
            arrID = Nothing
        Next
        ' The Abutters Tool reads the parcels found, which Select moves on to the selection list.
        g_BUFFER_IDs = g_SELECTION_IDs
        ' When chkBuffSel is checked, the results go straight into the selection. Otherwise the
        ' selection buttons are shown so the user can choose.
        If chkBuffSel.Checked = True Then
            btnAddToSelection_Click(Me, e)
        Else
            btnClearSelection.Visible = True
            btnAddToSelection.Visible = True
            btnRemoveFromSelection.Visible = True
        End If

        ' The query parameters are cleared so later loadMap calls do not repeat the feature query.
        GIS.strSLAYER = ""
        GIS.strQLAYER = ""
        GIS.strQITEM = ""
        GIS.strQSTRING = ""

        GIS.strEXTRA = ""
        GIS.IG88_Mode = strPrevMode
        GIS.IG88_Zoom = strPrevZoom
        GIS.IG88_Extent = strPrevExtent

        If bFirstBuff = True Then
            ' if buffering parcels for the first time, not adding to a prior selection
            If chkBuffSel.Checked = True Then
                Call ZoomToSelected()
            End If
        End If
        ' The cursor saved on entry is restored only on this normal exit path.
        Me.Cursor = lobjCurs
    End Sub
#End Region
End Class
