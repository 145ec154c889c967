' Loads the map picked in comboOpenMap into the form. It resets selection and tool state, resolves
' the project and data folders, writes a field-list HTML template for each data-folder DBF that
' lacks one, and rewrites the map's encrypted .gis file so it carries the current map name. The
' .gis file is then converted to a .map file in the temp folder and loaded through GIS. It is read
' key by key with readGis to build the layer list, units, image format, background colour, legend
' markers and layer on/off state, and loadMap draws the map twice along the way. Last, the search
' settings are read and the street, parcel and owner lists are filled from DBF tables over ODBC,
' with results kept in shared g_ and m_ fields. Under Option Compare Text every = and Select Case
' string test here ignores case, so a lowercased "none" still equals "NONE".
Option Compare Text

Imports System.Data.OleDb
Imports System.IO
Imports GarvoTo.modPublic
Imports GarvoTo.modEncrypt
Imports ADODB
Imports VB = Microsoft.VisualBasic
Imports System.Math
Imports System.Text.RegularExpressions


Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ' --------------------------------------------------------------------------
    ' Handles the 'SelectedIndexChanged' event. The SelectedIndexChanged event
    ' is raised when the selected index changes on a list-selection Windows
    ' Form control, such as the List, the Combo box, or the Checked list box.
    ' --------------------------------------------------------------------------

    Private Sub comboOpenMap_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles comboOpenMap.SelectedIndexChanged

        Dim sDBF() As String
        Dim filenames() As String
        Dim sFiles() As String

        Dim i As Long
        Dim j As Integer
        Dim L As Integer
        ' p counts the .gis lines copied by the rewrite loop below and caps it; as a local Long it
        ' starts at 0 on every call.
        Dim p As Long

        Dim strDataPath As String
        Dim strLayer As String
        Dim strLayerToQuery As String
        Dim strLayerName As String
        Dim strLayerType As String
        Dim strGroup As String
        Dim numberOfGroups As Integer
        Dim colLayers As Collection
        Dim lngNumberOfLayers As Long
        Dim strJoinFile As String
        Dim strJoinFieldLayer As String
        Dim strJoinFieldLayerField As String
        Dim strLayerData As String
        Dim strImageColor As String
        Dim R As String
        Dim G As String
        Dim strRed As String
        Dim strBlue As String
        Dim lngCounter As Long
        Dim strOrigFile As String
        Dim strTmpFile As String
        Dim fsIn As FileStream
        Dim fsOut As FileStream
        Dim sr As StreamReader
        Dim sw As StreamWriter
        Dim sInput As String
        Dim sOutput As String
        Dim myShapeFileFolder As String

        Dim strFID As String
        Dim strSQL As String
        Dim currdir As String
        Dim strConnectionString As String
        Dim cnnstring As String
        Dim strFileName As String
        Dim lngFields As Integer
        Dim strFieldName As String

        Dim imageSize_DefaultLegendWithNoItems As System.Drawing.Image
        Dim imageSize_ScalebarCameraCombined As Bitmap
        Dim imageSize_ScalebarCameraCombined_graphicsHandle As Graphics
        Dim lngNumberOfAnnotationLayers As Integer
        Dim lngNumberOfAnnotationLayersForBMPHeight As Integer
        Dim imageSize_AnnoCheckLegend As System.Drawing.Image
        Dim imageSize_AnnoCheck As Bitmap
        Dim imageSize_AnnoCheck_graphicsHandle As Graphics
        Dim imageSize_AnnoCheckBufferImage As Bitmap
        Dim imageSize_AnnoCheckBufferImage_graphicsHandle As Graphics
        Dim strNextLayer As String
        Dim strNextLayerStatus As String
        Dim lngIndexLayerOn As Long
        Dim boolWeBeGIS As Boolean
        Dim strNextlayer_units As String
        Dim strImageExt As String
        Dim fileLEG As String
        Dim intNum As Integer
        Dim intColumnIndex As Integer
        Dim i1 As Integer
        Dim j1 As Integer

        Dim strLayerJN As String
        Dim strLayerPS As String
        Dim strLayerOS As String
        Dim strLayerDataSS As String
        Dim strLayerDataPS As String
        Dim strLayerDataOS As String

        ' The flag blocks re-entry while a map is loading, because the selections made below can
        ' raise this event again. Every exit after this point clears it.
        If comboOpenMap.SelectedItem = "" Then Exit Sub
        If m_isInitializingMainfromList = True Then Exit Sub

        ' Later in the method the flag is briefly cleared while layers are switched off, and then
        ' set again for the remaining steps.
        m_isInitializingMainfromList = True
        ' g_AllDone is set back to True only at the very end, after the zoom lists are filled;
        ' every early exit leaves it False.
        g_AllDone = False
        Dim oldCursor As Windows.Forms.Cursor
        oldCursor = Me.Cursor
        Me.Cursor = Cursors.WaitCursor

        ' The progress bar is shown only when the configure-map window is closed, but its range
        ' and start value are set either way.
        If g_isConfigureMapOpen = False Then
            ProgressBar1.Visible = True
        End If
        ProgressBar1.Minimum = 0
        ProgressBar1.Maximum = 100
        ProgressBar1.Value = SW_SHOWDEFAULT
        txtNotice.Text = " Loading map...   "
        txtNotice.Visible = True
        txtNotice.Refresh()

        ' Any selection, its geometry lists and buffer polygons belong to the previous map, so
        ' they are dropped before the new map is read.
        g_SELECTION_IDs = Nothing
        g_SELECTION_POINTS = Nothing
        g_SELECTION_LINES = Nothing
        g_SELECTION_POLYS = Nothing
        g_HaveBuffer = False
        g_CurrentSelectionType = SelectionTypes.NONE
        g_BufferPoly_FORM = Nothing
        g_BufferPoly_WORLD = Nothing

        ' A leading * marks a map kept in the network map folder. For an item "*Roads" the name
        ' becomes "Roads" and g_ProjectPath becomes g_strNetworkMapDir; any other item is read
        ' from g_LocalProjectPath. Every .gis path below is g_ProjectPath & g_CurrentMapName &
        ' ".gis".
        g_CurrentMapName = comboOpenMap.Text
        If Strings.Left(g_CurrentMapName, 1) = "*" Then
            g_ProjectPath = g_strNetworkMapDir
            g_CurrentMapName = g_CurrentMapName.Replace("*", "")
        Else
            g_ProjectPath = g_LocalProjectPath
        End If

        ClearSelection()

        ' The backup file recorded in m_strLastBackup is removed whenever a map is opened.
        If File.Exists(m_strLastBackup) Then
            File.Delete(m_strLastBackup)
        End If

        ProgressBar1.Value = 20

        'is the scalebar embedded?
        If readGis(g_ProjectPath & g_CurrentMapName & ".gis", "#INTER_SB_STATUS") = "STATUS EMBED" Then
            ' boolWeBeGIS is read only near the end, where it decides whether ToggleScalebar is
            ' called with 1 before the second loadMap.
            boolWeBeGIS = True
        End If

        '****************************************************************************************************
        'get shape location from gis file
        '****************************************************************************************************
        strDataPath = readGis(g_ProjectPath & g_CurrentMapName & ".gis", "#BEGIN_DATAPATH")
        ' The value arrives as SHAPEPATH followed by a quoted path; stripping the prefix and the
        ' single quotes turns "SHAPEPATH '..\Data'" into ..\Data.
        strDataPath = strDataPath.Replace("SHAPEPATH ", "")
        strDataPath = strDataPath.Trim("'"c)
        ' The relative ..\Data path resolves against the user's application data folder when
        ' g_UseUserDir is positive, and against the startup folder otherwise. Any other path is
        ' used as written, and g_DataPath always ends with a backslash.
        If strDataPath = "..\Data" Then
            If g_UseUserDir > 0 Then
                g_DataPath = Application.UserAppDataPath & "\Data" & "\"
            Else
                g_DataPath = Application.StartupPath & "\Data" & "\"
            End If
        Else
            g_DataPath = strDataPath & "\"
        End If

        ' Without the data folder none of the layers can be found, so the load stops here after
        ' restoring the cursor and notice and clearing the re-entry flag.
        If Directory.Exists(g_DataPath) = False Then
            MsgBox("Data directory for selected map cannot be found:" & vbNewLine & g_DataPath)
            Me.Cursor = Cursors.Default
            PB1.Cursor = Cursors.Default
            ProgressBar1.Visible = False
            txtNotice.Visible = False
            m_isInitializingMainfromList = False
            Exit Sub
        End If

        ' ToggleLegend is called with 1 here and with 0 just before the second loadMap, so the
        ' first map draw happens between the two calls.
        SetTranslateInfo()
        ToggleLegend(g_CurrentMapName, 1)

        'clean up the junk dbf file that is created
        strFileName = "uw875ght.dbf"
        ' A scratch copy under this fixed name may remain from an earlier run. It is deleted
        ' before the loop, before each copy and after the loop, so each DBF is read from a fresh
        ' copy.
        If File.Exists(g_TempPath & strFileName) Then
            File.Delete(g_TempPath & strFileName)
        End If

        'create a base html template for each dbf file in the data folder that has none
        sDBF = Directory.GetFiles(g_DataPath, "*.dbf")
        ' A template is written only for a DBF whose name has no space and which has no .html
        ' beside it. Each field becomes a "NAME: [NAME]" line: for parcels.dbf with fields PIN and
        ' OWNER the file holds a line with one space, then DATA FILE: parcels, PIN: [PIN] and
        ' OWNER: [OWNER].
        For lngCounter = 0 To sDBF.GetLength(0) - 1
            ' GetFiles returns full paths, so removing g_DataPath and the extension leaves the
            ' bare table name used to build the .html and .dbf paths.
            strFID = Replace(sDBF(lngCounter), g_DataPath, "")
            strFID = Replace(strFID, ".dbf", "")
            If InStr(strFID, " ") < 1 Then
                If Not File.Exists(g_DataPath & strFID & ".html") Then
                    If File.Exists(g_TempPath & strFileName) Then
                        File.Delete(g_TempPath & strFileName)
                    End If
                    ' The Jet query reads this copy in g_TempPath, not the DBF in the data folder.
                    File.Copy(g_DataPath & strFID & ".dbf", g_TempPath & strFileName)

                    'read in the copy of the dbf
                    Dim daTiDBF As New System.Data.Odbc.OdbcDataAdapter
                    Dim dsTiDBF As New System.Data.DataSet
                    currdir = g_TempPath
                    strConnectionString = "Provider=MSDASQL/SQLServer ODBC;Driver={Microsoft Visual FoxPro Driver};SourceType=DBF;SourceDB=" & currdir & _
                        ";InternetTimeout=300000;Transact Updates=False"
                    strSQL = "SELECT * FROM " & strFileName
                    Dim cnTiDBF As New ADODB.Connection
                    Dim rsTiDBF As New ADODB.Recordset
                    ' Jet's dBASE IV provider treats the folder as the database and the file name
                    ' in the SELECT as the table. The forward-only, read-only recordset is used
                    ' only for its field names; no rows are read.
                    cnTiDBF.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & g_TempPath & ";Extended Properties=DBASE IV")
                    rsTiDBF.Open(strSQL, cnTiDBF, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)

                    Dim tFieldWriter As System.IO.FileStream
                    Dim tFileWriter As StreamWriter
                    ' OpenWrite creates the file because the check above found it absent. Closing
                    ' the writer after the field loop flushes the text to disk.
                    tFieldWriter = IO.File.OpenWrite(g_DataPath & strFID & ".html")
                    tFileWriter = New StreamWriter(tFieldWriter)
                    tFileWriter.Write(" ") : tFileWriter.WriteLine()
                    tFileWriter.Write("DATA FILE: " & strFID) : tFileWriter.WriteLine()

                    For lngFields = 0 To rsTiDBF.Fields.Count - 1
                        strFieldName = rsTiDBF.Fields(lngFields).Name
                        tFileWriter.Write(strFieldName & ": [" & strFieldName & "]") : tFileWriter.WriteLine()
                    Next

                    dsTiDBF.Dispose()
                    daTiDBF.Dispose()
                    dsTiDBF = Nothing
                    daTiDBF = Nothing

                    rsTiDBF.Close()
                    cnTiDBF.Close()
                    cnTiDBF = Nothing
                    rsTiDBF = Nothing
                    tFileWriter.Close()
                End If
            End If
        Next
        ' Removes the scratch copy left by the last template written.
        If File.Exists(g_TempPath & strFileName) Then
            File.Delete(g_TempPath & strFileName)
        End If


        m_isFirstTimeThrough = True

        'init column (prev) form info
        Panel1.Visible = False
        Panel2.Visible = False
        Panel3.Visible = False
        Panel4.Visible = False
        Panel5.Visible = False
        Panel6.Visible = False

        'init display and measure event variables
        m_isHyper = False
        ' All tool modes are cleared so no zoom, pan, query or measure tool from the previous map
        ' stays active, and the stored measure points are reset to zero.
        m_isHandPan = False

        m_isZoomOut = False
        m_isQuery = False
        m_isPan = False
        m_isZoomBox = False
        m_isMeasure = False

        LMlastPoint1.X = 0
        LMlastPoint1.Y = 0
        LMlastPoint2.X = 0
        LMlastPoint2.Y = 0

        '****************************************************************************************************
        'read gis
        '****************************************************************************************************
        strOrigFile = g_ProjectPath & g_CurrentMapName & ".gis"
        ' Both files live in the project folder. A missing .gis file ends the load with the same
        ' state reset as the other early exits.
        strTmpFile = g_ProjectPath & g_CurrentMapName & "_tmp.gis"
        If Not File.Exists(strOrigFile) Then
            MsgBox(strOrigFile & " not found")
            Me.Cursor = oldCursor
            m_isInitializingMainfromList = False
            Me.Cursor = Cursors.Default
            PB1.Cursor = Cursors.Default
            ProgressBar1.Visible = False
            txtNotice.Visible = False
            Exit Sub
        End If
        ' OpenWrite does not truncate an existing file, so a leftover temp file is deleted first;
        ' otherwise its extra trailing bytes would survive the copy.
        If File.Exists(strTmpFile) Then
            File.Delete(strTmpFile)
        End If
        fsIn = File.OpenRead(strOrigFile)
        fsOut = File.OpenWrite(strTmpFile)
        sr = New StreamReader(fsIn)
        sw = New StreamWriter(fsOut)

        ProgressBar1.Value = SE_ERR_DDEBUSY

        'copy the gis to temp file, rewriting the encrypted map name
        Do While Not sInput = "#END_MAIN"
            ' Each raw line is decrypted only to recognise markers, and the raw encrypted text is
            ' what gets written, so other lines pass through unchanged. The loop test looks at the
            ' decrypted line, so copying ends with the #END_MAIN line itself.
            sOutput = sr.ReadLine()
            sInput = DeCrypt(sOutput, "skywalker")
            ' At the name marker the marker is written, then a freshly encrypted NAME line for
            ' g_CurrentMapName with the same key. The following original line is read but never
            ' written, so it is replaced: for map Roads the file gets the marker and an encrypted
            ' "NAME Roads".
            If sInput = "#BEGIN_NAME" Then
                sw.Write(sOutput) : sw.WriteLine()
                sOutput = Crypt("NAME " & g_CurrentMapName, "skywalker")
                sw.Write(sOutput) : sw.WriteLine()
                sOutput = sr.ReadLine
            Else
                sw.Write(sOutput) : sw.WriteLine()
            End If
            ' Past 500000 passes the loop stops with a message, which ends an input that never
            ' reaches #END_MAIN. The load then carries on, and the partial copy still replaces the
            ' original below.
            p += 1

            If p > 500000 Then
                MsgBox("500000 line limit reached")
                Me.Cursor = Cursors.Default
                PB1.Cursor = Cursors.Default
                ProgressBar1.Visible = False
                txtNotice.Visible = False
                Exit Do
            End If
        Loop
        ' Closing both the reader and the writer also closes their file streams, which must happen
        ' before the original can be deleted and the temp file moved into its place.
        sr.Close()
        sw.Close()

        'replace original gis file with the tmp file
        File.Delete(strOrigFile)
        File.Move(strTmpFile, strOrigFile)

        'CONVERT GIS TO MAP
        GIStoMAP(g_ProjectPath & g_CurrentMapName & ".gis", g_TempPath & g_CurrentMapName & ".map")

        'load the map
        GIS.IG88_Map = g_TempPath & g_CurrentMapName & ".map"
        ' The GIS object is pointed at the .map file that GIStoMAP just wrote to g_TempPath, set
        ' to browse mode with zoom 0, zoom size 2 and no extent or point, and loadMapfile is
        ' called last.
        GIS.IG88_Template = g_TempPath & "\map.html"
        GIS.IG88_Mode = "browse"
        GIS.IG88_Zoom = "0"
        GIS.IG88_ZoomSize = "2"
        GIS.IG88_Extent = ""
        GIS.IG88_XY = ""
        GIS.loadMapfile()

        ' The list is rebuilt from GIS.getLayers. lngNumberOfLayers starts at the count and drops
        ' by one each pass in both branches, so layers are visited from the last index down to 1:
        ' with three layers the order is 3, 2, 1.
        lstLayers.Items.Clear()
        lngNumberOfLayers = GIS.getLayers.Count
        For lngCounter = 1 To GIS.getLayers.Count
            strLayerName = CStr(GIS.getLayers(lngNumberOfLayers))
            strLayer = readGis(g_ProjectPath & g_CurrentMapName & ".gis", "#LAY_" & strLayerName & "_DATA")
            strLayer = strLayer.Replace("DATA ", "")
            ' The layer's DATA key, with its DATA prefix and quotes removed, gives the file name
            ' that is checked in the data folder.
            strLayerToQuery = strLayer.Trim("'"c)

            '-----------------------------------------------------------------------
            'make sure all layers in gis are in the data directory
            '-----------------------------------------------------------------------
            If g_DataPath = "..\Data\" Then
                If g_UseUserDir > 0 Then
                    g_DataPath = Application.UserAppDataPath & "\Data" & "\"
                Else
                    g_DataPath = Application.StartupPath & "\Data" & "\"
                End If
            Else
                ' myShapeFileFolder is assigned only in this branch, when g_DataPath is not the
                ' literal ..\Data\; the existence checks below look for layer files in it.
                myShapeFileFolder = g_DataPath
            End If

            ' A vector layer must have a .shp file, while a RASTER layer's DATA value is checked
            ' as a complete file name. Any missing file stops the whole load.
            strLayerType = readGis(g_ProjectPath & g_CurrentMapName & ".gis", "#LAY_" & strLayerName & "_TYPE")
            strLayerType = strLayerType.Replace("TYPE ", "")

            If strLayerType <> "RASTER" Then
                If Not File.Exists(myShapeFileFolder & strLayerToQuery & ".shp") Then
                    MsgBox("A layer is missing from the current data directory:" & vbNewLine & myShapeFileFolder & strLayerToQuery & ".shp")
                    Me.Cursor = Cursors.Default
                    PB1.Cursor = Cursors.Default
                    ProgressBar1.Visible = False
                    txtNotice.Visible = False
                    m_isInitializingMainfromList = False
                    Exit Sub
                End If
            Else
                If Not File.Exists(myShapeFileFolder & strLayerToQuery) Then
                    MsgBox("A layer is missing from the current data directory:" & vbNewLine & myShapeFileFolder & strLayerToQuery)
                    Me.Cursor = Cursors.Default
                    PB1.Cursor = Cursors.Default
                    ProgressBar1.Visible = False
                    txtNotice.Visible = False
                    m_isInitializingMainfromList = False
                    Exit Sub
                End If
            End If

            'add layer to listbox unless it is a selection or search layer; raster layers are listed by group
            If strLayerType <> "RASTER" Then
                ' These five names are never added to the list, so they do not appear among the
                ' layers the user can switch.
                If strLayerName <> "hiparcels" And strLayerName <> "selparcels" And strLayerName <> "PSearchA" And strLayerName <> "PSearchB" And strLayerName <> "PSearchC" Then
                    lstLayers.Items.Add(strLayerName)
                End If
                lngNumberOfLayers = lngNumberOfLayers - 1
            Else
                ' A raster layer is not listed itself. Its GROUP name is added once, and
                ' numberOfGroups counts each newly added group, which later sets how many camera
                ' markers the legend gets: two rasters in group Photos add one entry and count 1.
                strGroup = readGis(g_ProjectPath & g_CurrentMapName & ".gis", "#LAY_" & strLayerName & "_GROUP")
                strGroup = strGroup.Replace("GROUP ", "")
                strGroup = strGroup.Trim("'"c)
                If Not lstLayers.Items.Contains(strGroup) Then
                    lstLayers.Items.Add(strGroup)
                    numberOfGroups = numberOfGroups + 1
                End If
                lngNumberOfLayers = lngNumberOfLayers - 1
            End If
        Next

        ProgressBar1.Value = 40

        '****************************************************************************************************
        'reading map units
        '****************************************************************************************************
        m_strCurrentMapUnits = readGis(g_ProjectPath & g_CurrentMapName & ".gis", "#BEGIN_UNITS")
        ' Units are lowercased here and read again after the layers are selected, where the
        ' abbreviation is chosen.
        m_strCurrentMapUnits = LCase(Replace(m_strCurrentMapUnits, "UNITS ", ""))


        '****************************************************************************************************
        'reading map image to use for preview and printing
        '****************************************************************************************************
        m_strMapImageFormat = readGis(g_ProjectPath & g_CurrentMapName & ".gis", "#BEGIN_IMAGETYPE")
        m_strMapImageFormat = Replace(m_strMapImageFormat, "IMAGETYPE ", "")
        ' Known formats map to the file extensions used for map images. Any other value is kept as
        ' read, and strImageExt is later built from it.
        Select Case m_strMapImageFormat
            Case "GIF"
                m_strMapImageFormat = "gif"
            Case "JPEG"
                m_strMapImageFormat = "jpg"
            Case "PNG"
                m_strMapImageFormat = "png"
        End Select

        ProgressBar1.Value = 50

        'Read Background color
        '---------------------
        strImageColor = readGis(g_ProjectPath & g_CurrentMapName & ".gis", "#BEGIN_BACKCOLOR")
        strImageColor = Replace(strImageColor, "IMAGECOLOR ", "")

        ' IMAGECOLOR holds three numbers split by single spaces. For "255 240 200", i1 is 4, so
        ' red is "255" and G is "240 200"; then j1 is 4, so blue is "200" and G is cut to "240".
        R = strImageColor
        i1 = InStr(R, " ")
        strRed = R.Substring(0, i1 - 1)
        G = R.Substring(i1, R.Length - i1)
        j1 = InStr(G, " ")
        strBlue = G.Substring(j1, G.Length - j1)

        G = G.Substring(0, j1 - 1)
        panelPB1.BackColor = Color.FromArgb(CInt(strRed), CInt(G), CInt(strBlue))

        'clean up legend bitmap
        If Not pbLegend.Image Is Nothing Then
            ' Bitmap.FromFile keeps its file open while the image lives, so the legend is disposed
            ' before the temp folder is emptied. pbLegend still holds the disposed image until a
            ' new one is assigned below.
            pbLegend.Image.Dispose()
        End If

        'clean up all map images in the tmp path
        filenames = Directory.GetFiles(g_TempPath, "*.*")
        ' Every file in g_TempPath is deleted, including the .map file that was passed to
        ' loadMapfile above, so the images found after the next loadMap come from this map only.
        For lngCounter = 0 To filenames.GetLength(0) - 1
            System.IO.File.Delete(filenames(lngCounter))
        Next

        'turn on all the layers in the lstLayers listbox
        For i = 0 To lstLayers.Items.Count - 1
            ' Every entry is selected in turn. The code below treats the selected items as the
            ' layers that are on, and deselects those the .gis file marks OFF.
            strNextLayer = lstLayers.Items(i)
            lstLayers.SelectedItem = strNextLayer
            strNextlayer_units = lstLayers.Items(i)
        Next

        ProgressBar1.Value = 60

        'reading map units
        m_strCurrentMapUnits = readGis(g_ProjectPath & g_CurrentMapName & ".gis", "#BEGIN_UNITS")
        m_strCurrentMapUnits = LCase(Replace(m_strCurrentMapUnits, "UNITS ", ""))
        ' UCase undoes the LCase above so the cases match as written. A unit not named here leaves
        ' the previous map's abbreviation in place, and DD gives an empty one.
        Select Case UCase(m_strCurrentMapUnits)
            Case "FEET"
                g_strCurrentMapUnits_ABRV = "ft"
            Case "INCHES"
                g_strCurrentMapUnits_ABRV = "in"
            Case "KILOMETERS"
                g_strCurrentMapUnits_ABRV = "km"
            Case "METERS"
                g_strCurrentMapUnits_ABRV = "m"
            Case "MILES"
                g_strCurrentMapUnits_ABRV = "mi"
            Case "DD"
                g_strCurrentMapUnits_ABRV = ""

        End Select

        ' The first loadMap runs after ToggleScalebar with 0 and ToggleLegend with 1, and its
        ' output supplies the legend image taken below.
        ToggleScalebar(g_CurrentMapName, 0)

        ' The selected names are copied into a new Collection and stored in myLayers right before
        ' the first loadMap call.
        colLayers = New Collection
        For i = 0 To lstLayers.SelectedItems.Count - 1
            colLayers.Add(lstLayers.SelectedItems(i))
        Next
        myLayers = colLayers

        loadMap()

        ProgressBar1.Value = 70

        ' Navigation, tool, export and print controls are enabled only once a map has loaded this
        ' far; the early exits above leave them as they were.
        btnZoomIn.Enabled = True
        btnZoomOut.Enabled = True
        btnWest.Enabled = True
        btnNorth.Enabled = True
        btnSouth.Enabled = True
        btnEast.Enabled = True
        btnZoomFull.Enabled = True
        btnRefresh.Enabled = True
        btnPreview.Enabled = True
        btnLyrSetMinScale.Enabled = True
        btnExport.Enabled = True
        btnPrint.Enabled = True
        btnToolZoomIn.Enabled = True
        btnToolZoomOut.Enabled = True
        btnToolHyper.Enabled = True
        btnToolMeasure.Enabled = True
        btnToolIdentify.Enabled = True
        btnHandPan.Enabled = True
        comboPlugins.Enabled = True
        btnPREV.Enabled = True
        btnNEXT.Enabled = True
        GroupPS.Enabled = True
        GroupOS.Enabled = True
        GroupSS.Enabled = True
        GroupBox8.Enabled = True


        'put legend image into pbLegend if one exists
        strImageExt = "." & m_strMapImageFormat
        ' The legend drawn by the first loadMap is found in the temp folder by a name containing
        ' the map name followed by leg, and is renamed to legend plus the extension. The folder
        ' was emptied above, so File.Move meets no older legend, and the Delete after it finds
        ' nothing left, which File.Delete allows.
        sFiles = Directory.GetFiles(g_TempPath, "*" & strImageExt)
        For lngCounter = 0 To sFiles.GetLength(0) - 1
            fileLEG = sFiles(lngCounter)
            fileLEG = Replace(fileLEG, strImageExt, "")
            If InStr(fileLEG, g_CurrentMapName & "leg") > 0 Then
                System.IO.File.Move(fileLEG & strImageExt, g_TempPath & "legend" & strImageExt)
                System.IO.File.Delete(fileLEG & strImageExt)
                Exit For
            End If
        Next

        If System.IO.File.Exists(g_TempPath & "legend" & strImageExt) Then
            pbLegend.Image = Bitmap.FromFile(Replace(g_TempPath & "legend" & strImageExt, "\", "/"))
        Else
            ' The old legend was disposed above, so with no new one the legend starts blank for the
            ' steps below to draw on.
            pbLegend.Image = New Bitmap(1, 1)
        End If

        ProgressBar1.Value = 80

        '****************************************************************************************************
        'add CAMERA symbol to legend ?
        '****************************************************************************************************
        'does the gis have any groups ?
        If numberOfGroups > 0 Then
            ' Each raster group adds a 15-pixel strip at the bottom of the legend, with the camera
            ' icon at x 5. For a 200-pixel legend and two groups the new bitmap is 230 high, with
            ' icons at y 215 and 200. The old image is drawn into the new one before it is
            ' disposed.
            imageSize_DefaultLegendWithNoItems = pbLegend.Image

            imageSize_ScalebarCameraCombined = New Bitmap(imageSize_DefaultLegendWithNoItems.Width, imageSize_DefaultLegendWithNoItems.Height + (numberOfGroups * 15))
            imageSize_ScalebarCameraCombined_graphicsHandle = Graphics.FromImage(imageSize_ScalebarCameraCombined)
            imageSize_ScalebarCameraCombined_graphicsHandle.DrawImage(imageSize_DefaultLegendWithNoItems, 0, 0)

            For j = 1 To numberOfGroups
                imageSize_ScalebarCameraCombined_graphicsHandle.DrawImage(pbCamera.Image, 5, imageSize_ScalebarCameraCombined.Height - (j * 15))
            Next j

            pbLegend.Image.Dispose()
            pbLegend.Image = imageSize_ScalebarCameraCombined
            pbLegend.Refresh()
        End If

        'does the gis have any layers? (annotation)
        lngNumberOfAnnotationLayersForBMPHeight = 3
        ' The constant 3 makes this block always run. The legend grows by 15 pixels per ANNOTATION
        ' layer, and a brown A marker, on a bitmap the size of the camera icon, is drawn at x 5
        ' and y L*15+5, where L is the layer's index in lstLayers: the third entry gets y 35.
        If lngNumberOfAnnotationLayersForBMPHeight > 0 Then

            'counts how many anno layers are there in the gis
            For L = 0 To lstLayers.Items.Count - 1
                If readGis(g_ProjectPath & g_CurrentMapName & ".gis", "#LAY_" & lstLayers.Items(L) & "_TYPE") = "TYPE ANNOTATION" Then
                    lngNumberOfAnnotationLayers = lngNumberOfAnnotationLayers + 1
                End If
            Next

            imageSize_AnnoCheckLegend = pbLegend.Image

            imageSize_AnnoCheckBufferImage = New Bitmap(imageSize_AnnoCheckLegend.Width, imageSize_AnnoCheckLegend.Height + (lngNumberOfAnnotationLayers * 15))
            imageSize_AnnoCheckBufferImage_graphicsHandle = Graphics.FromImage(imageSize_AnnoCheckBufferImage)
            imageSize_AnnoCheckBufferImage_graphicsHandle.DrawImage(imageSize_AnnoCheckLegend, 0, 0)

            'marker image for annotation layers
            imageSize_AnnoCheck = New Bitmap(pbCamera.Image.Width, pbCamera.Image.Height)
            imageSize_AnnoCheck_graphicsHandle = Graphics.FromImage(imageSize_AnnoCheck)
            imageSize_AnnoCheck_graphicsHandle.DrawString("A", lblXY.Font, Brushes.Brown, 0, 0)

            'loop through the annotation layers in gis and draw the marker to the legend
            '---------------------------------------------------------
            For L = 0 To lstLayers.Items.Count - 1
                If readGis(g_ProjectPath & g_CurrentMapName & ".gis", "#LAY_" & lstLayers.Items(L) & "_TYPE") = "TYPE ANNOTATION" Then
                    imageSize_AnnoCheckBufferImage_graphicsHandle.DrawImage(imageSize_AnnoCheck, 5, (L * 15) + 5)
                End If
            Next
            ' Even with no annotation layers the legend is replaced by a same-size copy, and the
            ' previous image is disposed.
            pbLegend.Image.Dispose()
            pbLegend.Image = imageSize_AnnoCheckBufferImage
            pbLegend.Refresh()
        End If

        'make locus map screen tip
        m_bmpFirstLocus = New Bitmap(PB1.Image, pbLocus.Width, pbLocus.Height)
        ' The locus thumbnail is the current map image scaled to pbLocus. It is made here and
        ' again after layers are switched off, and m_imageFirstLocus keeps a reference to it.
        pbLocus.Image = m_bmpFirstLocus
        m_imageFirstLocus = pbLocus.Image

        ParseOriginalExtent()

        lstboxAllExtents.Items.Clear()

        'If our legend is bigger than the available space in the panel, then show the scrollbar
        If pbLegend.Image.Height < Panel7.Height Then
            ' A legend shorter than Panel7 needs no scrolling, so the list and legend move back to
            ' the top; otherwise only the scrollbar is shown and their positions stay as they
            ' were.
            VScrollBar1.Visible = False
            lstLayers.Top = 0
            pbLegend.Top = -3
        Else
            VScrollBar1.Visible = True
        End If

        ProgressBar1.Value = 90

        'find the last layer that is turned off in gis
        For i = 0 To lstLayers.Items.Count - 1
            ' lngIndexLayerOn ends as the index of the last layer whose STATUS is OFF, or 0 when
            ' none is. The second pass clears the re-entry flag on reaching that index: with OFF
            ' at 1 and 4, index 1 is deselected with the flag set and index 4 with it cleared. If
            ' no layer is OFF, the flag is cleared at index 0 and nothing is deselected.
            strNextLayerStatus = readGis(g_ProjectPath & g_CurrentMapName & ".gis", "#LAY_" & lstLayers.Items(i) & "_STATUS")
            If strNextLayerStatus = "STATUS OFF" Then
                lngIndexLayerOn = i
            End If
        Next
        For i = 0 To lstLayers.Items.Count - 1
            If i = lngIndexLayerOn Then
                m_isInitializingMainfromList = False
            End If
            strNextLayerStatus = readGis(g_ProjectPath & g_CurrentMapName & ".gis", "#LAY_" & lstLayers.Items(i) & "_STATUS")
            If strNextLayerStatus = "STATUS OFF" Then
                lstLayers.SetSelected(i, False)
            End If
        Next

        ' A last list item named AerialPhoto takes its state from #PHOTOSTATUS, not from a layer
        ' STATUS key. A new map has no layers yet.
        If lstLayers.Items.Count > 0 AndAlso lstLayers.Items(lstLayers.Items.Count - 1) = "AerialPhoto" Then
            strNextLayerStatus = readGis(g_ProjectPath & g_CurrentMapName & ".gis", "#PHOTOSTATUS")
            If strNextLayerStatus = "#PHOTO OFF" Then
                lstLayers.SetSelected(lstLayers.Items.Count - 1, False)
            End If
        End If

        ' The flag is raised again, so the remaining steps run with it set, as before the
        ' deselection pass.
        m_isInitializingMainfromList = True
        m_bmpFirstLocus = New Bitmap(PB1.Image, pbLocus.Width, pbLocus.Height)
        pbLocus.Image = m_bmpFirstLocus
        m_imageFirstLocus = pbLocus.Image


        '****************************************************************************************************
        'turning on legend
        '****************************************************************************************************
        If boolWeBeGIS Then
            ' The scalebar is toggled with 1 only for maps whose #INTER_SB_STATUS is STATUS EMBED,
            ' while the legend is toggled with 0 in every case before the second map draw.
            ToggleScalebar(g_CurrentMapName, 1)
        End If
        ToggleLegend(g_CurrentMapName, 0)

        loadMap()

        '****************************************************************************************************
        'setup hyperlink windows
        '****************************************************************************************************
        m_strHyperlinkLayer = readGis(g_ProjectPath & g_CurrentMapName & ".gis", "#BROW_HYP_LAY")
        ' The hyperlink layer and field come from #BROW_ keys with every # removed; the zoom-list
        ' keys below get the same clean-up.
        m_strHyperlinkLayer = Replace(m_strHyperlinkLayer, "#", "")
        m_strHyperlinkField = readGis(g_ProjectPath & g_CurrentMapName & ".gis", "#BROW_HYP_FLD")
        m_strHyperlinkField = Replace(m_strHyperlinkField, "#", "")

        ' With the configure-map window open and no zoom-list refresh requested, the load stops
        ' here, after the map and legend, leaving the zoom lists unloaded and g_AllDone False.
        If g_isConfigureMapOpen = True Then
            If g_isRefreshZoomLists = False Then
                Me.Cursor = oldCursor
                m_isInitializingMainfromList = False
                Me.Cursor = Cursors.Default
                PB1.Cursor = Cursors.Default
                ProgressBar1.Visible = False
                txtNotice.Visible = False
                Exit Sub
            End If
        End If

        ProgressBar1.Value = 100
        ProgressBar1.Maximum = 100

        '****************************************************************************************************
        'setting up dropdown lists
        '****************************************************************************************************
        DG_ZOOM.DataBindings.Clear()
        ' The grid and all zoom lists are unbound first, so no rows from the previous map remain,
        ' whatever the lookups below manage to load.
        DG_ZOOM.DataSource = Nothing
        DG_ZOOM.Refresh()

        lstStreet.DataBindings.Clear()
        lstAddress.DataBindings.Clear()
        lstZoom2.DataBindings.Clear()
        lstZoom4.DataBindings.Clear()

        lstStreet.DataSource = Nothing
        lstAddress.DataSource = Nothing
        lstZoom2.DataSource = Nothing
        lstZoom4.DataSource = Nothing

        lstStreet.Refresh()
        lstAddress.Refresh()
        lstZoom2.Refresh()
        lstZoom4.Refresh()

        m_strDisplayText1 = readGis(g_ProjectPath & g_CurrentMapName & ".gis", "#BROW_LZ_TXT1")
        m_strDisplayText1 = Replace(m_strDisplayText1, "#", "")
        m_strDisplayText2 = readGis(g_ProjectPath & g_CurrentMapName & ".gis", "#BROW_LZ_TXT2")
        m_strDisplayText2 = Replace(m_strDisplayText2, "#", "")
        m_strDisplayText3 = readGis(g_ProjectPath & g_CurrentMapName & ".gis", "#BROW_RZ_TXT")
        m_strDisplayText3 = Replace(m_strDisplayText3, "#", "")
        m_strDisplayText4 = readGis(g_ProjectPath & g_CurrentMapName & ".gis", "#BROW_RZ2_TXT")
        m_strDisplayText4 = Replace(m_strDisplayText4, "#", "")

        m_strStreetZoomLayerName = readGis(g_ProjectPath & g_CurrentMapName & ".gis", "#BROW_LZ_LAY")
        m_strStreetZoomLayerName = Replace(m_strStreetZoomLayerName, "#", "")
        m_strStreetZoomStreetFieldName = readGis(g_ProjectPath & g_CurrentMapName & ".gis", "#BROW_LZ_FLD1")
        ' Field names are lowercased as they are read; layer names are lowercased only further
        ' down.
        m_strStreetZoomStreetFieldName = LCase(Replace(m_strStreetZoomStreetFieldName, "#", ""))
        m_strStreetZoomAddressFieldName = readGis(g_ProjectPath & g_CurrentMapName & ".gis", "#BROW_LZ_FLD2")
        m_strStreetZoomAddressFieldName = LCase(Replace(m_strStreetZoomAddressFieldName, "#", ""))

        m_strZoomLayerName = readGis(g_ProjectPath & g_CurrentMapName & ".gis", "#BROW_RZ_LAY")
        m_strZoomLayerName = Replace(m_strZoomLayerName, "#", "")
        m_strZoomFieldName = readGis(g_ProjectPath & g_CurrentMapName & ".gis", "#BROW_RZ_FLD")
        m_strZoomFieldName = LCase(Replace(m_strZoomFieldName, "#", ""))


        m_strLeftZoomType = readGis(g_ProjectPath & g_CurrentMapName & ".gis", "#BROW_LZTP_LAY")
        m_strLeftZoomType = Replace(m_strLeftZoomType, "#", "")

        m_strZoomLayerName3 = readGis(g_ProjectPath & g_CurrentMapName & ".gis", "#BROW_LZ3_LAY")
        m_strZoomLayerName3 = Replace(m_strZoomLayerName3, "#", "")
        m_strZoomFieldName3 = readGis(g_ProjectPath & g_CurrentMapName & ".gis", "#BROW_LZ3_FLD")
        m_strZoomFieldName3 = LCase(Replace(m_strZoomFieldName3, "#", ""))

        m_strZoomLayerName4 = readGis(g_ProjectPath & g_CurrentMapName & ".gis", "#BROW_RZ2_LAY")
        m_strZoomLayerName4 = Replace(m_strZoomLayerName4, "#", "")
        m_strZoomFieldName4 = readGis(g_ProjectPath & g_CurrentMapName & ".gis", "#BROW_RZ2_FLD")
        m_strZoomFieldName4 = LCase(Replace(m_strZoomFieldName4, "#", ""))

        ' m_ParcelLayerName keeps the street zoom layer name in its original case. Its JNFLD, JNFL
        ' and JNFLFLD keys give the join field and the join table used by the star-prefixed lists.
        m_ParcelLayerName = m_strStreetZoomLayerName

        ' strLayerJN, strLayerPS and strLayerOS copy the layer names before lowercasing because
        ' they are matched against lstLayers entries, and Items.Contains compares strings with
        ' case. With left zoom type MULTI the street lookups test the street zoom layer, otherwise
        ' layer 3.
        If m_strLeftZoomType = "MULTI" Then
            strLayerJN = m_strStreetZoomLayerName
        Else
            strLayerJN = m_strZoomLayerName3
        End If
        strLayerPS = m_strZoomLayerName
        strLayerOS = m_strZoomLayerName4

        m_strStreetZoomLayerName = LCase(m_strStreetZoomLayerName)
        m_strZoomLayerName = LCase(m_strZoomLayerName)
        m_strZoomLayerName3 = LCase(m_strZoomLayerName3)
        m_strZoomLayerName4 = LCase(m_strZoomLayerName4)

        ' The loading notice is shown unless all three layer names are NONE; with Option Compare
        ' Text the lowercased names still match NONE.
        If Not (m_strStreetZoomLayerName = "NONE" And m_strZoomLayerName = "NONE" And m_strZoomLayerName4 = "NONE") Then
            ProgressBar1.Visible = True
            ProgressBar1.Refresh()

            txtNotice.Text = " Loading zoom lists...    "
            txtNotice.Visible = True
            txtNotice.Refresh()
            ProgressBar1.Value = SW_SHOWDEFAULT
        End If

        ' From here to the end, a statement that fails is skipped and the next one runs, so a
        ' missing key, table or column leaves the variable or list as it was instead of stopping
        ' the load.
        On Error Resume Next
        strJoinFieldLayer = readGis(g_ProjectPath & g_CurrentMapName & ".gis", "#LAY_" & m_ParcelLayerName & "_JNFLD")
        ' Remove(0, 1) drops the first character of each join value. On an empty value it fails,
        ' and under Resume Next the value stays as read.
        strJoinFieldLayer = strJoinFieldLayer.Remove(0, 1)

        strJoinFile = readGis(g_ProjectPath & g_CurrentMapName & ".gis", "#LAY_" & m_ParcelLayerName & "_JNFL")
        strJoinFile = strJoinFile.Remove(0, 1)
        ' A join table under ..\Data\Tables\ resolves to the same base folder rule as the data
        ' folder, except that any nonzero g_UseUserDir selects the user folder here.
        If strJoinFile.StartsWith("..\Data\Tables\") = True Then
            If g_UseUserDir Then
                strJoinFile = strJoinFile.Replace("..\Data\Tables\", (Application.UserAppDataPath & "\Data\Tables\"))
            Else
                strJoinFile = strJoinFile.Replace("..\Data\Tables\", (Application.StartupPath & "\Data\Tables\"))
            End If
        End If

        strJoinFieldLayerField = readGis(g_ProjectPath & g_CurrentMapName & ".gis", "#LAY_" & m_ParcelLayerName & "_JNFLFLD")
        strJoinFieldLayerField = strJoinFieldLayerField.Remove(0, 1)

        ' Each list builds its query from its own layer's DATA file name with the DATA prefix
        ' removed.
        strLayerDataSS = readGis(g_ProjectPath & g_CurrentMapName & ".gis", "#LAY_" & m_strStreetZoomLayerName & "_DATA")
        strLayerDataSS = Replace(strLayerDataSS, "DATA ", "")
        strLayerDataPS = readGis(g_ProjectPath & g_CurrentMapName & ".gis", "#LAY_" & m_strZoomLayerName & "_DATA")
        strLayerDataPS = Replace(strLayerDataPS, "DATA ", "")
        strLayerData = readGis(g_ProjectPath & g_CurrentMapName & ".gis", "#LAY_" & m_strZoomLayerName & "_DATA")
        strLayerData = Replace(strLayerData, "DATA ", "")
        strLayerDataOS = readGis(g_ProjectPath & g_CurrentMapName & ".gis", "#LAY_" & m_strZoomLayerName4 & "_DATA")
        strLayerDataOS = Replace(strLayerDataOS, "DATA ", "")

        ProgressBar1.Value = 34

        'used to look up linked street layer's fid
        If m_strStreetZoomLayerName <> "NONE" Then
            ' DG_ZOOM receives every row of the street layer's table, and m_lngTotalRows is the
            ' last row index, count minus 1. When g_TooManyRecordsToSearchListsOnEachCharClick is
            ' at or below that index the flag is set: with a limit of 5000, a table of 5001 rows
            ' sets it. This method never clears the flag.
            If lstLayers.Items.Contains(strLayerJN) Then
                '--------------------------------------------------------------------
                'connect to dbase
                Dim daStLayerfid As New System.Data.Odbc.OdbcDataAdapter
                Dim dsStLayerfid As New System.Data.DataSet
                currdir = g_DataPath
                strConnectionString = "Provider=MSDASQL/SQLServer ODBC;Driver={Microsoft Visual FoxPro Driver};SourceType=DBF;SourceDB=" & currdir & _
                    ";InternetTimeout=300000;Transact Updates=False"
                strSQL = "select * from " & strLayerDataSS & ".dbf"
                daStLayerfid = New System.Data.Odbc.OdbcDataAdapter(strSQL, strConnectionString)
                daStLayerfid.Fill(dsStLayerfid)
                DG_ZOOM.DataSource = dsStLayerfid
                m_lngTotalRows = dsStLayerfid.Tables(0).Rows.Count - 1
                'Performance enhancement: if too many records to search on each keypress, turn off real time search and force user to click the GO!
                If g_TooManyRecordsToSearchListsOnEachCharClick <= m_lngTotalRows Then g_isTooManyRecordsToSearchListsOnEachCharClick = True
                DG_ZOOM.Expand(-1)
                ' Fill names the first table Table, which is the name NavigateTo is given.
                DG_ZOOM.NavigateTo(0, "Table")


                ' Each setting is matched to a column of the street table by caption, ignoring
                ' case. The last matching column wins, and an index with no match keeps its
                ' previous value; the parcel and owner indexes are also looked up against this
                ' street table.
                For intNum = 0 To dsStLayerfid.Tables(0).Columns.Count - 1
                    If UCase(dsStLayerfid.Tables(0).Columns.Item(intNum).Caption.ToString) = UCase(strJoinFieldLayer) Then
                        g_intJFindex = intNum
                    End If
                    If UCase(dsStLayerfid.Tables(0).Columns.Item(intNum).Caption.ToString) = UCase(m_strStreetZoomStreetFieldName) Then
                        g_intLZindex_1 = intNum
                    End If
                    If UCase(dsStLayerfid.Tables(0).Columns.Item(intNum).Caption.ToString) = UCase(m_strStreetZoomAddressFieldName) Then
                        g_intLZindex_2 = intNum
                    End If
                    If UCase(dsStLayerfid.Tables(0).Columns.Item(intNum).Caption.ToString) = UCase(m_strZoomFieldName) Then
                        g_intRZindex_1 = intNum
                    End If
                    If UCase(dsStLayerfid.Tables(0).Columns.Item(intNum).Caption.ToString) = UCase(m_strZoomFieldName4) Then
                        g_intRZindex_4 = intNum
                    End If
                Next
            End If
        End If

        ' The lists are hidden while they are filled, and each search block below shows its own
        ' controls again when that search is enabled. Sorting stays off until all three lists are
        ' loaded.
        lstStreet.Visible = True
        lstAddress.Visible = True
        lblZoomAddress.Visible = True

        lstStreet.Visible = False
        lstAddress.Visible = False
        lstZoom2.Visible = False
        lstZoom4.Visible = False

        lstStreet.Sorted = False
        lstZoom2.Sorted = False
        lstZoom4.Sorted = False

        ProgressBar1.Value = 46

        '****************************************************************************************************
        'street search
        '****************************************************************************************************
        If g_isStreetList > 0 Then


            ' An enabled street search hides GroupSS and shows the search box and lists; a
            ' disabled one does the opposite. A layer of NONE, or one absent from lstLayers,
            ' leaves the street list empty.
            GroupSS.Visible = False
            'if the street zoom layer is "None", then don't load that info into the street dropdown
            If m_strStreetZoomLayerName <> "NONE" Then
                If lstLayers.Items.Contains(strLayerJN) Then
                    ' A field name starting with * is read from the parcel layer's join table
                    ' through LoadListWithColumnUniques, with the star removed. Otherwise the
                    ' field's distinct values come from the layer's own DBF over the Visual FoxPro
                    ' ODBC driver.
                    If Not m_strStreetZoomStreetFieldName.StartsWith("*") Then
                        Dim daStreet As New System.Data.Odbc.OdbcDataAdapter
                        Dim dsStreet As New System.Data.DataSet
                        currdir = g_DataPath
                        cnnstring = "Provider=MSDASQL/SQLServer ODBC;Driver={Microsoft Visual FoxPro Driver};SourceType=DBF;SourceDB=" & currdir & _
                            ";InternetTimeout=300000;Transact Updates=False"
                        strSQL = "select DISTINCT " & m_strStreetZoomStreetFieldName & " from " & strLayerDataSS & ".dbf"
                        daStreet = New System.Data.Odbc.OdbcDataAdapter(strSQL, cnnstring)
                        daStreet.Fill(dsStreet)
                        ' The index starts at -1 and takes the result column whose caption matches
                        ' the field, ignoring case. With no match the list gets a single Field Not
                        ' Found entry; otherwise it is bound to the table.
                        m_lngStreetZoomIndex = -1
                        For intNum = 0 To dsStreet.Tables(0).Columns.Count - 1
                            If UCase(dsStreet.Tables(0).Columns.Item(intNum).Caption) = UCase(m_strStreetZoomStreetFieldName) Then
                                m_lngStreetZoomIndex = intNum
                            End If
                        Next

                        If m_lngStreetZoomIndex < 0 Then
                            lstStreet.Items.Add("Field Not Found")
                        Else
                            intColumnIndex = CInt(m_lngStreetZoomIndex)
                            lstStreet.DataSource = dsStreet.Tables(0)
                            ' DisplayMember takes the column's name, so each row of the bound
                            ' table shows that column's value.
                            lstStreet.DisplayMember = dsStreet.Tables(0).Columns(intColumnIndex).ToString
                        End If

                        daStreet = Nothing
                        dsStreet = Nothing
                    Else
                        Dim strFields As String

                        strFields = m_strStreetZoomStreetFieldName.Replace("*", "")

                        LoadListWithColumnUniques(strJoinFile, strFields, lstStreet)

                    End If
                Else
                    lstStreet.Items.Clear()
                End If
            Else
                lstStreet.Items.Clear()
            End If

            txtSearchStreet.Visible = True
            lstStreet.Visible = True
            lstAddress.Visible = True
            lblZoomL.Visible = True
            lblZoomAddress.Visible = True
        Else
            GroupSS.Visible = True
            txtSearchStreet.Visible = False
            lstStreet.Visible = False
            lstAddress.Visible = False
            lblZoomL.Visible = False
            lblZoomAddress.Visible = False
        End If
        lblSS.Text = "Street Search:"

        ProgressBar1.Value = SWP_SHOWWINDOW

        '****************************************************************************************************
        'parcel id search
        '****************************************************************************************************
        If g_isParcelIDList > 0 Then
            ' Parcel search repeats the street steps with m_strZoomLayerName, m_strZoomFieldName
            ' and strLayerDataPS, and fills lstZoom2; strLayerPS, in its original case, decides
            ' whether the layer is listed.
            GroupPS.Visible = False
            If m_strZoomLayerName <> "NONE" Then
                If lstLayers.Items.Contains(strLayerPS) Then
                    If Not m_strZoomFieldName.StartsWith("*") Then
                        Dim daZoom2 As New System.Data.Odbc.OdbcDataAdapter
                        Dim dsZoom2 As New System.Data.DataSet
                        currdir = g_DataPath
                        cnnstring = "Provider=MSDASQL/SQLServer ODBC;Driver={Microsoft Visual FoxPro Driver};SourceType=DBF;SourceDB=" & currdir & _
                            ";InternetTimeout=300000;Transact Updates=False"
                        strSQL = "select DISTINCT " & m_strZoomFieldName & " from " & strLayerDataPS & ".dbf"
                        daZoom2 = New System.Data.Odbc.OdbcDataAdapter(strSQL, cnnstring)
                        daZoom2.Fill(dsZoom2)
                        m_lngZoom2Index = -1
                        For intNum = 0 To dsZoom2.Tables(0).Columns.Count - 1
                            If UCase(dsZoom2.Tables(0).Columns.Item(intNum).Caption) = UCase(m_strZoomFieldName) Then
                                m_lngZoom2Index = intNum
                            End If
                        Next

                        ' m_lngZoom2Index stays -1 when no caption of the DISTINCT result matches
                        ' the field name, and the list then shows Field Not Found.
                        If m_lngZoom2Index < 0 Then
                            lstZoom2.Items.Add("Field Not Found")
                        Else
                            intColumnIndex = CInt(m_lngZoom2Index)
                            lstZoom2.DataSource = dsZoom2.Tables(0)
                            lstZoom2.DisplayMember = dsZoom2.Tables(0).Columns(intColumnIndex).ToString
                        End If

                        daZoom2 = Nothing
                        dsZoom2 = Nothing
                    Else
                        Dim strFields As String

                        strFields = m_strZoomFieldName.Replace("*", "")

                        ' As in the street list, the star form reads strJoinFile, the join table
                        ' of m_ParcelLayerName, not this layer's own data.
                        LoadListWithColumnUniques(strJoinFile, strFields, lstZoom2)

                    End If
                Else
                    lstZoom2.Items.Clear()
                End If
            Else
                lstZoom2.Items.Clear()
            End If

            txtSearchParcel.Visible = True
            lstZoom2.Visible = True
            lblZoomR.Visible = True
        Else
            GroupPS.Visible = True
            txtSearchParcel.Visible = False
            lstZoom2.Visible = False
            lblZoomR.Visible = False

        End If

        ProgressBar1.Value = 80


        '****************************************************************************************************
        'owner search
        '****************************************************************************************************
        If g_isOwnerList > 0 Then
            ' Owner search repeats the pattern with m_strZoomLayerName4, m_strZoomFieldName4 and
            ' strLayerDataOS, and fills lstZoom4; strLayerOS, in its original case, decides
            ' whether the layer is listed.
            GroupOS.Visible = False
            'if the owner zoom layer is "None", then don't load that info into the owner dropdown
            If m_strZoomLayerName4 <> "NONE" Then
                If lstLayers.Items.Contains(strLayerOS) Then
                    If Not m_strZoomFieldName4.StartsWith("*") Then
                        Dim daZoom4 As New System.Data.Odbc.OdbcDataAdapter
                        Dim dsZoom4 As New System.Data.DataSet
                        currdir = g_DataPath
                        cnnstring = "Provider=MSDASQL/SQLServer ODBC;Driver={Microsoft Visual FoxPro Driver};SourceType=DBF;SourceDB=" & currdir & _
                            ";InternetTimeout=300000;Transact Updates=False"
                        strSQL = "select DISTINCT " & m_strZoomFieldName4 & " from " & strLayerDataOS & ".dbf"
                        daZoom4 = New System.Data.Odbc.OdbcDataAdapter(strSQL, cnnstring)
                        daZoom4.Fill(dsZoom4)
                        m_lngZoom4Index = -1
                        For intNum = 0 To dsZoom4.Tables(0).Columns.Count - 1
                            If UCase(dsZoom4.Tables(0).Columns.Item(intNum).Caption) = UCase(m_strZoomFieldName4) Then
                                m_lngZoom4Index = intNum
                            End If
                        Next

                        If m_lngZoom4Index < 0 Then
                            lstZoom4.Items.Add("Field Not Found")
                        Else
                            intColumnIndex = CInt(m_lngZoom4Index)
                            lstZoom4.DataSource = dsZoom4.Tables(0)
                            lstZoom4.DisplayMember = dsZoom4.Tables(0).Columns(intColumnIndex).ToString
                        End If

                        daZoom4 = Nothing
                        dsZoom4 = Nothing
                    Else
                        Dim strFields As String

                        strFields = m_strZoomFieldName4.Replace("*", "")

                        ' The star form again reads from the parcel layer's join table, so all
                        ' three star-prefixed lists share strJoinFile.
                        LoadListWithColumnUniques(strJoinFile, strFields, lstZoom4)

                    End If
                Else
                    lstZoom4.Items.Clear()
                End If
            Else
                lstZoom4.Items.Clear()
            End If

            txtSearchOwner.Visible = True
            lstZoom4.Visible = True
            lblZoomR2.Visible = True
        Else
            GroupOS.Visible = True
            txtSearchOwner.Visible = False
            lstZoom4.Visible = False
            lblZoomR2.Visible = False

        End If

        ' Sorting is switched back on only after all three lists have been filled.
        lstStreet.Sorted = True
        lstZoom2.Sorted = True
        lstZoom4.Sorted = True

        ProgressBar1.Value = 94

        ProgressBar1.Value = 100

        ' Normal completion resets the cursors, clears the re-entry flag, moves focus to pbLocus
        ' and requests a generation-0 garbage collection. It also sets g_AllDone True, the only
        ' place in this method that does so.
        Me.Cursor = Cursors.Default
        PB1.Cursor = Cursors.Default
        m_isInitializingMainfromList = False
        pbLocus.Focus()
        System.GC.Collect(0)

        g_AllDone = True

        'close everything
        ProgressBar1.Visible = False
        txtNotice.Visible = False

        ' The load ends by running the zoom-in button's click handler, passing this form and the
        ' event's own arguments.
        btnToolZoomIn_Click(Me, e)

    End Sub

End Class
