' Handlers in this part of the configuration dialog apply a user's choice to the calling form
' straight away and then persist it. The three color buttons each show ColorDialog1, recolor
' controls on callingForm and a swatch panel, store the color as ARGB text in a shared field, and
' then rewrite the whole encrypted config file at g_ConfigPath from the current values of every m_
' and g_ setting. The other two buttons edit a .gis map file line by line. Each one decrypts every
' line to find a marker, replaces the value line that follows it, and swaps a rewritten copy in
' for the original. Option Compare Text makes the string = comparisons against markers such as
' "#END_MAIN" case-insensitive.
Option Compare Text
Imports System.IO
Partial Public Class frmMapConfig2
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region
#Region " CONFIGURATION CODE "
    ''' <summary>
    ''' Applies one background color to callingForm's list boxes, legend, text boxes, grid and combo
    ''' boxes, then saves the full config file. It does nothing while m_isInit is set.
    ''' </summary>
    Private Sub C_btnListColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C_btnListColor.Click
        If m_isInit Then
            Exit Sub
        End If
        Me.Cursor = Cursors.WaitCursor
        ' Seeding the dialog with the swatch panel's color makes it open on the current setting,
        ' because Panel3 is kept equal to the last chosen list color.
        Me.ColorDialog1.Color = Me.Panel3.BackColor
        If Me.ColorDialog1.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            Dim fontD As Color
            fontD = ColorDialog1.Color
            Me.callingForm.lstLayers.BackColor = fontD
            Me.callingForm.pbLegend.BackColor = fontD
            Me.callingForm.lstStreet.BackColor = fontD
            Me.callingForm.lstAddress.BackColor = fontD
            Me.callingForm.lstZoom2.BackColor = fontD
            Me.callingForm.txtScale.BackColor = fontD
            Me.callingForm.DG_TEST.BackColor = fontD
            Me.callingForm.TextBox1.BackColor = fontD
            Me.callingForm.comboOpenMap.BackColor = fontD
            Me.callingForm.comboFactor.BackColor = fontD
            Me.callingForm.comboPlugins.BackColor = fontD
            Me.Panel3.BackColor = fontD
            ' ToArgb gives an Integer that is stored as text in the string field. For example,
            ' opaque white becomes "-1", since 0xFFFFFFFF read as a signed value is -1.
            m_strListBoxColor = Me.callingForm.lstStreet.BackColor.ToArgb()
        Else
            ' On Cancel the cursor is restored and the method returns before the config file is
            ' touched, so nothing on disk changes.
            Me.Cursor = Nothing
            Exit Sub
        End If
        ' File.OpenWrite does not truncate an existing file, so deleting it first stops a shorter
        ' new file from leaving stale bytes of the old one at its end.
        If File.Exists(g_ConfigPath) Then
            File.Delete(g_ConfigPath)
        End If
        Dim fsConf As FileStream = File.OpenWrite(g_ConfigPath)
        Dim sw As New System.IO.StreamWriter(fsConf)
        ' Each of the 40 values is encrypted with Crypt under the same key and written on its own
        ' line. Only its position marks which setting a line holds, so the order and count must
        ' stay identical in all three color handlers. The first five lines and three later ones
        ' are fixed literal path fragments, not fields.
        sw.Write(Crypt("C:\", "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt("Program Files\Synelia\MunicipalGIS", "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt("..", "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt("\Maps\", "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt("\Data\", "CONFIG_KEY"))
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
        sw.Write(Crypt("\Utilities\bin\engine.exe", "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt("\Temp\", "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt("\Logo\", "CONFIG_KEY"))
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
        sw.Write(Crypt(g_PMB_strKioskMode, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_PMB_strAllowPrinting, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_PMB_strHideOpenMap, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_PMB_strHideExport, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_PMB_strHidePlugins, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_PMB_strShutdownOnClose, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_PMB_strPrintPrice, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_PMB_strPrintMessage, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_strNetworkMapDir, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_PMB_strPrintInfo, "CONFIG_KEY"))
        sw.WriteLine()
        ' Closing the writer also closes the FileStream beneath it, which flushes the buffered
        ' lines to disk.
        sw.Close()
        Me.Cursor = Nothing

    End Sub

    ''' <summary>
    ''' Same flow as the list color button, but sets ForeColor on callingForm's list and combo
    ''' boxes. Panel4 serves as the swatch, and the result goes to m_strListBoxText.
    ''' </summary>
    Private Sub C_btnTextColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C_btnTextColor.Click
        If m_isInit Then
            Exit Sub
        End If
        Me.Cursor = Cursors.WaitCursor
        Me.ColorDialog1.Color = Me.Panel4.BackColor
        If Me.ColorDialog1.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            Dim fontD As Color
            fontD = ColorDialog1.Color
            Me.callingForm.lstLayers.ForeColor = fontD
            Me.callingForm.lstStreet.ForeColor = fontD
            Me.callingForm.lstAddress.ForeColor = fontD
            Me.callingForm.lstZoom2.ForeColor = fontD
            Me.callingForm.comboOpenMap.ForeColor = fontD
            Me.callingForm.comboFactor.ForeColor = fontD
            Me.callingForm.comboPlugins.ForeColor = fontD
            Me.Panel4.BackColor = fontD
            ' The color is read back from lstStreet, which has just been assigned, so it equals
            ' the chosen color as ARGB text.
            m_strListBoxText = Me.callingForm.lstStreet.ForeColor.ToArgb()
        Else
            Me.Cursor = Nothing
            Exit Sub

        End If
        ' Delete-then-write for the reason given in the list color handler. The 40 lines below
        ' must keep the same order as in that method.
        If File.Exists(g_ConfigPath) Then
            File.Delete(g_ConfigPath)
        End If
        Dim fsConf As FileStream = File.OpenWrite(g_ConfigPath)
        Dim sw As New System.IO.StreamWriter(fsConf)
        sw.Write(Crypt("C:\", "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt("Program Files\Synelia\MunicipalGIS", "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt("..", "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt("\Maps\", "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt("\Data\", "CONFIG_KEY"))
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
        sw.Write(Crypt("\Utilities\bin\engine.exe", "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt("\Temp\", "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt("\Logo\", "CONFIG_KEY"))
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
        sw.Write(Crypt(g_PMB_strKioskMode, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_PMB_strAllowPrinting, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_PMB_strHideOpenMap, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_PMB_strHideExport, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_PMB_strHidePlugins, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_PMB_strShutdownOnClose, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_PMB_strPrintPrice, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_PMB_strPrintMessage, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_strNetworkMapDir, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_PMB_strPrintInfo, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Close()
        Me.Cursor = Nothing


    End Sub

    ''' <summary>
    ''' Sets a solid form background color: it clears any background image, marks m_strBackground as
    ''' "NONE", updates the Panel5 swatch, and saves the config file.
    ''' </summary>
    Private Sub C_btnColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C_btnColor.Click
        If m_isInit Then
            Exit Sub
        End If
        Me.Cursor = Cursors.WaitCursor
        Me.ColorDialog1.Color = Me.Panel5.BackColor
        If Me.ColorDialog1.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            Dim fontD As Color
            fontD = ColorDialog1.Color
            Me.callingForm.BackgroundImage = Nothing
            m_strBackground = "NONE"
            Me.Panel5.BackColor = fontD
            ' The color is kept as ARGB text and then parsed back with CInt to paint the form. For
            ' example, opaque pure red gives ToArgb = -65536, which is stored as "-65536" and
            ' rebuilt by FromArgb(-65536).
            m_strBackgroundColor = fontD.ToArgb.ToString
            callingForm.BackColor = System.Drawing.Color.FromArgb(CInt(m_strBackgroundColor))
        Else
            Me.Cursor = Nothing
            Exit Sub
        End If
        ' Delete-then-write for the reason given in the list color handler. All three handlers
        ' share this 40-line layout.
        If File.Exists(g_ConfigPath) Then
            File.Delete(g_ConfigPath)
        End If
        Dim fsConf As FileStream = File.OpenWrite(g_ConfigPath)
        Dim sw As New System.IO.StreamWriter(fsConf)
        sw.Write(Crypt("C:\", "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt("Program Files\Synelia\MunicipalGIS", "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt("..", "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt("\Maps\", "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt("\Data\", "CONFIG_KEY"))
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
        sw.Write(Crypt("\Utilities\bin\engine.exe", "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt("\Temp\", "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt("\Logo\", "CONFIG_KEY"))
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
        sw.Write(Crypt(g_PMB_strKioskMode, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_PMB_strAllowPrinting, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_PMB_strHideOpenMap, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_PMB_strHideExport, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_PMB_strHidePlugins, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_PMB_strShutdownOnClose, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_PMB_strPrintPrice, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_PMB_strPrintMessage, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_strNetworkMapDir, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_PMB_strPrintInfo, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Close()
        Me.Cursor = Nothing


    End Sub

    ''' <summary>
    ''' Sets display text 1 from C_txtLZ on two labels of callingForm and writes it into the
    ''' currently selected map's .gis file in g_ProjectPath.
    ''' </summary>
    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        Me.Cursor = Cursors.WaitCursor
        Dim fs As FileStream
        Dim strLine As String
        Dim strLine2 As String
        Dim c As Long

        m_strDisplayText1 = C_txtLZ.Text
        Me.callingForm.lblZoomL.Text = m_strDisplayText1
        callingForm.Label1.Text = m_strDisplayText1
        ' The map file name is the selected map name plus ".gis". The rewritten copy goes to a
        ' sibling "_tmp.gis" file, which is removed first if it is left over.
        Dim strFile As String = g_ProjectPath & callingForm.comboOpenMap.SelectedItem & ".gis"
        Dim strFileTemp As String = g_ProjectPath & callingForm.comboOpenMap.SelectedItem & "_tmp.gis"
        If Not File.Exists(strFile) Then
            MsgBox(strFile & " not found")
            Me.Cursor = Nothing
            Exit Sub
        End If
        If File.Exists(strFileTemp) Then
            File.Delete(strFileTemp)
        End If
        fs = File.OpenRead(strFile)
        Dim fs3 As FileStream = File.OpenWrite(strFileTemp)
        Dim sr As New System.IO.StreamReader(fs)
        Dim sw As New System.IO.StreamWriter(fs3)
        c = 0

        ' strLine2 starts as Nothing, which is not equal to "#END_MAIN", so the loop runs at least
        ' once. Lines are copied up to and including the "#END_MAIN" marker, and the rewritten
        ' file ends there.
        Do While Not strLine2 = "#END_MAIN"
            strLine = sr.ReadLine
            ' Lines are stored encrypted, so each one is decrypted only to compare it with
            ' markers. The encrypted form is what gets copied.
            strLine2 = DeCrypt(strLine, "skywalker")
            ' When the marker line is found, it is copied unchanged, followed by the new value
            ' encrypted with a leading "#". The ReadLine that follows consumes the old value line,
            ' so that line is dropped rather than copied.
            If strLine2 = "#BROW_LZ_TXT1" Then
                sw.Write(strLine)
                sw.WriteLine()
                strLine = Crypt("#" & m_strDisplayText1, "skywalker")
                sw.Write(strLine)
                sw.WriteLine()
                strLine = sr.ReadLine()
            Else
                sw.Write(strLine)
                sw.WriteLine()
            End If
            ' c counts loop passes. The cap of 500000 stops the loop if the end marker is never
            ' reached, for example in a file without "#END_MAIN".
            c = c + 1
            If c > 500000 Then
                MsgBox("500000 line limit reached")
                Exit Do
            End If
        Loop

        sr.Close()
        sw.Close()
        ' The original is deleted before File.Move because File.Move fails when the destination
        ' already exists.
        File.Delete(strFile)
        File.Move(strFileTemp, strFile)
        ' Clearing the selection first makes the next assignment a real change of selection, so
        ' the combo box raises its selection-change event even if m_Map was already selected.
        callingForm.comboOpenMap.SelectedItem = Nothing
        callingForm.comboOpenMap.SelectedItem = m_Map
        Me.Cursor = Nothing

    End Sub

    Private Sub GroupBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter

    End Sub


    ''' <summary>
    ''' Writes a label buffer value for the layer chosen in comboLayers into the temporary working
    ''' copy of the open map ("_tmp1.gis" in g_TempPath), not into the project file. The current
    ''' extent is recorded in m_strCurExtent before the edit.
    ''' </summary>
    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click
        m_strCurExtent = GIS.IG88_Extent
        Dim fs As FileStream
        Dim strLine As String
        Dim strLine2 As String
        Dim sLayer As String = comboLayers.SelectedItem
        Dim c As Long

        Dim buf As String = txtBufferAll.Text
        ' Input that is not numeric, or that is negative (for example "abc" or "-2"), clears the
        ' box and returns before any file is opened. A value such as "2.5" is accepted and written
        ' as "BUFFER 2.5".
        If Not IsNumeric(buf) Then
            MsgBox("Buffer must be numeric and > 0")
            txtBufferAll.Text = ""
            Me.Cursor = Nothing
            Exit Sub
        End If
        If CDbl(buf) < 0 Then
            MsgBox("Buffer must be numeric and > 0")
            txtBufferAll.Text = ""
            Me.Cursor = Nothing
            Exit Sub
        End If
        Me.Cursor = Cursors.WaitCursor
        ' "_tmp1.gis" is edited by copying it to "_tmp2.gis" and then moving the copy back over
        ' it. An existing "_tmp2.gis" is deleted first so that File.OpenWrite starts with an empty
        ' file.
        Dim strFile As String = g_TempPath & callingForm.comboOpenMap.SelectedItem & "_tmp1.gis"
        Dim strFileCopy As String = g_TempPath & callingForm.comboOpenMap.SelectedItem & "_tmp2.gis"
        If Not File.Exists(strFile) Then
            MsgBox(strFile & " not found")
            Me.Cursor = Nothing
            Exit Sub
        End If
        If File.Exists(strFileCopy) Then
            File.Delete(strFileCopy)
        End If
        fs = File.OpenRead(strFile)
        Dim fs3 As FileStream = File.OpenWrite(strFileCopy)
        Dim sr As New System.IO.StreamReader(fs)
        Dim sw As New System.IO.StreamWriter(fs3)
        c = 0
        ' Same copy-until-"#END_MAIN" loop as the display text button, capped at 500000 passes.
        Do While Not strLine2 = "#END_MAIN"
            strLine = sr.ReadLine
            strLine2 = DeCrypt(strLine, "skywalker")
            ' The marker is built from the layer name. For example, a layer "Roads" gives
            ' "#LAY_Roads_LABEL_BUFFER", and the line after that marker is replaced by the
            ' encrypted "BUFFER " plus the value.
            If strLine2 = "#LAY_" & sLayer & "_LABEL_BUFFER" Then
                sw.Write(strLine)
                sw.WriteLine()
                strLine = Crypt("BUFFER " & buf, "skywalker")
                sw.Write(strLine)
                sw.WriteLine()
                ' Consumes and drops the old buffer line that follows the marker.
                strLine = sr.ReadLine
            Else


                sw.Write(strLine)
                sw.WriteLine()
            End If
            c = c + 1
            If c > 500000 Then
                MsgBox("500000 line limit reached")
                Exit Do
            End If
        Loop

        sr.Close()
        sw.Close()
        File.Delete(strFile)
        File.Move(strFileCopy, strFile)
        ' Sets m_isChanges to record that the temporary map file has been edited.
        m_isChanges = True
        Me.Cursor = Nothing

    End Sub


#End Region


End Class
