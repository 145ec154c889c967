Option Compare Text
Option Strict Off
Option Explicit On

Imports System.IO
Imports ms1138
Imports GarvoTo.modPublic
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ' the last map picture without overlays, so overlays can be redrawn without a new request
    Private m_imgMapOnly As Image
    ' set while an identify click turns its results into the highlight
    Private m_isIdentifying As Boolean

    ''' <summary>
    ''' Draws the map from the GIS.IG88_* settings the caller left, into PB1, or into pbPrinting
    ''' (g_needToMakePrintPB) or pbSite (g_needToMakeSitePB). Query modes: "query" turns the output
    ''' into the identify highlight or opens the hyperlink; "itemfeaturequery" leaves IG88_Output.
    ''' </summary>
    Public Sub loadMap()
        ' Nothing to draw before a map is open.
        If GIS Is Nothing OrElse GIS.IG88_Map = "" OrElse g_CurrentMapName = "" Then Exit Sub

        ' Temp is wiped on open and the .gis is edited between loads, so both files are rebuilt.
        ' mapserv needs the magic string on the template's first line.
        GIStoMAP(g_ProjectPath & g_CurrentMapName & ".gis", GIS.IG88_Map)
        File.WriteAllText(GIS.IG88_Template, "<!-- MapServer Template -->" & vbCrLf & "image_file=[img]" & vbCrLf & "image_ext=[mapext]" & vbCrLf)

        Dim target As PictureBox = PB1
        If g_needToMakePrintPB Then
            target = pbPrinting
        ElseIf g_needToMakeSitePB Then
            target = pbSite
        End If
        GIS.IG88_MapSize = target.Width & "+" & target.Height

        ' A click query asks only the identify (parcel) or hyperlink layer.
        Dim strOldQLayer As String = GIS.strQLAYER
        If GIS.IG88_Mode = "query" Then GIS.strQLAYER = IIf(m_isHyper, m_strHyperlinkLayer, m_ParcelLayerName)
        Dim isNewImage As Boolean = GIS.getMap(myLayers)
        GIS.strQLAYER = strOldQLayer

        If isNewImage Then
            target.Image = GIS.IG88_Img
            ParseCurrentExtent()
            If target Is PB1 Then
                m_imgMapOnly = GIS.IG88_Img
                g_isPrintFromPB1 = False
                ' scale: inverse of NewMapScale
                g_curScale = Math.Max(m_EXT_width, m_EXT_height) * 0.130548302870630181111
                RemoveHandler cboSetScale.SelectedIndexChanged, AddressOf cboSetScale_SelectedIndexChanged
                cboSetScale.Text = CStr(Math.Round(g_curScale))
                AddHandler cboSetScale.SelectedIndexChanged, AddressOf cboSetScale_SelectedIndexChanged
                Label3.Text = g_strCurrentMapUnits_ABRV
                If Not g_isHereFromNEXTorPREV Then
                    lstboxAllExtents.Items.Add(GIS.IG88_Extent)
                    lstboxAllExtents.SelectedIndex = -1
                    ' PREV (disabled on the first extent) can step back from the new one.
                    btnPREV.Enabled = True
                    lblLast.Enabled = True
                End If
                DrawOverlays()
                DrawLocus()
                m_isMapLoaded = True
            End If
        ElseIf GIS.IG88_Mode = "browse" Then
            TextBox1.Text = "The map could not be drawn"
            Timer4.Enabled = True
        End If

        If GIS.IG88_Mode = "query" Then ShowQueryResult()
        UpdateCount()
    End Sub

    ''' <summary>
    ''' The red box of the current extent on the overview picture.
    ''' </summary>
    Private Sub DrawLocus()
        If m_imageFirstLocus Is Nothing Or m_ORIG_EXT_width <= 0 Or m_ORIG_EXT_height <= 0 Then Exit Sub
        Dim bmpLocus As New Bitmap(m_imageFirstLocus)
        Dim G As Graphics = Graphics.FromImage(bmpLocus)
        Dim dblX As Double = bmpLocus.Width / m_ORIG_EXT_width
        Dim dblY As Double = bmpLocus.Height / m_ORIG_EXT_height
        G.DrawRectangle(m_penRect, CInt((m_EXT_xMin - m_ORIG_EXT_xMin) * dblX), CInt((m_ORIG_EXT_yMax - m_EXT_yMax) * dblY), _
                        CInt(m_EXT_width * dblX), CInt(m_EXT_height * dblY))
        G.Dispose()
        pbLocus.Image = bmpLocus
    End Sub

    ''' <summary>
    ''' The feature IDs of a click query (its GISID lines): identify highlights them and shows
    ''' their info, adding to the highlight when Shift was held (PB1_MouseUp keeps it then);
    ''' hyperlink shows and opens the link field's target of the first one.
    ''' </summary>
    Private Sub ShowQueryResult()
        Dim colIDs As New ArrayList
        Dim strLine As String
        Try
            For Each strLine In Split(GetOutText(GIS.IG88_Output), vbLf)
                ' the query template gives a "GISID: n" line per feature
                strLine = Trim(Replace(strLine, "GISID:", ""))
                If IsNumeric(strLine) Then colIDs.Add(CInt(strLine))
            Next
        Catch ex As Exception
        End Try
        If m_isHyper Then
            m_strHyperText1 = "Hyperlink (" & m_strHyperlinkLayer & ")"
            m_strHyperText2 = "No link found here"
            m_strHyperText3 = ""
            m_strHyperText4 = ""
            If colIDs.Count > 0 Then
                Dim strLink As String = ReadDbfValue(LayerDataPath(m_strHyperlinkLayer) & ".dbf", colIDs(0), m_strHyperlinkField)
                m_strHyperText2 = m_strHyperlinkField & ": " & strLink
                If strLink <> "" Then
                    If File.Exists(g_DocumentsPath & strLink) Then strLink = g_DocumentsPath & strLink
                    Try
                        ' Mono's Process.Start does not hand a link to the desktop, xdg-open does.
                        Process.Start("xdg-open", """" & Replace(strLink, "\", "/") & """")
                        m_strHyperText3 = "Opening..."
                    Catch ex As Exception
                        m_strHyperText3 = "Could not open the link"
                    End Try
                End If
            End If
            m_isHyperText = True
            g_intTextTimer = 0
            Timer4.Enabled = True
        ElseIf m_isQuery Then
            If colIDs.Count = 0 Then
                TextBox1.Text = "No feature found"
                Timer4.Enabled = True
                DrawOverlays()
                Exit Sub
            End If
            m_isIdentifying = True
            isDontSelect = False
            For Each id As Integer In colIDs
                HLorSELbyGISID(id)
            Next
            m_isIdentifying = False
            g_frmInfo.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' The layer's data file (#LAY_&lt;layer&gt;_DATA) in the data folder, without extension.
    ''' </summary>
    Public Function LayerDataPath(ByVal layerName As String) As String
        Dim strData As String = readGis(g_ProjectPath & g_CurrentMapName & ".gis", "#LAY_" & layerName & "_DATA")
        Return g_DataPath & strData.Replace("DATA ", "").Trim("'"c)
    End Function

