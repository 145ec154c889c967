' Saves the kiosk-mode options on this form as soon as the user changes them. Each handler first
' returns at once while m_isInit is True. Otherwise it copies the control state into shared
' g_PMB_* values and then rewrites the whole file at g_ConfigPath. The file holds 52 values, one
' per line, and each is passed through Crypt with the same key literal. A value is known only by
' its position, so all three handlers must write the same sequence in the same order. Option
' Compare Text makes string comparisons in this file case-insensitive, and Option Strict Off
' allows implicit conversions when non-string values are handed to Crypt.
Option Compare Text
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Printing
Partial Public Class frmMapConfig2
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
#End Region 
    ''' <summary>
    ''' Runs whenever the hide-plugins box is ticked or cleared. It stores the choice both as the
    ''' "1"/"0" text that goes into the file and as the Boolean g_PMB_isHidePlugins, then saves
    ''' every setting, not just this one.
    ''' </summary>
    Private Sub chkPMBHidePlugins_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPMBHidePlugins.CheckedChanged
        ' While m_isInit is True the handler does nothing. Code can set Checked while the flag is
        ' up without triggering a file rewrite or a cursor change.
        If m_isInit Then Exit Sub

        ' The wait cursor shows while the file is rebuilt. It is put back at the end, but only if
        ' no write throws first.
        Cursor = System.Windows.Forms.Cursors.WaitCursor

        '######################Configure all the values again###################

        If chkPMBHidePlugins.Checked = True Then
            ' The text flag and the Boolean must change together. The text form is what reaches
            ' the file, as value 35 of 52, while the Boolean holds the same choice for the rest of
            ' the program.
            g_PMB_strHidePlugins = "1"
            g_PMB_isHidePlugins = True
        Else
            g_PMB_strHidePlugins = "0"
            g_PMB_isHidePlugins = False
        End If

        ' File.OpenWrite does not truncate an existing file. Deleting first keeps a shorter new
        ' file from ending with leftover bytes of an older, longer one.
        If System.IO.File.Exists(g_ConfigPath) Then
            System.IO.File.Delete(g_ConfigPath)
        End If

        ' OpenWrite creates the file fresh here because it was just deleted. An exception from an
        ' unwritable path or folder leaves the config file missing, since the old one is already
        ' gone.
        Dim fs As System.IO.FileStream = System.IO.File.OpenWrite(g_ConfigPath)
        Dim sw As New System.IO.StreamWriter(fs)
        ' Each value is written as Crypt's result followed by a separate WriteLine, so each ends
        ' up on its own line. Example: the first five values are fixed path literals, and the form
        ' fields start at value 6 with m_strBackgroundDir.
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
        ' Values 6 to 16 come from this form's m_str* fields, and values 17 to 19 are more fixed
        ' path literals. Reordering any line here shifts every later value, e.g. m_strTextColor
        ' would no longer be value 20.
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
        ' The password flag and the password text are stored next to each other as values 24 and
        ' 25. They go through the same Crypt call as every other value, with no separate handling.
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
        ' Values 31 to 38 are the kiosk options as "1"/"0" text, plus the print price and print
        ' message. Kiosk mode is value 31, hide plugins 35 and shutdown-on-close 36.
        sw.Write(Crypt(g_PMB_strKioskMode, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_PMB_strAllowPrinting, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_PMB_strHideOpenMap, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_PMB_strHideExport, "CONFIG_KEY"))
        sw.WriteLine()
        ' This line carries the choice just made above. The other flags are written from whatever
        ' the shared values already hold, whether or not they match their controls.
        sw.Write(Crypt(g_PMB_strHidePlugins, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_PMB_strShutdownOnClose, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_PMB_strPrintPrice, "CONFIG_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_PMB_strPrintMessage, "CONFIG_KEY"))
        sw.WriteLine()
        ' Values 39 and 40 are the network map folder and the print-info flag. The last twelve
        ' values, 41 to 52, are the four g_COL_* values, then the four g_isFILL_* values, then the
        ' four g_FILL_* values.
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

        ' Closing the writer flushes its buffered text and closes the underlying FileStream. If
        ' this step were skipped, the file could be left short or locked.
        sw.Close()

        ' Setting Cursor to Nothing removes the form's own cursor so the default applies again.
        Cursor = Nothing
    End Sub

    ''' <summary>
    ''' Same save path as the hide-plugins handler, but for shutdown-on-close. It updates
    ''' g_PMB_isShutdownOnClose and the "1"/"0" text written as value 36, then rewrites all 52
    ''' values.
    ''' </summary>
    Private Sub chkPMBShutdown_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPMBShutdown.CheckedChanged
        ' Skipped while m_isInit is True, so control changes made in code at that time are not
        ' saved.
        If m_isInit Then Exit Sub

        Cursor = System.Windows.Forms.Cursors.WaitCursor

        '######################Configure all the values again###################

        If chkPMBShutdown.Checked = True Then
            g_PMB_isShutdownOnClose = True
            g_PMB_strShutdownOnClose = "1"
        Else
            g_PMB_isShutdownOnClose = False
            g_PMB_strShutdownOnClose = "0"
        End If

        ' The file is deleted before reopening for the same reason as in the hide-plugins handler:
        ' OpenWrite would keep old trailing bytes.
        If System.IO.File.Exists(g_ConfigPath) Then
            System.IO.File.Delete(g_ConfigPath)
        End If

        Dim fs As System.IO.FileStream = System.IO.File.OpenWrite(g_ConfigPath)
        Dim sw As New System.IO.StreamWriter(fs)
        ' This sequence must stay line-for-line identical to the other two handlers. Any value
        ' added or moved has to be added or moved in all three places.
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
        ' Value 36, the setting changed by this handler.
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
        ' Flushes the text and releases the file so the next save can delete and recreate it.
        sw.Close()

        Cursor = Nothing
    End Sub
    ''' <summary>
    ''' CheckedChanged fires both when this radio button becomes checked and when it becomes
    ''' unchecked. That lets one handler cover switching kiosk mode on and off.
    ''' </summary>
    Private Sub radioKioskOn_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radioKioskOn.CheckedChanged
        ' While m_isInit is True, nothing is enabled, disabled or saved.
        If m_isInit Then Exit Sub

        Cursor = System.Windows.Forms.Cursors.WaitCursor

        ' With kiosk mode on, the kiosk controls and Button14/Button15 are enabled; with it off
        ' they are disabled. The options keep their checked state either way and are still written
        ' to the file.
        If radioKioskOn.Checked = True Then
            g_PMB_strKioskMode = "1"
            chkPMBAllowPrinting.Enabled = True
            txtPMBprice.Enabled = True
            txtPMBmessage.Enabled = True
            chkPMBHideOpenMap.Enabled = True
            chkPMBHideExport.Enabled = True
            chkPMBHidePlugins.Enabled = True
            chkPMBShutdown.Enabled = True
            Button14.Enabled = True
            Button15.Enabled = True
        Else
            ' Only the kiosk flag changes here. The individual options are recorded from their
            ' controls below, so turning kiosk mode off does not clear them.
            g_PMB_strKioskMode = "0"
            chkPMBAllowPrinting.Enabled = False
            txtPMBprice.Enabled = False
            txtPMBmessage.Enabled = False
            chkPMBHideOpenMap.Enabled = False
            chkPMBHideExport.Enabled = False
            chkPMBHidePlugins.Enabled = False
            chkPMBShutdown.Enabled = False
            Button14.Enabled = False
            Button15.Enabled = False
        End If

        ' The five flags below are refreshed from their checkboxes so the file matches what the
        ' form shows. Unlike the other two handlers, only the text forms are set here, not the
        ' g_PMB_is* Booleans. The price and message are not read from their text boxes; they are
        ' written from whatever g_PMB_strPrintPrice and g_PMB_strPrintMessage already hold.
        If chkPMBAllowPrinting.Checked = True Then
            g_PMB_strAllowPrinting = "1"
        Else
            g_PMB_strAllowPrinting = "0"
        End If

        If chkPMBHideExport.Checked = True Then
            g_PMB_strHideExport = "1"
        Else
            g_PMB_strHideExport = "0"
        End If

        If chkPMBHideOpenMap.Checked = True Then
            g_PMB_strHideOpenMap = "1"
        Else
            g_PMB_strHideOpenMap = "0"
        End If

        If chkPMBHidePlugins.Checked = True Then
            g_PMB_strHidePlugins = "1"
        Else
            g_PMB_strHidePlugins = "0"
        End If

        If chkPMBShutdown.Checked = True Then
            g_PMB_strShutdownOnClose = "1"
        Else
            g_PMB_strShutdownOnClose = "0"
        End If

        ' Print info is captured here even though chkPMBPrintInfo is not enabled or disabled with
        ' the other kiosk controls. Its value is written as value 40.
        If chkPMBPrintInfo.Checked = True Then
            g_PMB_strPrintInfo = "1"
        Else
            g_PMB_strPrintInfo = "0"
        End If

        ' Same delete-then-create step as the other handlers, which avoids stale trailing bytes
        ' from OpenWrite.
        If System.IO.File.Exists(g_ConfigPath) Then
            System.IO.File.Delete(g_ConfigPath)
        End If

        ' From here on the output matches the other two handlers. Only the values computed above
        ' differ.
        Dim fs As System.IO.FileStream = System.IO.File.OpenWrite(g_ConfigPath)
        Dim sw As New System.IO.StreamWriter(fs)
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
        ' Value 31 holds the kiosk mode set at the top of this handler. The next five values hold
        ' the checkbox states just refreshed.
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
        ' Closing flushes and releases the file. Without this, a following save's Delete could
        ' fail on a file that is still open.
        sw.Close()

        ' The cursor is restored only on this normal path.
        Cursor = Nothing
    End Sub

End Class
