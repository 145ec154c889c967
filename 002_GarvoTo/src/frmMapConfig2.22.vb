Option Compare Text

Imports System.IO

Partial Public Class frmMapConfig2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Handles the printing checkbox. It sets the shared printing flag in two forms, "1"/"0" text
    ''' and Boolean, and enables or disables the controls that go with printing. It then rewrites
    ''' the whole config file so the change is saved at once.
    ''' </summary>
    Private Sub chkPMBAllowPrinting_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPMBAllowPrinting.CheckedChanged

        ' m_isInit is raised around code that sets a checkbox itself, as the open-map handler
        ' below does. Returning here keeps those changes from touching state or rewriting the
        ' file.
        If m_isInit = True Then Exit Sub
        ' The wait cursor covers the file rewrite. It is put back only at the end, after the
        ' writer has closed.
        Me.Cursor = Cursors.WaitCursor
        ' The text form is the one written to the file below. The Boolean is kept in step with it,
        ' so both must always change together.
        If Me.chkPMBAllowPrinting.Checked = True Then
            g_PMB_strAllowPrinting = "1"
            g_PMB_isAllowPrinting = True
            Me.txtPMBprice.Enabled = True
            Me.txtPMBmessage.Enabled = True
            Me.Button14.Enabled = True
            Me.Button15.Enabled = True
            Me.chkPMBPrintInfo.Enabled = True
            Me.Label25.Enabled = True
            Me.Label47.Enabled = True
            Me.chkPMBPrintInfo.Enabled = True
        Else
            g_PMB_strAllowPrinting = "0"
            g_PMB_isAllowPrinting = False
            Me.txtPMBprice.Enabled = False
            Me.txtPMBmessage.Enabled = False
            Me.Button14.Enabled = False
            Me.Button15.Enabled = False
            Me.chkPMBPrintInfo.Enabled = False
            Me.Label25.Enabled = False
            Me.Label47.Enabled = False
            Me.chkPMBPrintInfo.Enabled = False
        End If

        ' The old file has to be deleted first because File.OpenWrite opens an existing file
        ' without truncating it. If the new content were shorter, leftover bytes from the old file
        ' would stay after the last new line.
        If System.IO.File.Exists(g_ConfigPath) Then System.IO.File.Delete(g_ConfigPath)

        ' OpenWrite creates the file fresh here. Nothing in this handler catches an exception, so
        ' a missing folder or denied access stops the handler before any line is written.
        Dim fs As FileStream = File.OpenWrite(g_ConfigPath)

        ' StreamWriter uses UTF-8 by default. Closing it at the end also closes fs.
        Dim sw As New StreamWriter(fs)
        ' The record is positional, one value per line in a fixed order, 52 lines in all. Each
        ' value passes through Crypt with the same key string before it is written. Adding,
        ' removing or reordering a line must be done the same way in all three handlers and in
        ' whatever reads the file back.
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
        ' From here on the lines mix form fields (m_) and shared globals (g_). Each save writes
        ' the full current state, not only the setting that just changed.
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
        ' This is the 32nd line: count two source lines per value starting from the "C:\" write,
        ' so (104 - 42) / 2 + 1 = 32. It carries the "1" or "0" set at the top of this handler.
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
        ' The network map folder sits between the print message and the print info. The order is
        ' not grouped by prefix, so check the position, not the name, when matching the reader.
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
        ' Close flushes the writer's buffered text to disk and releases fs. Without it the file
        ' could be left empty or cut short and would stay locked.
        sw.Close()
        ' Setting Cursor to Nothing makes the form use its default cursor again.
        Me.Cursor = Nothing
    End Sub

    ''' <summary>
    ''' Follows the same pattern as the printing handler: set the flag in both forms, then rewrite
    ''' all 52 lines. Unlike that handler, it enables or disables no controls.
    ''' </summary>
    Private Sub chkPMBHideExport_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPMBHideExport.CheckedChanged

        ' The same m_isInit guard keeps programmatic checkbox changes from saving.
        If m_isInit = True Then Exit Sub
        Me.Cursor = Cursors.WaitCursor
        ' Only g_PMB_strHideExport differs from the previous save. Every other line is rewritten
        ' with its current value.
        If Me.chkPMBHideExport.Checked = True Then
            g_PMB_strHideExport = "1"
            g_PMB_isHideExport = True
        Else
            g_PMB_strHideExport = "0"
            g_PMB_isHideExport = False
        End If

        ' The delete comes before OpenWrite for the same reason as in the printing handler:
        ' otherwise stale bytes would remain past the new end.
        If System.IO.File.Exists(g_ConfigPath) Then System.IO.File.Delete(g_ConfigPath)

        Dim fs As FileStream = File.OpenWrite(g_ConfigPath)

        Dim sw As New StreamWriter(fs)
        ' The line order must match the printing handler exactly, because the file is read by
        ' position.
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
        ' The 34th line, (233 - 167) / 2 + 1 = 34, carries the export flag set above.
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
        ' Closing here flushes the text and also closes the underlying FileStream.
        sw.Close()
        Me.Cursor = Nothing
    End Sub


    ''' <summary>
    ''' Hiding the open-map option is refused unless a default map is set. Otherwise the flag is
    ''' saved with the same full rewrite as the other handlers.
    ''' </summary>
    Private Sub chkPMBHideOpenMap_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPMBHideOpenMap.CheckedChanged

        ' This exit also catches the CheckedChanged raised by the revert a few lines below, since
        ' m_isInit is true at that moment.
        If m_isInit = True Then Exit Sub

        ' Both an empty string and "NONE" mean no default map. Under Option Compare Text the
        ' comparison ignores case, so "None" or "none" is rejected too. The check runs on both
        ' checking and unchecking. When unchecking, the revert sets the same value, so no second
        ' event fires. Or evaluates both sides, which is harmless for these two string tests.
        If m_strDefaultMap = "" Or m_strDefaultMap = "NONE" Then
            MsgBox("Please select a default map from the Browser tab before hiding the Map menu")
            ' m_isInit is raised just around the revert, so the event it fires returns at once
            ' instead of showing the message again or saving. It is lowered straight after so
            ' later user clicks are handled. Nothing is written and the cursor was never changed.
            m_isInit = True
            chkPMBHideOpenMap.Checked = False
            m_isInit = False
            Exit Sub
        End If


        ' The wait cursor is set only after the check passes, so the early exit above leaves
        ' nothing to restore.
        Me.Cursor = Cursors.WaitCursor
        ' The text and Boolean forms change together, as in the other handlers.
        If Me.chkPMBHideOpenMap.Checked = True Then
            g_PMB_strHideOpenMap = "1"
            g_PMB_isHideOpenMap = True
        Else
            g_PMB_strHideOpenMap = "0"
            g_PMB_isHideOpenMap = False
        End If


        ' Delete before OpenWrite so no stale bytes remain past the new end of the file.
        If System.IO.File.Exists(g_ConfigPath) Then System.IO.File.Delete(g_ConfigPath)

        Dim fs As FileStream = File.OpenWrite(g_ConfigPath)

        Dim sw As New StreamWriter(fs)
        ' The same 52-line order as the other two handlers. m_strDefaultMap, checked above, is the
        ' 10th line.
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
        ' The 33rd line, (368 - 304) / 2 + 1 = 33, carries the open-map flag set above.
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
        ' Close flushes the buffered lines and closes the file before the cursor is restored.
        sw.Close()
        Me.Cursor = Nothing
    End Sub

End Class
