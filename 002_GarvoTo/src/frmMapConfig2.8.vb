' Lets the user edit a map's encrypted .gis configuration one setting at a time and see the result
' on the calling form's map. On load, the main file is copied into two working copies, _tmp1 and
' _tmp2. Most edit handlers stream _tmp1 into _tmp2, decrypting each line only to find a marker,
' and re-encrypt a new value for the line after it. They then copy _tmp2 over _tmp1 and the main
' file, reselect the map on the calling form so it reloads, and rebuild the working copies. The
' projection handler instead rewrites the main file in place through a _tmp.gis copy beside it.
' With Option Compare Text, every marker and Select Case comparison ignores case.
Option Compare Text
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Math
Imports ADODB
Imports System.IO
Partial Public Class frmMapConfig2
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Draws the map at the given extent without leaving the current mode or zoom: both are saved,
    ''' browse mode is forced for the loadMap call, then both are restored. IG88_XY and IG88_Extent
    ''' keep the values set here. No return value is assigned, so callers get Nothing.
    ''' </summary>
    Public Function GoBackToExtent(ByVal strExt As String) As Object
        Dim tempIG88_mode As String = GIS.IG88_Mode
        Dim tempIG88_zoom As String = GIS.IG88_Zoom

        GIS.IG88_Mode = "browse"
        ' Centre point of the calling form's PB1 picture box. For example, an 800 by 600 box gives
        ' "400+300". An odd width gives a fractional value, because / returns a Double.
        GIS.IG88_XY = CStr(callingForm.PB1.Width / 2) & "+" & CStr(callingForm.PB1.Height / 2)
        GIS.IG88_Extent = strExt
        callingForm.loadMap()

        GIS.IG88_Mode = tempIG88_mode
        GIS.IG88_Zoom = tempIG88_zoom
    End Function

    ''' <summary>
    ''' Reloads the current map, refreshes both preview images from the calling form, and overwrites
    ''' _tmp1 with the saved main file. _tmp2 is not touched here.
    ''' </summary>
    Public Sub DoAddLayerThings()
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        'Force a reload of current map so changes are ready to be used
        callingForm.comboOpenMap.SelectedItem = Nothing
        ' Clearing the selection first makes this assignment a real change, even when m_Map was
        ' already selected, so the combo's selection handling runs again.
        callingForm.comboOpenMap.SelectedItem = m_Map

        pbCurrent.Image = callingForm.PB1.Image
        pbFull.Image = callingForm.pbLocus.Image

        Dim strOrig As String = g_ProjectPath & callingForm.comboOpenMap.SelectedItem & ".gis"
        Dim strDest As String = g_TempPath & callingForm.comboOpenMap.SelectedItem & "_tmp1.gis"
        ' The overwrite flag replaces any existing _tmp1, so no delete is needed first.
        File.Copy(strOrig, strDest, True)

        Me.Cursor = Nothing
    End Sub

    ''' <summary>
    ''' Prepares the form: fills the map list, builds the working copies, makes the combo boxes'
    ''' text read-only, then loads the settings into the controls.
    ''' </summary>
    Private Sub frmMapConfig_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        g_isConfigureMapOpen = True

        ' While m_isInit is True, every change handler below exits at once, so filling the
        ' controls in LoadMapConfig does not rewrite the file. It is cleared only after
        ' LoadMapConfig returns.
        m_isInit = True
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

        If g_isDemo Then
            ApplyDemoSettings()
        End If

        cboMaps.Items.Clear()
        For i As Integer = 0 To callingForm.comboOpenMap.Items.Count - 1
            cboMaps.Items.Add(callingForm.comboOpenMap.Items(i))
        Next
        ' Both the list selection and all three file paths come from the map currently open on the
        ' calling form.
        Dim strMap As String = callingForm.comboOpenMap.SelectedItem

        cboMaps.SelectedItem = strMap
        m_strGISMain = g_ProjectPath & strMap & ".gis"

        m_strGISTemp1 = g_TempPath & strMap & "_tmp1.gis"
        m_strGISTemp2 = g_TempPath & strMap & "_tmp2.gis"

        ' If the main file is missing, no working copies are made, and the later handlers stop
        ' with their own "not found" message. The message here is skipped when no map is selected.
        If (Not File.Exists(m_strGISMain)) Then
            If strMap <> "" Then MsgBox(m_strGISMain & " not found")
        Else
            ' File.Copy without an overwrite flag throws if the destination exists, so any
            ' leftover copy is deleted first.
            If (File.Exists(m_strGISTemp1)) Then File.Delete(m_strGISTemp1)
            File.Copy(m_strGISMain, m_strGISTemp1)
            If (File.Exists(m_strGISTemp2)) Then File.Delete(m_strGISTemp2)
            File.Copy(m_strGISMain, m_strGISTemp2)
        End If

        ' An editable combo box hosts a child EDIT window. Sending it EM_SETREADONLY blocks typing
        ' while the drop-down list still works. A combo box with no edit child returns a zero
        ' handle and is skipped. The same steps repeat for each combo box below.
        Dim h1 As IntPtr = FindWindowEx(comboLayers.Handle, 0, "EDIT", String.Empty)
        If Not h1.Equals(IntPtr.Zero) Then
            SendMessage(h1, EM_SETREADONLY, True, 0)
        End If
        Dim h2 As IntPtr = FindWindowEx(C_comboAZlayer.Handle, 0, "EDIT", String.Empty)
        If Not h2.Equals(IntPtr.Zero) Then
            SendMessage(h2, EM_SETREADONLY, True, 0)
        End If
        Dim h3 As IntPtr = FindWindowEx(C_comboAZstreet.Handle, 0, "EDIT", String.Empty)
        If Not h3.Equals(IntPtr.Zero) Then
            SendMessage(h3, EM_SETREADONLY, True, 0)
        End If
        Dim h4 As IntPtr = FindWindowEx(C_comboAddressField.Handle, 0, "EDIT", String.Empty)
        If Not h4.Equals(IntPtr.Zero) Then
            SendMessage(h4, EM_SETREADONLY, True, 0)
        End If
        Dim h5 As IntPtr = FindWindowEx(C_comboRZfield.Handle, 0, "EDIT", String.Empty)
        If Not h5.Equals(IntPtr.Zero) Then
            SendMessage(h5, EM_SETREADONLY, True, 0)
        End If
        Dim h6 As IntPtr = FindWindowEx(C_comboRZfield2.Handle, 0, "EDIT", String.Empty)
        If Not h6.Equals(IntPtr.Zero) Then
            SendMessage(h6, EM_SETREADONLY, True, 0)
        End If
        Dim h7 As IntPtr = FindWindowEx(cboTJF.Handle, 0, "EDIT", String.Empty)
        If Not h7.Equals(IntPtr.Zero) Then
            SendMessage(h7, EM_SETREADONLY, True, 0)
        End If
        Dim h8 As IntPtr = FindWindowEx(cboLJF.Handle, 0, "EDIT", String.Empty)
        If Not h8.Equals(IntPtr.Zero) Then
            SendMessage(h8, EM_SETREADONLY, True, 0)
        End If
        Dim h9 As IntPtr = FindWindowEx(cboMaps.Handle, 0, "EDIT", String.Empty)
        If Not h9.Equals(IntPtr.Zero) Then
            SendMessage(h9, EM_SETREADONLY, True, 0)
        End If

        LoadMapConfig()
        m_isInit = False
        Me.Cursor = Nothing
    End Sub


    ''' <summary>
    ''' Removes both working copies and hands control back to the calling form by re-enabling its
    ''' tools, lists and buttons.
    ''' </summary>
    Private Sub frmMapConfig_Closed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Closed
        g_isConfigureMapOpen = False
        If (File.Exists(m_strGISTemp1)) Then File.Delete(m_strGISTemp1)
        If (File.Exists(m_strGISTemp2)) Then File.Delete(m_strGISTemp2)

        callingForm.btnToolHyper.Enabled = True
        callingForm.btnToolIdentify.Enabled = True
        callingForm.btnToolMeasure.Enabled = True

        callingForm.comboOpenMap.Enabled = True
        callingForm.comboPlugins.Enabled = True
        callingForm.btnSettings.Enabled = True
        callingForm.comboOpenMap.Enabled = True
        callingForm.lstStreet.Enabled = True
        callingForm.lstAddress.Enabled = True
        callingForm.lstZoom4.Enabled = True
        callingForm.lstZoom2.Enabled = True
        callingForm.btnPreview.Enabled = True
        callingForm.btnExport.Enabled = True
        ' Resets the calling form's cursor only if it is still the wait cursor, leaving any other
        ' cursor alone.
        If (callingForm.Cursor Is Cursors.WaitCursor) Then callingForm.Cursor = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Saves the current extent values m_EXT_xMin, m_EXT_yMin, m_EXT_xMax and m_EXT_yMax as the
    ''' map's stored EXTENT. It then reloads the map and refreshes the extent labels and previews.
    ''' </summary>
    Private Sub btnSetExtent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetExtent.Click
        If m_isInit Then Exit Sub '****************************************************
        m_isInitializingMainfromList = False
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

        If (Not File.Exists(m_strGISTemp1)) Then
            MsgBox(m_strGISTemp1 & " not found")
            Me.Cursor = Nothing
            Exit Sub
        End If

        ' File.OpenWrite does not truncate, so a longer old _tmp2 would leave stray trailing
        ' bytes. Deleting it first gives a fresh file.
        If (File.Exists(m_strGISTemp2)) Then File.Delete(m_strGISTemp2)

        Dim fromStream As FileStream = File.OpenRead(m_strGISTemp1)
        Dim toStream As FileStream = File.OpenWrite(m_strGISTemp2)
        Dim FromReader As StreamReader = New StreamReader(fromStream)
        Dim ToWriter As StreamWriter = New StreamWriter(toStream)
        Dim strLine As String
        Dim strTestCrypt As String
        Dim intCountTracker As Long

        ' strTestCrypt starts as Nothing, which compares equal to "" and so enters the loop. The
        ' test runs before each read, so the #END_MAIN line itself is copied, and the loop ends
        ' right after it. Lines after it are not read or copied.
        Do While Not strTestCrypt = "#END_MAIN"
            strLine = FromReader.ReadLine
            ' Decrypted text is used only for the marker test. Unchanged lines are written back in
            ' their original encrypted form.
            strTestCrypt = DeCrypt(strLine, "skywalker")
            ' The marker line is kept, and a new encrypted EXTENT line is written after it. The
            ' next ReadLine then consumes and discards the old value line. For example, extents
            ' 100, 200, 500, 600 give "EXTENT 100 200 500 600" before encryption.
            If strTestCrypt = "#BEGIN_EXTENT" Then
                ToWriter.Write(strLine)
                ToWriter.WriteLine()

                strLine = Crypt("EXTENT " & CStr(m_EXT_xMin) & " " & CStr(m_EXT_yMin) & " " & CStr(m_EXT_xMax) & " " & CStr(m_EXT_yMax), "skywalker")
                ToWriter.Write(strLine)
                ToWriter.WriteLine()

                strLine = FromReader.ReadLine
            Else
                ToWriter.Write(strLine)
                ToWriter.WriteLine()
            End If

            intCountTracker = intCountTracker + 1
            ' Caps the loop at 500,000 lines, so a file without #END_MAIN cannot loop forever.
            If intCountTracker > 500000 Then
                MsgBox("500000 line limit reached")
                Exit Do
            End If
        Loop

        FromReader.Close()
        ' Closing the writer flushes its buffer, and must happen before _tmp2 is copied.
        ToWriter.Close()

        ' The result moves _tmp2 to _tmp1 to main. Each File.Copy lacks an overwrite flag, hence
        ' the deletes before it.
        File.Delete(m_strGISTemp1)
        File.Copy(m_strGISTemp2, m_strGISTemp1)

        If (File.Exists(m_strGISMain)) Then File.Delete(m_strGISMain)
        File.Copy(m_strGISTemp1, m_strGISMain)

        'Force a reload of current map so changes are ready to be used
        callingForm.comboOpenMap.SelectedItem = Nothing
        callingForm.comboOpenMap.SelectedItem = m_Map

        'RESET TO NEW DEFAULT EXTENT
        If (File.Exists(m_strGISTemp1)) Then File.Delete(m_strGISTemp1)
        File.Copy(m_strGISMain, m_strGISTemp1)
        If (File.Exists(m_strGISTemp2)) Then File.Delete(m_strGISTemp2)
        File.Copy(m_strGISMain, m_strGISTemp2)

        'Update Location of CurrentExtent and FullExtent
        lblXmin.Text = m_EXT_xMin
        lblXmax.Text = m_EXT_xMax
        lblYmin.Text = m_EXT_yMin
        lblYmax.Text = m_EXT_yMax

        lblXminFULL.Text = m_ORIG_EXT_xMin
        lblXmaxFULL.Text = m_ORIG_EXT_xMax
        lblYminFULL.Text = m_ORIG_EXT_yMin
        lblYmaxFULL.Text = m_ORIG_EXT_yMax

        ' Taken after the reload, so the previews show the map as just saved.
        pbCurrent.Image = callingForm.PB1.Image
        pbFull.Image = callingForm.pbLocus.Image

        Me.Cursor = Nothing
    End Sub


    ''' <summary>
    ''' Writes the chosen units, upper-cased, after the #BEGIN_UNITS marker, using the same
    ''' copy-and-replace pass. For example, "feet" becomes "UNITS FEET".
    ''' </summary>
    Private Sub txtMapUnits_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles comboMapUnits.SelectedIndexChanged
        If m_isInit Then Exit Sub '****************************************************
        m_isInitializingMainfromList = False
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

        If (Not File.Exists(m_strGISTemp1)) Then
            MsgBox(m_strGISTemp1 & " not found")
            Me.Cursor = Nothing
            Exit Sub
        End If

        If (File.Exists(m_strGISTemp2)) Then File.Delete(m_strGISTemp2)

        Dim fromStream As FileStream = File.OpenRead(m_strGISTemp1)
        Dim toStream As FileStream = File.OpenWrite(m_strGISTemp2)
        Dim FromReader As StreamReader = New StreamReader(fromStream)
        Dim ToWriter As StreamWriter = New StreamWriter(toStream)
        Dim strLine As String
        Dim strTestCrypt As String
        Dim intCountTracker As Long

        Do While Not strTestCrypt = "#END_MAIN"
            strLine = FromReader.ReadLine
            strTestCrypt = DeCrypt(strLine, "skywalker")
            If strTestCrypt = "#BEGIN_UNITS" Then
                ToWriter.Write(strLine)
                ToWriter.WriteLine()
                strLine = Crypt("UNITS " & UCase(comboMapUnits.SelectedItem), "skywalker")
                ToWriter.Write(strLine)
                ToWriter.WriteLine()

                strLine = FromReader.ReadLine
            Else
                ToWriter.Write(strLine)
                ToWriter.WriteLine()
            End If

            intCountTracker = intCountTracker + 1
            If intCountTracker > 500000 Then
                MsgBox("500000 line limit reached")
                Exit Do
            End If
        Loop

        FromReader.Close()
        ToWriter.Close()

        File.Delete(m_strGISTemp1)
        File.Copy(m_strGISTemp2, m_strGISTemp1)
        If (File.Exists(m_strGISMain)) Then File.Delete(m_strGISMain)
        File.Copy(m_strGISTemp1, m_strGISMain)

        'Force a reload of current map so changes are ready to be used
        callingForm.comboOpenMap.SelectedItem = Nothing
        callingForm.comboOpenMap.SelectedItem = m_Map

        BuildTempFiles()
        Me.Cursor = Nothing
    End Sub


    Private Sub comboProjections_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles comboProjections.SelectedIndexChanged
        If m_isInit Then Exit Sub '****************************************************
        m_isInitializingMainfromList = False
        Dim strProj As String
        strProj = comboProjections.SelectedItem
        ' Items starting with "*" are ignored with no file change.
        If strProj.StartsWith("*") Then
            Exit Sub
        End If

        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

        ' Unlike the other handlers, this one reads the main file directly. It writes to a
        ' _tmp.gis beside it in the project folder rather than using the working copies.
        Dim strOrig As String = g_ProjectPath & callingForm.comboOpenMap.SelectedItem & ".gis"
        Dim strDest As String = g_ProjectPath & callingForm.comboOpenMap.SelectedItem & "_tmp.gis"

        If (Not File.Exists(strOrig)) Then
            MsgBox(strOrig & " not found")
            Me.Cursor = Nothing
            Exit Sub
        End If

        If (File.Exists(strDest)) Then File.Delete(strDest)

        Dim fromStream As FileStream = File.OpenRead(strOrig)
        Dim toStream As FileStream = File.OpenWrite(strDest)
        Dim FromReader As StreamReader = New StreamReader(fromStream)
        Dim ToWriter As StreamWriter = New StreamWriter(toStream)
        Dim strLine As String
        Dim strTestCrypt As String
        Dim intCountTracker As Long

        Do While Not strTestCrypt = "#END_MAIN"
            strLine = FromReader.ReadLine
            strTestCrypt = DeCrypt(strLine, "skywalker")

            ' The marker line is kept, and the three lines after it are replaced by three new
            ' ones. The three ReadLine calls in each branch discard the old lines.
            If strTestCrypt = "#CLASS_BEGIN_PROJECTION" Then
                Select Case strProj
                    ' Writes the same three lines as "Lat/Long", but each one starts with "#".
                    Case "NONE"

                        ToWriter.Write(strLine)
                        ToWriter.WriteLine()
                        ToWriter.Write(Crypt("#PROJECTION", "skywalker"))
                        ToWriter.WriteLine()
                        ToWriter.Write(Crypt("#'proj=latlong'", "skywalker"))
                        ToWriter.WriteLine()
                        ToWriter.Write(Crypt("#END", "skywalker"))
                        ToWriter.WriteLine()

                        strLine = FromReader.ReadLine
                        strLine = FromReader.ReadLine
                        strLine = FromReader.ReadLine

                    Case "Lat/Long"

                        ToWriter.Write(strLine)
                        ToWriter.WriteLine()
                        ToWriter.Write(Crypt("PROJECTION", "skywalker"))
                        ToWriter.WriteLine()
                        ToWriter.Write(Crypt("'proj=latlong'", "skywalker"))
                        ToWriter.WriteLine()
                        ToWriter.Write(Crypt("END", "skywalker"))
                        ToWriter.WriteLine()

                        strLine = FromReader.ReadLine
                        strLine = FromReader.ReadLine
                        strLine = FromReader.ReadLine

                    Case Else

                        ' Keeps the text before the first space and prefixes "init=". For example,
                        ' "epsg:4326 WGS84" is written as 'init=epsg:4326'. An item with no space
                        ' makes IndexOf return -1, and Substring then throws.
                        strProj = "init=" & strProj.Substring(0, strProj.IndexOf(" "))
                        ToWriter.Write(strLine)
                        ToWriter.WriteLine()
                        ToWriter.Write(Crypt("PROJECTION", "skywalker"))
                        ToWriter.WriteLine()
                        ToWriter.Write(Crypt("'" & strProj & "'", "skywalker"))
                        ToWriter.WriteLine()
                        ToWriter.Write(Crypt("END", "skywalker"))
                        ToWriter.WriteLine()

                        strLine = FromReader.ReadLine
                        strLine = FromReader.ReadLine
                        strLine = FromReader.ReadLine

                End Select
            Else
                ToWriter.Write(strLine)
                ToWriter.WriteLine()
            End If

            intCountTracker = intCountTracker + 1
            If intCountTracker > 500000 Then
                MsgBox("500000 line limit reached")
                Exit Do
            End If
        Loop

        FromReader.Close()
        ToWriter.Close()

        ' File.Move fails if the target exists, so the original is deleted before the rewritten
        ' file takes its name.
        File.Delete(strOrig)
        File.Move(strDest, strOrig)

        'Force a reload of current map so changes are ready to be used
        callingForm.comboOpenMap.SelectedItem = Nothing
        callingForm.comboOpenMap.SelectedItem = m_Map

        ' The reload empties the Temp folder, so the temp pair is made again for the next edit.
        BuildTempFiles()

        Me.Cursor = Nothing
    End Sub

    ''' <summary>
    ''' Writes the scale bar style after the #INTER_SB_STYLE marker: BAR becomes "STYLE 0" and LINE
    ''' becomes "STYLE 1". The old style line is read and discarded.
    ''' </summary>
    Private Sub comboScaleType_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles comboScaleType.SelectedIndexChanged
        If m_isInit Then Exit Sub '****************************************************
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

        If (Not File.Exists(m_strGISTemp1)) Then
            MsgBox(m_strGISTemp1 & " not found")
            Me.Cursor = Nothing
            Exit Sub
        End If

        If (File.Exists(m_strGISTemp2)) Then File.Delete(m_strGISTemp2)

        Dim fromStream As FileStream = File.OpenRead(m_strGISTemp1)
        Dim toStream As FileStream = File.OpenWrite(m_strGISTemp2)
        Dim FromReader As StreamReader = New StreamReader(fromStream)
        Dim ToWriter As StreamWriter = New StreamWriter(toStream)
        Dim strLine As String
        Dim strTestCrypt As String
        Dim intCountTracker As Long

        Do While Not strTestCrypt = "#END_MAIN"
            strLine = FromReader.ReadLine
            strTestCrypt = DeCrypt(strLine, "skywalker")
            If strTestCrypt = "#INTER_SB_STYLE" Then
                Select Case comboScaleType.SelectedItem
                    Case "BAR"

                        ToWriter.Write(strLine)
                        ToWriter.WriteLine()
                        ToWriter.Write(Crypt("STYLE 0", "skywalker"))
                        ToWriter.WriteLine()
                        strLine = FromReader.ReadLine

                    Case "LINE"

                        ToWriter.Write(strLine)
                        ToWriter.WriteLine()
                        ToWriter.Write(Crypt("STYLE 1", "skywalker"))
                        ToWriter.WriteLine()
                        strLine = FromReader.ReadLine

                End Select
            Else
                ToWriter.Write(strLine)
                ToWriter.WriteLine()
            End If

            intCountTracker = intCountTracker + 1
            If intCountTracker > 500000 Then
                MsgBox("500000 line limit reached")
                Exit Do
            End If
        Loop

        FromReader.Close()
        ToWriter.Close()

        File.Delete(m_strGISTemp1)
        File.Copy(m_strGISTemp2, m_strGISTemp1)
        If (File.Exists(m_strGISMain)) Then File.Delete(m_strGISMain)
        File.Copy(m_strGISTemp1, m_strGISMain)

        'Force a reload of current map so changes are ready to be used
        callingForm.comboOpenMap.SelectedItem = Nothing
        callingForm.comboOpenMap.SelectedItem = m_Map

        BuildTempFiles()
        ' The reload shows the map at its stored extent. This redraws it at the extent held in
        ' m_strCurExtent instead.
        GoBackToExtent(m_strCurExtent)

        Me.Cursor = Nothing
    End Sub

    ''' <summary>
    ''' Opens the colour dialog on the panel's current colour. Cancelling leaves the file unchanged.
    ''' </summary>
    Private Sub btnBackgroundColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBackgroundColor.Click
        m_isInitializingMainfromList = False
        ColorDialog1.Color = panelBackColor.BackColor
        If ColorDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Else
            Me.Cursor = Nothing
            Exit Sub
        End If

        Dim colorSelected As System.Drawing.Color = ColorDialog1.Color

        If (Not File.Exists(m_strGISTemp1)) Then
            MsgBox(m_strGISTemp1 & " not found")
            Me.Cursor = Nothing
            Exit Sub
        End If

        If (File.Exists(m_strGISTemp2)) Then File.Delete(m_strGISTemp2)

        Dim fromStream As FileStream = File.OpenRead(m_strGISTemp1)
        Dim toStream As FileStream = File.OpenWrite(m_strGISTemp2)
        Dim FromReader As StreamReader = New StreamReader(fromStream)
        Dim ToWriter As StreamWriter = New StreamWriter(toStream)
        Dim strLine As String
        Dim strTestCrypt As String
        Dim intCountTracker As Long

        Do While Not strTestCrypt = "#END_MAIN"
            strLine = FromReader.ReadLine
            strTestCrypt = DeCrypt(strLine, "skywalker")
            If strTestCrypt = "#BEGIN_BACKCOLOR" Then
                ToWriter.Write(strLine)
                ToWriter.WriteLine()
                ' Writes the chosen colour's RGB bytes after the #BEGIN_BACKCOLOR marker. For
                ' example, orange (255, 128, 0) gives "IMAGECOLOR 255 128 0".
                strLine = Crypt("IMAGECOLOR " & CStr(colorSelected.R) & " " & CStr(colorSelected.G) & " " & CStr(colorSelected.B), "skywalker")
                ToWriter.Write(strLine)
                ToWriter.WriteLine()

                strLine = FromReader.ReadLine
            Else
                ToWriter.Write(strLine)
                ToWriter.WriteLine()
            End If

            intCountTracker = intCountTracker + 1
            If intCountTracker > 500000 Then
                MsgBox("500000 line limit reached")
                Exit Do
            End If
        Loop

        FromReader.Close()
        ToWriter.Close()

        File.Delete(m_strGISTemp1)
        File.Copy(m_strGISTemp2, m_strGISTemp1)
        If (File.Exists(m_strGISMain)) Then File.Delete(m_strGISMain)
        File.Copy(m_strGISTemp1, m_strGISMain)

        ' The panel shows the new colour only once the file has been saved.
        panelBackColor.BackColor = colorSelected

        'Force a reload of current map so changes are ready to be used
        callingForm.comboOpenMap.SelectedItem = Nothing
        callingForm.comboOpenMap.SelectedItem = m_Map

        BuildTempFiles()
        Me.Cursor = Nothing
    End Sub
End Class
