' Edits the map configuration: a layer's visibility is switched on or off inside a working copy of
' the encrypted GIS map file, scale and buffer text boxes are limited to digit input, and two
' colour buttons store a picked colour and rewrite the whole encrypted configuration file. The map
' file is handled line by line. Each line is decrypted with DeCrypt to be inspected, and lines
' that change are re-encrypted with Crypt under the same key. Changed layer lines are written to a
' second temp file, which then replaces the first. Option Compare Text makes the marker
' comparisons below ignore case.
Option Compare Text

Partial Public Class frmMapConfig2
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Makes two fresh copies of the main GIS file. Each existing copy is deleted first because
    ''' File.Copy without the overwrite flag throws when the target already exists.
    ''' </summary>
    Private Sub BuildTempFiles()
		If System.IO.File.Exists(m_strGISTemp1) Then System.IO.File.Delete(m_strGISTemp1)
		System.IO.File.Copy(m_strGISMain, m_strGISTemp1)
        If System.IO.File.Exists(m_strGISTemp2) Then System.IO.File.Delete(m_strGISTemp2)
        System.IO.File.Copy(m_strGISMain, m_strGISTemp2)
    End Sub

    ''' <summary>
    ''' Rewrites the _tmp1 working file so that the line after the selected layer's template marker
    ''' is commented out with a leading "#" (unchecked) or un-commented (checked). Every other line
    ''' is copied byte for byte. The m_isInit guard keeps the handler from rewriting the file while
    ''' the form is still filling its controls.
    ''' </summary>
    Private Sub chkLaySelect_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLaySelect.CheckedChanged
        'Turn layer off or on
        If m_isInit = True Then Exit Sub
        Me.Cursor = Cursors.WaitCursor
        ' Keeps the current map extent in m_strCurExtent before the file is rewritten.
        m_strCurExtent = GIS.IG88_Extent
        Dim fsMain As System.IO.FileStream
        Dim fsTemp1 As System.IO.FileStream
        Dim strMain As String
        Dim strTemp1 As String
        Dim sr As System.IO.StreamReader
        Dim sw As System.IO.StreamWriter
        Dim strLayer As String
        Dim strValue As String
        Dim strLine As String
        Dim strLine2 As String
        Dim lngIndex As Long
        strLayer = comboLayers.SelectedItem
        If chkLaySelect.Checked = True Then
            strValue = "" 'NOT
        Else
            strValue = "#"
        End If
        'Establish main names
        strMain = g_TempPath & callingForm.comboOpenMap.SelectedItem & "_tmp1.gis"
        strTemp1 = g_TempPath & callingForm.comboOpenMap.SelectedItem & "_tmp2.gis"
        'look for file, exit if not found
        If System.IO.File.Exists(strMain) = False Then
            MsgBox(strMain & " not found")
            Me.Cursor = Nothing
            Exit Sub
        End If
        'Delete Temp1
        If System.IO.File.Exists(strTemp1) = True Then System.IO.File.Delete(strTemp1)

        ' OpenWrite on a fresh path gives an empty file, which is why any old _tmp2 was deleted
        ' just above.
        fsMain = System.IO.File.OpenRead(strMain)
        fsTemp1 = System.IO.File.OpenWrite(strTemp1)
        sr = New System.IO.StreamReader(fsMain)
        sw = New System.IO.StreamWriter(fsTemp1)
        ' The test runs before each read, so the "#END_MAIN" line itself is copied and the loop
        ' then stops. Anything after that marker is not copied into the new file.
        Do Until strLine = "#END_MAIN"
            strLine2 = sr.ReadLine
            ' The plain text is used only for matching and editing. Lines that are left unchanged
            ' are written back as the original encrypted text in strLine2, so they are never
            ' re-encrypted.
            strLine = DeCrypt(strLine2, "skywalker")

            ' With layer "Roads" selected, this matches the decrypted line "#LAY_Roads_TEMPLATE".
            ' The marker is copied unchanged, and only the single line after it is consumed and
            ' toggled in the same pass.
            If strLine = "#LAY_" & strLayer & "_TEMPLATE" Then
                sw.Write(strLine2)
                sw.WriteLine()
                strLine2 = sr.ReadLine
                strLine = DeCrypt(strLine2, "skywalker")
                ' Checked means visible: one leading "#" is stripped, so "#abc" becomes "abc" and
                ' "##abc" becomes "#abc". A line without "#" is re-encrypted unchanged.
                If chkLaySelect.Checked = True Then
                    If strLine.StartsWith("#") Then
                        strLine = strLine.Remove(0, 1)
                        strLine2 = Crypt(strLine, "skywalker")
                        sw.Write(strLine2)
                        sw.WriteLine()
                    Else
                        strLine2 = Crypt(strLine, "skywalker")
                        sw.Write(strLine2)
                        sw.WriteLine()
                    End If
                Else
                    ' Unchecked means hidden: "abc" becomes "#abc". A line that already starts
                    ' with "#" is kept as it is, so hiding a layer twice never stacks markers.
                    If strLine.StartsWith("#") Then
                        strLine2 = Crypt(strLine, "skywalker")
                        sw.Write(strLine2)
                        sw.WriteLine()
                    Else
                        strLine = "#" & strLine
                        strLine2 = Crypt(strLine, "skywalker")
                        sw.Write(strLine2)
                        sw.WriteLine()
                    End If
                End If
            Else
                'Nothing found, write to output file
                sw.Write(strLine2)
                sw.WriteLine()
            End If

            ' Bounds the loop if the end marker is never found. Once the cap is hit, the remaining
            ' lines are not copied, yet the truncated output still replaces _tmp1 below.
            lngIndex = lngIndex + 1
            If lngIndex > 500000 Then
                MsgBox("500000 line limit reached")
                Exit Do
            End If
        Loop
        ' Both streams must be closed before the delete and move. Otherwise the open handles would
        ' make those file calls fail.
        sr.Close()
        sw.Close()
        'delete STRMain
        System.IO.File.Delete(strMain)
        'Rename temp1
        System.IO.File.Move(strTemp1, strMain)

        ' Flags that the working copy now differs from what was loaded.
        m_isChanges = True
        Me.Cursor = Nothing
    End Sub
    ''' <summary>
    ''' Shared KeyPress filter for the scale, transparency and buffer boxes. Setting e.Handled to
    ''' True discards the keystroke.
    ''' </summary>
    Private Sub PositiveWholeNumbersOnly_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLyrMaxScale.KeyPress, txtLyrMinScale.KeyPress, txtLyrTransparency.KeyPress, txtBufferAll.KeyPress, txtBufferSame.KeyPress, txtLyrLabelMaxScale.KeyPress, txtLyrLabelMinScale.KeyPress
        Dim objTextBox As TextBox
        objTextBox = sender
        ' Accepts characters from "/" up to "9" plus backspace. Letters, "-", "." and every other
        ' key are discarded.
        If (e.KeyChar >= "/"c And e.KeyChar < ":"c) Or e.KeyChar = ControlChars.Back Then
            ' "/" and backspace are the accepted characters that sort below "0". Each is rejected
            ' only when the box is empty or its whole text is selected. Example: in an empty box
            ' "/" is dropped, while after "12" it is let through.
            If (e.KeyChar < "0" And objTextBox.Text = vbNullString) Or (e.KeyChar < "0" And objTextBox.SelectedText = objTextBox.Text) Then
                e.Handled = True
            Else
                e.Handled = False
            End If
        Else
            e.Handled = True
        End If
    End Sub
    Private Sub RadioButton4_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub
    Private Sub RadioButton3_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub
    ''' <summary>
    ''' Lets the user pick the buffer-feature colour, shows it on cpanelBF, stores it as an ARGB
    ''' integer in g_COL_BufferFeature and then saves every setting to the configuration file.
    ''' </summary>
    Private Sub Button20_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button20.Click
        If m_isInit = True Then Exit Sub
        ' Preloads the dialog with the current panel colour, so pressing OK without a change
        ' rewrites the file with the same value.
        ColorDialog1.Color = Me.cpanelBF.BackColor
        ' On Cancel nothing is stored and the file is left as it was.
        If ColorDialog1.ShowDialog <> Windows.Forms.DialogResult.OK Then
            Me.Cursor = Nothing
            Exit Sub
        End If
        Me.Cursor = Cursors.WaitCursor
        Dim Color1 As Color
        Color1 = ColorDialog1.Color
        Me.cpanelBF.BackColor = Color1
        ' ToArgb packs alpha, red, green and blue into one Integer. Opaque pure red, for example,
        ' gives &HFFFF0000, which is -65536.
        g_COL_BufferFeature = Color1.ToArgb
        ' File.OpenWrite does not truncate an existing file. Deleting it first ensures a shorter
        ' new content leaves no stale bytes from the old file at its end.
        If System.IO.File.Exists(g_ConfigPath) Then
            System.IO.File.Delete(g_ConfigPath)
        End If
        Dim MyFileStream As System.IO.FileStream
        MyFileStream = System.IO.File.OpenWrite(g_ConfigPath)
        Dim sw As System.IO.StreamWriter
        sw = New System.IO.StreamWriter(MyFileStream)
        ' Each value is encrypted separately with Crypt and written as its own line. No field
        ' names are stored, so a value is identified only by its position in this sequence. A new
        ' setting therefore has to go in at the same position in every routine that writes this
        ' file, including Button17_Click below.
        sw.Write(Crypt("xC:\", "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt("xProgram Files\Synelia\MunicipalGIS", "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt("x..", "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt("x\Maps\", "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt("x\Data\", "CONFIG_KEY"))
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
        sw.Write(Crypt("x\Utilities\bin\engine.exe", "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt("x\Temp\", "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt("x\Logo\", "CONFIG_KEY"))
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
        sw.Write(Crypt(g_COL_GetInfo, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_COL_Selection, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_COL_Buffer, "CONFIG_KEY"))
        sw.WriteLine()
        ' This position carries the colour that was just picked. The lines on either side are
        ' written from the current globals, so the other colours and fill settings are saved again
        ' unchanged.
        sw.Write(Crypt(g_COL_BufferFeature, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_isFILL_GetInfo, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_isFILL_Selection, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_isFILL_Buffer, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_isFILL_BufferFeature, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_FILL_GetInfo, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_FILL_Selection, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_FILL_Buffer, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_FILL_BufferFeature, "CONFIG_KEY"))
        sw.WriteLine()
        ' Closing the writer flushes its buffer and releases the file, so the configuration is
        ' complete on disk before the cursor is restored.
        sw.Close()
        Me.Cursor = Nothing
    End Sub
    ''' <summary>
    ''' Identical to Button20_Click except that it edits the get-info colour. It reads and updates
    ''' cpanelGI and writes the picked ARGB value into g_COL_GetInfo, which sits earlier in the same
    ''' line sequence.
    ''' </summary>
    Private Sub Button17_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button17.Click
        If m_isInit = True Then Exit Sub
        ColorDialog1.Color = Me.cpanelGI.BackColor
        If ColorDialog1.ShowDialog <> Windows.Forms.DialogResult.OK Then
            Me.Cursor = Nothing
            Exit Sub
        End If
        Me.Cursor = Cursors.WaitCursor
        Dim Color1 As Color
        Color1 = ColorDialog1.Color
        Me.cpanelGI.BackColor = Color1
        ' The same rewrite below saves this value at the g_COL_GetInfo position, four lines before
        ' the buffer-feature colour.
        g_COL_GetInfo = Color1.ToArgb
        ' As in Button20_Click, the old file is deleted so that OpenWrite starts from an empty
        ' file.
        If System.IO.File.Exists(g_ConfigPath) Then
            System.IO.File.Delete(g_ConfigPath)
        End If
        Dim MyFileStream As System.IO.FileStream
        MyFileStream = System.IO.File.OpenWrite(g_ConfigPath)
        Dim sw As System.IO.StreamWriter
        sw = New System.IO.StreamWriter(MyFileStream)
        sw.Write(Crypt("xC:\", "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt("xProgram Files\Synelia\MunicipalGIS", "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt("x..", "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt("x\Maps\", "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt("x\Data\", "CONFIG_KEY"))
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
        sw.Write(Crypt("x\Utilities\bin\engine.exe", "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt("x\Temp\", "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt("x\Logo\", "CONFIG_KEY"))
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
        sw.Write(Crypt(g_COL_GetInfo, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_COL_Selection, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_COL_Buffer, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_COL_BufferFeature, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_isFILL_GetInfo, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_isFILL_Selection, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_isFILL_Buffer, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_isFILL_BufferFeature, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_FILL_GetInfo, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_FILL_Selection, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_FILL_Buffer, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_FILL_BufferFeature, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Close()
        Me.Cursor = Nothing
    End Sub

End Class
