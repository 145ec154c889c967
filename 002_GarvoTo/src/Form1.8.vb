' Rebuilds the main form's map display from the current map's .gis settings file and the temp
' folder. initMain reads the units, scalebar status and image type entries, turns them into short
' codes, deselects layers marked off, and renders the map twice so the overview thumbnail is taken
' without the scalebar. initMainfromList empties the temp folder, counts raster and aerial layers,
' re-renders, loads the legend image and adds one camera icon per such layer. Option Compare Text
' makes the string equality tests and Select Case matches here case-insensitive.
Option Compare Text
Imports ADODB
Imports System.IO
Imports System.Data.OleDb

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    '*********************************************
    '
    ' This SUBROUTINE developer-defined.
    '
    ' This SUBROUTINE is for initialization.
    '
    '*********************************************
    Public Function initMain()
        ' The flag stays True until the layer loop below, where it is cleared, and is cleared
        ' again at the end.
        m_isInitializingMain = True

        ' ***** Change cursor to hourglass cursor while the routine * 
        ' is being executed ***** 
        Dim prevcursortype As System.Windows.Forms.Cursor
        prevcursortype = Me.Cursor
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

        'Assumption: current mapname is the same as the name used exist in all variables
        'Collect existing layers and mapname

        '*************************************************************
        ' This sub sets the application scope variables
        m_SplashForm.ProgressBar1.Value = 70

        ' With no current map name the whole body is skipped and only the progress bar and cursor
        ' change.
        If g_CurrentMapName <> "" Then

            ' *** read the map units based on the current map
            m_strCurrentMapUnits = readGis(g_ProjectPath & g_CurrentMapName & ".gis", "#BEGIN_UNITS")
            ' For example "UNITS FEET" becomes "feet", which the UCase in the Select turns back
            ' into "FEET".
            m_strCurrentMapUnits = LCase(Replace(m_strCurrentMapUnits, "UNITS ", "", 1, -1, vbTextCompare))

            ' *** determine abreviation to perform calculations ***
            Select Case UCase(m_strCurrentMapUnits)
                Case "FEET"
                    g_strCurrentMapUnits_ABRV = "ft"
                    g_strCurrentMapUnits_SYM = "'"
                Case "INCHES"
                    g_strCurrentMapUnits_ABRV = "in"
                    g_strCurrentMapUnits_SYM = "in"
                Case "KILOMETERS"
                    g_strCurrentMapUnits_ABRV = "km"
                    g_strCurrentMapUnits_SYM = "km"
                Case "METERS"
                    g_strCurrentMapUnits_ABRV = "m"
                    g_strCurrentMapUnits_SYM = "m"
                Case "MILES"
                    g_strCurrentMapUnits_ABRV = "mi"
                    g_strCurrentMapUnits_SYM = "mi"
                Case "DD"
                    g_strCurrentMapUnits_ABRV = ""
                    g_strCurrentMapUnits_SYM = ""
                ' An unlisted unit leaves the previous abbreviation and symbol values untouched.
                Case Else
            End Select

            ' *** scalebar
            Dim m_UserTHEME As String
            m_UserTHEME = readGis(g_ProjectPath & g_CurrentMapName & ".gis", "#INTER_SB_STATUS")
            Dim t As Boolean = False
            ' Any other value, including an empty one, leaves t False, so the scalebar is not
            ' turned back on later.
            If m_UserTHEME = "STATUS EMBED" Then
                t = True
            End If

            ' *** —‡ŽÐ.–Ø“c
            ' *** Let's see what format does this map use
            m_strMapImageFormat = readGis(g_ProjectPath & g_CurrentMapName & ".gis", "#BEGIN_IMAGETYPE")
            m_strMapImageFormat = Replace(m_strMapImageFormat, "IMAGETYPE ", "", 1, -1, vbTextCompare)

            Dim datType As String = m_strMapImageFormat
            ' For example "IMAGETYPE JPEG" becomes "JPEG" and then "jpg", with no leading dot; an
            ' unlisted type keeps the text as read.
            Select Case datType

                Case "GIF"
                    m_strMapImageFormat = "gif"
                Case "JPEG"
                    m_strMapImageFormat = "jpg"
                Case "PNG"
                    m_strMapImageFormat = "png"
                Case Else
            End Select


            ' Cleared before the deselect loop, so the selection changes below happen with the
            ' flag already False.
            m_isInitializingMain = False

            Dim i As Long

            For i = 0 To lstLayers.Items.Count - 1
                ' Only a status entry reading "STATUS OFF" deselects a layer; every other layer
                ' keeps its current selection.
                If readGis(g_ProjectPath & g_CurrentMapName & ".gis", "#LAY_" & lstLayers.Items(i) & "_STATUS") = "STATUS OFF" Then
                    lstLayers.SetSelected(i, False)
                End If
            Next i

            ' *** make sure scalebar is toggled correctly among map content and gis file
            ToggleScalebar(g_CurrentMapName, 0)

            ' The scalebar was just forced off, so this first render gives PB1 a map image without
            ' it for the thumbnail below.
            loadMap()

            ' *** This section loads the overview map image

            Dim bmp As New Bitmap(PB1.Image, pbLocus.Width, pbLocus.Height)
            ' A scaled copy of the main image, sized to pbLocus, is kept in both overview fields.
            m_bmpFirstLocus = bmp
            pbLocus.Image = m_bmpFirstLocus
            m_imageFirstLocus = pbLocus.Image
            ' **********************************************************

            If t = True Then
                ' The scalebar is turned back on only for "STATUS EMBED" maps, and the second
                ' render at the next loadMap shows it.
                ToggleScalebar(g_CurrentMapName, 1)
            End If

            loadMap()
        End If

        m_SplashForm.ProgressBar1.Value = 80

        m_isInitializingMain = False
        Me.Cursor = prevcursortype
    End Function
    Public Function initMainfromList()
        m_isInitializingMainfromList = True
        ' ***** Change cursor to hourglass cursor while the routine * 
        ' is being executed ***** 
        Dim prevcursortype As System.Windows.Forms.Cursor
        prevcursortype = Me.Cursor
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

        '*************************************************************
        ' This sub sets the application scope variables

        Dim strFilesToRemove() As String
        ' Every file in the temp folder is deleted before the map is rendered again.
        strFilesToRemove = Directory.GetFiles(g_TempPath, "*.*")

        Dim i As Long
        For i = 0 To strFilesToRemove.GetLength(0) - 1
            System.IO.File.Delete(strFilesToRemove(i))
        Next i
        ' ****************************************

        Dim numberOfAerials As Integer
        If g_CurrentMapName <> "" Then
            Dim j As Long
            For j = 0 To lstLayers.Items.Count - 1
                Dim strActiveLayer As String
                strActiveLayer = lstLayers.Items.Item(j)
                lstLayers.SelectedItem = strActiveLayer

                Dim strSelectedLayer As String
                strSelectedLayer = lstLayers.Items.Item(j)

                ' StartsWith is case-sensitive, while the "AerialPhoto" equality test is not,
                ' because of Option Compare Text.
                If (strSelectedLayer.StartsWith(g_RasterPrefix)) Or (strSelectedLayer = "AerialPhoto") Then
                    numberOfAerials = numberOfAerials + 1
                End If
            Next

            m_isInitializingMainfromList = False
            loadMap()

            ' *** this section does the following:
            ' rename legend\legend.ext
            Dim legimages() As String
            ' The search pattern is the image format text itself.
            legimages = Directory.GetFiles(g_TempPath, m_strMapImageFormat)

            Dim k As Long
            For k = 0 To legimages.GetLength(0) - 1

                Dim m As String
                m = legimages(k)
                m = Replace(m, m_strMapImageFormat, "", 1, -1, CompareMethod.Text)

                ' Only the first matching file is renamed to "legend" plus the format text; the
                ' loop then stops.
                If InStr(m, g_CurrentMapName & "leg", CompareMethod.Text) > 0 Then
                    IO.File.Move(g_TempPath + m & m_strMapImageFormat, g_TempPath + "legend" & m_strMapImageFormat)
                    IO.File.Delete(g_TempPath + m & m_strMapImageFormat)
                    Exit For
                End If
            Next

            If System.IO.File.Exists(g_TempPath & "legend" & m_strMapImageFormat) Then
                pbLegend.Image = System.Drawing.Image.FromFile(Replace(g_TempPath & "legend" & m_strMapImageFormat, "\", "/"))
            End If
        End If

        ' *** add camera
        If numberOfAerials > 0 Then
            ' *** read legend file into memory
            Dim imageRef As Image
            ' The count can only rise inside the map-name branch, so this block runs only after a
            ' legend load was attempted there.
            imageRef = pbLegend.Image

            ' *** create new bitmap large enough to wrap old legend bitmap with added icons
            Dim newImage As Bitmap = New Bitmap(imageRef.Width, imageRef.Height + numberOfAerials * 15)

            Dim g As Graphics = System.Drawing.Graphics.FromImage(newImage)

            ' *** draw old legend and icon into ref
            g.DrawImage(imageRef, 0, 0)

            Dim l As Integer
            For l = 1 To numberOfAerials
                ' Icons go into the added strip from the bottom up; for a 200-pixel legend with 2
                ' aerial layers the new height is 230 and icons are drawn at y 215 and 200, x 5.
                g.DrawImage(pbCamera.Image, 5, newImage.Height - l * 15)
            Next

            ' The old legend has already been copied into newImage, so it can be disposed before
            ' the new image replaces it.
            pbLegend.Image.Dispose()
            pbLegend.Image = newImage
            pbLegend.Refresh()
        End If


        Dim i2 As Long

        For i2 = 0 To lstLayers.Items.Count - 1
            ' This deselect pass runs whether or not a current map name is set.
            If readGis(g_ProjectPath & g_CurrentMapName & ".gis", "#LAY_" & lstLayers.Items(i2) & "_STATUS") = "STATUS OFF" Then
                lstLayers.SetSelected(i2, False)
            End If
        Next i2

        m_isInitializingMainfromList = False

        ' *** This section loads the overview map image
        Dim bmp As New Bitmap(PB1.Image, pbLocus.Width, pbLocus.Height)
        ' The thumbnail is rebuilt from the freshly rendered PB1 image, scaled to pbLocus.
        m_bmpFirstLocus = bmp
        pbLocus.Image = m_bmpFirstLocus

        m_imageFirstLocus = pbLocus.Image
        ' **********************************************************

        Me.Cursor = prevcursortype

    End Function
End Class
