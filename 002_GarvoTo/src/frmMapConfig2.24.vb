Option Compare Text
Option Explicit On

Imports System.IO
Imports ADODB
Imports MSTLib
Imports Microsoft.VisualBasic.Compatibility


Partial Public Class frmMapConfig2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds the whole configuration file at g_ConfigPath when a kiosk setting changes. The
    ''' kiosk radio handler refreshes the kiosk flag and the checkbox flags, Button14 stores the
    ''' trimmed print price, and Button15 stores the trimmed print message. Each handler then
    ''' deletes the file and writes 52 newline-terminated records, passing every value through Crypt
    ''' with the same key literal. The m_str fields and g_ globals are shared state, so a value one
    ''' handler sets is saved again by the others, and the last handler to run writes the current
    ''' value of every record.
    ''' </summary>
    Private Sub radioKioskOff_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radioKioskOff.CheckedChanged
        ' Returning while m_isInit is True stops the handler before the cursor change, the global
        ' updates and the file write, so setting this radio during initialization saves nothing.
        If m_isInit Then Exit Sub
        ' The wait cursor stays on through the whole file rewrite until the reset at the end.
        Me.Cursor = Cursors.WaitCursor
        ' CheckedChanged fires both when this button becomes checked and when it becomes
        ' unchecked, so the Checked test picks the value: checked stores kiosk mode "0", unchecked
        ' stores "1".
        If radioKioskOff.Checked = True Then
            g_PMB_strKioskMode = "0"
        Else
            g_PMB_strKioskMode = "1"

            ' Leaving Off enables the printing, price, message, hide, shutdown and save-button
            ' controls; the checked branch leaves their Enabled state as it is.
            chkPMBAllowPrinting.Enabled = True
            txtPMBprice.Enabled = True
            txtPMBmessage.Enabled = True

            chkPMBHideOpenMap.Enabled = True
            chkPMBHideExport.Enabled = True
            chkPMBHidePlugins.Enabled = True

            chkPMBShutdown.Enabled = True

            Button14.Enabled = True
            Button15.Enabled = True

        End If
        '---- Take Care of Checkboxes
        If chkPMBAllowPrinting.Checked = True Then
            ' Each checkbox becomes a "1" or "0" string flag, read again on every kiosk change so
            ' the saved flags match the boxes at the moment of this change.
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

        If chkPMBPrintInfo.Checked = True Then
            g_PMB_strPrintInfo = "1"
        Else
            g_PMB_strPrintInfo = "0"
        End If

        ' File.OpenWrite does not truncate an existing file, so deleting first keeps a longer
        ' earlier file's leftover bytes from trailing the new records.
        If File.Exists(g_ConfigPath) Then
            File.Delete(g_ConfigPath)
        End If

        ' OpenWrite creates the file when it is absent; the StreamWriter wraps this stream, and
        ' its Close at the end flushes and closes both.
        Dim configfile As System.IO.FileStream = File.OpenWrite(g_ConfigPath)

        Dim writer As New System.IO.StreamWriter(configfile)
        ' Record 1 of 52. Each value goes through Crypt with the same key literal and is ended by
        ' WriteLine, so each line holds one value and only its position tells which setting it is.
        writer.Write(Crypt("C:\", "CONFIG_KEY"))
        writer.WriteLine()


        ' Records 1 to 5 are fixed literals rather than settings, so every save writes the same
        ' values there.
        writer.Write(Crypt("Program Files\Synelia\MunicipalGIS", "CONFIG_KEY"))
        writer.WriteLine()
        writer.Write(Crypt("..", "CONFIG_KEY"))
        writer.WriteLine()
        writer.Write(Crypt("\Maps\", "CONFIG_KEY"))
        writer.WriteLine()
        writer.Write(Crypt("\Data\", "CONFIG_KEY"))
        writer.WriteLine()
        ' Records 6 to 11 come from the form's m_str fields for background, default map and
        ' browser title. An empty field still gets its own line, which keeps every later position
        ' fixed.
        writer.Write(Crypt(m_strBackgroundDir, "CONFIG_KEY"))
        writer.WriteLine()

        writer.Write(Crypt(m_strBackground, "CONFIG_KEY"))
        writer.WriteLine()

        writer.Write(Crypt(m_strBackgroundType, "CONFIG_KEY"))
        writer.WriteLine()

        writer.Write(Crypt(m_strBackgroundColor, "CONFIG_KEY"))
        writer.WriteLine()

        writer.Write(Crypt(m_strDefaultMap, "CONFIG_KEY"))
        writer.WriteLine()

        writer.Write(Crypt(m_strBrowserTitle, "CONFIG_KEY"))
        writer.WriteLine()

        ' Records 12 to 16 hold the street zoom layer with its street and address field names,
        ' then the general zoom layer and its field.
        writer.Write(Crypt(m_strStreetZoomLayerName, "CONFIG_KEY"))
        writer.WriteLine()
        writer.Write(Crypt(m_strStreetZoomStreetFieldName, "CONFIG_KEY"))
        writer.WriteLine()
        writer.Write(Crypt(m_strStreetZoomAddressFieldName, "CONFIG_KEY"))
        writer.WriteLine()
        writer.Write(Crypt(m_strZoomLayerName, "CONFIG_KEY"))
        writer.WriteLine()
        writer.Write(Crypt(m_strZoomFieldName, "CONFIG_KEY"))
        writer.WriteLine()
        ' Records 17 to 19 are again fixed literals.
        writer.Write(Crypt("\Utilities\bin\engine.exe", "CONFIG_KEY"))
        writer.WriteLine()
        writer.Write(Crypt("\Temp\", "CONFIG_KEY"))
        writer.WriteLine()
        writer.Write(Crypt("\Logo\", "CONFIG_KEY"))
        writer.WriteLine()

        ' Records 20 to 22 are the text colour and the list-box colour and text settings.
        writer.Write(Crypt(m_strTextColor, "CONFIG_KEY"))
        writer.WriteLine()

        writer.Write(Crypt(m_strListBoxColor, "CONFIG_KEY"))
        writer.WriteLine()

        writer.Write(Crypt(m_strListBoxText, "CONFIG_KEY"))
        writer.WriteLine()

        ' Records 23 to 25 hold the configure-block flag, the password-protect flag and the
        ' password, each written through Crypt like every other record.
        writer.Write(Crypt(m_strBlockConfigure, "CONFIG_KEY"))

        writer.WriteLine()

        writer.Write(Crypt(m_strPasswordProtect, "CONFIG_KEY"))
        writer.WriteLine()
        writer.Write(Crypt(m_strPassword, "CONFIG_KEY"))

        writer.WriteLine()

        ' Records 26 to 30 hold the three display texts, then the hyperlink layer and field.
        writer.Write(Crypt(m_strDisplayText1, "CONFIG_KEY"))
        writer.WriteLine()

        writer.Write(Crypt(m_strDisplayText2, "CONFIG_KEY"))
        writer.WriteLine()

        writer.Write(Crypt(m_strDisplayText3, "CONFIG_KEY"))
        writer.WriteLine()

        writer.Write(Crypt(m_strHyperlinkLayer, "CONFIG_KEY"))
        writer.WriteLine()

        writer.Write(Crypt(m_strHyperlinkField, "CONFIG_KEY"))
        writer.WriteLine()

        ' Record 31 is the kiosk flag set above, and records 32 to 36 are the checkbox flags in
        ' the order open map, export, plugins, shutdown (allow printing first).
        writer.Write(Crypt(g_PMB_strKioskMode, "CONFIG_KEY"))
        writer.WriteLine()


        writer.Write(Crypt(g_PMB_strAllowPrinting, "CONFIG_KEY"))
        writer.WriteLine()

        writer.Write(Crypt(g_PMB_strHideOpenMap, "CONFIG_KEY"))
        writer.WriteLine()
        writer.Write(Crypt(g_PMB_strHideExport, "CONFIG_KEY"))
        writer.WriteLine()
        writer.Write(Crypt(g_PMB_strHidePlugins, "CONFIG_KEY"))
        writer.WriteLine()
        writer.Write(Crypt(g_PMB_strShutdownOnClose, "CONFIG_KEY"))
        writer.WriteLine()
        ' This handler does not refresh records 37 and 38. They keep whatever Button14 and
        ' Button15 last stored, so the price and message survive a kiosk toggle.
        writer.Write(Crypt(g_PMB_strPrintPrice, "CONFIG_KEY"))
        writer.WriteLine()
        writer.Write(Crypt(g_PMB_strPrintMessage, "CONFIG_KEY"))
        writer.WriteLine()
        ' Record 39 is g_strNetworkMapDir and record 40 is the print-info flag.
        writer.Write(Crypt(g_strNetworkMapDir, "CONFIG_KEY"))
        writer.WriteLine()
        writer.Write(Crypt(g_PMB_strPrintInfo, "CONFIG_KEY"))
        writer.WriteLine()
        '----------------------------------------
        '--   Localizing Crosshairs             --
        '----------------------------------------
        writer.Write(Crypt(g_COL_GetInfo, "CONFIG_KEY"))
        writer.WriteLine()
        ' Records 41 to 52, starting with g_COL_GetInfo just above, are four colour values, four
        ' fill switches and four fill values. Each group of four runs GetInfo, Selection, Buffer,
        ' BufferFeature, and this handler writes them unchanged.
        writer.Write(Crypt(g_COL_Selection, "CONFIG_KEY"))
        writer.WriteLine()
        writer.Write(Crypt(g_COL_Buffer, "CONFIG_KEY"))
        writer.WriteLine()
        writer.Write(Crypt(g_COL_BufferFeature, "CONFIG_KEY"))
        writer.WriteLine()
        writer.Write(Crypt(g_isFILL_GetInfo, "CONFIG_KEY"))
        writer.WriteLine()
        writer.Write(Crypt(g_isFILL_Selection, "CONFIG_KEY"))
        writer.WriteLine()
        writer.Write(Crypt(g_isFILL_Buffer, "CONFIG_KEY"))
        writer.WriteLine()
        writer.Write(Crypt(g_isFILL_BufferFeature, "CONFIG_KEY"))
        writer.WriteLine()
        writer.Write(Crypt(g_FILL_GetInfo, "CONFIG_KEY"))
        writer.WriteLine()
        writer.Write(Crypt(g_FILL_Selection, "CONFIG_KEY"))
        writer.WriteLine()
        writer.Write(Crypt(g_FILL_Buffer, "CONFIG_KEY"))
        writer.WriteLine()
        writer.Write(Crypt(g_FILL_BufferFeature, "CONFIG_KEY"))
        writer.WriteLine()
        ' Close flushes the buffered text to disk. Until it runs, the new file can be empty or
        ' partial, because the old one was already deleted.
        writer.Close()

        ' Setting Cursor to Nothing lets the form fall back to its default cursor.
        Me.Cursor = Nothing
    End Sub

    ''' <summary>
    ''' Stores the price typed in txtPMBprice into g_PMB_strPrintPrice, normalizing blank or zero to
    ''' "NONE", then rewrites the whole configuration file in the same 52-record layout as the kiosk
    ''' handler.
    ''' </summary>
    Private Sub Button14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button14.Click

        ' Same initialization guard as the kiosk handler: nothing is stored or written while
        ' m_isInit is True.
        If m_isInit Then Exit Sub
        Me.Cursor = Cursors.WaitCursor

        Dim configfile As System.IO.FileStream
        Dim writer As System.IO.StreamWriter
        Dim strTemp As String

        strTemp = txtPMBprice.Text
        ' Trim with a space argument strips only spaces, so a tab or line break typed around the
        ' price stays part of the stored value.
        strTemp = strTemp.Trim(" "c)

        g_PMB_strPrintPrice = strTemp

        ' Option Compare Text makes these comparisons case-insensitive. "  none " trims to "none",
        ' matches, and is stored as upper-case "NONE". "0.00" does not equal "0" and is stored as
        ' typed.
        If strTemp = "NONE" Then
            g_PMB_strPrintPrice = "NONE"
        End If

        ' An empty box, or one holding only spaces, also stores "NONE", so the saved price record
        ' is never empty.
        If strTemp = "" Then
            g_PMB_strPrintPrice = "NONE"
        End If

        If strTemp = "0" Then
            g_PMB_strPrintPrice = "NONE"
        End If

        ' The file is deleted first for the same reason as in the kiosk handler: OpenWrite alone
        ' would leave a longer old file's tail in place.
        If File.Exists(g_ConfigPath) Then
            File.Delete(g_ConfigPath)
        End If

        configfile = File.OpenWrite(g_ConfigPath)

        writer = New System.IO.StreamWriter(configfile)
        ' The records below repeat the kiosk handler's layout line for line. A record added,
        ' removed or moved in one of the three handlers must change in all of them, or the files
        ' they write will disagree.
        writer.Write(Crypt("C:\", "CONFIG_KEY"))
        writer.WriteLine()


        writer.Write(Crypt("Program Files\Synelia\MunicipalGIS", "CONFIG_KEY"))
        writer.WriteLine()
        writer.Write(Crypt("..", "CONFIG_KEY"))
        writer.WriteLine()
        writer.Write(Crypt("\Maps\", "CONFIG_KEY"))
        writer.WriteLine()
        writer.Write(Crypt("\Data\", "CONFIG_KEY"))
        writer.WriteLine()
        writer.Write(Crypt(m_strBackgroundDir, "CONFIG_KEY"))
        writer.WriteLine()

        writer.Write(Crypt(m_strBackground, "CONFIG_KEY"))
        writer.WriteLine()

        writer.Write(Crypt(m_strBackgroundType, "CONFIG_KEY"))
        writer.WriteLine()

        writer.Write(Crypt(m_strBackgroundColor, "CONFIG_KEY"))
        writer.WriteLine()

        writer.Write(Crypt(m_strDefaultMap, "CONFIG_KEY"))
        writer.WriteLine()

        writer.Write(Crypt(m_strBrowserTitle, "CONFIG_KEY"))
        writer.WriteLine()

        writer.Write(Crypt(m_strStreetZoomLayerName, "CONFIG_KEY"))
        writer.WriteLine()
        writer.Write(Crypt(m_strStreetZoomStreetFieldName, "CONFIG_KEY"))
        writer.WriteLine()
        writer.Write(Crypt(m_strStreetZoomAddressFieldName, "CONFIG_KEY"))
        writer.WriteLine()
        writer.Write(Crypt(m_strZoomLayerName, "CONFIG_KEY"))
        writer.WriteLine()
        writer.Write(Crypt(m_strZoomFieldName, "CONFIG_KEY"))
        writer.WriteLine()
        writer.Write(Crypt("\Utilities\bin\engine.exe", "CONFIG_KEY"))
        writer.WriteLine()
        writer.Write(Crypt("\Temp\", "CONFIG_KEY"))
        writer.WriteLine()
        writer.Write(Crypt("\Logo\", "CONFIG_KEY"))
        writer.WriteLine()

        writer.Write(Crypt(m_strTextColor, "CONFIG_KEY"))
        writer.WriteLine()

        writer.Write(Crypt(m_strListBoxColor, "CONFIG_KEY"))
        writer.WriteLine()

        writer.Write(Crypt(m_strListBoxText, "CONFIG_KEY"))
        writer.WriteLine()

        writer.Write(Crypt(m_strBlockConfigure, "CONFIG_KEY"))

        writer.WriteLine()

        writer.Write(Crypt(m_strPasswordProtect, "CONFIG_KEY"))
        writer.WriteLine()
        writer.Write(Crypt(m_strPassword, "CONFIG_KEY"))

        writer.WriteLine()

        writer.Write(Crypt(m_strDisplayText1, "CONFIG_KEY"))
        writer.WriteLine()

        writer.Write(Crypt(m_strDisplayText2, "CONFIG_KEY"))
        writer.WriteLine()

        writer.Write(Crypt(m_strDisplayText3, "CONFIG_KEY"))
        writer.WriteLine()

        writer.Write(Crypt(m_strHyperlinkLayer, "CONFIG_KEY"))
        writer.WriteLine()

        writer.Write(Crypt(m_strHyperlinkField, "CONFIG_KEY"))
        writer.WriteLine()

        '----------------------------------------
        '--       PMB UPDATE                   --
        '----------------------------------------


        writer.Write(Crypt(g_PMB_strKioskMode, "CONFIG_KEY"))
        ' From record 31 on, the kiosk flags are written as last set elsewhere, because this
        ' button does not read the checkboxes.
        writer.WriteLine()


        writer.Write(Crypt(g_PMB_strAllowPrinting, "CONFIG_KEY"))
        writer.WriteLine()

        writer.Write(Crypt(g_PMB_strHideOpenMap, "CONFIG_KEY"))
        writer.WriteLine()
        writer.Write(Crypt(g_PMB_strHideExport, "CONFIG_KEY"))
        writer.WriteLine()
        writer.Write(Crypt(g_PMB_strHidePlugins, "CONFIG_KEY"))
        writer.WriteLine()
        writer.Write(Crypt(g_PMB_strShutdownOnClose, "CONFIG_KEY"))
        writer.WriteLine()
        ' Record 37 is the only value this handler changes; everything else is written back as it
        ' stands.
        writer.Write(Crypt(g_PMB_strPrintPrice, "CONFIG_KEY"))
        writer.WriteLine()
        writer.Write(Crypt(g_PMB_strPrintMessage, "CONFIG_KEY"))
        writer.WriteLine()
        writer.Write(Crypt(g_strNetworkMapDir, "CONFIG_KEY"))
        writer.WriteLine()
        writer.Write(Crypt(g_PMB_strPrintInfo, "CONFIG_KEY"))
        writer.WriteLine()
        '----------------------------------------
        '--   Localizing Crosshairs             --
        '----------------------------------------
        writer.Write(Crypt(g_COL_GetInfo, "CONFIG_KEY"))
        ' The crosshair records 41 to 52 pass through unchanged, exactly as in the kiosk handler.
        writer.WriteLine()
        writer.Write(Crypt(g_COL_Selection, "CONFIG_KEY"))
        writer.WriteLine()
        writer.Write(Crypt(g_COL_Buffer, "CONFIG_KEY"))
        writer.WriteLine()
        writer.Write(Crypt(g_COL_BufferFeature, "CONFIG_KEY"))
        writer.WriteLine()
        writer.Write(Crypt(g_isFILL_GetInfo, "CONFIG_KEY"))
        writer.WriteLine()
        writer.Write(Crypt(g_isFILL_Selection, "CONFIG_KEY"))
        writer.WriteLine()
        writer.Write(Crypt(g_isFILL_Buffer, "CONFIG_KEY"))
        writer.WriteLine()
        writer.Write(Crypt(g_isFILL_BufferFeature, "CONFIG_KEY"))
        writer.WriteLine()
        writer.Write(Crypt(g_FILL_GetInfo, "CONFIG_KEY"))
        writer.WriteLine()
        writer.Write(Crypt(g_FILL_Selection, "CONFIG_KEY"))
        writer.WriteLine()
        writer.Write(Crypt(g_FILL_Buffer, "CONFIG_KEY"))
        writer.WriteLine()
        writer.Write(Crypt(g_FILL_BufferFeature, "CONFIG_KEY"))
        writer.WriteLine()
        ' Closing flushes the writer and releases the file stream; the wait cursor is cleared only
        ' after that.
        writer.Close()
        Me.Cursor = Nothing

    End Sub

    ''' <summary>
    ''' Works like Button14, but for the message typed in txtPMBmessage: it stores it in
    ''' g_PMB_strPrintMessage and rewrites every record, with this value as record 38.
    ''' </summary>
    Private Sub Button15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button15.Click

        ' Same initialization guard as the other two handlers.
        If m_isInit Then Exit Sub
        Me.Cursor = Cursors.WaitCursor

        Dim configfile As System.IO.FileStream
        Dim writer As System.IO.StreamWriter
        Dim strTemp As String

        strTemp = txtPMBmessage.Text
        ' Only spaces are trimmed, so "  Thank you  " is stored as "Thank you" while surrounding
        ' tabs remain.
        strTemp = strTemp.Trim(" "c)

        g_PMB_strPrintMessage = strTemp

        ' Any casing of "none", an empty or all-space box, or a lone "0" is stored as "NONE". Any
        ' other text, including "00", is kept as typed.
        If strTemp = "NONE" Then
            g_PMB_strPrintMessage = "NONE"
        End If

        If strTemp = "" Then
            g_PMB_strPrintMessage = "NONE"
        End If

        If strTemp = "0" Then
            g_PMB_strPrintMessage = "NONE"
        End If

        ' The old file is deleted before reopening, as in the other handlers, so no stale bytes
        ' follow the new records.
        If File.Exists(g_ConfigPath) Then
            File.Delete(g_ConfigPath)
        End If

        configfile = File.OpenWrite(g_ConfigPath)

        writer = New System.IO.StreamWriter(configfile)
        ' This record sequence must stay identical to the other two handlers' sequences, record
        ' for record.
        writer.Write(Crypt("C:\", "CONFIG_KEY"))
        writer.WriteLine()


        writer.Write(Crypt("Program Files\Synelia\MunicipalGIS", "CONFIG_KEY"))
        writer.WriteLine()
        writer.Write(Crypt("..", "CONFIG_KEY"))
        writer.WriteLine()
        writer.Write(Crypt("\Maps\", "CONFIG_KEY"))
        writer.WriteLine()
        writer.Write(Crypt("\Data\", "CONFIG_KEY"))
        writer.WriteLine()
        writer.Write(Crypt(m_strBackgroundDir, "CONFIG_KEY"))
        writer.WriteLine()

        writer.Write(Crypt(m_strBackground, "CONFIG_KEY"))
        writer.WriteLine()

        writer.Write(Crypt(m_strBackgroundType, "CONFIG_KEY"))
        writer.WriteLine()

        writer.Write(Crypt(m_strBackgroundColor, "CONFIG_KEY"))
        writer.WriteLine()

        writer.Write(Crypt(m_strDefaultMap, "CONFIG_KEY"))
        writer.WriteLine()

        writer.Write(Crypt(m_strBrowserTitle, "CONFIG_KEY"))
        writer.WriteLine()

        writer.Write(Crypt(m_strStreetZoomLayerName, "CONFIG_KEY"))
        writer.WriteLine()
        writer.Write(Crypt(m_strStreetZoomStreetFieldName, "CONFIG_KEY"))
        writer.WriteLine()
        writer.Write(Crypt(m_strStreetZoomAddressFieldName, "CONFIG_KEY"))
        writer.WriteLine()
        writer.Write(Crypt(m_strZoomLayerName, "CONFIG_KEY"))
        writer.WriteLine()
        writer.Write(Crypt(m_strZoomFieldName, "CONFIG_KEY"))
        writer.WriteLine()
        writer.Write(Crypt("\Utilities\bin\engine.exe", "CONFIG_KEY"))
        writer.WriteLine()
        writer.Write(Crypt("\Temp\", "CONFIG_KEY"))
        writer.WriteLine()
        writer.Write(Crypt("\Logo\", "CONFIG_KEY"))
        writer.WriteLine()

        writer.Write(Crypt(m_strTextColor, "CONFIG_KEY"))
        writer.WriteLine()

        writer.Write(Crypt(m_strListBoxColor, "CONFIG_KEY"))
        writer.WriteLine()

        writer.Write(Crypt(m_strListBoxText, "CONFIG_KEY"))
        writer.WriteLine()

        writer.Write(Crypt(m_strBlockConfigure, "CONFIG_KEY"))

        writer.WriteLine()

        writer.Write(Crypt(m_strPasswordProtect, "CONFIG_KEY"))
        writer.WriteLine()
        writer.Write(Crypt(m_strPassword, "CONFIG_KEY"))

        writer.WriteLine()

        writer.Write(Crypt(m_strDisplayText1, "CONFIG_KEY"))
        writer.WriteLine()

        writer.Write(Crypt(m_strDisplayText2, "CONFIG_KEY"))
        writer.WriteLine()

        writer.Write(Crypt(m_strDisplayText3, "CONFIG_KEY"))
        writer.WriteLine()

        writer.Write(Crypt(m_strHyperlinkLayer, "CONFIG_KEY"))
        writer.WriteLine()

        writer.Write(Crypt(m_strHyperlinkField, "CONFIG_KEY"))
        writer.WriteLine()

        '----------------------------------------
        '--       PMB UPDATE                   --
        '----------------------------------------


        writer.Write(Crypt(g_PMB_strKioskMode, "CONFIG_KEY"))
        writer.WriteLine()


        writer.Write(Crypt(g_PMB_strAllowPrinting, "CONFIG_KEY"))
        writer.WriteLine()

        writer.Write(Crypt(g_PMB_strHideOpenMap, "CONFIG_KEY"))
        writer.WriteLine()
        writer.Write(Crypt(g_PMB_strHideExport, "CONFIG_KEY"))
        writer.WriteLine()
        writer.Write(Crypt(g_PMB_strHidePlugins, "CONFIG_KEY"))
        writer.WriteLine()
        writer.Write(Crypt(g_PMB_strShutdownOnClose, "CONFIG_KEY"))
        writer.WriteLine()
        writer.Write(Crypt(g_PMB_strPrintPrice, "CONFIG_KEY"))
        writer.WriteLine()
        ' Record 38 is the message set above, and record 37 keeps the price Button14 last stored.
        writer.Write(Crypt(g_PMB_strPrintMessage, "CONFIG_KEY"))
        writer.WriteLine()
        writer.Write(Crypt(g_strNetworkMapDir, "CONFIG_KEY"))
        writer.WriteLine()
        writer.Write(Crypt(g_PMB_strPrintInfo, "CONFIG_KEY"))
        writer.WriteLine()

        '----------------------------------------
        '--   Localizing Crosshairs             --
        '----------------------------------------
        writer.Write(Crypt(g_COL_GetInfo, "CONFIG_KEY"))
        writer.WriteLine()
        writer.Write(Crypt(g_COL_Selection, "CONFIG_KEY"))
        writer.WriteLine()
        writer.Write(Crypt(g_COL_Buffer, "CONFIG_KEY"))
        writer.WriteLine()
        writer.Write(Crypt(g_COL_BufferFeature, "CONFIG_KEY"))
        writer.WriteLine()
        writer.Write(Crypt(g_isFILL_GetInfo, "CONFIG_KEY"))
        writer.WriteLine()
        writer.Write(Crypt(g_isFILL_Selection, "CONFIG_KEY"))
        writer.WriteLine()
        writer.Write(Crypt(g_isFILL_Buffer, "CONFIG_KEY"))
        writer.WriteLine()
        writer.Write(Crypt(g_isFILL_BufferFeature, "CONFIG_KEY"))
        writer.WriteLine()
        writer.Write(Crypt(g_FILL_GetInfo, "CONFIG_KEY"))
        writer.WriteLine()
        writer.Write(Crypt(g_FILL_Selection, "CONFIG_KEY"))
        writer.WriteLine()
        writer.Write(Crypt(g_FILL_Buffer, "CONFIG_KEY"))
        writer.WriteLine()
        writer.Write(Crypt(g_FILL_BufferFeature, "CONFIG_KEY"))
        writer.WriteLine()
        ' Close flushes all 52 records and releases the file before the cursor is reset.
        writer.Close()
        Me.Cursor = Nothing

    End Sub
End Class
