Option Compare Text

Partial Public Class frmMapConfig2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs when Button18 is clicked. It lets the user pick the selection colour, shows it on
    ''' cpanelSEL and stores it in g_COL_Selection. It then rewrites the whole configuration file at
    ''' g_ConfigPath from the current form and global state. The file is rebuilt from every setting,
    ''' not patched, so all other settings must already hold their current values in memory when
    ''' this runs.
    ''' </summary>
    Private Sub Button18_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button18.Click

        ' While m_isInit is set, the handler returns before showing the dialog. Events raised
        ' during that state change nothing and write nothing.
        If m_isInit Then Exit Sub

        ' The dialog opens on the colour the panel already shows. If the user accepts without
        ' changing it, the same value is written back.
        ColorDialog1.Color = cpanelSEL.BackColor
        ' Only an OK result changes state or touches the file. Any other result goes to the Else
        ' branch, which leaves g_COL_Selection and the file as they were.
        If ColorDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' The wait cursor stays up for the whole rewrite. Both branches set the cursor back to
            ' Nothing at the end.
            Me.Cursor = Windows.Forms.Cursors.WaitCursor
            Dim sColor As System.Drawing.Color = ColorDialog1.Color
            cpanelSEL.BackColor = sColor
            ' ToArgb packs alpha, red, green and blue into one signed Integer. For example, opaque
            ' red is &HFFFF0000, which is -65536, and opaque white is -1.
            g_COL_Selection = sColor.ToArgb

            ' File.OpenWrite opens an existing file without truncating it. Deleting first means
            ' that when the new content is shorter, no bytes from the previous file are left after
            ' the last written line.
            If System.IO.File.Exists(g_ConfigPath) = True Then
                System.IO.File.Delete(g_ConfigPath)
            End If
            Dim mFileStream As System.IO.FileStream = System.IO.File.OpenWrite(g_ConfigPath)
            ' StreamWriter on a bare stream uses UTF-8 without a byte-order mark. The file is only
            ' complete once sw.Close flushes the buffer and closes mFileStream.
            Dim sw As New System.IO.StreamWriter(mFileStream)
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
            ' Close flushes the writer and closes the underlying FileStream, which releases the
            ' file. If an exception is thrown before this point, the file is left partly written.
            sw.Close()
            Me.Cursor = Nothing
        Else
            ' This is the cancel path: only the cursor is reset.
            Me.Cursor = Nothing
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Runs when Button19 is clicked. It does the same as Button18_Click, but for the buffer
    ''' colour: it updates cpanelB and modPublic.g_COL_Buffer, then rewrites the full 52-line file.
    ''' </summary>
    Private Sub Button19_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button19.Click

        ' The same initialisation guard as in Button18_Click applies here.
        If m_isInit Then Exit Sub

        ColorDialog1.Color = cpanelB.BackColor
        If ColorDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            Me.Cursor = Windows.Forms.Cursors.WaitCursor
            Dim sColor As System.Drawing.Color = ColorDialog1.Color
            cpanelB.BackColor = sColor
            modPublic.g_COL_Buffer = CStr(sColor.ToArgb)

            Me.Cursor = Windows.Forms.Cursors.WaitCursor
            ' The delete-then-OpenWrite order matters for the same reason as above: OpenWrite does
            ' not truncate an existing file.
            If System.IO.File.Exists(g_ConfigPath) = True Then
                System.IO.File.Delete(g_ConfigPath)
            End If
            Dim mFileStream As System.IO.FileStream = System.IO.File.OpenWrite(g_ConfigPath)
            Dim sw As New System.IO.StreamWriter(mFileStream)
            ' This sequence must match Button18_Click line for line. Otherwise the two buttons
            ' would produce files with different layouts.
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
            ' Closing flushes the buffered lines and releases g_ConfigPath.
            sw.Close()
            Me.Cursor = Nothing
        Else
            ' On cancel, the buffer colour and the file stay unchanged.
            Me.Cursor = Nothing
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' The empty handlers from here on have no Handles clause in this class, so no event reaches
    ''' them through this code, and their bodies do nothing.
    ''' </summary>
    Private Sub optColGI_O_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub optColGI_F_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub optColB_O_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub optColB_F_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub optColBF_O_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' The Paint handler is empty. The panel's BackColor is drawn by the control itself, which is
    ''' why setting BackColor above is enough to show the chosen colour.
    ''' </summary>
    Private Sub cpanelSEL_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles cpanelSEL.Paint

    End Sub

    Private Sub optColBF_F_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' Runs when the hatchBF selection changes. It records the chosen fill for the buffer feature
    ''' and rewrites the configuration file immediately. No dialog or confirmation is involved, so
    ''' every change of selection produces a write unless m_isInit is set.
    ''' </summary>
    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles hatchBF.SelectedIndexChanged
        If m_isInit Then Exit Sub
        Me.Cursor = Windows.Forms.Cursors.WaitCursor
        ' Here the file is deleted before the new values are worked out. From this point until
        ' sw.Close, no configuration file exists at g_ConfigPath.
        If System.IO.File.Exists(g_ConfigPath) = True Then
            System.IO.File.Delete(g_ConfigPath)
        End If
        Dim sFill As String = CStr(hatchBF.SelectedItem)
        ' Option Compare Text makes these Case matches case-insensitive, so "none" or "Solid"
        ' would also match. Any other item text leaves g_isFILL_BufferFeature at its previous
        ' value.
        Select Case sFill
            Case "NONE" : g_isFILL_BufferFeature = "FALSE"
            Case "SOLID" : g_isFILL_BufferFeature = "TRUE"
        End Select
        g_FILL_BufferFeature = sFill

        Dim mFileStream As System.IO.FileStream = System.IO.File.OpenWrite(g_ConfigPath)
        Dim sw As New System.IO.StreamWriter(mFileStream)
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
        ' Close flushes and releases the file. Until it runs, readers of g_ConfigPath see at most
        ' a partial file.
        sw.Close()
        Me.Cursor = Nothing
    End Sub

    ''' <summary>
    ''' The Label85 click handler has an empty body, so clicking the label has no effect here.
    ''' </summary>
    Private Sub Label85_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label85.Click

    End Sub
End Class
