Option Compare Text
Option Strict Off
Option Explicit On
Imports System.IO
Partial Public Class frmMapConfig2
	Inherits System.Windows.Forms.Form
	
	'suppress calling form initialize event

	
    Private Sub btnNetworkMapDir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNetworkMapDir.Click
        ' Setting controls from code while the form loads raises this and the other guarded
        ' handlers; m_isInit turns them into no-ops then, so loading values never rewrites the
        ' config file.
        If m_isInit Then Exit Sub

        Dim dlgFolder As System.Windows.Forms.FolderBrowserDialog
        Dim m_Stream As FileStream
        Dim m_Writer As StreamWriter
        Dim strResult As String

        dlgFolder = New System.Windows.Forms.FolderBrowserDialog
        ' Only existing folders can be picked.
        dlgFolder.ShowNewFolderButton = False
        dlgFolder.Description = "Set network map directory:"
        If dlgFolder.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' SelectedPath is read only on OK; after Cancel, strResult keeps its default of
            ' Nothing.
            strResult = dlgFolder.SelectedPath.ToString
        End If

        ' In Visual Basic, Nothing compares equal to "", so Cancel takes this branch too: the text
        ' box is cleared and the sentinel "NONE" is stored and written in place of a directory.
        If strResult = "" Then
            Me.txtNetworkMapDir.Text = ""
            g_strNetworkMapDir = "NONE"
        Else
            ' A trailing backslash is added so later code can append names directly; picking
            ' D:\Maps stores D:\Maps\.
            g_strNetworkMapDir = strResult & "\"
            Me.txtNetworkMapDir.Text = g_strNetworkMapDir
        End If

        Me.Cursor = Cursors.WaitCursor

        ' File.OpenWrite does not truncate an existing file, so without this delete a shorter new
        ' config would leave bytes of the old one after the last line.
        If File.Exists(g_ConfigPath) Then File.Delete(g_ConfigPath)
        m_Stream = File.OpenWrite(g_ConfigPath) ' OpenWrite creates the file if it does not exist.
        m_Writer = New StreamWriter(m_Stream)
        ' Each value is encrypted with Crypt under the same key and written on its own line. No
        ' field names are written, so a value is known only by its line position; the two handlers
        ' here write the same fields in the same order.
        m_Writer.Write(Crypt("xC:\", "CONFIG_KEY"))
        m_Writer.WriteLine()
        m_Writer.Write(Crypt("xProgram Files\Synelia\MunicipalGIS", "CONFIG_KEY"))
        m_Writer.WriteLine()
        m_Writer.Write(Crypt("x..", "CONFIG_KEY"))
        m_Writer.WriteLine()
        m_Writer.Write(Crypt("x\Maps\", "CONFIG_KEY"))
        m_Writer.WriteLine()
        m_Writer.Write(Crypt("x\Data\", "CONFIG_KEY"))
        m_Writer.WriteLine()
        m_Writer.Write(Crypt(m_strBackgroundDir, "CONFIG_KEY"))
        m_Writer.WriteLine()
        m_Writer.Write(Crypt(m_strBackground, "CONFIG_KEY"))
        m_Writer.WriteLine()
        m_Writer.Write(Crypt(m_strBackgroundType, "CONFIG_KEY"))
        m_Writer.WriteLine()
        m_Writer.Write(Crypt(m_strBackgroundColor, "CONFIG_KEY"))
        m_Writer.WriteLine()
        m_Writer.Write(Crypt(m_strDefaultMap, "CONFIG_KEY"))
        m_Writer.WriteLine()
        m_Writer.Write(Crypt(m_strBrowserTitle, "CONFIG_KEY"))
        m_Writer.WriteLine()
        m_Writer.Write(Crypt(m_strStreetZoomLayerName, "CONFIG_KEY"))
        m_Writer.WriteLine()
        m_Writer.Write(Crypt(m_strStreetZoomStreetFieldName, "CONFIG_KEY"))
        m_Writer.WriteLine()
        m_Writer.Write(Crypt(m_strStreetZoomAddressFieldName, "CONFIG_KEY"))
        m_Writer.WriteLine()
        m_Writer.Write(Crypt(m_strZoomLayerName, "CONFIG_KEY"))
        m_Writer.WriteLine()
        m_Writer.Write(Crypt(m_strZoomFieldName, "CONFIG_KEY"))
        m_Writer.WriteLine()
        m_Writer.Write(Crypt("x\Utilities\bin\engine.exe", "CONFIG_KEY"))
        m_Writer.WriteLine()
        m_Writer.Write(Crypt("x\Temp\", "CONFIG_KEY"))
        m_Writer.WriteLine()
        m_Writer.Write(Crypt("x\Logo\", "CONFIG_KEY"))
        m_Writer.WriteLine()
        m_Writer.Write(Crypt(m_strTextColor, "CONFIG_KEY"))
        m_Writer.WriteLine()
        m_Writer.Write(Crypt(m_strListBoxColor, "CONFIG_KEY"))
        m_Writer.WriteLine()
        m_Writer.Write(Crypt(m_strListBoxText, "CONFIG_KEY"))
        m_Writer.WriteLine()
        m_Writer.Write(Crypt(m_strBlockConfigure, "CONFIG_KEY"))
        m_Writer.WriteLine()
        m_Writer.Write(Crypt(m_strPasswordProtect, "CONFIG_KEY"))
        m_Writer.WriteLine()
        m_Writer.Write(Crypt(m_strPassword, "CONFIG_KEY"))
        m_Writer.WriteLine()
        m_Writer.Write(Crypt(m_strDisplayText1, "CONFIG_KEY"))
        m_Writer.WriteLine()
        m_Writer.Write(Crypt(m_strDisplayText2, "CONFIG_KEY"))
        m_Writer.WriteLine()
        m_Writer.Write(Crypt(m_strDisplayText3, "CONFIG_KEY"))
        m_Writer.WriteLine()
        m_Writer.Write(Crypt(m_strHyperlinkLayer, "CONFIG_KEY"))
        m_Writer.WriteLine()
        m_Writer.Write(Crypt(m_strHyperlinkField, "CONFIG_KEY"))
        m_Writer.WriteLine()
        m_Writer.Write(Crypt(g_PMB_strKioskMode, "CONFIG_KEY"))
        m_Writer.WriteLine()
        m_Writer.Write(Crypt(g_PMB_strAllowPrinting, "CONFIG_KEY"))
        m_Writer.WriteLine()
        m_Writer.Write(Crypt(g_PMB_strHideOpenMap, "CONFIG_KEY"))
        m_Writer.WriteLine()
        m_Writer.Write(Crypt(g_PMB_strHideExport, "CONFIG_KEY"))
        m_Writer.WriteLine()
        m_Writer.Write(Crypt(g_PMB_strHidePlugins, "CONFIG_KEY"))
        m_Writer.WriteLine()
        m_Writer.Write(Crypt(g_PMB_strShutdownOnClose, "CONFIG_KEY"))
        m_Writer.WriteLine()
        m_Writer.Write(Crypt(g_PMB_strPrintPrice, "CONFIG_KEY"))
        m_Writer.WriteLine()
        m_Writer.Write(Crypt(g_PMB_strPrintMessage, "CONFIG_KEY"))
        m_Writer.WriteLine()
        ' The directory chosen above lands here, either as a path ending in a backslash or as
        ' "NONE".
        m_Writer.Write(Crypt(g_strNetworkMapDir, "CONFIG_KEY"))
        m_Writer.WriteLine()
        m_Writer.Write(Crypt(g_PMB_strPrintInfo, "CONFIG_KEY"))
        m_Writer.WriteLine()
        m_Writer.Write(Crypt(g_COL_GetInfo, "CONFIG_KEY"))
        m_Writer.WriteLine()
        m_Writer.Write(Crypt(g_COL_Selection, "CONFIG_KEY"))
        m_Writer.WriteLine()
        m_Writer.Write(Crypt(g_COL_Buffer, "CONFIG_KEY"))
        m_Writer.WriteLine()
        m_Writer.Write(Crypt(g_COL_BufferFeature, "CONFIG_KEY"))
        m_Writer.WriteLine()
        m_Writer.Write(Crypt(g_isFILL_GetInfo, "CONFIG_KEY"))
        m_Writer.WriteLine()
        m_Writer.Write(Crypt(g_isFILL_Selection, "CONFIG_KEY"))
        m_Writer.WriteLine()
        m_Writer.Write(Crypt(g_isFILL_Buffer, "CONFIG_KEY"))
        m_Writer.WriteLine()
        m_Writer.Write(Crypt(g_isFILL_BufferFeature, "CONFIG_KEY"))
        m_Writer.WriteLine()
        m_Writer.Write(Crypt(g_FILL_GetInfo, "CONFIG_KEY"))
        m_Writer.WriteLine()
        m_Writer.Write(Crypt(g_FILL_Selection, "CONFIG_KEY"))
        m_Writer.WriteLine()
        m_Writer.Write(Crypt(g_FILL_Buffer, "CONFIG_KEY"))
        m_Writer.WriteLine()
        m_Writer.Write(Crypt(g_FILL_BufferFeature, "CONFIG_KEY"))
        m_Writer.WriteLine()

        ' Closing the StreamWriter flushes its buffer and also closes m_Stream; until then the
        ' file may be incomplete on disk.
        m_Writer.Close()

        Me.Cursor = Nothing

        ' The new directory is only persisted here, not applied to the running browser.
        MsgBox("Changes will take effect when the browser is reloaded.")
    End Sub


    ''' <summary>
    ''' Keeps the print-info option in two globals, the "1"/"0" string that goes into the config
    ''' file and a Boolean for use in code, then rewrites the whole config file with every current
    ''' setting.
    ''' </summary>
    Private Sub chkPMBPrintInfo_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkPMBPrintInfo.CheckedChanged
        If m_isInit Then Exit Sub

        Dim m_Writer As StreamWriter
        Dim m_Stream As FileStream

        Me.Cursor = Cursors.WaitCursor

        If Me.chkPMBPrintInfo.Checked Then
            g_PMB_strPrintInfo = "1"
            g_PMB_isPrintInfo = True
        Else
            g_PMB_strPrintInfo = "0"
            g_PMB_isPrintInfo = False
        End If

        ' The file is deleted before OpenWrite because OpenWrite would otherwise leave old
        ' trailing bytes in place.
        If File.Exists(g_ConfigPath) Then File.Delete(g_ConfigPath)
        m_Stream = File.OpenWrite(g_ConfigPath) ' OpenWrite creates the file if it does not exist.
        m_Writer = New StreamWriter(m_Stream)
        ' The field sequence matches btnNetworkMapDir_Click, so both handlers put each value on
        ' the same line number.
        m_Writer.Write(Crypt("C:\", "CONFIG_KEY"))
        m_Writer.WriteLine()
        m_Writer.Write(Crypt("Program Files\Synelia\MunicipalGIS", "CONFIG_KEY"))
        m_Writer.WriteLine()
        m_Writer.Write(Crypt("..", "CONFIG_KEY"))
        m_Writer.WriteLine()
        m_Writer.Write(Crypt("\Maps\", "CONFIG_KEY"))
        m_Writer.WriteLine()
        m_Writer.Write(Crypt("\Data\", "CONFIG_KEY"))
        m_Writer.WriteLine()
        m_Writer.Write(Crypt(m_strBackgroundDir, "CONFIG_KEY"))
        m_Writer.WriteLine()
        m_Writer.Write(Crypt(m_strBackground, "CONFIG_KEY"))
        m_Writer.WriteLine()
        m_Writer.Write(Crypt(m_strBackgroundType, "CONFIG_KEY"))
        m_Writer.WriteLine()
        m_Writer.Write(Crypt(m_strBackgroundColor, "CONFIG_KEY"))
        m_Writer.WriteLine()
        m_Writer.Write(Crypt(m_strDefaultMap, "CONFIG_KEY"))
        m_Writer.WriteLine()
        m_Writer.Write(Crypt(m_strBrowserTitle, "CONFIG_KEY"))
        m_Writer.WriteLine()
        m_Writer.Write(Crypt(m_strStreetZoomLayerName, "CONFIG_KEY"))
        m_Writer.WriteLine()
        m_Writer.Write(Crypt(m_strStreetZoomStreetFieldName, "CONFIG_KEY"))
        m_Writer.WriteLine()
        m_Writer.Write(Crypt(m_strStreetZoomAddressFieldName, "CONFIG_KEY"))
        m_Writer.WriteLine()
        m_Writer.Write(Crypt(m_strZoomLayerName, "CONFIG_KEY"))
        m_Writer.WriteLine()
        m_Writer.Write(Crypt(m_strZoomFieldName, "CONFIG_KEY"))
        m_Writer.WriteLine()
        m_Writer.Write(Crypt("\Utilities\bin\engine.exe", "CONFIG_KEY"))
        m_Writer.WriteLine()
        m_Writer.Write(Crypt("\Temp\", "CONFIG_KEY"))
        m_Writer.WriteLine()
        m_Writer.Write(Crypt("\Logo\", "CONFIG_KEY"))
        m_Writer.WriteLine()
        m_Writer.Write(Crypt(m_strTextColor, "CONFIG_KEY"))
        m_Writer.WriteLine()
        m_Writer.Write(Crypt(m_strListBoxColor, "CONFIG_KEY"))
        m_Writer.WriteLine()
        m_Writer.Write(Crypt(m_strListBoxText, "CONFIG_KEY"))
        m_Writer.WriteLine()
        m_Writer.Write(Crypt(m_strBlockConfigure, "CONFIG_KEY"))
        m_Writer.WriteLine()
        m_Writer.Write(Crypt(m_strPasswordProtect, "CONFIG_KEY"))
        m_Writer.WriteLine()
        m_Writer.Write(Crypt(m_strPassword, "CONFIG_KEY"))
        m_Writer.WriteLine()
        m_Writer.Write(Crypt(m_strDisplayText1, "CONFIG_KEY"))
        m_Writer.WriteLine()
        m_Writer.Write(Crypt(m_strDisplayText2, "CONFIG_KEY"))
        m_Writer.WriteLine()
        m_Writer.Write(Crypt(m_strDisplayText3, "CONFIG_KEY"))
        m_Writer.WriteLine()
        m_Writer.Write(Crypt(m_strHyperlinkLayer, "CONFIG_KEY"))
        m_Writer.WriteLine()
        m_Writer.Write(Crypt(m_strHyperlinkField, "CONFIG_KEY"))
        m_Writer.WriteLine()
        m_Writer.Write(Crypt(g_PMB_strKioskMode, "CONFIG_KEY"))
        m_Writer.WriteLine()
        m_Writer.Write(Crypt(g_PMB_strAllowPrinting, "CONFIG_KEY"))
        m_Writer.WriteLine()
        m_Writer.Write(Crypt(g_PMB_strHideOpenMap, "CONFIG_KEY"))
        m_Writer.WriteLine()
        m_Writer.Write(Crypt(g_PMB_strHideExport, "CONFIG_KEY"))
        m_Writer.WriteLine()
        m_Writer.Write(Crypt(g_PMB_strHidePlugins, "CONFIG_KEY"))
        m_Writer.WriteLine()
        m_Writer.Write(Crypt(g_PMB_strShutdownOnClose, "CONFIG_KEY"))
        m_Writer.WriteLine()
        m_Writer.Write(Crypt(g_PMB_strPrintPrice, "CONFIG_KEY"))
        m_Writer.WriteLine()
        m_Writer.Write(Crypt(g_PMB_strPrintMessage, "CONFIG_KEY"))
        m_Writer.WriteLine()
        m_Writer.Write(Crypt(g_strNetworkMapDir, "CONFIG_KEY"))
        m_Writer.WriteLine()
        ' The value set by this handler is written at this position, right after the network map
        ' directory.
        m_Writer.Write(Crypt(g_PMB_strPrintInfo, "CONFIG_KEY"))
        m_Writer.WriteLine()
        m_Writer.Write(Crypt(g_COL_GetInfo, "CONFIG_KEY"))
        m_Writer.WriteLine()
        m_Writer.Write(Crypt(g_COL_Selection, "CONFIG_KEY"))
        m_Writer.WriteLine()
        m_Writer.Write(Crypt(g_COL_Buffer, "CONFIG_KEY"))
        m_Writer.WriteLine()
        m_Writer.Write(Crypt(g_COL_BufferFeature, "CONFIG_KEY"))
        m_Writer.WriteLine()
        m_Writer.Write(Crypt(g_isFILL_GetInfo, "CONFIG_KEY"))
        m_Writer.WriteLine()
        m_Writer.Write(Crypt(g_isFILL_Selection, "CONFIG_KEY"))
        m_Writer.WriteLine()
        m_Writer.Write(Crypt(g_isFILL_Buffer, "CONFIG_KEY"))
        m_Writer.WriteLine()
        m_Writer.Write(Crypt(g_isFILL_BufferFeature, "CONFIG_KEY"))
        m_Writer.WriteLine()
        m_Writer.Write(Crypt(g_FILL_GetInfo, "CONFIG_KEY"))
        m_Writer.WriteLine()
        m_Writer.Write(Crypt(g_FILL_Selection, "CONFIG_KEY"))
        m_Writer.WriteLine()
        m_Writer.Write(Crypt(g_FILL_Buffer, "CONFIG_KEY"))
        m_Writer.WriteLine()
        m_Writer.Write(Crypt(g_FILL_BufferFeature, "CONFIG_KEY"))
        m_Writer.WriteLine()

        ' Close flushes the buffered lines and closes m_Stream.
        m_Writer.Close()

        Me.Cursor = Nothing
    End Sub

    ''' <summary>
    ''' Sets the join field of the selected layer by copying the working map file tmp1 to tmp2 line
    ''' by line, replacing only the value line that follows the layer's join-field marker, then
    ''' moving tmp2 over tmp1 and flagging the edit in m_isChanges.
    ''' </summary>
    Private Sub comboTableJoinField_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles comboTableJoinField.SelectedIndexChanged
        If m_isInit Then Exit Sub

        Dim strMapFile As String
        Dim strMapFileTemp As String
        Dim strWord As String = ""
        Dim strEncrypted As String
        Dim lngTotalLines As Long
        Dim m_FileStreamIn As FileStream
        Dim m_FileStreamOut As FileStream
        Dim m_StreamReaderIn As StreamReader
        Dim m_StreamWriterOut As StreamWriter
        Dim strLayerName As String

        ' The stored value is the chosen field name with a leading "#"; picking PIN stores #PIN.
        Dim newJoinField As String = "#" & Me.comboTableJoinField.SelectedItem

        Me.Cursor = Cursors.WaitCursor
        m_strCurExtent = GIS.IG88_Extent

        strLayerName = comboLayers.SelectedItem

        ' Both working files sit in g_TempPath and are named after the map chosen on the calling
        ' form; with map City they end in City_tmp1.gis and City_tmp2.gis.
        strMapFile = g_TempPath & callingForm.comboOpenMap.SelectedItem & "_tmp1.gis"
        strMapFileTemp = g_TempPath & callingForm.comboOpenMap.SelectedItem & "_tmp2.gis"

        If Not File.Exists(strMapFile) Then
            MsgBox(strMapFile & " not found")
            Me.Cursor = Nothing
            Exit Sub
        End If

        ' A leftover tmp2 is removed first, since OpenWrite would keep its old tail.
        If File.Exists(strMapFileTemp) Then File.Delete(strMapFileTemp)
        m_FileStreamIn = File.OpenRead(strMapFile)
        m_FileStreamOut = File.OpenWrite(strMapFileTemp)
        m_StreamReaderIn = New StreamReader(m_FileStreamIn)
        m_StreamWriterOut = New StreamWriter(m_FileStreamOut)

        lngTotalLines = 0
        ' Copying stops at the first line that decrypts to #END_MAIN. That line is copied, but
        ' nothing after it is, and the copy then replaces tmp1.
        Do While strWord <> "#END_MAIN"
            strEncrypted = m_StreamReaderIn.ReadLine()
            ' The map file uses its own key, separate from the one used for the config file. Each
            ' line is decrypted only for matching; unchanged lines are copied in their encrypted
            ' form.
            strWord = DeCrypt(strEncrypted, "skywalker")

            ' For layer Parcels the marker is #LAY_Parcels_JNFLFLD. The line after it holds the
            ' join-field value.
            If strWord = "#LAY_" & strLayerName & "_JNFLFLD" Then
                ' The marker line is copied as read, and the new value is written after it.
                m_StreamWriterOut.Write(strEncrypted)
                m_StreamWriterOut.WriteLine()
                strEncrypted = Crypt(newJoinField, "skywalker")
                m_StreamWriterOut.Write(strEncrypted)
                m_StreamWriterOut.WriteLine()
                ' Reads and drops the old value line so it is not copied. This line is never
                ' decrypted, so it is never tested against #END_MAIN.
                strEncrypted = m_StreamReaderIn.ReadLine
            Else
                m_StreamWriterOut.Write(strEncrypted)
                m_StreamWriterOut.WriteLine()
            End If
            lngTotalLines = lngTotalLines + 1

            ' The counter caps the loop at 500000 copied marker or ordinary lines. If that many
            ' lines pass without #END_MAIN, the loop ends after a message, and the partial copy
            ' still replaces the original below.
            If lngTotalLines > 500000 Then
                MsgBox("500000 line limit reached")
                Exit Do
            End If
        Loop

        ' Both files must be closed before the delete and move, because open handles would block
        ' them.
        m_StreamReaderIn.Close()
        m_StreamWriterOut.Close()

        ' File.Move fails when the destination exists, so tmp1 is removed first and tmp2 takes its
        ' name.
        File.Delete(strMapFile)
        File.Move(strMapFileTemp, strMapFile)

        ' Records that the working map file now differs from what was loaded.
        m_isChanges = True

        Me.Cursor = Nothing
    End Sub

    ''' <summary>
    ''' Opens the symbols form modelessly with references to the calling form and this form. Show
    ''' returns at once, so this handler has no m_isInit guard and does no further work.
    ''' </summary>
    Private Sub btnAddSymbol_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddSymbol.Click
        Dim formSymbols As New frmSymbols(callingForm, Me)
        formSymbols.Show()

    End Sub
End Class