#Region " HIGHLIGHT AND SELECTION "

    ''' <summary>
    ''' Highlights parcel gisId (unless isDontSelect) with its info text, then zooms to it; an
    ''' identify click draws it without zooming. With g_needToMakeSitePB the zoomed picture goes to
    ''' pbSite (location image).
    ''' </summary>
    Public Sub HLorSELbyGISID(ByVal gisId As Integer)
        Dim shape As Object = GetShape(LayerDataPath(m_ParcelLayerName) & ".shp", CInt(gisId))
        If shape Is Nothing Then
            If Not m_isIdentifying Then MsgBox("Feature " & gisId & " not found")
            Exit Sub
        End If
        If Not isDontSelect Then
            If Not m_isIdentifying Then
                g_SELECTION_IDs = Nothing
                g_SELECTION_POINTS = Nothing
                g_SELECTION_LINES = Nothing
                g_SELECTION_POLYS = Nothing
            End If
            AddHighlight(gisId, shape)
            SetSelectionShapeBounds()
            BindGetInfoTable()
            AddSelectionText()
            UpdateCount()
            btnAddToSelection.Visible = True
            btnRemoveFromSelection.Visible = True
            btnClearSelection.Visible = True
        End If
        If m_isIdentifying Then
            DrawOverlays()
            Exit Sub
        End If
        Dim target As PictureBox = IIf(g_needToMakeSitePB, pbSite, PB1)
        Dim old_mode As String = GIS.IG88_Mode
        Dim old_zoom As String = GIS.IG88_Zoom
        GIS.IG88_Mode = "browse"
        GIS.IG88_XY = CStr(target.Width / 2) & "+" & CStr(target.Height / 2)
        GIS.IG88_Extent = GetFeaturesExtent(m_ParcelLayerName, New Integer() {gisId})
        GIS.IG88_Zoom = "0"
        loadMap()
        GIS.IG88_Mode = old_mode
        GIS.IG88_Zoom = old_zoom
    End Sub

    ''' <summary>
    ''' Adds the features ids of layerName to the highlight (0 and repeats skipped) and draws it,
    ''' unless more than g_TooManyToHighlight are highlighted.
    ''' </summary>
    Public Sub HLFeatures(ByVal layerName As String, ByVal ids() As Integer)
        Dim id As Integer
        For Each id In ids
            If id > 0 Then AddHighlight(id, GetShape(LayerDataPath(layerName) & ".shp", id))
        Next
        SetSelectionShapeBounds()
        BindGetInfoTable()
        If Not g_SELECTION_IDs Is Nothing Then
            If g_SELECTION_IDs.Length <= CInt(g_TooManyToHighlight) Then DrawOverlays()
        End If
        UpdateCount()
    End Sub

    ''' <summary>
    ''' Puts the IDs of layerName's features whose box meets the rectangle in g_FeaturesInExtent
    ''' (the candidates for SelectWithinBuffer_Multi) and returns their count.
    ''' </summary>
    Public Function GetFeaturesInExtentUseEnvelope(ByVal layerName As String, ByVal xMin As Double, ByVal xMax As Double, ByVal yMin As Double, ByVal yMax As Double) As Integer
        g_FeaturesInExtent = GetIDsInEnvelope(LayerDataPath(layerName) & ".shp", xMin, xMax, yMin, yMax)
        Return g_FeaturesInExtent.Length
    End Function

    ''' <summary>
    ''' Adds to the highlight each candidate polygon of g_FeaturesInExtent that overlaps bufferPoly.
    ''' g_SELECTION_IDs is left non-Nothing ({0} when nothing is found).
    ''' </summary>
    Public Sub SelectWithinBuffer_Multi(ByVal layerName As String, ByVal bufferPoly As CPolygon)
        Dim id As Integer
        Dim shape As Object
        If Not g_FeaturesInExtent Is Nothing Then
            For Each id In g_FeaturesInExtent
                shape = GetShape(LayerDataPath(layerName) & ".shp", id)
                If TypeOf shape Is CPolygon Then
                    If DoPolygonsIntersect(bufferPoly, shape) Then AddHighlight(id, shape)
                End If
            Next
        End If
        If g_SELECTION_IDs Is Nothing Then ReDim g_SELECTION_IDs(0)
        SetSelectionShapeBounds()
        BindGetInfoTable()
    End Sub

    ''' <summary>
    ''' Appends a feature to g_SELECTION_IDs and, at the same index, to g_SELECTION_POLYS,
    ''' g_SELECTION_LINES or g_SELECTION_POINTS. An empty slot 0 (ID below 1) is filled first; a
    ''' repeated ID is skipped.
    ''' </summary>
    Private Sub AddHighlight(ByVal gisId As Integer, ByVal shape As Object)
        Dim n As Integer
        If shape Is Nothing Then Exit Sub
        If Not g_SELECTION_IDs Is Nothing Then
            If Array.IndexOf(g_SELECTION_IDs, gisId) > -1 Then Exit Sub
            n = g_SELECTION_IDs.Length
            If n = 1 And g_SELECTION_IDs(0) < 1 Then n = 0
        End If
        ReDim Preserve g_SELECTION_IDs(n)
        ReDim Preserve g_SELECTION_POLYS(n)
        ReDim Preserve g_SELECTION_POINTS(n)
        ReDim Preserve g_SELECTION_LINES(n)
        g_SELECTION_IDs(n) = gisId
        If TypeOf shape Is CPolygon Then
            g_SELECTION_POLYS(n) = shape
        ElseIf TypeOf shape Is CPolyLine Then
            g_SELECTION_LINES(n) = shape
        Else
            g_SELECTION_POINTS(n) = shape
        End If
        g_CurrentSelectionType = GetShapeSelectionType(shape)
    End Sub

    ''' <summary>
    ''' The origin the buffer code measures highlighted polygons from: their box, widened so that
    ''' every buffered point stays right of xMin and below yMax (points at or past them are dropped).
    ''' </summary>
    Private Sub SetSelectionShapeBounds()
        Const PAD As Double = 250000
        Dim poly As CPolygon
        If g_SELECTION_POLYS Is Nothing Then Exit Sub
        g_SELECTIONSHAPE_xMin = Double.MaxValue : g_SELECTIONSHAPE_yMin = Double.MaxValue
        g_SELECTIONSHAPE_xMax = Double.MinValue : g_SELECTIONSHAPE_yMax = Double.MinValue
        For Each poly In g_SELECTION_POLYS
            If Not poly Is Nothing Then
                g_SELECTIONSHAPE_xMin = Math.Min(g_SELECTIONSHAPE_xMin, poly.Item(1).Left - PAD)
                g_SELECTIONSHAPE_xMax = Math.Max(g_SELECTIONSHAPE_xMax, poly.Item(1).Right + PAD)
                g_SELECTIONSHAPE_yMin = Math.Min(g_SELECTIONSHAPE_yMin, poly.Item(1).Bottom - PAD)
                g_SELECTIONSHAPE_yMax = Math.Max(g_SELECTIONSHAPE_yMax, poly.Item(1).Top + PAD)
            End If
        Next
    End Sub

    ''' <summary>
    ''' AddSelectionText reads the parcel rows from DG_GETINFO: it shows the parcel layer's table
    ''' that DG_ZOOM holds (rows in record order).
    ''' </summary>
    Private Sub BindGetInfoTable()
        If DG_GETINFO.DataSource Is Nothing And Not DG_ZOOM.DataSource Is Nothing Then
            DG_GETINFO.SetDataBinding(DG_ZOOM.DataSource, DG_ZOOM.DataSource.Tables(0).TableName)
        End If
    End Sub

    ''' <summary>
    ''' "xmin+ymin+xmax+ymax" of the features' boxes, padded by 100 like GetExtentOfPolys, or "-1".
    ''' </summary>
    Public Function GetFeaturesExtent(ByVal layerName As String, ByVal ids() As Integer) As String
        Dim xMin, yMin, xMax, yMax As Double
        xMin = Double.MaxValue : yMin = Double.MaxValue : xMax = Double.MinValue : yMax = Double.MinValue
        Dim id As Integer
        Dim part As CPart
        For Each id In ids
            Dim shape As Object = GetShape(LayerDataPath(layerName) & ".shp", id)
            If TypeOf shape Is CPoint Then
                xMin = Math.Min(xMin, shape.X) : xMax = Math.Max(xMax, shape.X)
                yMin = Math.Min(yMin, shape.Y) : yMax = Math.Max(yMax, shape.Y)
            ElseIf TypeOf shape Is CPolygon Then
                xMin = Math.Min(xMin, shape.Item(1).Left) : xMax = Math.Max(xMax, shape.Item(1).Right)
                yMin = Math.Min(yMin, shape.Item(1).Bottom) : yMax = Math.Max(yMax, shape.Item(1).Top)
            ElseIf TypeOf shape Is CPolyLine Then
                For Each part In shape
                    xMin = Math.Min(xMin, part.Left) : xMax = Math.Max(xMax, part.Right)
                    yMin = Math.Min(yMin, part.Bottom) : yMax = Math.Max(yMax, part.Top)
                Next
            End If
        Next
        If xMax < xMin Then Return "-1"
        Return xMin - 100 & "+" & yMin - 100 & "+" & xMax + 100 & "+" & yMax + 100
    End Function

    ''' <summary>
    ''' The feature IDs behind table rows of layerName: row position in tblAll + 1, or for the joined
    ''' parcel table the parcels whose join field holds the row's join key.
    ''' </summary>
    Public Function RowsFeatureIDs(ByVal layerName As String, ByVal tblAll As DataTable, ByVal rows() As DataRow, ByVal isJoinedTable As Boolean) As Integer()
        Dim colIDs As New ArrayList
        Dim i, r As Integer
        Dim intIndexes() As Integer = FindRowIndexes(tblAll, rows)
        Dim strGis As String = g_ProjectPath & g_CurrentMapName & ".gis"
        For i = 0 To rows.Length - 1
            If Not isJoinedTable Then
                If intIndexes(i) > -1 And Not colIDs.Contains(intIndexes(i) + 1) Then colIDs.Add(intIndexes(i) + 1)
            Else
                Dim strKey As String = Trim(Convert.ToString(rows(i)(readGis(strGis, "#LAY_" & layerName & "_JNFLFLD").Remove(0, 1))))
                For Each r In FindRowsByValue(DG_ZOOM.DataSource.Tables(0), readGis(strGis, "#LAY_" & layerName & "_JNFLD").Remove(0, 1), strKey, False)
                    If Not colIDs.Contains(r + 1) Then colIDs.Add(r + 1)
                Next
            End If
        Next
        Return colIDs.ToArray(GetType(Integer))
    End Function

    ''' <summary>
    ''' Zooms PB1 to the features ids of layerName and outlines them with pen (the tools' Zoom To).
    ''' </summary>
    Public Sub ZoomToFeatures(ByVal layerName As String, ByVal ids() As Integer, ByVal pen As Pen)
        Dim extent As String = GetFeaturesExtent(layerName, ids)
        If extent = "-1" Then
            MsgBox("No feature found for the selected row")
            Exit Sub
        End If
        Dim old_mode As String = GIS.IG88_Mode
        Dim old_zoom As String = GIS.IG88_Zoom
        GIS.IG88_Mode = "browse"
        GIS.IG88_XY = CStr(PB1.Width / 2) & "+" & CStr(PB1.Height / 2)
        GIS.IG88_Extent = extent
        GIS.IG88_Zoom = "0"
        loadMap()
        GIS.IG88_Mode = old_mode
        GIS.IG88_Zoom = old_zoom
        Dim PB As New Bitmap(PB1.Image)
        Dim G As Graphics = Graphics.FromImage(PB)
        Dim id, j As Integer
        For Each id In ids
            Dim shape As Object = GetShape(LayerDataPath(layerName) & ".shp", id)
            If TypeOf shape Is CPolygon Then
                SetPolyPoints(shape)
                ConvertWorldPointsToForm(g_arrayPolyPoints)
                G.DrawPolygon(pen, g_arrayPolyPoints)
            ElseIf TypeOf shape Is CPolyLine Then
                SetLinePoints(shape)
                ConvertWorldLinePointsToForm(g_arrayLinePoints)
                ' As DrawOverlays draws lines: SetLinePoints leaves a spare point at the end.
                For j = 1 To g_arrayLinePoints.GetLength(0) - 2
                    G.DrawLine(pen, g_arrayLinePoints(j - 1), g_arrayLinePoints(j))
                Next
            ElseIf TypeOf shape Is CPoint Then
                ConvertWorldPOINTToForm(New Point(shape.X, shape.Y))
                G.DrawEllipse(pen, g_arrayPolyPoints(0).X - 4, g_arrayPolyPoints(0).Y - 4, 8, 8)
            End If
        Next
        G.Dispose()
        PB1.Image = PB
    End Sub

