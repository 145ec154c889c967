' Edits one layer's label settings in a temporary encrypted copy of the open map, and rewrites the
' encrypted configuration file when the window title or the default map changes. For a map edit,
' the working copy "_tmp1" is read line by line, and each line is decrypted only to compare it
' with a tag. Lines are copied unchanged into "_tmp2", except the single value line after the
' layer's tag, which is replaced with a newly encrypted value. The scratch file then takes the
' working copy's name. The two config handlers write the same positional layout and share the
' title and default map through m_strBrowserTitle and m_strDefaultMap, so each one keeps the value
' the other last applied. Option Compare Text makes every "=" and "<>" on strings in this file
' ignore case, including the tag and end-marker tests.
Option Compare Text
Imports VB = Microsoft.VisualBasic
Imports System.IO
Imports ADODB
Imports System.Drawing.Printing.PrinterSettings
Imports System.Drawing
Imports System.Security.Cryptography

Partial Public Class frmMapConfig2
    Inherits System.Windows.Forms.Form

    '----------------------------------------------------------------------------
    ' Procedure : Button12_Click
    ' DateTime  : 8/3/2005 14:20
    ' Purpose   : MINDISTANCE: sets the minimum distance between labels
    ' Inputs    : 
    ' Returns   : 
    '----------------------------------------------------------------------------
    Private Sub Button12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button12.Click
        ' Snapshot of the map's current extent, taken before the input is checked, so
        ' m_strCurExtent is updated even when the value is then rejected.
        m_strCurExtent = GIS.IG88_Extent

        Dim d_buffer As Double
        Dim strTempPath1 As String
        Dim myFSin As FileStream
        Dim myFSout As FileStream
        Dim strTempPath2 As String
        Dim myStreamReader As StreamReader
        Dim myStreamWriter As StreamWriter
        ' The layer name chosen in comboLayers forms the middle of the tag searched for below,
        ' e.g. layer "Roads" gives "#LAY_Roads_LABEL_MINDISTANCE".
        Dim strLayer As String = CStr(comboLayers.SelectedItem)
        Dim strLine As String
        Dim strData As String
        Dim strBuffer As String

        strBuffer = txtBufferSame.Text
        ' The text must parse as a number; "abc" is rejected here, and the box is cleared so the
        ' user starts again.
        If IsNumeric(strBuffer) = False Then
            MsgBox("Buffer must be numeric and > 0")
            txtBufferSame.Text = ""
            Me.Cursor = Nothing
            Exit Sub
        End If

        d_buffer = CDbl(strBuffer)
        ' Only negative values are rejected, so "0" or "-0" get through to the file; "-2" stops
        ' here.
        If d_buffer < 0 Then
            MsgBox("Buffer must be numeric and > 0")
            txtBufferSame.Text = ""
            Me.Cursor = Nothing
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor

        'convert the *.gis file and save to %temp%
        strTempPath1 = CStr(g_TempPath & (callingForm.comboOpenMap.SelectedItem) & "_tmp1.gis")
        strTempPath2 = CStr(g_TempPath & (callingForm.comboOpenMap.SelectedItem) & "_tmp2.gis")

        ' The working copy must already exist; if it does not, nothing is opened or written and
        ' the wait cursor is cleared before returning.
        If File.Exists(strTempPath1) = False Then
            MsgBox(strTempPath1 & " not found")
            Me.Cursor = Nothing
            Exit Sub
        End If

        ' File.OpenWrite does not truncate an existing file, so a leftover tmp2 longer than the
        ' new output would keep stale lines at its end; deleting it first avoids that.
        If File.Exists(strTempPath2) = True Then
            File.Delete(strTempPath2)
        End If

        myFSin = File.OpenRead(strTempPath1)
        myFSout = File.OpenWrite(strTempPath2)
        myStreamReader = New StreamReader(myFSin)
        myStreamWriter = New StreamWriter(myFSout)

        'copy data from tmp1 to tmp2
        Dim lineCt As Long
        ' strData starts as Nothing, which VB string comparison treats as "", so the loop runs at
        ' least once. The line that decrypts to the end marker is itself copied before the test
        ' ends the loop, and any lines after it in tmp1 are not carried into tmp2.
        While strData <> "#END_MAIN"
            strLine = myStreamReader.ReadLine
            ' The decrypted text is used only for matching; the still-encrypted strLine is what
            ' gets written, so lines that do not match are copied as read.
            strData = modEncrypt.DeCrypt(strLine, "skywalker")
            ' With Option Compare Text this match ignores case, so "#lay_roads_label_mindistance"
            ' also matches layer "Roads".
            If strData = "#LAY_" & strLayer & "_LABEL_MINDISTANCE" Then
                myStreamWriter.Write(strLine)
                myStreamWriter.WriteLine()
                ' The value line is rebuilt from the text the user typed, not from d_buffer, so
                ' its formatting is kept: "12.50" is written as "MINDISTANCE 12.50".
                strLine = modEncrypt.Crypt("MINDISTANCE " & strBuffer, "skywalker")
                myStreamWriter.Write(strLine)
                myStreamWriter.WriteLine()
                ' Reads the old value line and drops it, so the new line replaces it instead of
                ' sitting beside it; this relies on the value taking exactly one line after its
                ' tag.
                strLine = myStreamReader.ReadLine()
            Else
                myStreamWriter.Write(strLine)
                myStreamWriter.WriteLine()
            End If
            ' Counts loop passes, not file lines; a replaced value line is read inside the tag
            ' branch and adds no extra count. If the limit is hit, the rest of tmp1 is not copied,
            ' yet the file swap below still runs.
            lineCt = lineCt + 1
            If lineCt > 500000 Then
                MsgBox("500000 line limit reached")
                Exit While
            End If
        End While

        ' Closing the writer flushes its buffer to tmp2 and releases both files, which must happen
        ' before tmp1 is deleted and tmp2 is renamed.
        myStreamReader.Close()
        myStreamWriter.Close()

        'if successful rename the file
        File.Delete(strTempPath1)
        ' File.Move throws if the target name exists, which is why tmp1 is deleted just before.
        ' Afterwards tmp1 holds the edited content and tmp2 no longer exists.
        File.Move(strTempPath2, strTempPath1)

        ' Marks the map as edited; the change so far exists only in the temp working copy.
        m_isChanges = True
        Me.Cursor = Nothing
    End Sub

    '----------------------------------------------------------------------------
    ' Procedure : comboShadowSize_SelectedIndexChanged
    ' DateTime  : 8/3/2005 14:20
    ' Purpose   : SHADOWSIZE: Sets the shadow size
    ' Inputs    : 
    ' Returns   : 
    '----------------------------------------------------------------------------
    Private Sub comboShadowSize_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comboShadowSize.SelectedIndexChanged
        ' While m_isInit is True the handler returns at once, so selection changes made with that
        ' flag set leave the file alone.
        If m_isInit = True Then Exit Sub
        Me.Cursor = Cursors.WaitCursor

        ' Same extent snapshot as in the distance handler, taken before the file is touched.
        m_strCurExtent = GIS.IG88_Extent

        Dim strTempPath1 As String
        Dim myFSin As FileStream
        Dim myFSout As FileStream
        Dim strTempPath2 As String
        Dim myStreamReader As StreamReader
        Dim myStreamWriter As StreamWriter
        Dim strLayer As String = CStr(comboLayers.SelectedItem)
        Dim strLine As String
        Dim strData As String
        Dim strBuffer As String

        ' The size comes straight from the combo's list, so no numeric check is made here, unlike
        ' the typed distance.
        strBuffer = CStr(comboShadowSize.SelectedItem)

        'convert the *.gis file and save to %temp%
        strTempPath1 = CStr(g_TempPath & (callingForm.comboOpenMap.SelectedItem) & "_tmp1.gis")
        strTempPath2 = CStr(g_TempPath & (callingForm.comboOpenMap.SelectedItem) & "_tmp2.gis")

        If File.Exists(strTempPath1) = False Then
            MsgBox(strTempPath1 & " not found")
            Me.Cursor = Nothing
            Exit Sub
        End If

        ' Removed for the same reason as in the distance handler: OpenWrite would otherwise leave
        ' old bytes past the end of the new output.
        If File.Exists(strTempPath2) = True Then
            File.Delete(strTempPath2)
        End If

        myFSin = File.OpenRead(strTempPath1)
        myFSout = File.OpenWrite(strTempPath2)
        myStreamReader = New StreamReader(myFSin)
        myStreamWriter = New StreamWriter(myFSout)

        'copy data from tmp1 to tmp2
        Dim lineCt As Long
        ' Same copy loop as the distance handler: it stops after copying the end-marker line, and
        ' nothing after that marker is kept.
        While strData <> "#END_MAIN"
            strLine = myStreamReader.ReadLine
            strData = modEncrypt.DeCrypt(strLine, "skywalker")
            ' Case-insensitive match on the layer's shadow-size tag, e.g.
            ' "#LAY_Roads_LABEL_SHADOWSIZE".
            If strData = "#LAY_" & strLayer & "_LABEL_SHADOWSIZE" Then
                myStreamWriter.Write(strLine)
                myStreamWriter.WriteLine()
                ' The chosen size is written twice on one line: selecting "3" produces "SHADOWSIZE
                ' 3 3".
                strLine = modEncrypt.Crypt("SHADOWSIZE " & strBuffer & " " & strBuffer, "skywalker")
                myStreamWriter.Write(strLine)
                myStreamWriter.WriteLine()
                ' Drops the old single value line so only the new one remains after the tag.
                strLine = myStreamReader.ReadLine()
            Else
                myStreamWriter.Write(strLine)
                myStreamWriter.WriteLine()
            End If
            lineCt = lineCt + 1
            If lineCt > 500000 Then
                MsgBox("500000 line limit reached")
                Exit While
            End If
        End While

        ' Must close before the swap below, so that tmp2 is complete and neither file is still
        ' held open.
        myStreamReader.Close()
        myStreamWriter.Close()

        'if successful rename the file
        File.Delete(strTempPath1)
        ' The old working copy was deleted first because File.Move fails when the target exists.
        File.Move(strTempPath2, strTempPath1)

        m_isChanges = True
        Me.Cursor = Nothing
    End Sub

    '----------------------------------------------------------------------------
    ' Procedure : Button4_Click
    ' DateTime  : 2/10/2004 11:45
    ' Purpose   : DefaultWindowTitle: This refreshes the 
    '           : config.ini with the current values
    ' Inputs    : 
    ' Returns   : 
    '----------------------------------------------------------------------------
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ' Ignored while m_isInit is True, like the other handlers here.
        If m_isInit = True Then Exit Sub
        Me.Cursor = Cursors.WaitCursor

        ' The config is rebuilt from scratch; deleting it first matters because OpenWrite does not
        ' truncate, and a shorter new file would otherwise end with old lines.
        If File.Exists(g_ConfigPath) Then
            File.Delete(g_ConfigPath)
        End If

        Dim myFS As FileStream
        Dim myStreamWriter As StreamWriter
        Dim strTitle As String
        'make sure this is current with all other modules that write to config.ini
        strTitle = C_txtBrowserTitle.Text()
        m_strBrowserTitle = strTitle
        myFS = File.OpenWrite(g_ConfigPath)
        myStreamWriter = New StreamWriter(myFS)
        ' One encrypted value per line, identified only by its position; this order must match
        ' C_comboDefaultMap_SelectedIndexChanged line for line, and adding or removing a line
        ' shifts every later field. The first five lines are fixed text.
        myStreamWriter.Write(modEncrypt.Crypt("xC:\", "CONFIG_KEY"))
        myStreamWriter.WriteLine()
        myStreamWriter.Write(modEncrypt.Crypt("xProgram Files\Synelia\MunicipalGIS", "CONFIG_KEY"))
        myStreamWriter.WriteLine()
        myStreamWriter.Write(modEncrypt.Crypt("x..", "CONFIG_KEY"))
        myStreamWriter.WriteLine()
        myStreamWriter.Write(modEncrypt.Crypt("x\Maps\", "CONFIG_KEY"))
        myStreamWriter.WriteLine()
        myStreamWriter.Write(modEncrypt.Crypt("x\Data\", "CONFIG_KEY"))
        myStreamWriter.WriteLine()
        myStreamWriter.Write(modEncrypt.Crypt(m_strBackgroundDir, "CONFIG_KEY"))
        myStreamWriter.WriteLine()
        myStreamWriter.Write(modEncrypt.Crypt(m_strBackground, "CONFIG_KEY"))
        myStreamWriter.WriteLine()
        myStreamWriter.Write(modEncrypt.Crypt(m_strBackgroundType, "CONFIG_KEY"))
        myStreamWriter.WriteLine()
        myStreamWriter.Write(modEncrypt.Crypt(m_strBackgroundColor, "CONFIG_KEY"))
        myStreamWriter.WriteLine()
        myStreamWriter.Write(modEncrypt.Crypt(m_strDefaultMap, "CONFIG_KEY"))
        myStreamWriter.WriteLine()
        myStreamWriter.Write(modEncrypt.Crypt(strTitle, "CONFIG_KEY"))
        myStreamWriter.WriteLine()
        myStreamWriter.Write(modEncrypt.Crypt(m_strStreetZoomLayerName, "CONFIG_KEY"))
        myStreamWriter.WriteLine()
        myStreamWriter.Write(modEncrypt.Crypt(m_strStreetZoomStreetFieldName, "CONFIG_KEY"))
        myStreamWriter.WriteLine()
        myStreamWriter.Write(modEncrypt.Crypt(m_strStreetZoomAddressFieldName, "CONFIG_KEY"))
        myStreamWriter.WriteLine()
        myStreamWriter.Write(modEncrypt.Crypt(m_strZoomLayerName, "CONFIG_KEY"))
        myStreamWriter.WriteLine()
        myStreamWriter.Write(modEncrypt.Crypt(m_strZoomFieldName, "CONFIG_KEY"))
        myStreamWriter.WriteLine()
        ' Three more fixed entries sit between the zoom settings and the colour settings.
        myStreamWriter.Write(modEncrypt.Crypt("x\Utilities\bin\engine.exe", "CONFIG_KEY"))
        myStreamWriter.WriteLine()
        myStreamWriter.Write(modEncrypt.Crypt("x\Temp\", "CONFIG_KEY"))
        myStreamWriter.WriteLine()
        myStreamWriter.Write(modEncrypt.Crypt("x\Logo\", "CONFIG_KEY"))
        myStreamWriter.WriteLine()
        myStreamWriter.Write(modEncrypt.Crypt(m_strTextColor, "CONFIG_KEY"))
        myStreamWriter.WriteLine()
        myStreamWriter.Write(modEncrypt.Crypt(m_strListBoxColor, "CONFIG_KEY"))
        myStreamWriter.WriteLine()
        myStreamWriter.Write(modEncrypt.Crypt(m_strListBoxText, "CONFIG_KEY"))
        myStreamWriter.WriteLine()
        myStreamWriter.Write(modEncrypt.Crypt(m_strBlockConfigure, "CONFIG_KEY"))
        myStreamWriter.WriteLine()
        myStreamWriter.Write(modEncrypt.Crypt(m_strPasswordProtect, "CONFIG_KEY"))
        myStreamWriter.WriteLine()
        myStreamWriter.Write(modEncrypt.Crypt(m_strPassword, "CONFIG_KEY"))
        myStreamWriter.WriteLine()
        myStreamWriter.Write(modEncrypt.Crypt(m_strDisplayText1, "CONFIG_KEY"))
        myStreamWriter.WriteLine()
        myStreamWriter.Write(modEncrypt.Crypt(m_strDisplayText2, "CONFIG_KEY"))
        myStreamWriter.WriteLine()
        myStreamWriter.Write(modEncrypt.Crypt(m_strDisplayText3, "CONFIG_KEY"))
        myStreamWriter.WriteLine()
        myStreamWriter.Write(modEncrypt.Crypt(m_strHyperlinkLayer, "CONFIG_KEY"))
        myStreamWriter.WriteLine()
        myStreamWriter.Write(modEncrypt.Crypt(m_strHyperlinkField, "CONFIG_KEY"))
        myStreamWriter.WriteLine()
        ' The g_PMB_ values are globals shared with other modules and are written back as they
        ' currently stand.
        myStreamWriter.Write(modEncrypt.Crypt(g_PMB_strKioskMode, "CONFIG_KEY"))
        myStreamWriter.WriteLine()
        myStreamWriter.Write(modEncrypt.Crypt(g_PMB_strAllowPrinting, "CONFIG_KEY"))
        myStreamWriter.WriteLine()
        myStreamWriter.Write(modEncrypt.Crypt(g_PMB_strHideOpenMap, "CONFIG_KEY"))
        myStreamWriter.WriteLine()
        myStreamWriter.Write(modEncrypt.Crypt(g_PMB_strHideExport, "CONFIG_KEY"))
        myStreamWriter.WriteLine()
        myStreamWriter.Write(modEncrypt.Crypt(g_PMB_strHidePlugins, "CONFIG_KEY"))
        myStreamWriter.WriteLine()
        myStreamWriter.Write(modEncrypt.Crypt(g_PMB_strShutdownOnClose, "CONFIG_KEY"))
        myStreamWriter.WriteLine()
        myStreamWriter.Write(modEncrypt.Crypt(g_PMB_strPrintPrice, "CONFIG_KEY"))
        myStreamWriter.WriteLine()
        myStreamWriter.Write(modEncrypt.Crypt(g_PMB_strPrintMessage, "CONFIG_KEY"))
        myStreamWriter.WriteLine()
        myStreamWriter.Write(modEncrypt.Crypt(g_strNetworkMapDir, "CONFIG_KEY"))
        myStreamWriter.WriteLine()
        myStreamWriter.Write(modEncrypt.Crypt(g_PMB_strPrintInfo, "CONFIG_KEY"))
        myStreamWriter.WriteLine()
        ' The next twelve lines are three groups of four, each group in the same order: GetInfo,
        ' Selection, Buffer, BufferFeature. The groups are colours, then the fill flags, then the
        ' fill values.
        myStreamWriter.Write(modEncrypt.Crypt(g_COL_GetInfo, "CONFIG_KEY"))
        myStreamWriter.WriteLine()
        myStreamWriter.Write(modEncrypt.Crypt(g_COL_Selection, "CONFIG_KEY"))
        myStreamWriter.WriteLine()
        myStreamWriter.Write(modEncrypt.Crypt(g_COL_Buffer, "CONFIG_KEY"))
        myStreamWriter.WriteLine()
        myStreamWriter.Write(modEncrypt.Crypt(g_COL_BufferFeature, "CONFIG_KEY"))
        myStreamWriter.WriteLine()

        myStreamWriter.Write(modEncrypt.Crypt(g_isFILL_GetInfo, "CONFIG_KEY"))
        myStreamWriter.WriteLine()
        myStreamWriter.Write(modEncrypt.Crypt(g_isFILL_Selection, "CONFIG_KEY"))
        myStreamWriter.WriteLine()
        myStreamWriter.Write(modEncrypt.Crypt(g_isFILL_Buffer, "CONFIG_KEY"))
        myStreamWriter.WriteLine()
        myStreamWriter.Write(modEncrypt.Crypt(g_isFILL_BufferFeature, "CONFIG_KEY"))
        myStreamWriter.WriteLine()

        myStreamWriter.Write(modEncrypt.Crypt(g_FILL_GetInfo, "CONFIG_KEY"))
        myStreamWriter.WriteLine()
        myStreamWriter.Write(modEncrypt.Crypt(g_FILL_Selection, "CONFIG_KEY"))
        myStreamWriter.WriteLine()
        myStreamWriter.Write(modEncrypt.Crypt(g_FILL_Buffer, "CONFIG_KEY"))
        myStreamWriter.WriteLine()
        myStreamWriter.Write(modEncrypt.Crypt(g_FILL_BufferFeature, "CONFIG_KEY"))
        myStreamWriter.WriteLine()

        ' Closing flushes the writer; until then the new config may not be fully on disk.
        myStreamWriter.Close()

        ' Shows the new title on the calling form at once, without waiting for the config to be
        ' read again.
        callingForm.txtTitle.Text = strTitle

        Me.Cursor = Nothing
    End Sub

    '----------------------------------------------------------------------------
    ' Procedure : C_comboDefaultMap_SelectedIndexChanged
    ' DateTime  : 6/17/2004 13:59
    ' Purpose   : Sets the default map
    '           : 
    ' Inputs    : 
    ' Returns   : 
    '----------------------------------------------------------------------------
    Private Sub C_comboDefaultMap_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C_comboDefaultMap.SelectedIndexChanged
        ' Does nothing while m_isInit is True, so setting this combo during initialisation does
        ' not rewrite the config.
        If m_isInit = True Then Exit Sub
        Me.Cursor = Cursors.WaitCursor
        ' Deleted before rewriting because File.OpenWrite does not truncate an existing file.
        If File.Exists(g_ConfigPath) Then
            File.Delete(g_ConfigPath)
        End If

        Dim myFS As FileStream
        Dim myStreamWriter As StreamWriter
        ' Kept in m_strDefaultMap so that Button4_Click writes this map when it rebuilds the file.
        Dim strMap As String = CStr(C_comboDefaultMap.SelectedItem)
        m_strDefaultMap = strMap
        myFS = File.OpenWrite(g_ConfigPath)
        myStreamWriter = New StreamWriter(myFS)
        ' Same positional layout as Button4_Click; both writers must change together.
        myStreamWriter.Write(modEncrypt.Crypt("xC:\", "CONFIG_KEY"))
        myStreamWriter.WriteLine()
        myStreamWriter.Write(modEncrypt.Crypt("xProgram Files\Synelia\MunicipalGIS", "CONFIG_KEY"))
        myStreamWriter.WriteLine()
        myStreamWriter.Write(modEncrypt.Crypt("x..", "CONFIG_KEY"))
        myStreamWriter.WriteLine()
        myStreamWriter.Write(modEncrypt.Crypt("x\Maps\", "CONFIG_KEY"))
        myStreamWriter.WriteLine()
        myStreamWriter.Write(modEncrypt.Crypt("x\Data\", "CONFIG_KEY"))
        myStreamWriter.WriteLine()
        myStreamWriter.Write(modEncrypt.Crypt(m_strBackgroundDir, "CONFIG_KEY"))
        myStreamWriter.WriteLine()
        myStreamWriter.Write(modEncrypt.Crypt(m_strBackground, "CONFIG_KEY"))
        myStreamWriter.WriteLine()
        myStreamWriter.Write(modEncrypt.Crypt(m_strBackgroundType, "CONFIG_KEY"))
        myStreamWriter.WriteLine()
        myStreamWriter.Write(modEncrypt.Crypt(m_strBackgroundColor, "CONFIG_KEY"))
        myStreamWriter.WriteLine()
        myStreamWriter.Write(modEncrypt.Crypt(strMap, "CONFIG_KEY"))
        myStreamWriter.WriteLine()
        myStreamWriter.Write(modEncrypt.Crypt(m_strBrowserTitle, "CONFIG_KEY"))
        myStreamWriter.WriteLine()
        myStreamWriter.Write(modEncrypt.Crypt(m_strStreetZoomLayerName, "CONFIG_KEY"))
        myStreamWriter.WriteLine()
        myStreamWriter.Write(modEncrypt.Crypt(m_strStreetZoomStreetFieldName, "CONFIG_KEY"))
        myStreamWriter.WriteLine()
        myStreamWriter.Write(modEncrypt.Crypt(m_strStreetZoomAddressFieldName, "CONFIG_KEY"))
        myStreamWriter.WriteLine()
        myStreamWriter.Write(modEncrypt.Crypt(m_strZoomLayerName, "CONFIG_KEY"))
        myStreamWriter.WriteLine()
        myStreamWriter.Write(modEncrypt.Crypt(m_strZoomFieldName, "CONFIG_KEY"))
        myStreamWriter.WriteLine()
        myStreamWriter.Write(modEncrypt.Crypt("x\Utilities\bin\engine.exe", "CONFIG_KEY"))
        myStreamWriter.WriteLine()
        myStreamWriter.Write(modEncrypt.Crypt("x\Temp\", "CONFIG_KEY"))
        myStreamWriter.WriteLine()
        myStreamWriter.Write(modEncrypt.Crypt("x\Logo\", "CONFIG_KEY"))
        myStreamWriter.WriteLine()
        myStreamWriter.Write(modEncrypt.Crypt(m_strTextColor, "CONFIG_KEY"))
        myStreamWriter.WriteLine()
        myStreamWriter.Write(modEncrypt.Crypt(m_strListBoxColor, "CONFIG_KEY"))
        myStreamWriter.WriteLine()
        myStreamWriter.Write(modEncrypt.Crypt(m_strListBoxText, "CONFIG_KEY"))
        myStreamWriter.WriteLine()
        myStreamWriter.Write(modEncrypt.Crypt(m_strBlockConfigure, "CONFIG_KEY"))
        myStreamWriter.WriteLine()
        myStreamWriter.Write(modEncrypt.Crypt(m_strPasswordProtect, "CONFIG_KEY"))
        myStreamWriter.WriteLine()
        myStreamWriter.Write(modEncrypt.Crypt(m_strPassword, "CONFIG_KEY"))
        myStreamWriter.WriteLine()
        myStreamWriter.Write(modEncrypt.Crypt(m_strDisplayText1, "CONFIG_KEY"))
        myStreamWriter.WriteLine()
        myStreamWriter.Write(modEncrypt.Crypt(m_strDisplayText2, "CONFIG_KEY"))
        myStreamWriter.WriteLine()
        myStreamWriter.Write(modEncrypt.Crypt(m_strDisplayText3, "CONFIG_KEY"))
        myStreamWriter.WriteLine()
        myStreamWriter.Write(modEncrypt.Crypt(m_strHyperlinkLayer, "CONFIG_KEY"))
        myStreamWriter.WriteLine()
        myStreamWriter.Write(modEncrypt.Crypt(m_strHyperlinkField, "CONFIG_KEY"))
        myStreamWriter.WriteLine()
        myStreamWriter.Write(modEncrypt.Crypt(g_PMB_strKioskMode, "CONFIG_KEY"))
        myStreamWriter.WriteLine()
        myStreamWriter.Write(modEncrypt.Crypt(g_PMB_strAllowPrinting, "CONFIG_KEY"))
        myStreamWriter.WriteLine()
        myStreamWriter.Write(modEncrypt.Crypt(g_PMB_strHideOpenMap, "CONFIG_KEY"))
        myStreamWriter.WriteLine()
        myStreamWriter.Write(modEncrypt.Crypt(g_PMB_strHideExport, "CONFIG_KEY"))
        myStreamWriter.WriteLine()
        myStreamWriter.Write(modEncrypt.Crypt(g_PMB_strHidePlugins, "CONFIG_KEY"))
        myStreamWriter.WriteLine()
        myStreamWriter.Write(modEncrypt.Crypt(g_PMB_strShutdownOnClose, "CONFIG_KEY"))
        myStreamWriter.WriteLine()
        myStreamWriter.Write(modEncrypt.Crypt(g_PMB_strPrintPrice, "CONFIG_KEY"))
        myStreamWriter.WriteLine()
        myStreamWriter.Write(modEncrypt.Crypt(g_PMB_strPrintMessage, "CONFIG_KEY"))
        myStreamWriter.WriteLine()
        myStreamWriter.Write(modEncrypt.Crypt(g_strNetworkMapDir, "CONFIG_KEY"))
        myStreamWriter.WriteLine()
        myStreamWriter.Write(modEncrypt.Crypt(g_PMB_strPrintInfo, "CONFIG_KEY"))
        myStreamWriter.WriteLine()
        myStreamWriter.Write(modEncrypt.Crypt(g_COL_GetInfo, "CONFIG_KEY"))
        myStreamWriter.WriteLine()
        myStreamWriter.Write(modEncrypt.Crypt(g_COL_Selection, "CONFIG_KEY"))
        myStreamWriter.WriteLine()
        myStreamWriter.Write(modEncrypt.Crypt(g_COL_Buffer, "CONFIG_KEY"))
        myStreamWriter.WriteLine()
        myStreamWriter.Write(modEncrypt.Crypt(g_COL_BufferFeature, "CONFIG_KEY"))
        myStreamWriter.WriteLine()

        ' The fill flags come after the four colours and before the four fill values, as in
        ' Button4_Click.
        myStreamWriter.Write(modEncrypt.Crypt(g_isFILL_GetInfo, "CONFIG_KEY"))
        myStreamWriter.WriteLine()
        myStreamWriter.Write(modEncrypt.Crypt(g_isFILL_Selection, "CONFIG_KEY"))
        myStreamWriter.WriteLine()
        myStreamWriter.Write(modEncrypt.Crypt(g_isFILL_Buffer, "CONFIG_KEY"))
        myStreamWriter.WriteLine()
        myStreamWriter.Write(modEncrypt.Crypt(g_isFILL_BufferFeature, "CONFIG_KEY"))
        myStreamWriter.WriteLine()

        myStreamWriter.Write(modEncrypt.Crypt(g_FILL_GetInfo, "CONFIG_KEY"))
        myStreamWriter.WriteLine()
        myStreamWriter.Write(modEncrypt.Crypt(g_FILL_Selection, "CONFIG_KEY"))
        myStreamWriter.WriteLine()
        myStreamWriter.Write(modEncrypt.Crypt(g_FILL_Buffer, "CONFIG_KEY"))
        myStreamWriter.WriteLine()
        myStreamWriter.Write(modEncrypt.Crypt(g_FILL_BufferFeature, "CONFIG_KEY"))
        myStreamWriter.WriteLine()

        ' The config is written straight to its final path rather than through a temp copy, and
        ' m_isChanges is not set by either config writer.
        myStreamWriter.Close()

        Me.Cursor = Nothing
    End Sub

End Class
