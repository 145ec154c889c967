' Fills the map configuration form from the calling form, the global settings, the data folders
' and the map's main file. LoadMapConfig first locks the calling form's tools and copies the map
' list. When a map is loaded, it reads the main file line by line through DeCrypt into the D_
' fields, strips their keywords and turns them into combo selections and colour panels. It also
' builds the font, label, symbol and projection lists and reads the join settings through
' callingForm.readGis. The settings that follow for every case, such as hatch fills, zoom layers,
' backgrounds and kiosk or printing options, come from module and global fields. Option Compare
' Text makes every =, <> and Select Case string test here case-insensitive, while String methods
' such as StartsWith stay case-sensitive.
Option Compare Text

Partial Public Class frmMapConfig2
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Each list is filled before its SelectedItem is set, because a combo can only select an entry
    ''' that is already in its list. Selections are made by object equality, so the value set must
    ''' match both the text and the type of the stored item.
    ''' </summary>
    Private Sub LoadMapConfig()

        'disable stuff on calling formu
        Me.callingForm.btnToolHyper.Enabled = False
        Me.callingForm.btnToolIdentify.Enabled = False
        Me.callingForm.btnToolMeasure.Enabled = False
        Me.callingForm.comboOpenMap.Enabled = False
        Me.callingForm.comboPlugins.Enabled = False
        Me.callingForm.btnSettings.Enabled = False
        Me.callingForm.comboOpenMap.Enabled = False
        Me.callingForm.lstStreet.Enabled = False
        Me.callingForm.lstAddress.Enabled = False
        Me.callingForm.lstZoom2.Enabled = False
        Me.callingForm.lstZoom4.Enabled = False
        Me.callingForm.btnPreview.Enabled = False
        Me.callingForm.btnExport.Enabled = False

        ' "NONE" is always the first default-map entry, so the fallback selection made after the
        ' default-map search always finds an item.
        lstMaps.Items.Clear()
        C_comboDefaultMap.Items.Clear()
        C_comboDefaultMap.Items.Add("NONE")

        Dim intMap As Integer
        Dim strPlugin As String

        Dim intTile As Integer
        Dim aryShapes() As String
        Dim aryTiles() As String
        Dim aryFull() As String
        Dim intDefaultMap As Integer
        Dim intLayer As Integer
        Dim blnDefaultFound As Boolean
        Dim intFull As Integer
        Dim lngCounter As Integer
        Dim strProjection As String
        Dim strLayer As String
        Dim aryFonts() As String
        Dim lngStrNext As Long
        Dim intFont As Integer
        Dim fsRead As System.IO.FileStream
        Dim tsReader As System.IO.StreamReader
        Dim intTiledItem As Integer
        Dim intLabelSize As Integer
        Dim intShadowSize As Integer
        Dim intProjection As Integer
        Dim strTTF As String
        Dim aryMapSymbolSizes As Integer
        Dim lngLen As Long
        Dim strLine As String
        Dim strTmp As String
        Dim lngInstr As Long
        Dim ECGOValue As Long
        Dim strRed As String
        Dim strGreen As String
        Dim strTmp2 As String
        Dim strBlue As String
        Dim lngCtr2 As Long
        Dim strLJFfield As String
        Dim strLJFtable As String
        Dim strTJFfield As String


        'COMBO DEFAULT MAP
        For intMap = 0 To cboMaps.Items.Count - 1
            ' Each entry of cboMaps is added both to the map list and to the default-map combo,
            ' after the "NONE" entry.
            strPlugin = cboMaps.Items(intMap)
            lstMaps.Items.Add(strPlugin)
            C_comboDefaultMap.Items.Add(strPlugin)
        Next

        'NETWORK MAPDIR
        txtNetworkMapDir.Text = modPublic.g_strNetworkMapDir

        ' With no map loaded, the labels show m_Map as it stands and the map tabs are disabled.
        ' The loaded branch below is skipped, so the D_ fields, extents, fonts and joins are not
        ' refreshed.
        If Not (m_isMapLoaded) Then
            Me.Label41.Text = m_Map
            Me.Label43.Text = m_Map
            Me.Label45.Text = m_Map
            Me.Label49.Text = m_Map

            TabPage8.Enabled = False
            TabPage2.Enabled = False
            TabPage4.Enabled = False
            TabPage3.Enabled = False
            Me.btnBackgroundColor.Enabled = False
            Me.comboMapUnits.Enabled = False
            Me.comboImageType.Enabled = False
            Me.comboProjections.Enabled = False
            Me.btnSetExtent.Enabled = False

        End If

        If (m_isMapLoaded) Then

            m_strCurExtent = GIS.IG88_Extent

            'enable all tabs
            TabPage8.Enabled = True
            TabPage2.Enabled = True
            TabPage4.Enabled = True
            TabPage3.Enabled = True

            'DO COOL STUFF IN TAB 3 - MAP TAB
            m_Map = cboMaps.Text

            Me.Label41.Text = m_Map
            Me.Label43.Text = m_Map
            Me.Label45.Text = m_Map
            Me.Label49.Text = m_Map

            ' Image is a reference type, so the previews show the same Image objects that the
            ' calling form displays.
            pbCurrent.Image = callingForm.PB1.Image
            pbFull.Image = callingForm.pbLocus.Image

            lblXmin.Text = m_EXT_xMin
            lblXmax.Text = m_EXT_xMax
            lblYmin.Text = m_EXT_yMin
            lblYmax.Text = m_EXT_yMax

            lblXminFULL.Text = m_ORIG_EXT_xMin
            lblXmaxFULL.Text = m_ORIG_EXT_xMax
            lblYminFULL.Text = m_ORIG_EXT_yMin
            lblYmaxFULL.Text = m_ORIG_EXT_yMax

            comboLayers.Items.Clear()
            lstLayerOrder.Items.Clear()
            ' Every layer goes into the order list, but the label-layer combo leaves out raster
            ' layers and "AerialPhoto". The <> test ignores case, so "aerialphoto" is also left
            ' out, while StartsWith(g_RasterPrefix) still compares case-sensitively.
            For lngCounter = 0 To (callingForm.lstLayers.Items.Count - 1)
                lstLayerOrder.Items.Add(callingForm.lstLayers.Items(lngCounter))
                strLayer = callingForm.lstLayers.Items(lngCounter)

                If Not strLayer.StartsWith(g_RasterPrefix) Then
                    If strLayer <> "AerialPhoto" Then
                        comboLayers.Items.Add(callingForm.lstLayers.Items(lngCounter))
                    End If
                End If
            Next

            txtCurDataDir.Text = g_DataPath
            lstShapefiles.Items.Clear()
            ' aryFonts is reused here for shapefile paths and refilled with font paths further
            ' down.
            aryFonts = System.IO.Directory.GetFiles(g_DataPath, "*.shp")

            For lngStrNext = 0 To (aryFonts.GetLength(0) - 1)
                Dim strTmptmp As String

                ' GetFileName cuts the folder off (Mono joins the name with "/"). Replace removes
                ' every occurrence of ".shp", not just the trailing one.
                strTmptmp = System.IO.Path.GetFileName(aryFonts(lngStrNext))
                strTmptmp = Replace(strTmptmp, ".shp", "")

                ' InStr is 1-based and returns 0 when no space is found, so only names without a
                ' space are listed, for example "roads" is kept and "main roads" is skipped.
                If InStr(strTmptmp, " ") < 1 Then

                    lstShapefiles.Items.Add(strTmptmp)

                End If

            Next


            'raster datasets
            Dim rasTypes As Integer
            ' For each extension in g_RasterTypes, the matching files are listed with their
            ' extension kept. So "dem.tif" appears as it is, beside shapefiles that appear without
            ' ".shp".
            For rasTypes = 0 To g_RasterTypes.GetLength(0) - 1
                Dim rasType As String
                rasType = g_RasterTypes(rasTypes)

                Dim rasFiles() As String
                rasFiles = System.IO.Directory.GetFiles(g_DataPath, "*." + rasType)
                Dim lngStrNextRas As Long
                For lngStrNextRas = 0 To (rasFiles.GetLength(0) - 1)
                    Dim strTmptmp As String

                    strTmptmp = System.IO.Path.GetFileName(rasFiles(lngStrNextRas))

                    If InStr(strTmptmp, " ") < 1 Then

                        lstShapefiles.Items.Add(strTmptmp)

                    End If

                Next
            Next




            ' MAP UNITS
            comboMapUnits.Items.Clear()
            comboMapUnits.Items.Add("FEET")
            comboMapUnits.Items.Add("INCHES")
            comboMapUnits.Items.Add("KILOMETERS")
            comboMapUnits.Items.Add("METERS")
            comboMapUnits.Items.Add("MILES")
            comboMapUnits.Items.Add("DD")

            'SCALEBAR TYPE
            comboScaleType.Items.Clear()
            comboScaleType.Items.Add("BAR")
            comboScaleType.Items.Add("LINE")

            'SCALEBAR UNITS
            comboScaleBarUnits.Items.Clear()
            comboScaleBarUnits.Items.Add("FEET")
            comboScaleBarUnits.Items.Add("INCHES")
            comboScaleBarUnits.Items.Add("KILOMETERS")
            comboScaleBarUnits.Items.Add("METERS")
            comboScaleBarUnits.Items.Add("MILES")

            'SCALEBAR LOCATION
            comboScaleBarLocation.Items.Clear()
            comboScaleBarLocation.Items.Add("TopLeft")
            comboScaleBarLocation.Items.Add("TopCenter")
            comboScaleBarLocation.Items.Add("TopRight")
            comboScaleBarLocation.Items.Add("BottomLeft")
            comboScaleBarLocation.Items.Add("BottomCenter")
            comboScaleBarLocation.Items.Add("BottomRight")

            'SCALEBAR INTERVALS
            comboScaleBarIntervals.Items.Clear()
            comboScaleBarIntervals.Items.Add("1")
            comboScaleBarIntervals.Items.Add("2")
            comboScaleBarIntervals.Items.Add("3")
            comboScaleBarIntervals.Items.Add("4")
            comboScaleBarIntervals.Items.Add("5")
            comboScaleBarIntervals.Items.Add("6")
            comboScaleBarIntervals.Items.Add("7")
            comboScaleBarIntervals.Items.Add("8")
            comboScaleBarIntervals.Items.Add("9")

            'IMAGE TYPES
            comboImageType.Items.Clear()
            comboImageType.Items.Add("gif")
            comboImageType.Items.Add("jpeg")
            comboImageType.Items.Add("png")

            'SCALEBAR LABEL SIZE
            comboScalebarTextSize.Items.Clear()
            comboScalebarTextSize.Items.Add("1")
            comboScalebarTextSize.Items.Add("2")
            comboScalebarTextSize.Items.Add("3")
            comboScalebarTextSize.Items.Add("4")
            comboScalebarTextSize.Items.Add("5")

            ' The reader is closed after the loop, once the end marker or the line limit stops it.
            fsRead = System.IO.File.OpenRead(m_strGISMain)
            tsReader = New System.IO.StreamReader(fsRead)

            ' strTmp starts as Nothing, which VB compares as an empty string, so the loop is
            ' entered. Each line is passed through DeCrypt. When the result is a section marker,
            ' the following line is read and decrypted as that section's value. strTmp then holds
            ' the value, not the marker, when the loop test runs. Reading stops when a decrypted
            ' line equals "#END_MAIN", in any case.
            While strTmp <> "#END_MAIN"
                strLine = tsReader.ReadLine()
                strTmp = DeCrypt(strLine, "skywalker")

                Select Case strTmp
                    ' The projection section skips one line and keeps the second line after its
                    ' marker.
                    Case "#CLASS_BEGIN_PROJECTION"
                        strLine = tsReader.ReadLine()
                        strLine = tsReader.ReadLine()
                        strTmp = DeCrypt(strLine, "skywalker")
                        strProjection = strTmp
                    Case "#BEGIN_EXTENT"
                        strLine = tsReader.ReadLine()
                        strTmp = DeCrypt(strLine, "skywalker")
                        D_strMapExtent = strTmp
                    Case "#BEGIN_BACKCOLOR"
                        strLine = tsReader.ReadLine()
                        strTmp = DeCrypt(strLine, "skywalker")
                        D_strBackColor = strTmp
                    Case "#BEGIN_SIZE"
                        strLine = tsReader.ReadLine()
                        strTmp = DeCrypt(strLine, "skywalker")
                        D_strMapSize = strTmp
                    Case "#BEGIN_IMAGETYPE"
                        strLine = tsReader.ReadLine()
                        strTmp = DeCrypt(strLine, "skywalker")
                        D_strImageType = strTmp
                    Case "#BEGIN_UNITS"
                        strLine = tsReader.ReadLine()
                        strTmp = DeCrypt(strLine, "skywalker")
                        D_strMapUnit = strTmp
                    Case "#INTER_SB_STYLE"
                        strLine = tsReader.ReadLine()
                        strTmp = DeCrypt(strLine, "skywalker")
                        D_strScalebarType = strTmp
                    Case "#INTER_SB_STATUS"
                        strLine = tsReader.ReadLine()
                        strTmp = DeCrypt(strLine, "skywalker")
                        D_strScalebarStatus = strTmp
                    Case "#INTER_SB_TRANSPARENT"
                        strLine = tsReader.ReadLine()
                        strTmp = DeCrypt(strLine, "skywalker")
                        D_strScalebarTransparent = strTmp
                    Case "#INTER_SB_UNITS"
                        strLine = tsReader.ReadLine()
                        strTmp = DeCrypt(strLine, "skywalker")
                        D_strScalebarUnits = strTmp
                    Case "#INTER_SB_LBL_SIZE"
                        strLine = tsReader.ReadLine()
                        strTmp = DeCrypt(strLine, "skywalker")
                        D_strScalebarTextSize = strTmp
                    Case "#INTER_SB_STATUS"
                        strLine = tsReader.ReadLine()
                        strTmp = DeCrypt(strLine, "skywalker")
                        D_strScalebarLocation = strTmp
                    Case "#INTER_SB_TRANSPARENT"
                        strLine = tsReader.ReadLine()
                        strTmp = DeCrypt(strLine, "skywalker")
                        D_strScalebarTransparent = strTmp
                    Case "#INTER_SB_LOCATION"
                        strLine = tsReader.ReadLine()
                        strTmp = DeCrypt(strLine, "skywalker")
                        D_strScalebarLocation = strTmp
                    Case "#INTER_SB_INTERVALS"
                        strLine = tsReader.ReadLine()
                        strTmp = DeCrypt(strLine, "skywalker")
                        D_strScalebarIntervals = strTmp
                    Case "#INTER_SB_COLOR"
                        strLine = tsReader.ReadLine()
                        strTmp = DeCrypt(strLine, "skywalker")
                        D_strScalebarColor = strTmp
                    Case "#INTER_SB_BACKGROUNDCOLOR"
                        strLine = tsReader.ReadLine()
                        strTmp = DeCrypt(strLine, "skywalker")
                        D_strScalebarBackgroundColor = strTmp
                    Case "#INTER_SB_OUTLINECOLOR"
                        strLine = tsReader.ReadLine()
                        strTmp = DeCrypt(strLine, "skywalker")
                        D_strScalebarOutlineColor = strTmp
                    Case "#INTER_SB_LBL_COLOR"
                        strLine = tsReader.ReadLine()
                        strTmp = DeCrypt(strLine, "skywalker")
                        D_strScalebarTextColor = strTmp
                End Select

                ' The counter goes up once per pass of the loop, not once per physical line. Value
                ' lines read inside a Case are not counted, so more than 500000 lines can be read
                ' before the limit. When the limit is hit, the values read so far are kept.
                ECGOValue = ECGOValue + 1

                If ECGOValue > 500000 Then
                    MsgBox("500000 line limit reached")
                    Exit While
                End If
            End While

            tsReader.Close()


            'fill all the DORX values with the main values
            D_strMapSize = Replace(D_strMapSize, "SIZE ", "")
            D_strBackColor = Replace(D_strBackColor, "IMAGECOLOR ", "")
            D_strMapUnit = Replace(D_strMapUnit, "UNITS ", "")
            D_strImageType = Replace(D_strImageType, "IMAGETYPE ", "")
            D_strMapExtent = Replace(D_strMapExtent, "EXTENT ", "")
            D_strScalebarStatus = Replace(D_strScalebarStatus, "STATUS ", "")
            D_strScalebarType = Replace(D_strScalebarType, "STYLE ", "")
            D_strScalebarTransparent = Replace(D_strScalebarTransparent, "TRANSPARENT ", "")
            D_strScalebarTextSize = Replace(D_strScalebarTextSize, "SIZE ", "")
            D_strScalebarLocation = Replace(D_strScalebarLocation, "POSITION ", "")
            D_strScalebarUnits = Replace(D_strScalebarUnits, "UNITS ", "")
            D_strScalebarIntervals = Replace(D_strScalebarIntervals, "INTERVALS ", "")
            D_strScalebarColor = Replace(D_strScalebarColor, "COLOR ", "")
            D_strScalebarBackgroundColor = Replace(D_strScalebarBackgroundColor, "BACKGROUNDCOLOR ", "")
            D_strScalebarOutlineColor = Replace(D_strScalebarOutlineColor, "OUTLINECOLOR ", "")
            D_strScalebarTextColor = Replace(D_strScalebarTextColor, "COLOR ", "")

            ' MAP UNITS
            Select Case D_strMapUnit
                Case "FEET"
                    Me.comboMapUnits.SelectedItem = "FEET"
                Case "INCHES"
                    Me.comboMapUnits.SelectedItem = "INCHES"
                Case "KILOMETERS"
                    Me.comboMapUnits.SelectedItem = "KILOMETERS"
                Case "METERS"
                    Me.comboMapUnits.SelectedItem = "METERS"
                Case "MILES"
                    Me.comboMapUnits.SelectedItem = "MILES"
                Case "DD"
                    Me.comboMapUnits.SelectedItem = "DD"
            End Select

            'IMAGE TYPES
            Select Case D_strImageType
                ' The file stores the type in upper case, and each case selects the lower-case
                ' combo entry. A value such as "Jpeg" still matches "JPEG".
                Case "GIF"
                    Me.comboImageType.SelectedItem = "gif"
                Case "PNG"
                    Me.comboImageType.SelectedItem = "png"
                Case "JPEG"
                    Me.comboImageType.SelectedItem = "jpeg"
            End Select

            ' Only "EMBED" checks the box. Any other status, empty included, unchecks it.
            If D_strScalebarStatus = "EMBED" Then
                Me.chkScaleBarVisible.Checked = True
            Else
                Me.chkScaleBarVisible.Checked = False
            End If


            'SCALEBAR TYPE
            If D_strScalebarType = "0" Then
                Me.comboScaleType.SelectedItem = "BAR"
            Else
                Me.comboScaleType.SelectedItem = "LINE"
            End If

            If D_strScalebarTransparent = "ON" Then
                Me.chkScaleBarTransparent.Checked = True
            Else
                Me.chkScaleBarTransparent.Checked = False
            End If

            'SCALEBAR TEXT SIZE
            Select Case D_strScalebarTextSize
                ' The size words become the numbers in the combo, for example "MEDIUM" selects
                ' "3". An unknown word leaves the selection as it was.
                Case "TINY"
                    Me.comboScalebarTextSize.SelectedItem = "1"
                Case "SMALL"
                    Me.comboScalebarTextSize.SelectedItem = "2"
                Case "MEDIUM"
                    Me.comboScalebarTextSize.SelectedItem = "3"
                Case "LARGE"
                    Me.comboScalebarTextSize.SelectedItem = "4"
                Case "GIANT"
                    Me.comboScalebarTextSize.SelectedItem = "5"
            End Select

            'SCALEBAR UNITS
            Select Case D_strScalebarUnits
                Case "FEET"
                    Me.comboScaleBarUnits.SelectedItem = "FEET"
                Case "INCHES"
                    Me.comboScaleBarUnits.SelectedItem = "INCHES"
                Case "KILOMETERS"
                    Me.comboScaleBarUnits.SelectedItem = "KILOMETERS"
                Case "METERS"
                    Me.comboScaleBarUnits.SelectedItem = "METERS"
                Case "MILES"
                    Me.comboScaleBarUnits.SelectedItem = "MILES"
            End Select

            'SCALEBAR INTERVALS
            Select Case D_strScalebarIntervals
                Case "1"
                    Me.comboScaleBarIntervals.SelectedItem = "1"
                Case "2"
                    Me.comboScaleBarIntervals.SelectedItem = "2"
                Case "3"
                    Me.comboScaleBarIntervals.SelectedItem = "3"
                Case "4"
                    Me.comboScaleBarIntervals.SelectedItem = "4"
                Case "5"
                    Me.comboScaleBarIntervals.SelectedItem = "5"
                Case "6"
                    Me.comboScaleBarIntervals.SelectedItem = "6"
                Case "7"
                    Me.comboScaleBarIntervals.SelectedItem = "7"
                Case "8"
                    Me.comboScaleBarIntervals.SelectedItem = "8"
                Case "9"
                    Me.comboScaleBarIntervals.SelectedItem = "9"
            End Select

            'SCALEBAR LOCATION
            Select Case D_strScalebarLocation
                ' The two-letter codes map row and column to combo names, for example "UL" selects
                ' TopLeft and "LC" selects BottomCenter.
                Case "UL"
                    Me.comboScaleBarLocation.SelectedItem = "TopLeft"
                Case "UC"
                    Me.comboScaleBarLocation.SelectedItem = "TopCenter"
                Case "UR"
                    Me.comboScaleBarLocation.SelectedItem = "TopRight"
                Case "LL"
                    Me.comboScaleBarLocation.SelectedItem = "BottomLeft"
                Case "LC"
                    Me.comboScaleBarLocation.SelectedItem = "BottomCenter"
                Case "LR"
                    Me.comboScaleBarLocation.SelectedItem = "BottomRight"
            End Select

            'BACKGROUND COLOR
            strTmp = D_strBackColor
            lngInstr = InStr(strTmp, " ")
            strRed = strTmp.Substring(0, lngInstr - 1)
            strTmp2 = strTmp.Substring(lngInstr, strTmp.Length - lngInstr)
            lngCtr2 = InStr(strTmp2, " ")
            strBlue = strTmp2.Substring(lngCtr2, strTmp2.Length - lngCtr2)
            strGreen = strTmp2.Substring(0, lngCtr2 - 1)
            Me.panelBackColor.BackColor = Color.FromArgb(CInt(strRed), CInt(strGreen), CInt(strBlue))


            strTmp = D_strBackColor
            lngInstr = InStr(strTmp, " ")
            strRed = strTmp.Substring(0, lngInstr - 1)
            strTmp2 = strTmp.Substring(lngInstr, strTmp.Length - lngInstr)
            lngCtr2 = InStr(strTmp2, " ")
            strBlue = strTmp2.Substring(lngCtr2, strTmp2.Length - lngCtr2)
            strGreen = strTmp2.Substring(0, lngCtr2 - 1)
            Me.panelBackColor.BackColor = Color.FromArgb(CInt(strRed), CInt(strGreen), CInt(strBlue))


            'SCALEBAR COLOR
            strTmp = D_strScalebarColor
            lngInstr = InStr(strTmp, " ")
            strRed = strTmp.Substring(0, lngInstr - 1)
            strTmp2 = strTmp.Substring(lngInstr, strTmp.Length - lngInstr)
            lngCtr2 = InStr(strTmp2, " ")
            strBlue = strTmp2.Substring(lngCtr2, strTmp2.Length - lngCtr2)
            strGreen = strTmp2.Substring(0, lngCtr2 - 1)
            Me.panelScaleBarColor.BackColor = Color.FromArgb(CInt(strRed), CInt(strGreen), CInt(strBlue))

            'SCALEBAR BACKGROUND COLOR
            strTmp = D_strScalebarBackgroundColor
            lngInstr = InStr(strTmp, " ")
            strRed = strTmp.Substring(0, lngInstr - 1)
            strTmp2 = strTmp.Substring(lngInstr, strTmp.Length - lngInstr)
            lngCtr2 = InStr(strTmp2, " ")
            strBlue = strTmp2.Substring(lngCtr2, strTmp2.Length - lngCtr2)
            strGreen = strTmp2.Substring(0, lngCtr2 - 1)
            Me.panelScalebarBackgroundColor.BackColor = Color.FromArgb(CInt(strRed), CInt(strGreen), CInt(strBlue))

            'SCALEBAR OUTLINE COLOR
            strTmp = D_strScalebarOutlineColor
            lngInstr = InStr(strTmp, " ")
            strRed = strTmp.Substring(0, lngInstr - 1)
            strTmp2 = strTmp.Substring(lngInstr, strTmp.Length - lngInstr)
            lngCtr2 = InStr(strTmp2, " ")
            strBlue = strTmp2.Substring(lngCtr2, strTmp2.Length - lngCtr2)
            strGreen = strTmp2.Substring(0, lngCtr2 - 1)
            Me.panelScalebarOutlineColor.BackColor = Color.FromArgb(CInt(strRed), CInt(strGreen), CInt(strBlue))

            'SCALEBAR TEXT COLOR
            strTmp = D_strScalebarTextColor
            lngInstr = InStr(strTmp, " ")
            strRed = strTmp.Substring(0, lngInstr - 1)
            strTmp2 = strTmp.Substring(lngInstr, strTmp.Length - lngInstr)
            lngCtr2 = InStr(strTmp2, " ")
            strBlue = strTmp2.Substring(lngCtr2, strTmp2.Length - lngCtr2)
            strGreen = strTmp2.Substring(0, lngCtr2 - 1)
            Me.panelScalebarTextColor.BackColor = Color.FromArgb(CInt(strRed), CInt(strGreen), CInt(strBlue))


            'LEGEND STUFF
            comboLyrLabelFont.Items.Clear()
            ' The font path is removed from each full file name by Replace, so g_FontPath must
            ' match the start of the path that GetFiles returns. Otherwise the folder stays in the
            ' name. Names are shown in upper case.
            aryFonts = System.IO.Directory.GetFiles(g_FontPath, "*.ttf")

            For intFont = 0 To (aryFonts.GetLength(0) - 1)
                strTTF = Replace(aryFonts(intFont), g_FontPath, "")
                strTTF = Replace(strTTF, ".ttf", "")
                strTTF = Replace(strTTF, ".TTF", "")
                Me.comboLyrLabelFont.Items.Add(UCase(strTTF))
            Next

            'LAYER LABEL POSITION
            Me.comboLyrLabelPosition.Items.Clear()
            ' "Automatic" is the first entry, ahead of the nine fixed positions.
            Me.comboLyrLabelPosition.Items.Add("Automatic")
            Me.comboLyrLabelPosition.Items.Add("TopLeft")
            Me.comboLyrLabelPosition.Items.Add("TopCenter")
            Me.comboLyrLabelPosition.Items.Add("TopRight")
            Me.comboLyrLabelPosition.Items.Add("MiddleLeft")
            Me.comboLyrLabelPosition.Items.Add("MiddleCenter")
            Me.comboLyrLabelPosition.Items.Add("MiddleRight")
            Me.comboLyrLabelPosition.Items.Add("BottomLeft")
            Me.comboLyrLabelPosition.Items.Add("BottomCenter")
            Me.comboLyrLabelPosition.Items.Add("BottomRight")

            Me.comboLyrLabelSize.Items.Clear()
            ' The label sizes 1 to 198 are added as Integers, while the shadow sizes below are
            ' Strings from "0" to "20". Code that selects an entry must pass the matching type,
            ' since the Integer 12 does not equal the String "12".
            For intLabelSize = 1 To 198
                Me.comboLyrLabelSize.Items.Add(intLabelSize)
            Next


            Me.comboShadowSize.Items.Clear()
            For intShadowSize = 0 To 20
                Dim strShadowSize As String
                strShadowSize = CStr(intShadowSize)
                Me.comboShadowSize.Items.Add(strShadowSize)
            Next

            ' The overlay sizes are the Strings "1" to "10".
            Me.comboLyrOverlaySize.Items.Clear()
            Me.comboLyrOverlaySize.Items.Add("1")
            Me.comboLyrOverlaySize.Items.Add("2")
            Me.comboLyrOverlaySize.Items.Add("3")
            Me.comboLyrOverlaySize.Items.Add("4")
            Me.comboLyrOverlaySize.Items.Add("5")
            Me.comboLyrOverlaySize.Items.Add("6")
            Me.comboLyrOverlaySize.Items.Add("7")
            Me.comboLyrOverlaySize.Items.Add("8")
            Me.comboLyrOverlaySize.Items.Add("9")
            Me.comboLyrOverlaySize.Items.Add("10")


            'LOAD SYMBOL STUFF
            comboSymbolSize.Items.Clear()
            ' The symbol sizes 0 to 96 are added as Integers.
            For aryMapSymbolSizes = 0 To 96
                comboSymbolSize.Items.Add(aryMapSymbolSizes)
            Next

            'LOAD PROJECTION
            If strProjection.StartsWith("#") Then
                strProjection = "NONE"
            Else
                strProjection = strProjection.Trim("'"c)
                strProjection = strProjection.Substring(5, strProjection.Length - 5)

                If Not strProjection.StartsWith("EPSG") Then
                    strProjection = "Lat/Long"
                End If
            End If

            ' The first projection entry whose text starts with the value is selected, so the
            ' order of the list decides between entries that share a prefix. If no entry matches,
            ' the selection does not change.
            For intProjection = 0 To comboProjections.Items.Count - 1
                strTmp = comboProjections.Items(intProjection)
                If strTmp.StartsWith(strProjection) Then
                    Me.comboProjections.SelectedIndex = intProjection
                    Exit For
                End If
            Next

            'JOINS
            strLJFfield = callingForm.readGis(g_ProjectPath & m_Map & ".gis", "#LAY_" & m_ParcelLayerName & "_JNFLD")

            If Not strLJFfield Is Nothing Then
                strLJFfield = strLJFfield.Remove(0, 1)
            End If

            strLJFtable = callingForm.readGis(g_ProjectPath & m_Map & ".gis", "#LAY_" & m_ParcelLayerName & "_JNFL")

            If Not strLJFtable Is Nothing Then
                strLJFtable = strLJFtable.Remove(0, 1)
            End If

            If Not strLJFtable Is Nothing Then
                ' A table path that starts with the relative "..\Data\Tables\" is rebased either
                ' on the user app-data folder, when g_UseUserDir > 0, or on the startup folder.
                ' The StartsWith test is case-sensitive.
                If strLJFtable.StartsWith("..\Data\Tables\") Then

                    If g_UseUserDir > 0 Then
                        strLJFtable = strLJFtable.Replace("..\Data\Tables\", System.Windows.Forms.Application.UserAppDataPath + "\Data\Tables\")
                    Else
                        strLJFtable = strLJFtable.Replace("..\Data\Tables\", System.Windows.Forms.Application.StartupPath + "\Data\Tables\")
                    End If


                End If
            End If

            strTJFfield = callingForm.readGis(g_ProjectPath & m_Map & ".gis", "#LAY_" & m_ParcelLayerName & "_JNFLFLD")

            If Not strTJFfield Is Nothing Then
                strTJFfield = strTJFfield.Remove(0, 1)
            End If

        End If

        ' Everything from here on runs whether or not a map is loaded. These four panels preview
        ' the calling form's current colours.
        Me.Panel5.BackColor = callingForm.BackColor
        Me.Panel1.BackColor = callingForm.txtHeader.ForeColor
        Me.Panel3.BackColor = callingForm.lstStreet.BackColor
        Me.Panel4.BackColor = callingForm.lstStreet.ForeColor

        ' "NONE", in any case, stands for an empty browser title.
        If (m_strBrowserTitle = "NONE") Then
            C_txtBrowserTitle.Text = ""
        Else
            C_txtBrowserTitle.Text = m_strBrowserTitle
        End If

        'COLORS
        cpanelGI.BackColor = System.Drawing.Color.FromArgb(CInt(g_COL_GetInfo))
        cpanelSEL.BackColor = System.Drawing.Color.FromArgb(CInt(g_COL_Selection))
        cpanelB.BackColor = System.Drawing.Color.FromArgb(CInt(g_COL_Buffer))
        cpanelBF.BackColor = System.Drawing.Color.FromArgb(CInt(g_COL_BufferFeature))

        'COMBO CHOOSERS
        hatchGI.Items.Add("NONE")
        hatchGI.Items.Add("SOLID")

        hatchSEL.Items.Add("NONE")
        hatchSEL.Items.Add("SOLID")

        hatchB.Items.Add("NONE")
        hatchB.Items.Add("SOLID")

        hatchBF.Items.Add("NONE")
        hatchBF.Items.Add("SOLID")

        'load hatch combos
        HatchStylesToCombo(hatchGI)
        HatchStylesToCombo(hatchSEL)
        HatchStylesToCombo(hatchB)
        HatchStylesToCombo(hatchBF)

        'SELECTED ITEMS
        hatchGI.SelectedItem = g_FILL_GetInfo
        hatchSEL.SelectedItem = g_FILL_Selection
        hatchB.SelectedItem = g_FILL_Buffer
        hatchBF.SelectedItem = g_FILL_BufferFeature

        C_txtLZ.Text = m_strDisplayText1
        C_txtLZ2.Text = m_strDisplayText2
        C_txtRZ.Text = m_strDisplayText3
        C_txtRZ2.Text = m_strDisplayText4


        'GET STUFF FOR ALL TABS
        aryShapes = System.IO.Directory.GetFiles(g_DataPath, "*.shp")
        For lngLen = 0 To (aryShapes.GetLength(0) - 1)
            Dim strShapeName As String
            strShapeName = Replace(aryShapes(lngLen), g_DataPath, "")
            strShapeName = Replace(strShapeName, ".shp", "")
            aryShapes(lngLen) = strShapeName
        Next

        'FIX FOR NONE SELECTION ON COMBO DEFAULT MAP
        For intDefaultMap = 0 To (C_comboDefaultMap.Items.Count - 1)
            If C_comboDefaultMap.Items(intDefaultMap) = m_strDefaultMap Then
                C_comboDefaultMap.SelectedItem = m_strDefaultMap
                blnDefaultFound = True
            End If
        Next

        If Not blnDefaultFound Then
            Me.C_comboDefaultMap.SelectedItem = "NONE"
        End If

        'TAB 2 COMBOZ
        C_comboAZlayer.Items.Clear()
        C_comboRZlayer.Items.Clear()
        C_comboRZlayer2.Items.Clear()

        C_comboAZlayer.Items.Add("NONE")

        C_comboRZlayer.Items.Add("NONE")
        C_comboRZlayer2.Items.Add("NONE")

        For intLayer = 0 To callingForm.lstLayers.Items.Count - 1
            strTmp = callingForm.lstLayers.Items(intLayer)

            If Not strTmp.StartsWith(g_RasterPrefix) Then  'No grids here
                If strTmp <> "AerialPhoto" Then

                    Dim intAZIndex As Integer
                    intAZIndex = C_comboAZlayer.Items.Add(callingForm.lstLayers.Items(intLayer))
                    intAZIndex.ToString()

                    Dim intRZIndex As Integer
                    intRZIndex = C_comboRZlayer.Items.Add(callingForm.lstLayers.Items(intLayer))
                    intRZIndex.ToString()

                    Dim intRZ2Index As Integer
                    intRZ2Index = C_comboRZlayer2.Items.Add(callingForm.lstLayers.Items(intLayer))
                    intRZ2Index.ToString()
                End If
            End If
        Next

        'SELECT THE ZOOM LEVELS ETC...
        If m_strLeftZoomType = "MULTI" Then
            Me.radDouble.Checked = True
        Else
            Me.radSingle.Checked = True
            Me.C_comboAddressField.Enabled = False
            Me.C_txtLZ2.Enabled = False
            Me.Button8.Enabled = False
        End If
        ' The layer and field selections made here are repeated near the end of the method. There
        ' the address-zoom layer becomes the parcel layer and the field names are set again in
        ' upper case, so the later values win.
        Me.C_comboAZlayer.SelectedItem = m_strStreetZoomLayerName

        Me.C_comboRZlayer.SelectedItem = m_strZoomLayerName
        Me.C_comboRZlayer2.SelectedItem = m_strZoomLayerName4


        Me.C_comboAZstreet.SelectedItem = m_strStreetZoomStreetFieldName
        Me.C_comboAddressField.SelectedItem = m_strStreetZoomAddressFieldName

        Me.C_comboRZfield.SelectedItem = m_strZoomFieldName
        Me.C_comboRZfield2.SelectedItem = m_strZoomFieldName4

        C_comboTiledSelect.Items.Clear()
        ' The tile folder is g_BackgroundPath followed by "Tile\", and only file names are listed.
        ' If one equals m_strBackground, it is selected, the TILED option is checked and the combo
        ' is enabled.
        aryTiles = System.IO.Directory.GetFiles(g_BackgroundPath & "Tile\", "*.*")
        For intTile = 0 To (aryTiles.GetLength(0) - 1)
            strTmp = Replace(aryTiles(intTile), g_BackgroundPath & "Tile\", "")

            C_comboTiledSelect.Items.Add(strTmp)
        Next

        For intTiledItem = 0 To (C_comboTiledSelect.Items.Count - 1)
            If C_comboTiledSelect.Items(intTiledItem) = m_strBackground Then
                C_comboTiledSelect.SelectedItem = m_strBackground
                C_radioTILED.Checked = True
                C_comboTiledSelect.Enabled = True
            End If
        Next

        ' m_strPasswordProtect is compared with 0 as a number, so its text must be numeric, since
        ' a conversion of other text throws.
        If m_strPasswordProtect > 0 Then
            Me.C_chkPasswordProtect.Checked = True
        Else
            Me.C_chkPasswordProtect.Checked = False
        End If

        ' The full-screen backgrounds are matched the same way. This check runs after the tile
        ' check, so when m_strBackground is found in both folders, FULL is the option checked
        ' last.
        C_comboFullScreenSelect.Items.Clear()
        aryFull = System.IO.Directory.GetFiles(g_BackgroundPath & "Full\", "*.*")
        For lngLen = 0 To (aryFull.GetLength(0) - 1)
            strTTF = Replace(aryFull(lngLen), g_BackgroundPath & "Full\", "")
            C_comboFullScreenSelect.Items.Add(strTTF)
        Next

        For intFull = 0 To (C_comboFullScreenSelect.Items.Count - 1)
            If C_comboFullScreenSelect.Items(intFull) = m_strBackground Then
                Me.C_comboFullScreenSelect.SelectedItem = m_strBackground
                Me.C_radioFULL.Checked = True
                Me.C_comboFullScreenSelect.Enabled = True
            End If
        Next

        If g_PMB_isKioskMode Then
            Me.radioKioskOn.Checked = True
        Else
            Me.radioKioskOff.Checked = True
        End If

        ' When printing is not allowed, the price, message and print-info controls are disabled.
        ' They are not enabled again here when printing is allowed.
        If Not g_PMB_isAllowPrinting Then

            Me.txtPMBprice.Enabled = False
            Me.txtPMBmessage.Enabled = False
            Me.Button14.Enabled = False
            Me.Button15.Enabled = False
            Me.chkPMBPrintInfo.Enabled = False
            Me.Label25.Enabled = False
            Me.Label47.Enabled = False
            Me.chkPMBPrintInfo.Enabled = False


        End If


        ' Each printing and kiosk check box mirrors its global flag.
        If g_PMB_isAllowPrinting Then
            Me.chkPMBAllowPrinting.Checked = True
        Else
            Me.chkPMBAllowPrinting.Checked = False
        End If

        If g_PMB_isHideOpenMap Then
            Me.chkPMBHideOpenMap.Checked = True
        Else
            Me.chkPMBHideOpenMap.Checked = False
        End If

        If g_PMB_isPrintInfo Then
            Me.chkPMBPrintInfo.Checked = True
        Else
            Me.chkPMBPrintInfo.Checked = False
        End If

        If g_PMB_isHideExport Then
            Me.chkPMBHideExport.Checked = True
        Else
            Me.chkPMBHideExport.Checked = False
        End If

        If g_PMB_isHidePlugins Then
            Me.chkPMBHidePlugins.Checked = True
        Else
            Me.chkPMBHidePlugins.Checked = False
        End If


        If g_PMB_isShutdownOnClose Then
            Me.chkPMBShutdown.Checked = True
        Else
            Me.chkPMBShutdown.Checked = False
        End If


        Me.txtPMBprice.Text = g_PMB_strPrintPrice
        Me.txtPMBmessage.Text = g_PMB_strPrintMessage


        ' The address-zoom layer is set to the parcel layer, in place of the street-zoom layer
        ' chosen earlier.
        Me.C_comboAZlayer.SelectedItem = m_ParcelLayerName

        ' Field names are upper-cased before they are selected, so they match only field combos
        ' whose items are stored in upper case.
        Me.C_comboAZstreet.SelectedItem = UCase(m_strStreetZoomStreetFieldName)
        Me.C_comboAddressField.SelectedItem = UCase(m_strStreetZoomAddressFieldName)

        Me.C_comboRZfield.SelectedItem = UCase(m_strZoomFieldName)
        Me.C_comboRZfield2.SelectedItem = UCase(m_strZoomFieldName4)


        ' The join table path, after rebasing, and the two join fields read above fill the join
        ' controls. A table of Nothing leaves the text box empty.
        txtJT.Text = strLJFtable
        cboLJF.SelectedItem = strLJFfield
        cboTJF.SelectedItem = strTJFfield
    End Sub

#End Region


    ''' <summary>
    ''' Appends every HatchStyle name in its exact case, so that the saved fill name can be read
    ''' back with Enum.Parse. Min and Max are only other names for the first and last style.
    ''' </summary>
    Private Sub HatchStylesToCombo(ByVal combo As ComboBox)
        Dim strName As String
        For Each strName In System.Enum.GetNames(GetType(System.Drawing.Drawing2D.HatchStyle))
            ' These names follow the NONE and SOLID entries that each combo already holds.
            If strName <> "Min" And strName <> "Max" Then combo.Items.Add(strName)
        Next
    End Sub
End Class