#End Region

#Region " SEARCH BOXES "

    ''' <summary>
    ''' Parcels whose field strField equals strValue (contains it when isPartial): a table of GISID
    ''' and the field's value. A field named "*FIELD" is searched in the parcel layer's join table
    ''' and leads to the parcels whose join field holds the row's key.
    ''' </summary>
    Public Function FindParcels(ByVal strField As String, ByVal strValue As String, ByVal isPartial As Boolean) As DataTable
        Dim tblFound As New DataTable("Found")
        Dim tblParcels As DataTable = DG_ZOOM.DataSource.Tables(0)
        Dim strFieldName As String = strField.Replace("*", "")
        Dim r, j As Integer
        tblFound.Columns.Add("GISID", GetType(Integer))
        tblFound.Columns.Add(strFieldName)
        If Not strField.StartsWith("*") Then
            For Each r In FindRowsByValue(tblParcels, strFieldName, strValue, isPartial)
                tblFound.Rows.Add(r + 1, Trim(tblParcels.Rows(r)(strFieldName)))
            Next
            Return tblFound
        End If
        Dim strGis As String = g_ProjectPath & g_CurrentMapName & ".gis"
        Dim strJoinFile As String = readGis(strGis, "#LAY_" & m_ParcelLayerName & "_JNFL").Remove(0, 1)
        Dim strJoinKey As String = readGis(strGis, "#LAY_" & m_ParcelLayerName & "_JNFLFLD").Remove(0, 1)
        Dim strParcelKey As String = readGis(strGis, "#LAY_" & m_ParcelLayerName & "_JNFLD").Remove(0, 1)
        If strJoinFile.StartsWith("..\Data\Tables\") Then
            If CDbl(g_UseUserDir) > 0 Then
                strJoinFile = strJoinFile.Replace("..\Data\Tables\", Application.UserAppDataPath & "\Data\Tables\")
            Else
                strJoinFile = strJoinFile.Replace("..\Data\Tables\", Application.StartupPath & "\Data\Tables\")
            End If
        End If
        Dim DS As New Data.DataSet
        Dim conStr As String = "Provider=MSDASQL/SQLServer ODBC;Driver={Microsoft Visual FoxPro Driver};SourceType=DBF;SourceDB=" & _
            strJoinFile.Substring(0, strJoinFile.LastIndexOf("\") + 1) & ";InternetTimeout=300000;Transact Updates=False"
        Dim Adab As New Data.Odbc.OdbcDataAdapter("select * from " & strJoinFile.Substring(strJoinFile.LastIndexOf("\") + 1), conStr)
        Adab.Fill(DS)
        Dim tblJoin As DataTable = DS.Tables(0)
        For Each j In FindRowsByValue(tblJoin, strFieldName, strValue, isPartial)
            For Each r In FindRowsByValue(tblParcels, strParcelKey, Trim(tblJoin.Rows(j)(strJoinKey)), False)
                tblFound.Rows.Add(r + 1, Trim(tblJoin.Rows(j)(strFieldName)))
            Next
        Next
        Return tblFound
    End Function

    ''' <summary>
    ''' Box mode of the parcel ID search: zooms to and highlights the parcel typed in txtPSParcelID.
    ''' </summary>
    Private Sub btnPSSearch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPSSearch.Click
        If Trim(txtPSParcelID.Text) = "" Then Exit Sub
        Dim tblFound As DataTable = FindParcels(m_strZoomFieldName, Trim(txtPSParcelID.Text), False)
        If tblFound.Rows.Count = 0 Then
            MsgBox("Parcel ID " & Trim(txtPSParcelID.Text) & " was not found")
            Exit Sub
        End If
        isDontSelect = False
        HLorSELbyGISID(tblFound.Rows(0)("GISID"))
    End Sub

    ''' <summary>
    ''' Box mode of the owner search: lists the owners containing txtOSName in lstboxMultiOwner and
    ''' DG_MULTIFEAT (same order; DG_MULTIFEAT's table holds each row's GISID) and zooms to a single hit.
    ''' </summary>
    Private Sub btnOSSearch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOSSearch.Click
        If Trim(txtOSName.Text) = "" Then Exit Sub
        Dim tblFound As DataTable = FindParcels(m_strZoomFieldName4, Trim(txtOSName.Text), True)
        Dim row As DataRow
        lstboxMultiOwner.Items.Clear()
        DG_MULTIFEAT.DataSource = tblFound
        If tblFound.Rows.Count = 0 Then
            MsgBox("No owner containing " & Trim(txtOSName.Text) & " was found")
            Exit Sub
        End If
        For Each row In tblFound.Rows
            lstboxMultiOwner.Items.Add(row(1))
        Next
        If tblFound.Rows.Count = 1 Then
            isDontSelect = False
            HLorSELbyGISID(tblFound.Rows(0)("GISID"))
        End If
    End Sub

    ''' <summary>
    ''' Zooms to and highlights the parcels of tblFound's GISID column (several: the first, then
    ''' the others added to the highlight and the view widened to all of them).
    ''' </summary>
    Private Sub ZoomToFoundParcels(ByVal tblFound As DataTable)
        Dim ids As New ArrayList
        Dim row As DataRow
        For Each row In tblFound.Rows
            If Not ids.Contains(row("GISID")) Then ids.Add(row("GISID"))
        Next
        If ids.Count = 0 Then Exit Sub
        isDontSelect = False
        HLorSELbyGISID(ids(0))
        If ids.Count = 1 Then Exit Sub
        HLFeatures(m_ParcelLayerName, ids.ToArray(GetType(Integer)))
        AddSelectionText()
        ZoomToHighlighted()
    End Sub

    ''' <summary>
    ''' The list modes of the parcel ID, owner and address searches: the parcels whose field
    ''' strField holds the chosen item. The type-ahead raises m_isInitializingMainfromList to skip.
    ''' </summary>
    Private Sub ZoomToListChoice(ByVal lst As ListBox, ByVal strField As String)
        If m_isInitializingMainfromList Or m_isConfiguring Or lst.SelectedIndex < 0 Then Exit Sub
        Dim theCursor As Cursor = Me.Cursor
        Me.Cursor = Cursors.WaitCursor
        ZoomToFoundParcels(FindParcels(strField, Trim(lst.GetItemText(lst.SelectedItem)), False))
        Me.Cursor = theCursor
    End Sub

    Private Sub lstZoom2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstZoom2.SelectedIndexChanged
        ZoomToListChoice(lstZoom2, m_strZoomFieldName)
    End Sub

    Private Sub lstZoom4_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstZoom4.SelectedIndexChanged
        ZoomToListChoice(lstZoom4, m_strZoomFieldName4)
    End Sub

    Private Sub lstAddress_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstAddress.SelectedIndexChanged
        If g_isClickStreet Then Exit Sub
        ZoomToListChoice(lstAddress, m_strStreetZoomAddressFieldName)
    End Sub

    ''' <summary>
    ''' A result of the owner box (lstboxMultiOwner and DG_MULTIFEAT list the same rows).
    ''' </summary>
    Private Sub lstboxMultiOwner_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstboxMultiOwner.SelectedIndexChanged
        If lstboxMultiOwner.SelectedIndex < 0 Or DG_MULTIFEAT.DataSource Is Nothing Then Exit Sub
        isDontSelect = False
        HLorSELbyGISID(DG_MULTIFEAT.DataSource.Rows(lstboxMultiOwner.SelectedIndex)("GISID"))
    End Sub

    Private Sub DG_MULTIFEAT_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DG_MULTIFEAT.MouseUp
        Dim hit As DataGrid.HitTestInfo = DG_MULTIFEAT.HitTest(e.X, e.Y)
        If hit.Row < 0 Or DG_MULTIFEAT.DataSource Is Nothing Then Exit Sub
        isDontSelect = False
        HLorSELbyGISID(DG_MULTIFEAT.DataSource.Rows(hit.Row)("GISID"))
    End Sub

#End Region

End Class
