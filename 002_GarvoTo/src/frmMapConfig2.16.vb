Option Compare Text

Partial Public Class frmMapConfig2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reacts to a new RZ layer choice. For a real layer, it lists that layer's table columns in
    ''' C_comboRZfield. For NONE, it rewrites the open map's .gis file so the entry after the
    ''' #BROW_RZ_LAY marker becomes #NONE, then makes the calling form reload the map.
    ''' </summary>
    Private Sub C_comboRZlayer_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles C_comboRZlayer.SelectedIndexChanged
        ' While m_isInit is set the handler does nothing, so filling the combo in code does not
        ' trigger table reads or file rewrites.
        If m_isInit Then
            Return
        End If

        Dim tableFile As String

        ' The wait cursor is reset on every exit path: the NONE branch's early return, the normal
        ' end and the error label.
        Cursor = Cursors.WaitCursor
        ' The field list and text are cleared before either branch runs, so columns of the
        ' previous layer never remain visible.
        C_comboRZfield.Items.Clear()
        C_txtRZ.Text = ""
        Dim da As New Odbc.OdbcDataAdapter
        Dim ds As New DataSet
        ' From here on, any runtime error (ODBC, missing table, file access) jumps to
        ' RZLayerError. That label restores the cursor and shows the error text instead of
        ' throwing.
        On Error GoTo RZLayerError
        Dim i As Integer
        ' Option Compare Text makes this test case-insensitive, so "none" or "None" also take the
        ' reset branch.
        If Not C_comboRZlayer.SelectedItem = "NONE" Then
            ' readGis returns the value stored under "#LAY_<layer>_DATA" in the map's .gis file.
            ' Replace strips every "DATA " in it, so "DATA PARCELS" becomes the table name
            ' "PARCELS".
            tableFile = callingForm.readGis(g_ProjectPath & callingForm.comboOpenMap.SelectedItem & ".gis", "#LAY_" & C_comboRZlayer.SelectedItem & "_DATA")
            tableFile = tableFile.Replace("DATA ", "")
            Dim xPath As String = g_DataPath
            Dim ConnectionString As String

            ' With SourceType=DBF, the Visual FoxPro ODBC driver treats the g_DataPath folder as
            ' the database and each .dbf file in it as a table.
            ConnectionString = "Provider=MSDASQL/SQLServer ODBC;Driver={Microsoft Visual FoxPro Driver};SourceType=DBF;SourceDB=" & xPath & ";InternetTimeout=300000;Transact Updates=False"
            Dim SQLcmd As String
            ' The table name read from the .gis file is concatenated directly into the query text.
            SQLcmd = "select * from " & tableFile & ".dbf"
            da = New Odbc.OdbcDataAdapter(SQLcmd, ConnectionString)
            ' Fill loads the whole table, but only the column captions are used below.
            da.Fill(ds)
            For i = 0 To ds.Tables(0).Columns.Count - 1
                ' Captions are upper-cased, so columns "name" and "addr" show as NAME and ADDR.
                C_comboRZfield.Items.Add(UCase(ds.Tables(0).Columns(i).Caption.ToString))
            Next i
            C_comboRZfield.Enabled = True
            da.Dispose()
            ds.Dispose()
            ' if selected NONE for layer then reset the layer entry in gis file
        Else
            ' The rewrite goes to a _tmp.gis copy first, and the original is replaced only after
            ' the copy is complete.
            Dim filename As String = g_ProjectPath & callingForm.comboOpenMap.SelectedItem & ".gis"
            Dim filename2 As String = g_ProjectPath & callingForm.comboOpenMap.SelectedItem & "_tmp.gis"
            If Not System.IO.File.Exists(filename) Then
                MsgBox(filename & " not found")
                Cursor = Nothing
                Return
            End If
            ' OpenWrite does not truncate an existing file, so a stale, longer temp file must be
            ' deleted first or its tail would survive.
            If System.IO.File.Exists(filename2) Then
                System.IO.File.Delete(filename2)
            End If
            Dim inFile As IO.FileStream = System.IO.File.OpenRead(filename)
            Dim outFile As IO.FileStream = System.IO.File.OpenWrite(filename2)
            Dim inReader As New IO.StreamReader(inFile)
            Dim outWriter As New IO.StreamWriter(outFile)
            Dim inData, outData As String
            Dim i2 As Long
            ' inData starts as Nothing, so the loop runs at least once. Only lines up to and
            ' including #END_MAIN (matched case-insensitively) are copied to the new file.
            Do Until inData = "#END_MAIN"
                outData = inReader.ReadLine
                ' Each line is decrypted only to test it. The encrypted text in outData is what
                ' gets written, so untouched lines are copied unchanged.
                inData = DeCrypt(outData, "skywalker")
                ' At the marker, the marker line is kept and an encrypted #NONE line is written
                ' after it. The next input line, the old layer name, is read and discarded.
                If inData = "#BROW_RZ_LAY" Then
                    'write RZ layer just found  to new .gis
                    outWriter.Write(outData)
                    outWriter.WriteLine()
                    ' Encrypting with the same key used by DeCrypt lets later reads of the .gis
                    ' file recover #NONE.
                    outData = Crypt("#NONE", "skywalker")
                    outWriter.Write(outData)
                    outWriter.WriteLine()
                    'skip RZ layer name to new
                    outData = inReader.ReadLine
                Else
                    'write to new AS IS
                    outWriter.Write(outData)
                    outWriter.WriteLine()
                End If
                ' i2 counts loop passes. If #END_MAIN never appears, the loop exits once i2
                ' reaches 500001, after a message.
                i2 = i2 + 1
                If i2 > 500000 Then
                    MsgBox("500000 line limit reached")
                    Exit Do
                End If
            Loop
            ' Closing the writer flushes its buffer before the file swap. Otherwise the moved file
            ' could be incomplete.
            inReader.Close()
            outWriter.Close()
            ' The original is deleted before Move, because File.Move fails when the target already
            ' exists.
            System.IO.File.Delete(filename)
            System.IO.File.Move(filename2, filename)
            ' Clearing the selection and then restoring m_Map changes the selected index twice,
            ' which makes the calling form's combo raise its change handling and reload the map
            ' from the rewritten file.
            callingForm.comboOpenMap.SelectedItem = Nothing
            callingForm.comboOpenMap.SelectedItem = m_Map
            ' The data source must be detached before Items.Clear, because a bound ListBox does
            ' not allow its Items to be changed directly.
            callingForm.lstZoom2.DataBindings.Clear()
            callingForm.lstZoom2.DataSource = Nothing
            callingForm.lstZoom2.Items.Clear()
            callingForm.lstZoom2.Refresh()
            ' With no RZ layer there are no fields to pick, so the field combo is emptied and
            ' disabled.
            C_comboRZfield.Items.Clear()
            C_comboRZfield.Enabled = False
        End If
        Cursor = Nothing
        ' Exit Sub keeps the normal path from falling through into the error handler below.
        Exit Sub
RZLayerError:
        Cursor = Nothing
        MsgBox(Err.Description)

    End Sub

    ''' <summary>
    ''' Apart from the init guard, selecting a field has no effect in this handler.
    ''' </summary>
    Private Sub C_comboRZfield_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles C_comboRZfield.SelectedIndexChanged
        If m_isInit Then
            Return
        End If
    End Sub

    ''' <summary>
    ''' CheckedChanged fires both when the radio gains its check and when it loses it. When it loses
    ''' it, the handler only returns. When checked, it enables only the full-screen picker.
    ''' </summary>
    Private Sub C_radioFULL_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles C_radioFULL.CheckedChanged
        If m_isInit Then
            Return
        End If
        If C_radioFULL.Checked = True Then
            C_comboFullScreenSelect.Enabled = True
            C_comboTiledSelect.Enabled = False
            C_btnColor.Enabled = False
        Else
            Return
        End If
        ' Nothing is applied or saved until a full-screen picture has been chosen.
        If Not C_comboFullScreenSelect.SelectedItem = Nothing Then
            Cursor = Cursors.WaitCursor
            Dim filestream As IO.FileStream
            Dim streamwriter As IO.StreamWriter

            ' These fields hold the current background choice. They are written into the config
            ' file below.
            m_strBackgroundDir = g_BackgroundPath & "Full\"
            m_strBackgroundType = "full"
            m_strBackground = C_comboFullScreenSelect.SelectedItem
            ' The image is scaled to the calling form's current size. The original is disposed
            ' because Image.FromFile keeps the file locked until then. The new Bitmap holds its
            ' own pixel copy.
            Dim loadedImage As Image = Image.FromFile(m_strBackgroundDir & m_strBackground)
            Dim resizedimage2 As New Bitmap(loadedImage, callingForm.Width, callingForm.Height)
            loadedImage.Dispose()
            callingForm.BackgroundImage = resizedimage2
            ' The config file is deleted first because OpenWrite would not truncate it, and a
            ' shorter new content would leave old lines behind.
            If System.IO.File.Exists(g_ConfigPath) Then
                System.IO.File.Delete(g_ConfigPath)
            End If
            filestream = System.IO.File.OpenWrite(g_ConfigPath)
            streamwriter = New System.IO.StreamWriter(filestream)

            ' No labels are written, so each encrypted value is known only by its line position.
            ' The tiled handler writes the same sequence, and any added or moved value must be
            ' changed identically in both.
            streamwriter.Write(Crypt("C:\", "CONFIG_KEY"))
            streamwriter.WriteLine()
            streamwriter.Write(Crypt("Program Files\Synelia\MunicipalGIS", "CONFIG_KEY"))
            streamwriter.WriteLine()
            streamwriter.Write(Crypt("..", "CONFIG_KEY"))
            streamwriter.WriteLine()
            streamwriter.Write(Crypt("\Maps\", "CONFIG_KEY"))
            streamwriter.WriteLine()
            streamwriter.Write(Crypt("\Data\", "CONFIG_KEY"))
            streamwriter.WriteLine()
            ' The three background values come from the fields set just above, so the file records
            ' the choice being applied now.
            streamwriter.Write(Crypt(m_strBackgroundDir, "CONFIG_KEY"))
            streamwriter.WriteLine()
            streamwriter.Write(Crypt(m_strBackground, "CONFIG_KEY"))
            streamwriter.WriteLine()
            streamwriter.Write(Crypt(m_strBackgroundType, "CONFIG_KEY"))
            streamwriter.WriteLine()
            streamwriter.Write(Crypt(m_strBackgroundColor, "CONFIG_KEY"))
            streamwriter.WriteLine()
            ' The remaining member and g_ values are written as currently held, so settings made
            ' elsewhere on the form are preserved in the rewrite.
            streamwriter.Write(Crypt(m_strDefaultMap, "CONFIG_KEY"))
            streamwriter.WriteLine()
            streamwriter.Write(Crypt(m_strBrowserTitle, "CONFIG_KEY"))
            streamwriter.WriteLine()
            streamwriter.Write(Crypt(m_strStreetZoomLayerName, "CONFIG_KEY"))
            streamwriter.WriteLine()
            streamwriter.Write(Crypt(m_strStreetZoomStreetFieldName, "CONFIG_KEY"))
            streamwriter.WriteLine()
            streamwriter.Write(Crypt(m_strStreetZoomAddressFieldName, "CONFIG_KEY"))
            streamwriter.WriteLine()
            streamwriter.Write(Crypt(m_strZoomLayerName, "CONFIG_KEY"))
            streamwriter.WriteLine()
            streamwriter.Write(Crypt(m_strZoomFieldName, "CONFIG_KEY"))
            streamwriter.WriteLine()
            ' Fixed path fragments are rewritten on every save alongside the variable settings.
            streamwriter.Write(Crypt("\Utilities\bin\engine.exe", "CONFIG_KEY"))
            streamwriter.WriteLine()
            streamwriter.Write(Crypt("\Temp\", "CONFIG_KEY"))
            streamwriter.WriteLine()
            streamwriter.Write(Crypt("\Logo\", "CONFIG_KEY"))
            streamwriter.WriteLine()
            streamwriter.Write(Crypt(m_strTextColor, "CONFIG_KEY"))
            streamwriter.WriteLine()
            streamwriter.Write(Crypt(m_strListBoxColor, "CONFIG_KEY"))
            streamwriter.WriteLine()
            streamwriter.Write(Crypt(m_strListBoxText, "CONFIG_KEY"))
            streamwriter.WriteLine()
            streamwriter.Write(Crypt(m_strBlockConfigure, "CONFIG_KEY"))
            streamwriter.WriteLine()
            streamwriter.Write(Crypt(m_strPasswordProtect, "CONFIG_KEY"))
            streamwriter.WriteLine()
            streamwriter.Write(Crypt(m_strPassword, "CONFIG_KEY"))
            streamwriter.WriteLine()
            streamwriter.Write(Crypt(m_strDisplayText1, "CONFIG_KEY"))
            streamwriter.WriteLine()
            streamwriter.Write(Crypt(m_strDisplayText2, "CONFIG_KEY"))
            streamwriter.WriteLine()
            streamwriter.Write(Crypt(m_strDisplayText3, "CONFIG_KEY"))
            streamwriter.WriteLine()
            streamwriter.Write(Crypt(m_strHyperlinkLayer, "CONFIG_KEY"))
            streamwriter.WriteLine()
            streamwriter.Write(Crypt(m_strHyperlinkField, "CONFIG_KEY"))
            streamwriter.WriteLine()
            ' The g_PMB_ globals are written as they stand; this handler does not change them.
            streamwriter.Write(Crypt(g_PMB_strKioskMode, "CONFIG_KEY"))
            streamwriter.WriteLine()
            streamwriter.Write(Crypt(g_PMB_strAllowPrinting, "CONFIG_KEY"))
            streamwriter.WriteLine()
            streamwriter.Write(Crypt(g_PMB_strHideOpenMap, "CONFIG_KEY"))
            streamwriter.WriteLine()
            streamwriter.Write(Crypt(g_PMB_strHideExport, "CONFIG_KEY"))
            streamwriter.WriteLine()
            streamwriter.Write(Crypt(g_PMB_strHidePlugins, "CONFIG_KEY"))
            streamwriter.WriteLine()
            streamwriter.Write(Crypt(g_PMB_strShutdownOnClose, "CONFIG_KEY"))
            streamwriter.WriteLine()
            streamwriter.Write(Crypt(g_PMB_strPrintPrice, "CONFIG_KEY"))
            streamwriter.WriteLine()
            streamwriter.Write(Crypt(g_PMB_strPrintMessage, "CONFIG_KEY"))
            streamwriter.WriteLine()
            streamwriter.Write(Crypt(g_strNetworkMapDir, "CONFIG_KEY"))
            streamwriter.WriteLine()
            streamwriter.Write(Crypt(g_PMB_strPrintInfo, "CONFIG_KEY"))
            streamwriter.WriteLine()
            ' Close flushes the writer and closes the underlying stream, so the file is complete
            ' before the cursor is restored.
            streamwriter.Close()
            Cursor = Nothing

        End If
    End Sub

    ''' <summary>
    ''' Saves a tiled background choice in the same way. Unlike the full-screen handler, it has no
    ''' return when the radio is unchecked, so the save below runs on either transition whenever a
    ''' tiled picture is selected.
    ''' </summary>
    Private Sub C_radioTILED_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles C_radioTILED.CheckedChanged
        If m_isInit Then
            Return
        End If
        If C_radioTILED.Checked = True Then
            C_comboFullScreenSelect.Enabled = False
            C_comboTiledSelect.Enabled = True
            C_btnColor.Enabled = False
        End If
        If Not C_comboTiledSelect.SelectedItem = Nothing Then
            Cursor = Cursors.WaitCursor
            Dim filestream As IO.FileStream
            Dim streamwriter As IO.StreamWriter

            ' Tiled pictures are read from the Tile subfolder and recorded with type "tiled".
            m_strBackgroundDir = g_BackgroundPath & "Tile\"
            m_strBackgroundType = "tiled"
            m_strBackground = C_comboTiledSelect.SelectedItem

            ' The picture is used at its native size, because a tiled background repeats it rather
            ' than stretching it.
            callingForm.BackgroundImage = Image.FromFile(m_strBackgroundDir & m_strBackground)
            'dont resize
            If System.IO.File.Exists(g_ConfigPath) Then
                ' As in the full-screen handler, the old file is deleted so OpenWrite starts from
                ' an empty file.
                System.IO.File.Delete(g_ConfigPath)
            End If
            filestream = System.IO.File.OpenWrite(g_ConfigPath)
            streamwriter = New System.IO.StreamWriter(filestream)

            ' This line order must stay identical to the full-screen handler's. Only the
            ' background folder, picture and type values differ.
            streamwriter.Write(Crypt("C:\", "CONFIG_KEY"))
            streamwriter.WriteLine()
            streamwriter.Write(Crypt("Program Files\Synelia\MunicipalGIS", "CONFIG_KEY"))
            streamwriter.WriteLine()
            streamwriter.Write(Crypt("..", "CONFIG_KEY"))
            streamwriter.WriteLine()
            streamwriter.Write(Crypt("\Maps\", "CONFIG_KEY"))
            streamwriter.WriteLine()
            streamwriter.Write(Crypt("\Data\", "CONFIG_KEY"))
            streamwriter.WriteLine()
            streamwriter.Write(Crypt(m_strBackgroundDir, "CONFIG_KEY"))
            streamwriter.WriteLine()
            streamwriter.Write(Crypt(m_strBackground, "CONFIG_KEY"))
            streamwriter.WriteLine()
            streamwriter.Write(Crypt(m_strBackgroundType, "CONFIG_KEY"))
            streamwriter.WriteLine()
            streamwriter.Write(Crypt(m_strBackgroundColor, "CONFIG_KEY"))
            streamwriter.WriteLine()
            streamwriter.Write(Crypt(m_strDefaultMap, "CONFIG_KEY"))
            streamwriter.WriteLine()
            streamwriter.Write(Crypt(m_strBrowserTitle, "CONFIG_KEY"))
            streamwriter.WriteLine()
            streamwriter.Write(Crypt(m_strStreetZoomLayerName, "CONFIG_KEY"))
            streamwriter.WriteLine()
            streamwriter.Write(Crypt(m_strStreetZoomStreetFieldName, "CONFIG_KEY"))
            streamwriter.WriteLine()
            streamwriter.Write(Crypt(m_strStreetZoomAddressFieldName, "CONFIG_KEY"))
            streamwriter.WriteLine()
            streamwriter.Write(Crypt(m_strZoomLayerName, "CONFIG_KEY"))
            streamwriter.WriteLine()
            streamwriter.Write(Crypt(m_strZoomFieldName, "CONFIG_KEY"))
            streamwriter.WriteLine()
            streamwriter.Write(Crypt("\Utilities\bin\engine.exe", "CONFIG_KEY"))
            streamwriter.WriteLine()
            streamwriter.Write(Crypt("\Temp\", "CONFIG_KEY"))
            streamwriter.WriteLine()
            streamwriter.Write(Crypt("\Logo\", "CONFIG_KEY"))
            streamwriter.WriteLine()
            streamwriter.Write(Crypt(m_strTextColor, "CONFIG_KEY"))
            streamwriter.WriteLine()
            streamwriter.Write(Crypt(m_strListBoxColor, "CONFIG_KEY"))
            streamwriter.WriteLine()
            streamwriter.Write(Crypt(m_strListBoxText, "CONFIG_KEY"))
            streamwriter.WriteLine()
            streamwriter.Write(Crypt(m_strBlockConfigure, "CONFIG_KEY"))
            streamwriter.WriteLine()
            streamwriter.Write(Crypt(m_strPasswordProtect, "CONFIG_KEY"))
            streamwriter.WriteLine()
            streamwriter.Write(Crypt(m_strPassword, "CONFIG_KEY"))
            streamwriter.WriteLine()
            streamwriter.Write(Crypt(m_strDisplayText1, "CONFIG_KEY"))
            streamwriter.WriteLine()
            streamwriter.Write(Crypt(m_strDisplayText2, "CONFIG_KEY"))
            streamwriter.WriteLine()
            streamwriter.Write(Crypt(m_strDisplayText3, "CONFIG_KEY"))
            streamwriter.WriteLine()
            streamwriter.Write(Crypt(m_strHyperlinkLayer, "CONFIG_KEY"))
            streamwriter.WriteLine()
            streamwriter.Write(Crypt(m_strHyperlinkField, "CONFIG_KEY"))
            streamwriter.WriteLine()
            streamwriter.Write(Crypt(g_PMB_strKioskMode, "CONFIG_KEY"))
            streamwriter.WriteLine()
            streamwriter.Write(Crypt(g_PMB_strAllowPrinting, "CONFIG_KEY"))
            streamwriter.WriteLine()
            streamwriter.Write(Crypt(g_PMB_strHideOpenMap, "CONFIG_KEY"))
            streamwriter.WriteLine()
            streamwriter.Write(Crypt(g_PMB_strHideExport, "CONFIG_KEY"))
            streamwriter.WriteLine()
            streamwriter.Write(Crypt(g_PMB_strHidePlugins, "CONFIG_KEY"))
            streamwriter.WriteLine()
            streamwriter.Write(Crypt(g_PMB_strShutdownOnClose, "CONFIG_KEY"))
            streamwriter.WriteLine()
            streamwriter.Write(Crypt(g_PMB_strPrintPrice, "CONFIG_KEY"))
            streamwriter.WriteLine()
            streamwriter.Write(Crypt(g_PMB_strPrintMessage, "CONFIG_KEY"))
            streamwriter.WriteLine()
            streamwriter.Write(Crypt(g_strNetworkMapDir, "CONFIG_KEY"))
            streamwriter.WriteLine()
            streamwriter.Write(Crypt(g_PMB_strPrintInfo, "CONFIG_KEY"))
            streamwriter.WriteLine()
            ' Closing flushes the buffered lines to disk.
            streamwriter.Close()

            Cursor = Nothing

        End If
    End Sub

    ''' <summary>
    ''' Choosing a solid colour only enables the colour button. Nothing is saved here, and the file
    ''' is written by whatever the button triggers.
    ''' </summary>
    Private Sub C_radioCOLOR_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles C_radioCOLOR.CheckedChanged
        If m_isInit Then
            Return
        End If
        If C_radioCOLOR.Checked = True Then
            C_comboFullScreenSelect.Enabled = False
            C_comboTiledSelect.Enabled = False
            C_btnColor.Enabled = True
        End If
    End Sub

End Class
