' Converts map files to and from an encoded form line by line, and handles the main map form's
' navigation and tool events. MAPtoGIS and GIStoMAP stream text through Crypt or DeCrypt until an
' end marker, the end of the file or a line cap. The toolbar handlers keep one tool flag, one
' visible panel and one highlighted button in step, and they set the GIS object's mode and zoom.
' The zoom, pan, refresh and layer handlers share one pattern: save GIS.IG88_Mode and IG88_Zoom,
' set browse parameters, call loadMap, then restore both values. The mouse-down handler then acts
' on whichever drawing mode or tool flag is active.
Option Compare Text
Option Strict Off
Option Explicit On

Imports GarvoTo.modPublic
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Public Sub MAPtoGIS(ByVal mapPath As String, ByVal gisPath As String)
        'This sub reads a SyteVio .map file as text
        'Each line is read and encrypted
        'The encrypted string is written to the .GIS file
        If System.IO.File.Exists(mapPath) = False Then
            MsgBox(mapPath & " not found")
            Exit Sub
        End If
        ' File.OpenWrite does not truncate an existing file. Deleting the target first stops a
        ' longer old file from leaving stale bytes after the new output.
        If System.IO.File.Exists(gisPath) = True Then
            System.IO.File.Delete(gisPath)
        End If
        Dim fileMap As System.IO.FileStream = System.IO.File.OpenRead(mapPath)
        Dim fileGIS As System.IO.FileStream = System.IO.File.OpenWrite(gisPath)
        Dim sr As New System.IO.StreamReader(fileMap)
        Dim swGIS As New System.IO.StreamWriter(fileGIS)
        Dim str As String
        Dim strEncrypted As String
        Dim i As Long
        ' The test runs before each read, so the marker line is itself encoded and written before
        ' the loop stops. An empty source stops at once because EndOfStream is already true.
        Do Until str = "#END_MAIN" OrElse sr.EndOfStream
            str = sr.ReadLine()
            ' Each line is encoded on its own and written with its own line break, so line
            ' boundaries survive. GIStoMAP depends on this because it decodes one line at a time.
            strEncrypted = Crypt(str, "skywalker")
            swGIS.Write(strEncrypted)
            swGIS.WriteLine()
            i = i + 1
            ' i counts lines, not characters. If the marker never appears, the loop ends at the end
            ' of the file or at this cap.
            If i > 10000 Then
                MsgBox("10000 character limit reached")
                Exit Do
            End If
        Loop
        ' Closing each stream wrapper also closes the FileStream it wraps. Closing the writer
        ' flushes buffered text to disk.
        sr.Close()
        swGIS.Close()
    End Sub
    ''' <summary>
    ''' Mirrors MAPtoGIS in reverse: the source is read as encoded lines and each line is decoded
    ''' with the same key.
    ''' </summary>
    Public Sub GIStoMAP(ByVal gisPath As String, ByVal mapPath As String)
        'This sub reads a SyteVio .gis file as text
        'Each line is read and unencrypted
        'The unencrypted string is written to the .MAP file
        If System.IO.File.Exists(gisPath) = False Then
            MsgBox(gisPath & " not found")
            Exit Sub
        End If
        ' As in MAPtoGIS, an existing output file is removed because OpenWrite would otherwise
        ' overwrite it only in part.
        If System.IO.File.Exists(mapPath) = True Then
            System.IO.File.Delete(mapPath)
        End If
        Dim fileGIS As System.IO.FileStream = System.IO.File.OpenRead(gisPath)
        Dim fileMap As System.IO.FileStream = System.IO.File.OpenWrite(mapPath)
        Dim swMap As New System.IO.StreamWriter(fileMap)
        Dim sr As New System.IO.StreamReader(fileGIS)
        Dim str As String
        Dim strEncrypted As String
        Dim i As Long
        ' The marker is checked against the decoded text, so a map produced by MAPtoGIS stops at
        ' the same line it was written up to.
        Do Until str = "#END_MAIN" OrElse sr.EndOfStream
            strEncrypted = sr.ReadLine()
            str = DeCrypt(strEncrypted, "skywalker")
            swMap.Write(str)
            swMap.WriteLine()
            i = i + 1
            ' i counts lines. Without the marker, the loop ends at the end of the file or at this cap.
            If i > 10000 Then
                MsgBox("10000 character limit reached")
                Exit Do
            End If
        Loop
        sr.Close()
        swMap.Close()
    End Sub
    Private Sub lstLayers_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstLayers.SelectedIndexChanged
        Dim i As Integer
        ' Selection changes made while the form is configuring or filling its lists are ignored,
        ' so those passes do not trigger map reloads.
        If m_isConfiguring = True Then Exit Sub
        If m_isInitializingMainfromList = True Then Exit Sub
        ' The selected layers are copied into a new Collection, which replaces myLayers before
        ' loadMap runs.
        Dim coll As New Collection
        For i = 0 To lstLayers.SelectedItems.Count - 1
            coll.Add(lstLayers.SelectedItems(i))
        Next
        myLayers = coll
        Dim strMode As String = GIS.IG88_Mode
        Dim strZoom As String = GIS.IG88_Zoom
        GIS.IG88_Mode = "browse"
        ' The view point is given as an "x+y" string at the picture box centre. A 640 by 480 box
        ' gives "320+240". Because "/" is floating-point division, an odd width such as 641 gives
        ' "320.5+240".
        GIS.IG88_XY = PB1.Width / 2 & "+" & PB1.Height / 2
        GIS.IG88_Zoom = "0"

        ' loadMap runs with browse mode and zoom "0". The user's mode and zoom are restored
        ' afterwards, so the active tool survives the redraw.
        loadMap()
        GIS.IG88_Mode = strMode
        GIS.IG88_Zoom = strZoom
    End Sub
    ''' <summary>
    ''' Each tool button follows the same scheme: it shows its own panel, colours itself DarkCyan,
    ''' turns the other buttons black and sets exactly one tool flag. The mouse-down handler later
    ''' reads that flag.
    ''' </summary>
    Private Sub btnToolZoomIn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToolZoomIn.Click
        ' Clearing the drag flags stops a pan or measure drag from carrying over into the new
        ' tool.
        m_HandPanHaveMouse = False
        m_isMeasureHaveMouse = False
        Panel1.Visible = True
        Panel2.Visible = False
        Panel3.Visible = False
        Panel4.Visible = False
        Panel5.Visible = False
        Panel6.Visible = False
        btnToolZoomIn.ForeColor = Color.DarkCyan
        ' The cursor is loaded from an embedded resource, which is looked up relative to the form
        ' type's namespace.
        Dim theCursor As New Cursor(Me.GetType(), "zoomin.cur")
        btnToolZoomOut.ForeColor = Color.Black
        btnToolPan.ForeColor = Color.Black
        btnToolMeasure.ForeColor = Color.Black
        btnToolIdentify.ForeColor = Color.Black
        btnToolHyper.ForeColor = Color.Black
        PB1.Cursor = theCursor
        m_isHandPan = False
        m_isZoomOut = False
        m_isQuery = False
        m_isPan = False
        ' The zoom-in tool sets m_isZoomBox. A press on PB1 therefore starts a rubber-band box,
        ' while IG88_Zoom "1" marks the direction.
        m_isZoomBox = True
        m_isMeasure = False
        m_isHyper = False
        GIS.IG88_Mode = "browse"
        GIS.IG88_Zoom = "1"
        Me.Cursor = theCursor
    End Sub
    Private Sub btnToolZoomOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToolZoomOut.Click
        m_HandPanHaveMouse = False
        m_isMeasureHaveMouse = False
        Panel1.Visible = False
        Panel2.Visible = True
        Panel3.Visible = False
        Panel4.Visible = False
        Panel5.Visible = False
        Panel6.Visible = False
        btnToolZoomOut.ForeColor = Color.DarkCyan
        Dim theCursor As New Cursor(Me.GetType(), "zoomout.cur")
        btnToolZoomIn.ForeColor = Color.Black
        btnToolPan.ForeColor = Color.Black
        btnToolMeasure.ForeColor = Color.Black
        btnToolIdentify.ForeColor = Color.Black
        btnToolHyper.ForeColor = Color.Black
        m_isHyper = False
        m_isHandPan = False
        m_isQuery = False
        m_isPan = False
        m_isZoomBox = False
        m_isMeasure = False
        m_isZoomOut = True
        PB1.Cursor = theCursor
        GIS.IG88_Mode = "browse"
        ' Zoom "-1" is the zoom-out counterpart of the "1" set by the zoom-in tool.
        GIS.IG88_Zoom = "-1"
        Me.Cursor = theCursor
    End Sub

    Private Sub btnToolPan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToolPan.Click
        m_HandPanHaveMouse = False
        m_isMeasureHaveMouse = False
        Panel1.Visible = False
        Panel2.Visible = False
        Panel3.Visible = False
        Panel4.Visible = True
        Panel5.Visible = False
        Panel6.Visible = False
        btnToolPan.ForeColor = Color.DarkCyan
        Dim theCursor As New Cursor(Me.GetType(), "recenter.cur")
        btnToolZoomIn.ForeColor = Color.Black
        btnToolZoomOut.ForeColor = Color.Black
        btnToolMeasure.ForeColor = Color.Black
        btnToolIdentify.ForeColor = Color.Black
        btnToolHyper.ForeColor = Color.Black
        m_isHyper = False
        m_isHandPan = False
        m_isZoomOut = False
        m_isQuery = False
        m_isPan = True
        m_isZoomBox = False
        m_isMeasure = False
        PB1.Cursor = theCursor
        GIS.IG88_Mode = "browse"
        GIS.IG88_Zoom = "0"
        Me.Cursor = theCursor
    End Sub

    Private Sub btnToolMeasure_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToolMeasure.Click
        ' Pressing Measure again while it is active does nothing, so a measurement in progress is
        ' not reset.
        If m_isMeasure Then Exit Sub
        m_HandPanHaveMouse = False
        m_isMeasureHaveMouse = False
        Panel1.Visible = False
        Panel2.Visible = False
        Panel3.Visible = True
        Panel4.Visible = False
        Panel5.Visible = False
        Panel6.Visible = False
        btnToolMeasure.ForeColor = Color.DarkCyan
        Dim theCursor As New Cursor(Me.GetType(), "measure.cur")
        btnToolZoomIn.ForeColor = Color.Black
        btnToolZoomOut.ForeColor = Color.Black
        btnToolPan.ForeColor = Color.Black
        btnToolIdentify.ForeColor = Color.Black
        btnToolHyper.ForeColor = Color.Black
        m_isHyper = False
        m_isHandPan = False
        m_isZoomOut = False
        m_isQuery = False
        m_isPan = False
        m_isZoomBox = False
        ' Unlike the other tools, Measure leaves the GIS object's mode and zoom unchanged.
        m_isMeasure = True
        PB1.Cursor = theCursor
        Me.Cursor = theCursor
    End Sub
    Private Sub btnToolIdentify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToolIdentify.Click
        m_HandPanHaveMouse = False
        m_isMeasureHaveMouse = False
        Panel1.Visible = False
        Panel2.Visible = False
        Panel3.Visible = False
        Panel4.Visible = False
        Panel5.Visible = True
        Panel6.Visible = False
        btnToolIdentify.ForeColor = Color.DarkCyan
        Dim theCursor As New Cursor(Me.GetType(), "getinfo_S.cur")
        btnToolZoomIn.ForeColor = Color.Black
        btnToolZoomOut.ForeColor = Color.Black
        btnToolPan.ForeColor = Color.Black
        btnToolMeasure.ForeColor = Color.Black
        btnToolHyper.ForeColor = Color.Black
        m_isHyper = False
        m_isHandPan = False
        m_isZoomOut = False
        m_isQuery = True
        m_isPan = False
        m_isZoomBox = False
        m_isMeasure = False
        PB1.Cursor = theCursor
        GIS.IG88_Zoom = "0"
        ' Identify is the only tool here that switches the GIS object to "query" mode.
        GIS.IG88_Mode = "query"
        Me.Cursor = theCursor
    End Sub
    Private Sub btnRefresh_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        Dim theCursor As Cursor
        theCursor = Me.Cursor
        Me.Cursor = Cursors.WaitCursor
        ' Refresh discards every selection and buffer held in the shared globals before redrawing,
        ' so no stale highlights remain after the reload.
        g_SELECTION_IDs = Nothing
        g_SELECTION_POINTS = Nothing
        g_SELECTION_LINES = Nothing
        g_SELECTION_POLYS = Nothing
        g_HaveBuffer = False
        g_CurrentSelectionType = 0
        g_BufferPoly_FORM = Nothing
        g_BufferPoly_WORLD = Nothing
        ProgressBar1.Visible = False
        txtNotice.Text = ""
        txtNotice.Visible = False
        PB1.Refresh()
        Dim strMode As String = GIS.IG88_Mode
        Dim strZoom As String = GIS.IG88_Zoom
        GIS.IG88_Mode = "browse"
        GIS.IG88_XY = PB1.Width / 2 & "+" & PB1.Height / 2
        GIS.IG88_Zoom = "0"
        loadMap()
        GIS.IG88_Mode = strMode
        GIS.IG88_Zoom = strZoom
        If m_strBackground <> "NONE" Then
            If m_strBackgroundType = "full" Then
                'load background bitmap to fit
                Dim internetMapImage As New System.Drawing.Bitmap(Me.BackgroundImage, Me.Width, Me.Height)
                Dim oldBackground As Image = Me.BackgroundImage
                Me.BackgroundImage = internetMapImage
                oldBackground.Dispose()
            End If
        End If
        ' Selection is cleared again after the redraw, and the saved cursor is restored last.
        ClearSelection()
        Me.Cursor = theCursor
    End Sub
    Private Sub btnZoomIn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnZoomIn.Click
        Dim strMode As String = GIS.IG88_Mode
        Dim strZoom As String = GIS.IG88_Zoom
        GIS.IG88_Mode = "browse"
        GIS.IG88_XY = PB1.Width / 2 & "+" & PB1.Height / 2
        GIS.IG88_Zoom = "1"
        ' Fixed-step zoom centres on the picture box and passes m_ZoomFactor as the step size,
        ' unlike the box-zoom tool.
        GIS.IG88_ZoomSize = m_ZoomFactor
        loadMap()
        GIS.IG88_Mode = strMode
        GIS.IG88_Zoom = strZoom
    End Sub
    Private Sub btnZoomOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnZoomOut.Click
        Dim strMode As String = GIS.IG88_Mode
        Dim strZoom As String = GIS.IG88_Zoom
        GIS.IG88_Mode = "browse"
        GIS.IG88_XY = PB1.Width / 2 & "+" & PB1.Height / 2
        GIS.IG88_Zoom = "-1"
        GIS.IG88_ZoomSize = m_ZoomFactor
        loadMap()
        GIS.IG88_Mode = strMode
        GIS.IG88_Zoom = strZoom
    End Sub
    Private Sub btnZoomFull_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnZoomFull.Click
        Dim theCursor As Cursor
        theCursor = Me.Cursor
        Me.Cursor = Cursors.WaitCursor
        Dim strMode As String = GIS.IG88_Mode
        Dim strZoom As String = GIS.IG88_Zoom
        GIS.IG88_Mode = "browse"
        ' Empty extent and view point together with zoom "0" make loadMap draw the full map. The
        ' area panel is hidden afterwards.
        GIS.IG88_Extent = ""
        GIS.IG88_XY = ""
        GIS.IG88_Zoom = "0"
        loadMap()
        GIS.IG88_Mode = strMode
        GIS.IG88_Zoom = strZoom
        panelArea.Visible = False
        Me.Cursor = theCursor
    End Sub
    Private Sub btnWest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWest.Click
        Dim strMode As String = GIS.IG88_Mode
        Dim strZoom As String = GIS.IG88_Zoom
        GIS.IG88_Mode = "browse"
        ' The centre moves by m_ZoomFactor tenths of the box width. With m_ZoomFactor 2 and a
        ' width of 600, x = 300 - 0.2 × 600 = 180.
        GIS.IG88_XY = (PB1.Width / 2 - (CDbl(m_ZoomFactor) / 10) * PB1.Width) & "+" & PB1.Height / 2
        GIS.IG88_Zoom = "0"
        loadMap()
        GIS.IG88_Mode = strMode
        GIS.IG88_Zoom = strZoom
    End Sub
    Private Sub btnEast_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEast.Click
        Dim strMode As String = GIS.IG88_Mode
        Dim strZoom As String = GIS.IG88_Zoom
        GIS.IG88_Mode = "browse"
        GIS.IG88_XY = (PB1.Width / 2 + (CDbl(m_ZoomFactor) / 10) * PB1.Width) & "+" & PB1.Height / 2
        GIS.IG88_Zoom = "0"
        loadMap()
        GIS.IG88_Mode = strMode
        GIS.IG88_Zoom = strZoom
    End Sub
    Private Sub btnNorth_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNorth.Click
        Dim strMode As String = GIS.IG88_Mode
        Dim strZoom As String = GIS.IG88_Zoom
        GIS.IG88_Mode = "browse"
        ' Screen y grows downward, so subtracting from the centre y moves the view north. South
        ' adds the same offset.
        GIS.IG88_XY = PB1.Width / 2 & "+" & (PB1.Height / 2 - (CDbl(m_ZoomFactor) / 10) * PB1.Height)
        GIS.IG88_Zoom = "0"
        loadMap()
        GIS.IG88_Mode = strMode
        GIS.IG88_Zoom = strZoom
    End Sub
    Private Sub btnSouth_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSouth.Click
        Dim strMode As String = GIS.IG88_Mode
        Dim strZoom As String = GIS.IG88_Zoom
        GIS.IG88_Mode = "browse"
        GIS.IG88_XY = PB1.Width / 2 & "+" & (PB1.Height / 2 + (CDbl(m_ZoomFactor) / 10) * PB1.Height)
        GIS.IG88_Zoom = "0"
        loadMap()
        GIS.IG88_Mode = strMode
        GIS.IG88_Zoom = strZoom
    End Sub
    Private Sub lstStreet_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstStreet.SelectedIndexChanged
        On Error GoTo L0
        If m_isInitializingMainfromList Then Exit Sub
        If m_isConfiguring Then Exit Sub
        ' g_isClickStreet stays true while the address list is rebuilt and is reset on every exit
        ' path below.
        g_isClickStreet = True
        Dim theCursor As Cursor
        theCursor = Me.Cursor
        Me.Cursor = Cursors.WaitCursor
        lstAddress.DataBindings.Clear()
        lstAddress.DataSource = Nothing
        lstAddress.Refresh()
        Dim rvDR As DataRowView = lstStreet.SelectedItem
        Dim i As Integer
        Dim varFieldpos As Integer = 0
        ' The street name is taken from the first column of the selected row. A blank or all-space
        ' name ends the handler without touching the database.
        Dim varFieldvalue As String = rvDR.Item(varFieldpos)
        Dim strStreet As String = varFieldvalue
        strStreet = strStreet.Trim(" "c)
        If strStreet = "" Then
            g_isClickStreet = False
            Me.Cursor = theCursor
            Exit Sub
        End If
        ' A leading "*" on the street field name selects the second branch, which reads addresses
        ' from the parcel layer's joined table instead of the layer's own dbf.
        If Not m_strStreetZoomStreetFieldName.StartsWith("*") Then
            Dim strLayer As String = readGis(g_ProjectPath & g_CurrentMapName & ".gis", "#LAY_" & m_strStreetZoomLayerName & "_DATA")
            ' The layer's data entry holds the table name after a "DATA " prefix, and that prefix
            ' is stripped here.
            strLayer = Replace(strLayer, "DATA ", "")
            On Error Resume Next
            Dim Adab As New Data.Odbc.OdbcDataAdapter
            Dim DS As New Data.DataSet
            Dim theDataPath As String = g_DataPath
            Dim conStr As String = "Provider=MSDASQL/SQLServer ODBC;Driver={Microsoft Visual FoxPro Driver};SourceType=DBF;SourceDB=" & theDataPath & ";InternetTimeout=300000;Transact Updates=False"
            'Tricking the ODBC layer into thinking that the visual foxpro dbf is sql server
            Dim SelStr As String = "select DISTINCT " & m_strStreetZoomAddressFieldName & " from " & strLayer & ".dbf WHERE " & m_strStreetZoomStreetFieldName & " = ?"
            Adab = New Data.Odbc.OdbcDataAdapter(SelStr, conStr)
            ' The street value is bound as an ODBC parameter for the "?" placeholder rather than
            ' spliced into the SQL text.
            Adab.SelectCommand.Parameters.Add(New Data.Odbc.OdbcParameter("street", strStreet))
            Adab.Fill(DS)
            m_lngAddressZoomIndex = -1
            ' The address column is matched by caption without regard to case. If several columns
            ' match, the last one wins; if none match, the index stays at -1.
            For i = 0 To DS.Tables(0).Columns.Count - 1
                If UCase(DS.Tables(0).Columns.Item(i).Caption) = UCase(m_strStreetZoomAddressFieldName) Then
                    m_lngAddressZoomIndex = i
                End If
            Next
            Dim varFieldposAddress As Integer
            If m_lngAddressZoomIndex < 0 Then
                lstAddress.Items.Add("Field Not Found")
            Else
                varFieldposAddress = CInt(m_lngAddressZoomIndex)
                lstAddress.DataSource = DS.Tables(0)
                lstAddress.DisplayMember = DS.Tables(0).Columns.Item(varFieldposAddress).ToString
            End If
            ' An empty result leaves a visible "NONE" entry instead of a blank list.
            If lstAddress.Items.Count < 1 Then
                lstAddress.Items.Add("NONE")
            End If
        Else
            Dim strFieldStreet As String = m_strStreetZoomStreetFieldName.Replace("*", "")
            Dim strFieldAddress As String = m_strStreetZoomAddressFieldName.Replace("*", "")
            ' The search clause is built as text, so single quotes are doubled: a street such as
            ' O'Brien becomes 'O''Brien'.
            Dim strSearch As String = strFieldStreet & " = '" & strStreet.Replace("'", "''") & "'"
            Dim strLayer As String = readGis(g_ProjectPath & g_CurrentMapName & ".gis", "#LAY_" & m_ParcelLayerName & "_JNFL")
            ' The first character of the join-file entry is dropped before the path is used.
            strLayer = strLayer.Remove(0, 1)
            ' A relative tables path is rebased onto the user application-data folder when
            ' g_UseUserDir is above zero, and onto the startup folder otherwise.
            If strLayer.StartsWith("..\Data\Tables\") Then
                If CDbl(g_UseUserDir) > 0 Then
                    strLayer = strLayer.Replace("..\Data\Tables\", Application.UserAppDataPath & "\Data\Tables\")
                Else
                    strLayer = strLayer.Replace("..\Data\Tables\", Application.StartupPath & "\Data\Tables\")
                End If
            End If
            LoadListWithColumnUniquesFromClause(strLayer, strFieldAddress, lstAddress, strSearch)

        End If
        g_isClickStreet = False
        Me.Cursor = theCursor
        Exit Sub
L0:
        g_isClickStreet = False
        Me.Cursor = theCursor
    End Sub
    Private Sub PB1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PB1.MouseDown
        ' Presses are ignored while Timer3 runs or before a map has loaded.
        If Timer3.Enabled Then Return
        If Not m_isMapLoaded = True Then Exit Sub
        If g_IsDrawingMode Then
            g_isPrintFromPB1 = True
            'DRAWING STUFF   **************************
            Dim theBrush As Object
            Dim thePen As Object
            Select Case g_DrawMode
                Case "text"
                    ' The text box is placed so it stays inside PB1. With PB1 500 wide, a box 100
                    ' wide and a click at x 450, Left becomes 350. Near the bottom edge the box is
                    ' pushed up instead.
                    If e.X > PB1.Width - txtDrawingText.Width Then
                        txtDrawingText.Left = e.X - txtDrawingText.Width
                        txtDrawingText.Top = Math.Min(e.Y, PB1.Height - txtDrawingText.Height)
                    ElseIf e.Y > PB1.Height - txtDrawingText.Height Then
                        txtDrawingText.Left = e.X
                        txtDrawingText.Top = PB1.Height - txtDrawingText.Height
                    Else
                        txtDrawingText.Left = e.X
                        txtDrawingText.Top = e.Y
                    End If
                    txtDrawingText.Font = g_DrawingFont
                    txtDrawingText.Visible = True
                    txtDrawingText.Focus()
                    Exit Sub
                Case "point"
                    ' The rectangle is centred on the click, with g_DrawingPointSize as its width
                    ' and height.
                    Dim rect As New Rectangle(CInt(e.X - g_DrawingPointSize / 2), CInt(e.Y - g_DrawingPointSize / 2), g_DrawingPointSize, g_DrawingPointSize)
                    thePen = New Pen(g_DrawingColor)
                    theBrush = New SolidBrush(g_DrawingColor)
                    Dim bmTemp As Image = PB1.Image
                    ' The dot is drawn on a copy of the current image, and the copy replaces
                    ' PB1.Image. The previous image is kept in g_DrawingLastPic.
                    Dim bm As New Bitmap(bmTemp)
                    g_DrawingLastPic = PB1.Image
                    g_DrawingLastBitmap += 1
                    ' g_DrawingLastBitmap cycles through 1 to 14: after 14 it wraps back to 1.
                    If g_DrawingLastBitmap > 14 Then
                        g_DrawingLastBitmap = 1
                    End If
                    Dim gr As Graphics = Graphics.FromImage(bm)
                    gr.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
                    gr.FillEllipse(CType(theBrush, Brush), rect)
                    gr.Dispose()
                    CType(thePen, Pen).Dispose()
                    CType(theBrush, Brush).Dispose()
                    PB1.Image = bm
                    Exit Sub
                Case "line"
                    ' A line drag reuses the measure machinery: the previous points are passed to
                    ' DrawLineFirstTime, and the new start point is recorded for later mouse
                    ' events.
                    DrawLineFirstTime(m_LastPoint1, m_LastPoint2)
                    m_isMeasureHaveMouse = True
                    m_Point1.X = (e.X)
                    m_Point1.Y = (e.Y)
                    PB1.Refresh()
                    Exit Sub
                Case "brush"
                    g_DrawingLastPic = PB1.Image
                    g_DrawingLastBitmap += 1
                    If g_DrawingLastBitmap > 14 Then
                        g_DrawingLastBitmap = 1
                    End If
                    ' A brush stroke only snapshots the image and raises the drag flag here; no
                    ' paint is applied on the press itself.
                    m_isMeasureHaveMouse = True
                    Exit Sub
            End Select
            'END OF DRAWING STUFF ******************
        Else
            ' These tool checks are separate Ifs, not a chain. Since the tool buttons set one flag
            ' at a time, normally only one of them runs.
            If m_isHandPan Then
                m_Point3.X = (e.X)
                m_Point3.Y = (e.Y)
                m_HandPanHaveMouse = True
            End If
            If m_isZoomBox Then
                ' They start to draw a box 
                bHaveMouse = True
                ptOriginal.X = e.X
                ptOriginal.Y = e.Y
                ' ptLast is set to -1,-1 for the new box, so it holds no corner from an earlier
                ' drag.
                ptLast.X = -1
                ptLast.Y = -1
            End If
            If m_isMeasure Then
                g_isPrintFromPB1 = True
                DrawLineFirstTime(m_LastPoint1, m_LastPoint2)
                m_isMeasureHaveMouse = True
                m_Point1.X = (e.X)
                m_Point1.Y = (e.Y)
                PB1.Refresh()
            End If
        End If
    End Sub

End Class
