' Lets the configuration form change the kiosk's look and its map projects, writing each change
' straight to disk. Choosing a background rewrites the whole encrypted configuration file from the
' form's m_ fields and modPublic globals. Editing a display text patches one value in the selected
' map's encrypted project file through a temporary copy. Deleting a map removes its project file
' and clears it from every list that shows it. Adding a layer inserts a generated layer block into
' the m_strGISTemp1 working copy and copies it over m_strGISMain. With Option Compare Text, every
' VB "=" and "<>" string comparison here ignores case, but .NET methods such as StartsWith do not.
Option Compare Text
Imports ADODB
Imports System.IO

Partial Public Class frmMapConfig2
    Inherits System.Windows.Forms.Form

    Private Sub C_comboFullScreenSelect_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C_comboFullScreenSelect.SelectedIndexChanged
        ' m_isInit is checked first so that filling the combos while the form loads does not
        ' reload the image and rewrite the configuration file.
        If (m_isInit) Then
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor
        ' The folder and type chosen here are used to build the image path and are then written
        ' into the configuration file as the sixth to eighth lines.
        m_strBackgroundDir = "Full\"
        m_strBackgroundType = "full"
        m_strBackground = C_comboFullScreenSelect.SelectedItem
        Me.callingForm.BackgroundImage = Image.FromFile(g_BackgroundPath & m_strBackgroundDir & m_strBackground)

        ' Building a new Bitmap at the calling form's width and height stretches the full-screen
        ' image to the form's current size before it replaces the unscaled one.
        Dim bm As New Bitmap(Me.callingForm.BackgroundImage, Me.callingForm.Width, Me.callingForm.Height)
        Me.callingForm.BackgroundImage = bm

        ' File.OpenWrite does not truncate an existing file, so deleting it first keeps bytes from
        ' a longer previous file from being left after the new content.
        If File.Exists(g_ConfigPath) Then File.Delete(g_ConfigPath)
        ' The file holds one Crypt-encoded value per line, all with the same key, and no labels,
        ' so a value is known only by its position; adding, removing or reordering a line shifts
        ' every later field.
        Dim fs As FileStream = File.OpenWrite(g_ConfigPath)
        Dim sw As New StreamWriter(fs)
        sw.Write(Crypt("x" & "C:\", "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt("x" & "Program Files\Synelia\MunicipalGIS", "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt("x" & "..", "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt("x" & "\Maps\", "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt("x" & "\Data\", "CONFIG_KEY"))
        sw.WriteLine()
        ' From here on, form fields and modPublic globals are encoded as they are, while the fixed
        ' path lines around them get an "x" prefix before encoding.
        sw.Write(Crypt(m_strBackgroundDir, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strBackground, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strBackgroundType, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strBackgroundColor, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strDefaultMap, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strBrowserTitle, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strStreetZoomLayerName, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strStreetZoomStreetFieldName, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strStreetZoomAddressFieldName, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strZoomLayerName, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strZoomFieldName, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt("x" & "\Utilities\bin\engine.exe", "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt("x" & "\Temp\", "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt("x" & "\Logo\", "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strTextColor, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strListBoxColor, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strListBoxText, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strBlockConfigure, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strPasswordProtect, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strPassword, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strDisplayText1, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strDisplayText2, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strDisplayText3, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strHyperlinkLayer, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strHyperlinkField, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(modPublic.g_PMB_strKioskMode, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(modPublic.g_PMB_strAllowPrinting, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(modPublic.g_PMB_strHideOpenMap, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(modPublic.g_PMB_strHideExport, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(modPublic.g_PMB_strHidePlugins, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(modPublic.g_PMB_strShutdownOnClose, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(modPublic.g_PMB_strPrintPrice, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(modPublic.g_PMB_strPrintMessage, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(modPublic.g_strNetworkMapDir, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(modPublic.g_PMB_strPrintInfo, "CONFIG_KEY"))
        sw.WriteLine()
        ' Closing the StreamWriter flushes its buffer and also closes the FileStream under it, so
        ' fs needs no separate Close.
        sw.Close()

        Me.Cursor = Nothing
    End Sub

    ''' <summary>
    ''' Works like the full-screen handler but takes the image from the tiled folder, records the
    ''' type "tiled" and does not rescale the image.
    ''' </summary>
    Private Sub C_comboTiledSelect_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C_comboTiledSelect.SelectedIndexChanged
        If (m_isInit) Then
            Exit Sub
        End If
        Me.Cursor = Cursors.WaitCursor
        m_strBackgroundDir = "Tile\"
        m_strBackgroundType = "tiled"
        m_strBackground = C_comboTiledSelect.SelectedItem
        Me.callingForm.BackgroundImage = Image.FromFile(g_BackgroundPath & m_strBackgroundDir & m_strBackground)

        ' This writes the same line sequence as the full-screen handler, so a change to the file
        ' layout has to be made in both handlers.
        If File.Exists(g_ConfigPath) Then File.Delete(g_ConfigPath)
        Dim fs As FileStream = File.OpenWrite(g_ConfigPath)
        Dim sw As New StreamWriter(fs)
        sw.Write(Crypt("x" & "C:\", "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt("x" & "Program Files\Synelia\MunicipalGIS", "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt("x" & "..", "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt("x" & "\Maps\", "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt("x" & "\Data\", "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strBackgroundDir, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strBackground, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strBackgroundType, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strBackgroundColor, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strDefaultMap, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strBrowserTitle, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strStreetZoomLayerName, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strStreetZoomStreetFieldName, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strStreetZoomAddressFieldName, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strZoomLayerName, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strZoomFieldName, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt("x" & "\Utilities\bin\engine.exe", "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt("x" & "\Temp\", "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt("x" & "\Logo\", "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strTextColor, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strListBoxColor, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strListBoxText, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strBlockConfigure, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strPasswordProtect, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strPassword, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strDisplayText1, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strDisplayText2, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strDisplayText3, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strHyperlinkLayer, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strHyperlinkField, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(modPublic.g_PMB_strKioskMode, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(modPublic.g_PMB_strAllowPrinting, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(modPublic.g_PMB_strHideOpenMap, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(modPublic.g_PMB_strHideExport, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(modPublic.g_PMB_strHidePlugins, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(modPublic.g_PMB_strShutdownOnClose, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(modPublic.g_PMB_strPrintPrice, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(modPublic.g_PMB_strPrintMessage, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(modPublic.g_strNetworkMapDir, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(modPublic.g_PMB_strPrintInfo, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Close()
        Me.Cursor = Nothing
    End Sub

    Private Sub C_comboHyperField_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub


    ''' <summary>
    ''' Saves C_txtLZ2 as the second display text, shows it on the calling form's lblZoomAddress and
    ''' writes it into the open map's project file under the #BROW_LZ_TXT2 marker.
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        Me.Cursor = Cursors.WaitCursor

        m_strDisplayText2 = C_txtLZ2.Text
        Me.callingForm.lblZoomAddress.Text = m_strDisplayText2

        Dim fs As FileStream
        Dim fsTmp As FileStream
        Dim sr As StreamReader
        Dim sw As StreamWriter
        Dim myLine As String
        Dim myEncodedLine As String
        Dim lnCount As Long

        ' The project file and its temporary copy are named after the map selected in the calling
        ' form's comboOpenMap, for example "City" gives City.gis and City_tmp.gis under
        ' g_ProjectPath.
        Dim filename As String = g_ProjectPath & callingForm.comboOpenMap.SelectedItem & ".gis"
        Dim tmp_filename As String = g_ProjectPath & callingForm.comboOpenMap.SelectedItem & "_tmp.gis"

        'Determine if project file exists
        If File.Exists(filename) = False Then
            MsgBox(filename & " not found")
            Me.Cursor = Nothing
            Exit Sub
        End If

        'If a temp file exists, delete it
        If File.Exists(tmp_filename) Then
            ' A leftover temporary file is removed because OpenWrite below would otherwise write
            ' over it without truncating it.
            File.Delete(tmp_filename)
        End If

        fs = File.OpenRead(filename)

        fsTmp = File.OpenWrite(tmp_filename)
        sr = New StreamReader(fs)
        sw = New StreamWriter(fsTmp)

        lnCount = 0

        myEncodedLine = ""

        ' Copying stops after the line that decodes to "#END_MAIN" has been written, so only lines
        ' up to and including that marker reach the temporary file.
        Do While myEncodedLine <> "#END_MAIN"
            myLine = sr.ReadLine
            ' Markers are matched on the decoded text, but the original encoded line is what gets
            ' copied, so unchanged lines stay byte for byte the same.
            myEncodedLine = DeCrypt(myLine, "skywalker")

            If myEncodedLine = "#BROW_LZ_TXT2" Then
                sw.Write(myLine)
                sw.WriteLine()
                ' The new value is stored on the line after its marker, with a "#" prefix, and is
                ' encoded with the same key as the rest of the file.
                myLine = Crypt("#" & m_strDisplayText2, "skywalker")

                sw.Write(myLine)
                sw.WriteLine()
                ' This reads and drops the line that held the old value so it is not copied; that
                ' line is never checked for "#END_MAIN".
                myLine = sr.ReadLine
            Else
                sw.Write(myLine)
                sw.WriteLine()
            End If
            lnCount = lnCount + 1
            ' The copy is capped: on the 500001st line the loop shows a message and ends, and the
            ' partial copy then still replaces the original below.
            If lnCount > 500000 Then
                MsgBox("500000 line limit reached")
                Exit Do
            End If
        Loop

        sr.Close()
        sw.Close()

        ' The original is deleted before the move because File.Move fails when the target file
        ' already exists.
        File.Delete(filename)
        File.Move(tmp_filename, filename)

        ' Selecting the same item again would not count as a change, so the selection is cleared
        ' first and m_Map is then selected anew on the rewritten file.
        Me.callingForm.comboOpenMap.SelectedItem = Nothing
        Me.callingForm.comboOpenMap.SelectedItem = m_Map
        Me.Cursor = Nothing

    End Sub

    ''' <summary>
    ''' Same process as Button8_Click, but for the third display text: C_txtRZ goes to lblZoomR and
    ''' replaces the value after the #BROW_RZ_TXT marker.
    ''' </summary>
    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        Me.Cursor = Cursors.WaitCursor
        m_strDisplayText3 = C_txtRZ.Text
        Me.callingForm.lblZoomR.Text = m_strDisplayText3

        Dim fs As FileStream
        Dim fsTmp As FileStream
        Dim sr As StreamReader
        Dim sw As StreamWriter
        Dim myLine As String
        Dim myEncodedLine As String
        Dim lnCount As Long

        Dim filename As String = g_ProjectPath & callingForm.comboOpenMap.SelectedItem & ".gis"
        Dim tmp_filename As String = g_ProjectPath & callingForm.comboOpenMap.SelectedItem & "_tmp.gis"

        'Determine if project file exists
        If File.Exists(filename) = False Then
            MsgBox(filename & " not found")
            Me.Cursor = Nothing
            Exit Sub
        End If

        'If a temp file exists, delete it
        If File.Exists(tmp_filename) Then
            File.Delete(tmp_filename)
        End If

        fs = File.OpenRead(filename)

        fsTmp = File.OpenWrite(tmp_filename)
        sr = New StreamReader(fs)
        sw = New StreamWriter(fsTmp)

        lnCount = 0

        myEncodedLine = ""

        Do While myEncodedLine <> "#END_MAIN"
            myLine = sr.ReadLine
            myEncodedLine = DeCrypt(myLine, "skywalker")

            If myEncodedLine = "#BROW_RZ_TXT" Then
                sw.Write(myLine)
                sw.WriteLine()
                myLine = Crypt("#" & m_strDisplayText3, "skywalker")

                sw.Write(myLine)
                sw.WriteLine()
                myLine = sr.ReadLine
            Else
                sw.Write(myLine)
                sw.WriteLine()
            End If
            lnCount = lnCount + 1
            If lnCount > 500000 Then
                MsgBox("500000 line limit reached")
                Exit Do
            End If
        Loop

        sr.Close()
        sw.Close()

        File.Delete(filename)
        File.Move(tmp_filename, filename)

        Me.callingForm.comboOpenMap.SelectedItem = Nothing
        Me.callingForm.comboOpenMap.SelectedItem = m_Map
        Me.Cursor = Nothing

    End Sub

    Private Sub TabPage1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabPage1.Click

    End Sub

    ''' <summary>
    ''' Asks for confirmation, deletes the selected map's .gis project file and removes the map from
    ''' every list; when it is the loaded map, it also unloads everything shown for it.
    ''' </summary>
    Private Sub btnDeleteMap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteMap.Click
        Dim mapDeleted As Boolean
        Dim map As String = lstMaps.SelectedItem
        ' When nothing is selected, map is Nothing, and in VB Nothing = "" is True, so this one
        ' test covers both an empty and a missing selection.
        If map = "" Then
            MsgBox("Please select a map from the list.")
        Else
            ' TopMost is turned off while each message box is shown and turned back on afterwards,
            ' so the box is not hidden behind this form.
            Me.TopMost = False
            If MsgBox("Are you sure want to delete map: " & map & " ?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                Me.TopMost = True
                Exit Sub
            Else
                Me.TopMost = True
            End If
            Me.Cursor = Cursors.WaitCursor

            ' Whether this is the loaded map has to be recorded now, because its entry in
            ' comboOpenMap is cleared and removed further down.
            If map = callingForm.comboOpenMap.SelectedItem Then
                mapDeleted = True
            End If
            'Delete project config file
            If File.Exists(g_ProjectPath & map & ".gis") Then
                File.Delete(g_ProjectPath & map & ".gis")
            Else
                ' If the project file is missing, nothing else is changed: the map stays in all
                ' lists and the loaded map stays as it is.
                Me.TopMost = False
                MsgBox("Can't find: " & g_ProjectPath & map & ".gis")
                Me.TopMost = True
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
            'Reset options menu combo box settings
            If callingForm.comboOpenMap.SelectedItem = map Then
                ' A combo's Text is cleared before its item is removed so the deleted name is not
                ' left showing as the current text.
                callingForm.comboOpenMap.Text = ""
            End If
            callingForm.comboOpenMap.Items.Remove(map)
            lstMaps.Items.Remove(map)
            If C_comboDefaultMap.SelectedItem = map Then
                C_comboDefaultMap.Text = ""
            End If
            C_comboDefaultMap.Items.Remove(map)
            If cboMaps.SelectedItem = map Then
                cboMaps.Text = ""
            End If
            cboMaps.Items.Remove(map)

            'Reset map options tab settings if selected map is deleted
            If mapDeleted Then
                ' The map labels show "map not loaded", and the four map option tabs stay disabled
                ' until another map is loaded.
                m_Map = "map not loaded"
                Me.Label41.Text = m_Map
                Me.Label43.Text = m_Map
                Me.Label45.Text = m_Map
                Me.Label49.Text = m_Map
                Me.TabPage8.Enabled = False
                Me.TabPage2.Enabled = False
                Me.TabPage4.Enabled = False
                Me.TabPage3.Enabled = False

                'Reset resultset search controls
                Me.callingForm.DG_ZOOM_R.DataBindings.Clear()
                ' Clearing the bindings and the DataSource leaves the result grids and lists empty
                ' instead of still showing the deleted map's records.
                Me.callingForm.DG_ZOOM_R.DataSource = Nothing
                Me.callingForm.DG_ZOOM_R.Refresh()

                Me.callingForm.DG_ZOOM_L.DataBindings.Clear()
                Me.callingForm.DG_ZOOM_L.DataSource = Nothing
                Me.callingForm.DG_ZOOM_L.Refresh()

                Me.callingForm.lstStreet.DataBindings.Clear()
                Me.callingForm.lstAddress.DataBindings.Clear()
                Me.callingForm.lstZoom2.DataBindings.Clear()
                Me.callingForm.lstStreet.DataSource = Nothing
                Me.callingForm.lstAddress.DataSource = Nothing
                Me.callingForm.lstZoom2.DataSource = Nothing

                'Dispose of all bitmaps and set to nothing
                If Not Me.callingForm.PB1.Image Is Nothing Then
                    ' Each image is disposed before its reference is set to Nothing, because
                    ' setting it to Nothing alone does not free the bitmap's GDI resources.
                    Me.callingForm.PB1.Image.Dispose()
                End If
                If Not Me.callingForm.pbLocus.Image Is Nothing Then
                    Me.callingForm.pbLocus.Image.Dispose()
                End If
                If Not Me.callingForm.pbLegend.Image Is Nothing Then
                    Me.callingForm.pbLegend.Image.Dispose()
                End If
                Me.callingForm.PB1.Image = Nothing
                Me.callingForm.pbLocus.Image = Nothing
                Me.callingForm.pbLegend.Image = Nothing

                Me.lstLayerOrder.Items.Clear()
                If Not Me.pbCurrent.Image Is Nothing Then
                    Me.pbCurrent.Image.Dispose()
                End If
                Me.pbCurrent.Image = Nothing
                If Not Me.pbFull.Image Is Nothing Then
                    Me.pbFull.Image.Dispose()
                End If
                Me.pbFull.Image = Nothing

                Me.callingForm.lstLayers.Items.Clear()
            End If
            Me.Cursor = Cursors.Default
        End If
    End Sub

    Private Sub TabPage8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabPage8.Click

    End Sub

    Private Sub btnMapSettingsHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        MsgBox("Help system coming soon")
    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Offers the selected data file's name, without a raster extension, as the default layer name.
    ''' </summary>
    Private Sub lstShapefiles_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstShapefiles.SelectedIndexChanged
        Dim layerName As String = lstShapefiles.SelectedItem
        Dim i As Integer

        For i = 0 To modPublic.g_RasterTypes.GetLength(0) - 1
            ' The extension is matched only in all upper case or all lower case, and the last four
            ' characters are removed, so "ROADS.TIF" gives "ROADS".
            If layerName.EndsWith("." & UCase(modPublic.g_RasterTypes(i))) Or layerName.EndsWith("." & LCase(modPublic.g_RasterTypes(i))) Then
                layerName = layerName.Substring(0, layerName.Length - 4)
                Exit For
            End If
        Next

        txtAddLayerLayerName.Text = layerName
    End Sub

    ''' <summary>
    ''' The geometry type of data file strData in the Data folder: byte 32 of a shapefile's header
    ''' (1/8 point, 3 line, 5 polygon, +10/+20 for Z/M), or RASTER when there is no shapefile.
    ''' </summary>
    Private Function ShapeType(ByVal strData As String) As String
        ' hdr(35) has 36 elements, enough for a shapefile header up to and including byte 32.
        Dim hdr(35) As Byte
        Dim fsShp As FileStream

        ' "RASTER" is the result when there is no .shp file of that name in g_DataPath; in that
        ' case the file is never opened.
        ShapeType = "RASTER"
        If File.Exists(g_DataPath & strData & ".shp") Then
            fsShp = File.OpenRead(g_DataPath & strData & ".shp")
            fsShp.Read(hdr, 0, 36)
            fsShp.Close()
            ' Mod 10 folds the Z and M variants into their base type, for example 15 or 25 gives 5
            ' and so "POLYGON", and 13 gives "LINE"; any other value, including 1, 8 and 0, gives
            ' "POINT".
            Select Case hdr(32) Mod 10
                Case 3 : ShapeType = "LINE"
                Case 5 : ShapeType = "POLYGON"
                Case Else : ShapeType = "POINT"
            End Select
        End If
    End Function

    ''' <summary>
    ''' Adds the data file chosen in lstShapefiles to the map as layer txtAddLayerLayerName: a layer
    ''' block with every #LAY_ marker comboLayers reads goes into m_strGISTemp1, which is saved to
    ''' the main file; DoAddLayerThings reloads the map. A shapefile (ShapeType) is drawn on top
    ''' (end of the map). A raster goes first, drawn below, listed by its GROUP, with its class
    ''' commented out.
    ''' </summary>
    Private Sub btnAddLayerAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddLayerAdd.Click
        Dim strData As String
        Dim L As String
        Dim strType As String
        Dim strGroup As String
        Dim strStop As String
        Dim strBlock As String
        Dim strLine As String
        Dim blockLines() As String
        Dim lines As ArrayList
        Dim newLines As New ArrayList
        Dim isClass As Boolean
        Dim i As Integer

        ' The name is trimmed and must not be empty, contain a space, or already appear in
        ' lstLayerOrder or comboLayers, because it becomes part of every #LAY_ marker in the
        ' block.
        strData = lstShapefiles.SelectedItem
        L = Trim(txtAddLayerLayerName.Text)
        If strData = "" Or L = "" Or InStr(L, " ") > 0 Or lstLayerOrder.Items.Contains(L) Or comboLayers.Items.Contains(L) Then
            MsgBox("Please choose a data file and a new layer name without spaces")
            Exit Sub
        End If
        strType = ShapeType(strData)
        ' The insertion point is the first layer block for a raster, else the map's closing END.
        strGroup = "#GROUP '@'"
        ' A shapefile layer gets its GROUP line commented out with "#"; a raster gets an active
        ' GROUP line, and its insertion point is the first line that starts with
        ' "#CLASS_BEGIN_LAY_".
        strStop = "#END_MAIN"
        If strType = "RASTER" Then
            strGroup = "GROUP '@'"
            strStop = "#CLASS_BEGIN_LAY_"
        End If
        ' In this template "|" separates the lines and "@" stands for the layer name; each
        ' "#LAY_@_..." marker line comes before the line that holds its value.
        strBlock = "#CLASS_BEGIN_LAY_@|LAYER|NAME @|#LAY_@_PROJECTION|#PROJECTION|#'proj=latlong'|#END|#LAY_@_TYPE|TYPE " & strType & _
            "|#LAY_@_STATUS|STATUS ON|#LAY_@_DATA|DATA " & strData & "|#LAY_@_GROUP|" & strGroup & _
            "|#LAY_@_TRANSPARENCY|TRANSPARENCY 100|#LAY_@_TOLERANCE|TOLERANCE 3|#LAY_@_TOLERANCEUNITS|TOLERANCEUNITS PIXELS|#LAY_@_CLASSITEM|#CLASSITEM 'NONE'" & _
            "|#LAY_@_FILTERITEM|#FILTERITEM 'NONE'|#LAY_@_FILTER|#FILTER 'NONE'|#LAY_@_MAXSCALE|MAXSCALE 1000000|#LAY_@_MINSCALE|MINSCALE 0" & _
            "|#LAY_@_SYMBOLSCALE|#SYMBOLSCALE 0|#LAY_@_LABELITEM|#LABELITEM 'NONE'|#LAY_@_LABELMAXSCALE|LABELMAXSCALE 100000|#LAY_@_LABELMINSCALE|LABELMINSCALE 0" & _
            "|#LAY_@_TRANSFORM|TRANSFORM TRUE|#LAY_@_TEMPLATE|#TEMPLATE '..\Data\@.html'|#LAY_@_HYPFLD|#NONE|#LAY_@_JNFLD|#NONE|#LAY_@_JNFL|#NONE|#LAY_@_JNFLFLD|#NONE" & _
            "|#LAY_@_JNFLD2|#NONE|#LAY_@_JNFL2|#NONE|#LAY_@_JNFLFLD2|#NONE|#LAY_@_SYMCLS|#01|CLASS|#######################|#LAY_@_EXPRESSION|EXPRESSION /./" & _
            "|#LAY_@_NAME|NAME '@'|STYLE|#LAY_@_COLOR|COLOR 160 160 160|#LAY_@_OUTLINECOLOR|OUTLINECOLOR 0 0 0|#LAY_@_SYMBOL|#SYMBOL 'NONE'|#LAY_@_SIZE|SIZE 1|END" & _
            "|#LAY_@_OVERLAYSYMBOL|#OVERLAYSYMBOL 'NONE'|#LAY_@_OVERLAYSIZE|#OVERLAYSIZE 1|#LAY_@_OVERLAYCOLOR|#OVERLAYCOLOR 0 0 0|LABEL|#LAY_@_LABEL_TYPE|#TYPE BITMAP" & _
            "|#LAY_@_LABEL_FONT|#FONT ARIAL|#LAY_@_LABEL_SIZE|SIZE SMALL|#LAY_@_LABEL_COLOR|COLOR 0 0 0|#LAY_@_LABEL_SHADOWCOLOR|SHADOWCOLOR 255 255 255" & _
            "|#LAY_@_LABEL_SHADOWSIZE|SHADOWSIZE 1 1|#LAY_@_LABEL_ANTIALIAS|#ANTIALIAS TRUE|#LAY_@_LABEL_POSITION|POSITION CC|#LAY_@_LABEL_PARTIAL|PARTIALS FALSE" & _
            "|#LAY_@_LABEL_FORCE|FORCE FALSE|#LAY_@_LABEL_MINDISTANCE|MINDISTANCE 100|#LAY_@_LABEL_BUFFER|BUFFER 2|END|#END_CLASS|END|#######################" & _
            "|#CLASS_END_LAY_@|END|###################################"
        ' Each line of the working copy is one encoded line, and the new block lines are encoded
        ' with the same key before being inserted.
        lines = New ArrayList(File.ReadAllLines(m_strGISTemp1))
        ' For example, with L = "Parcels" the marker "#LAY_@_TYPE" becomes "#LAY_Parcels_TYPE"
        ' before the text is split into lines.
        blockLines = Split(Replace(strBlock, "@", L), "|")
        For i = 0 To blockLines.Length - 1
            strLine = blockLines(i)
            ' For a raster, every line from the SYMCLS marker up to the CLASS_END marker is in the
            ' class part; for a shapefile the flag stays False.
            If strLine = "#LAY_" & L & "_SYMCLS" Then isClass = (strType = "RASTER")
            If strLine = "#CLASS_END_LAY_" & L Then isClass = False
            ' Class lines that do not already start with "#" get one, so CLASS, STYLE, LABEL and
            ' their END lines are commented out; the END after "#CLASS_END_LAY_" stays active and
            ' closes the LAYER.
            If isClass And Not strLine.StartsWith("#") Then strLine = "#" & strLine
            newLines.Add(Crypt(strLine, "skywalker"))
        Next
        i = 0
        ' The search moves forward to the first line whose decoded text starts with strStop; if
        ' none is found it stops at the last line, and an empty list leaves i at 0.
        Do Until i >= lines.Count - 1 OrElse DeCrypt(lines(i), "skywalker").StartsWith(strStop)
            i = i + 1
        Loop
        If strType <> "RASTER" Then
            ' For a shapefile, the search then moves back to the nearest line that decodes to
            ' exactly "END" (any case, because of Option Compare Text), so the block goes before
            ' the map's closing END.
            Do Until i <= 0 OrElse DeCrypt(lines(i), "skywalker") = "END"
                i = i - 1
            Loop
        End If
        ' InsertRange puts the block before line i, so that line and everything after it moves
        ' down.
        lines.InsertRange(i, newLines)
        File.WriteAllLines(m_strGISTemp1, CType(lines.ToArray(GetType(String)), String()))
        ' The working copy is saved first and then copied over the main file, overwriting it, so
        ' that both files hold the new layer.
        File.Copy(m_strGISTemp1, m_strGISMain, True)
        DoAddLayerThings()
        ' The layer's place in lstLayerOrder follows where it was inserted: a raster goes at the
        ' end of the list and a shapefile at the start.
        If strType = "RASTER" Then lstLayerOrder.Items.Add(L) Else lstLayerOrder.Items.Insert(0, L)
        comboLayers.Items.Insert(0, L)
        ' m_isChanges is cleared here because both files were just written with the new layer.
        m_isChanges = False
    End Sub

End Class
