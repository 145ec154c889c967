Option Compare Text

Imports System.IO

Partial Public Class frmMapConfig2
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

    ''' <summary>
    ''' Saving one hatch choice rebuilds the whole configuration file from the values now held
    ''' in memory. Every other setting is written as it currently stands, not as it was read
    ''' from the file.
    ''' </summary>
    Private Sub hatchGI_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles hatchGI.SelectedIndexChanged
        ' While m_isInit is True, a selection change updates no setting and writes nothing.
        ' This lets the combos be set from code without touching the file.
        If m_isInit Then Exit Sub
        Dim outStream As FileStream
        Dim myStream As StreamWriter
        Dim myText As String
        ' The wait cursor covers the delete and rewrite. Setting Cursor back to Nothing at the
        ' end returns the form to its inherited cursor.
        Me.Cursor = Cursors.WaitCursor
        If File.Exists(g_ConfigPath) Then
            ' File.OpenWrite does not truncate an existing file. Without this delete, a
            ' shorter rewrite would leave the old file's trailing bytes after the new last
            ' line.
            File.Delete(g_ConfigPath)
        End If

        'g_FILL_GetInfo
        myText = hatchGI.SelectedItem
        ' Option Compare Text makes these string tests case-insensitive. Only NONE and SOLID
        ' change the fill flag. Any other hatch style keeps whatever flag was already set,
        ' while the hatch name below is stored for every choice.
        If myText = "NONE" Then
            g_isFILL_GetInfo = "FALSE"
        ElseIf myText = "SOLID" Then
            g_isFILL_GetInfo = "TRUE"
        End If
        g_FILL_GetInfo = myText

        ' The flag and hatch name are updated above before this point, so the rewritten file
        ' already carries the new choice.
        outStream = File.OpenWrite(g_ConfigPath)
        ' No encoding is given, so StreamWriter writes UTF-8 without a byte order mark.
        myStream = New StreamWriter(outStream)
        myStream.Write(Crypt("xC:\", "CONFIG_KEY"))
        myStream.WriteLine()
        myStream.Write(Crypt("xProgram Files\Torvabexs\MunicipalGIS", "CONFIG_KEY"))
        myStream.WriteLine()
        myStream.Write(Crypt("x..", "CONFIG_KEY")) 'path to tab file for initial extents
        myStream.WriteLine()
        myStream.Write(Crypt("x\Maps\", "CONFIG_KEY")) 'torvabex tab file directory
        myStream.WriteLine()
        myStream.Write(Crypt("x\Data\", "CONFIG_KEY")) 'torvabex data (tables & cartoline) directory
        myStream.WriteLine()
        myStream.Write(Crypt(m_strBackgroundDir, "CONFIG_KEY")) 'torvabex background directory path
        myStream.WriteLine()
        myStream.Write(Crypt(m_strBackground, "CONFIG_KEY")) 'torvabex background filename
        myStream.WriteLine()
        myStream.Write(Crypt(m_strBackgroundType, "CONFIG_KEY")) 'background rgb
        myStream.WriteLine()
        myStream.Write(Crypt(m_strBackgroundColor, "CONFIG_KEY")) 'background color
        myStream.WriteLine()
        myStream.Write(Crypt(m_strDefaultMap, "CONFIG_KEY")) 'default map
        myStream.WriteLine()
        myStream.Write(Crypt(m_strBrowserTitle, "CONFIG_KEY")) 'browser title
        myStream.WriteLine()
        myStream.Write(Crypt(m_strStreetZoomLayerName, "CONFIG_KEY")) 'street zoom layer
        myStream.WriteLine()
        myStream.Write(Crypt(m_strStreetZoomStreetFieldName, "CONFIG_KEY")) 'street zoom street field
        myStream.WriteLine()
        myStream.Write(Crypt(m_strStreetZoomAddressFieldName, "CONFIG_KEY")) 'street zoom address field
        myStream.WriteLine()
        myStream.Write(Crypt(m_strZoomLayerName, "CONFIG_KEY")) 'zoom layer
        myStream.WriteLine()
        myStream.Write(Crypt(m_strZoomFieldName, "CONFIG_KEY")) 'zoom field
        myStream.WriteLine()
        myStream.Write(Crypt("x\Utilities\bin\engine.exe", "CONFIG_KEY"))
        myStream.WriteLine()
        myStream.Write(Crypt("x\Temp\", "CONFIG_KEY"))
        myStream.WriteLine()
        myStream.Write(Crypt("x\Logo\", "CONFIG_KEY"))
        myStream.WriteLine()
        myStream.Write(Crypt(m_strTextColor, "CONFIG_KEY"))                   ' Text Color
        myStream.WriteLine()
        myStream.Write(Crypt(m_strListBoxColor, "CONFIG_KEY"))                ' ListBox Color
        myStream.WriteLine()
        myStream.Write(Crypt(m_strListBoxText, "CONFIG_KEY"))                 ' ListBox Text
        myStream.WriteLine()
        myStream.Write(Crypt(m_strBlockConfigure, "CONFIG_KEY"))              ' Block Configure application
        myStream.WriteLine()
        myStream.Write(Crypt(m_strPasswordProtect, "CONFIG_KEY"))             ' Is Password Protected App
        myStream.WriteLine()
        myStream.Write(Crypt(m_strPassword, "CONFIG_KEY"))                    ' Password
        myStream.WriteLine()
        myStream.Write(Crypt(m_strDisplayText1, "CONFIG_KEY"))                ' Display Text1
        myStream.WriteLine()
        myStream.Write(Crypt(m_strDisplayText2, "CONFIG_KEY"))                ' Display Text2
        myStream.WriteLine()
        myStream.Write(Crypt(m_strDisplayText3, "CONFIG_KEY"))                ' Display Text3
        myStream.WriteLine()
        myStream.Write(Crypt(m_strHyperlinkLayer, "CONFIG_KEY"))                ' Hyperlink Layer
        myStream.WriteLine()
        myStream.Write(Crypt(m_strHyperlinkField, "CONFIG_KEY"))                ' Hyperlink Field
        myStream.WriteLine()
        myStream.Write(Crypt(g_PMB_strKioskMode, "CONFIG_KEY"))               ' Print My Map Kiosk Mode
        myStream.WriteLine()
        myStream.Write(Crypt(g_PMB_strAllowPrinting, "CONFIG_KEY"))           ' Print My Map Allow Printing
        myStream.WriteLine()
        myStream.Write(Crypt(g_PMB_strHideOpenMap, "CONFIG_KEY"))             ' Print My Map Hide OpenMap
        myStream.WriteLine()
        myStream.Write(Crypt(g_PMB_strHideExport, "CONFIG_KEY"))              ' Print My Map Hide Export
        myStream.WriteLine()
        myStream.Write(Crypt(g_PMB_strHidePlugins, "CONFIG_KEY"))             ' Print My Map Hide Plugins
        myStream.WriteLine()
        myStream.Write(Crypt(g_PMB_strShutdownOnClose, "CONFIG_KEY"))         ' Print My Map Shutdown On Close
        myStream.WriteLine()
        myStream.Write(Crypt(g_PMB_strPrintPrice, "CONFIG_KEY"))               ' Print My Map Print Price
        myStream.WriteLine()
        myStream.Write(Crypt(g_PMB_strPrintMessage, "CONFIG_KEY"))               ' Print My Map Message
        myStream.WriteLine()
        myStream.Write(Crypt(g_strNetworkMapDir, "CONFIG_KEY"))              ' Save Maps Path
        myStream.WriteLine()
        myStream.Write(Crypt(g_PMB_strPrintInfo, "CONFIG_KEY"))              ' Print My Map Info
        myStream.WriteLine()
        ' Colors, fill flags and hatch names follow here, each group in the order info,
        ' selection, buffer, buffer feature.
        myStream.Write(Crypt(g_COL_GetInfo, "CONFIG_KEY"))         'INFO Color
        myStream.WriteLine()
        myStream.Write(Crypt(g_COL_Selection, "CONFIG_KEY"))          'SELCTION Color
        myStream.WriteLine()
        myStream.Write(Crypt(g_COL_Buffer, "CONFIG_KEY"))
        myStream.WriteLine()
        myStream.Write(Crypt(g_COL_BufferFeature, "CONFIG_KEY"))
        myStream.WriteLine()
        myStream.Write(Crypt(g_isFILL_GetInfo, "CONFIG_KEY"))     'INFO Fill
        myStream.WriteLine()
        myStream.Write(Crypt(g_isFILL_Selection, "CONFIG_KEY")) 'SELCTION Fill
        myStream.WriteLine()
        myStream.Write(Crypt(g_isFILL_Buffer, "CONFIG_KEY"))
        myStream.WriteLine()
        ' The buffer-feature values have no combo on this form and are written as they stand.
        myStream.Write(Crypt(g_isFILL_BufferFeature, "CONFIG_KEY"))
        myStream.WriteLine()
        myStream.Write(Crypt(g_FILL_GetInfo, "CONFIG_KEY")) 'INFO Hatch
        myStream.WriteLine()
        myStream.Write(Crypt(g_FILL_Selection, "CONFIG_KEY")) 'SELCTION Hatch
        myStream.WriteLine()
        myStream.Write(Crypt(g_FILL_Buffer, "CONFIG_KEY"))
        myStream.WriteLine()
        myStream.Write(Crypt(g_FILL_BufferFeature, "CONFIG_KEY"))
        myStream.WriteLine()
        ' Closing the writer flushes its buffer and closes the FileStream under it. Until
        ' then, part of the text may exist only in memory.
        myStream.Close()
        Me.Cursor = Nothing

    End Sub

    ''' <summary>
    ''' This performs the same full rewrite as the info handler, but it changes only the
    ''' selection fill flag and hatch. Every other value is written unchanged.
    ''' </summary>
    Private Sub hatchSEL_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles hatchSEL.SelectedIndexChanged
        If m_isInit Then Exit Sub
        Dim outStream As FileStream
        Dim myStream As StreamWriter
        Dim myText As String
        Me.Cursor = Cursors.WaitCursor
        If File.Exists(g_ConfigPath) Then
            ' The delete is needed because OpenWrite would otherwise leave old bytes past the
            ' end of a shorter new file.
            File.Delete(g_ConfigPath)
        End If

        'g_FILL_Selection
        myText = hatchSEL.SelectedItem
        ' These comparisons are case-insensitive. Styles other than NONE and SOLID leave the
        ' selection flag as it was.
        If myText = "NONE" Then
            g_isFILL_Selection = "FALSE"
        ElseIf myText = "SOLID" Then
            g_isFILL_Selection = "TRUE"
        End If
        g_FILL_Selection = myText

        ' The write sequence must stay identical to the other two hatch handlers, since fields
        ' are identified only by position.
        outStream = File.OpenWrite(g_ConfigPath)
        myStream = New StreamWriter(outStream)
        myStream.Write(Crypt("xC:\", "CONFIG_KEY"))
        myStream.WriteLine()
        myStream.Write(Crypt("xProgram Files\Torvabexs\MunicipalGIS", "CONFIG_KEY"))
        myStream.WriteLine()
        myStream.Write(Crypt("x..", "CONFIG_KEY")) 'path to tab file for initial extents
        myStream.WriteLine()
        myStream.Write(Crypt("x\Maps\", "CONFIG_KEY")) 'torvabex tab file directory
        myStream.WriteLine()
        myStream.Write(Crypt("x\Data\", "CONFIG_KEY")) 'torvabex data (tables & cartoline) directory
        myStream.WriteLine()
        myStream.Write(Crypt(m_strBackgroundDir, "CONFIG_KEY")) 'torvabex background directory path
        myStream.WriteLine()
        myStream.Write(Crypt(m_strBackground, "CONFIG_KEY")) 'torvabex background filename
        myStream.WriteLine()
        myStream.Write(Crypt(m_strBackgroundType, "CONFIG_KEY")) 'background rgb
        myStream.WriteLine()
        myStream.Write(Crypt(m_strBackgroundColor, "CONFIG_KEY")) 'background color
        myStream.WriteLine()
        myStream.Write(Crypt(m_strDefaultMap, "CONFIG_KEY")) 'default map
        myStream.WriteLine()
        myStream.Write(Crypt(m_strBrowserTitle, "CONFIG_KEY")) 'browser title
        myStream.WriteLine()
        myStream.Write(Crypt(m_strStreetZoomLayerName, "CONFIG_KEY")) 'street zoom layer
        myStream.WriteLine()
        myStream.Write(Crypt(m_strStreetZoomStreetFieldName, "CONFIG_KEY")) 'street zoom street field
        myStream.WriteLine()
        myStream.Write(Crypt(m_strStreetZoomAddressFieldName, "CONFIG_KEY")) 'street zoom address field
        myStream.WriteLine()
        myStream.Write(Crypt(m_strZoomLayerName, "CONFIG_KEY")) 'zoom layer
        myStream.WriteLine()
        myStream.Write(Crypt(m_strZoomFieldName, "CONFIG_KEY")) 'zoom field
        myStream.WriteLine()
        myStream.Write(Crypt("x\Utilities\bin\engine.exe", "CONFIG_KEY"))
        myStream.WriteLine()
        myStream.Write(Crypt("x\Temp\", "CONFIG_KEY"))
        myStream.WriteLine()
        myStream.Write(Crypt("x\Logo\", "CONFIG_KEY"))
        myStream.WriteLine()
        myStream.Write(Crypt(m_strTextColor, "CONFIG_KEY"))                   ' Text Color
        myStream.WriteLine()
        myStream.Write(Crypt(m_strListBoxColor, "CONFIG_KEY"))                ' ListBox Color
        myStream.WriteLine()
        myStream.Write(Crypt(m_strListBoxText, "CONFIG_KEY"))                 ' ListBox Text
        myStream.WriteLine()
        myStream.Write(Crypt(m_strBlockConfigure, "CONFIG_KEY"))              ' Block Configure application
        myStream.WriteLine()
        myStream.Write(Crypt(m_strPasswordProtect, "CONFIG_KEY"))             ' Is Password Protected App
        myStream.WriteLine()
        myStream.Write(Crypt(m_strPassword, "CONFIG_KEY"))                    ' Password
        myStream.WriteLine()
        myStream.Write(Crypt(m_strDisplayText1, "CONFIG_KEY"))                ' Display Text1
        myStream.WriteLine()
        myStream.Write(Crypt(m_strDisplayText2, "CONFIG_KEY"))                ' Display Text2
        myStream.WriteLine()
        myStream.Write(Crypt(m_strDisplayText3, "CONFIG_KEY"))                ' Display Text3
        myStream.WriteLine()
        myStream.Write(Crypt(m_strHyperlinkLayer, "CONFIG_KEY"))                ' Hyperlink Layer
        myStream.WriteLine()
        myStream.Write(Crypt(m_strHyperlinkField, "CONFIG_KEY"))                ' Hyperlink Field
        myStream.WriteLine()
        myStream.Write(Crypt(g_PMB_strKioskMode, "CONFIG_KEY"))               ' Print My Map Kiosk Mode
        myStream.WriteLine()
        myStream.Write(Crypt(g_PMB_strAllowPrinting, "CONFIG_KEY"))           ' Print My Map Allow Printing
        myStream.WriteLine()
        myStream.Write(Crypt(g_PMB_strHideOpenMap, "CONFIG_KEY"))             ' Print My Map Hide OpenMap
        myStream.WriteLine()
        myStream.Write(Crypt(g_PMB_strHideExport, "CONFIG_KEY"))              ' Print My Map Hide Export
        myStream.WriteLine()
        myStream.Write(Crypt(g_PMB_strHidePlugins, "CONFIG_KEY"))             ' Print My Map Hide Plugins
        myStream.WriteLine()
        myStream.Write(Crypt(g_PMB_strShutdownOnClose, "CONFIG_KEY"))         ' Print My Map Shutdown On Close
        myStream.WriteLine()
        myStream.Write(Crypt(g_PMB_strPrintPrice, "CONFIG_KEY"))               ' Print My Map Print Price
        myStream.WriteLine()
        myStream.Write(Crypt(g_PMB_strPrintMessage, "CONFIG_KEY"))               ' Print My Map Message
        myStream.WriteLine()
        myStream.Write(Crypt(g_strNetworkMapDir, "CONFIG_KEY"))              ' Save Maps Path
        myStream.WriteLine()
        myStream.Write(Crypt(g_PMB_strPrintInfo, "CONFIG_KEY"))              ' Print My Map Info
        myStream.WriteLine()
        myStream.Write(Crypt(g_COL_GetInfo, "CONFIG_KEY"))         'INFO Color
        myStream.WriteLine()
        myStream.Write(Crypt(g_COL_Selection, "CONFIG_KEY"))          'SELCTION Color
        myStream.WriteLine()
        myStream.Write(Crypt(g_COL_Buffer, "CONFIG_KEY"))
        myStream.WriteLine()
        myStream.Write(Crypt(g_COL_BufferFeature, "CONFIG_KEY"))
        myStream.WriteLine()
        myStream.Write(Crypt(g_isFILL_GetInfo, "CONFIG_KEY"))     'INFO Fill
        myStream.WriteLine()
        myStream.Write(Crypt(g_isFILL_Selection, "CONFIG_KEY")) 'SELCTION Fill
        myStream.WriteLine()
        myStream.Write(Crypt(g_isFILL_Buffer, "CONFIG_KEY"))
        myStream.WriteLine()
        myStream.Write(Crypt(g_isFILL_BufferFeature, "CONFIG_KEY"))
        myStream.WriteLine()
        myStream.Write(Crypt(g_FILL_GetInfo, "CONFIG_KEY")) 'INFO Hatch
        myStream.WriteLine()
        myStream.Write(Crypt(g_FILL_Selection, "CONFIG_KEY")) 'SELCTION Hatch
        myStream.WriteLine()
        myStream.Write(Crypt(g_FILL_Buffer, "CONFIG_KEY"))
        myStream.WriteLine()
        myStream.Write(Crypt(g_FILL_BufferFeature, "CONFIG_KEY"))
        myStream.WriteLine()
        ' Closing flushes the writer and releases the file.
        myStream.Close()
        Me.Cursor = Nothing

    End Sub

    ''' <summary>
    ''' This performs the same full rewrite as the info handler, but it changes only the buffer
    ''' fill flag and hatch. Every other value is written unchanged.
    ''' </summary>
    Private Sub hatchB_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles hatchB.SelectedIndexChanged
        If m_isInit Then Exit Sub
        Dim outStream As FileStream
        Dim myStream As StreamWriter
        Dim myText As String
        Me.Cursor = Cursors.WaitCursor
        If File.Exists(g_ConfigPath) Then
            ' The delete is needed because OpenWrite would otherwise leave old bytes past the
            ' end of a shorter new file.
            File.Delete(g_ConfigPath)
        End If

        'g_FILL_Buffer
        myText = hatchB.SelectedItem
        ' These comparisons are case-insensitive. Styles other than NONE and SOLID leave the
        ' buffer flag as it was.
        If myText = "NONE" Then
            g_isFILL_Buffer = "FALSE"
        ElseIf myText = "SOLID" Then
            g_isFILL_Buffer = "TRUE"
        End If
        g_FILL_Buffer = myText

        ' The write sequence must stay identical to the other two hatch handlers, since fields
        ' are identified only by position.
        outStream = File.OpenWrite(g_ConfigPath)
        myStream = New StreamWriter(outStream)
        myStream.Write(Crypt("xC:\", "CONFIG_KEY"))
        myStream.WriteLine()
        myStream.Write(Crypt("xProgram Files\Torvabexs\MunicipalGIS", "CONFIG_KEY"))
        myStream.WriteLine()
        myStream.Write(Crypt("x..", "CONFIG_KEY")) 'path to tab file for initial extents
        myStream.WriteLine()
        myStream.Write(Crypt("x\Maps\", "CONFIG_KEY")) 'torvabex tab file directory
        myStream.WriteLine()
        myStream.Write(Crypt("x\Data\", "CONFIG_KEY")) 'torvabex data (tables & cartoline) directory
        myStream.WriteLine()
        myStream.Write(Crypt(m_strBackgroundDir, "CONFIG_KEY")) 'torvabex background directory path
        myStream.WriteLine()
        myStream.Write(Crypt(m_strBackground, "CONFIG_KEY")) 'torvabex background filename
        myStream.WriteLine()
        myStream.Write(Crypt(m_strBackgroundType, "CONFIG_KEY")) 'background rgb
        myStream.WriteLine()
        myStream.Write(Crypt(m_strBackgroundColor, "CONFIG_KEY")) 'background color
        myStream.WriteLine()
        myStream.Write(Crypt(m_strDefaultMap, "CONFIG_KEY")) 'default map
        myStream.WriteLine()
        myStream.Write(Crypt(m_strBrowserTitle, "CONFIG_KEY")) 'browser title
        myStream.WriteLine()
        myStream.Write(Crypt(m_strStreetZoomLayerName, "CONFIG_KEY")) 'street zoom layer
        myStream.WriteLine()
        myStream.Write(Crypt(m_strStreetZoomStreetFieldName, "CONFIG_KEY")) 'street zoom street field
        myStream.WriteLine()
        myStream.Write(Crypt(m_strStreetZoomAddressFieldName, "CONFIG_KEY")) 'street zoom address field
        myStream.WriteLine()
        myStream.Write(Crypt(m_strZoomLayerName, "CONFIG_KEY")) 'zoom layer
        myStream.WriteLine()
        myStream.Write(Crypt(m_strZoomFieldName, "CONFIG_KEY")) 'zoom field
        myStream.WriteLine()
        myStream.Write(Crypt("x\Utilities\bin\engine.exe", "CONFIG_KEY"))
        myStream.WriteLine()
        myStream.Write(Crypt("x\Temp\", "CONFIG_KEY"))
        myStream.WriteLine()
        myStream.Write(Crypt("x\Logo\", "CONFIG_KEY"))
        myStream.WriteLine()
        myStream.Write(Crypt(m_strTextColor, "CONFIG_KEY"))                   ' Text Color
        myStream.WriteLine()
        myStream.Write(Crypt(m_strListBoxColor, "CONFIG_KEY"))                ' ListBox Color
        myStream.WriteLine()
        myStream.Write(Crypt(m_strListBoxText, "CONFIG_KEY"))                 ' ListBox Text
        myStream.WriteLine()
        myStream.Write(Crypt(m_strBlockConfigure, "CONFIG_KEY"))              ' Block Configure application
        myStream.WriteLine()
        myStream.Write(Crypt(m_strPasswordProtect, "CONFIG_KEY"))             ' Is Password Protected App
        myStream.WriteLine()
        myStream.Write(Crypt(m_strPassword, "CONFIG_KEY"))                    ' Password
        myStream.WriteLine()
        myStream.Write(Crypt(m_strDisplayText1, "CONFIG_KEY"))                ' Display Text1
        myStream.WriteLine()
        myStream.Write(Crypt(m_strDisplayText2, "CONFIG_KEY"))                ' Display Text2
        myStream.WriteLine()
        myStream.Write(Crypt(m_strDisplayText3, "CONFIG_KEY"))                ' Display Text3
        myStream.WriteLine()
        myStream.Write(Crypt(m_strHyperlinkLayer, "CONFIG_KEY"))                ' Hyperlink Layer
        myStream.WriteLine()
        myStream.Write(Crypt(m_strHyperlinkField, "CONFIG_KEY"))                ' Hyperlink Field
        myStream.WriteLine()
        myStream.Write(Crypt(g_PMB_strKioskMode, "CONFIG_KEY"))               ' Print My Map Kiosk Mode
        myStream.WriteLine()
        myStream.Write(Crypt(g_PMB_strAllowPrinting, "CONFIG_KEY"))           ' Print My Map Allow Printing
        myStream.WriteLine()
        myStream.Write(Crypt(g_PMB_strHideOpenMap, "CONFIG_KEY"))             ' Print My Map Hide OpenMap
        myStream.WriteLine()
        myStream.Write(Crypt(g_PMB_strHideExport, "CONFIG_KEY"))              ' Print My Map Hide Export
        myStream.WriteLine()
        myStream.Write(Crypt(g_PMB_strHidePlugins, "CONFIG_KEY"))             ' Print My Map Hide Plugins
        myStream.WriteLine()
        myStream.Write(Crypt(g_PMB_strShutdownOnClose, "CONFIG_KEY"))         ' Print My Map Shutdown On Close
        myStream.WriteLine()
        myStream.Write(Crypt(g_PMB_strPrintPrice, "CONFIG_KEY"))               ' Print My Map Print Price
        myStream.WriteLine()
        myStream.Write(Crypt(g_PMB_strPrintMessage, "CONFIG_KEY"))               ' Print My Map Message
        myStream.WriteLine()
        myStream.Write(Crypt(g_strNetworkMapDir, "CONFIG_KEY"))              ' Save Maps Path
        myStream.WriteLine()
        myStream.Write(Crypt(g_PMB_strPrintInfo, "CONFIG_KEY"))              ' Print My Map Info
        myStream.WriteLine()
        myStream.Write(Crypt(g_COL_GetInfo, "CONFIG_KEY"))         'INFO Color
        myStream.WriteLine()
        myStream.Write(Crypt(g_COL_Selection, "CONFIG_KEY"))          'SELCTION Color
        myStream.WriteLine()
        myStream.Write(Crypt(g_COL_Buffer, "CONFIG_KEY"))
        myStream.WriteLine()
        myStream.Write(Crypt(g_COL_BufferFeature, "CONFIG_KEY"))
        myStream.WriteLine()
        myStream.Write(Crypt(g_isFILL_GetInfo, "CONFIG_KEY"))     'INFO Fill
        myStream.WriteLine()
        myStream.Write(Crypt(g_isFILL_Selection, "CONFIG_KEY")) 'SELCTION Fill
        myStream.WriteLine()
        myStream.Write(Crypt(g_isFILL_Buffer, "CONFIG_KEY"))
        myStream.WriteLine()
        myStream.Write(Crypt(g_isFILL_BufferFeature, "CONFIG_KEY"))
        myStream.WriteLine()
        myStream.Write(Crypt(g_FILL_GetInfo, "CONFIG_KEY")) 'INFO Hatch
        myStream.WriteLine()
        myStream.Write(Crypt(g_FILL_Selection, "CONFIG_KEY")) 'SELCTION Hatch
        myStream.WriteLine()
        myStream.Write(Crypt(g_FILL_Buffer, "CONFIG_KEY"))
        myStream.WriteLine()
        myStream.Write(Crypt(g_FILL_BufferFeature, "CONFIG_KEY"))
        myStream.WriteLine()
        ' Closing flushes the writer and releases the file.
        myStream.Close()
        Me.Cursor = Nothing
    End Sub

    ''' <summary>
    ''' Disabling a GroupBox also disables every control inside it, so the group lines switch
    ''' off whole panels without listing their children. This method only disables and never
    ''' enables anything again.
    ''' </summary>
    Private Sub ApplyDemoSettings()
        Button2.Enabled = False
        btnRename.Enabled = False
        btnDeleteMap.Enabled = False
        C_comboDefaultMap.Enabled = False
        btnAddLayerAdd.Enabled = False
        btnRenameLayer.Enabled = False
        btnRemoveLayer.Enabled = False
        btnUp.Enabled = False
        btnDown.Enabled = False
        btnLayersApply.Enabled = False
        btnLayerSave.Enabled = False
        GroupBox15.Enabled = False
        GroupBox5.Enabled = False
        GroupBox6.Enabled = False
        GroupBox10.Enabled = False
        GroupBox12.Enabled = False
    End Sub

End Class
