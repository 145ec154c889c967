' Event handlers of a map configuration form that edit encrypted .gis map files by streaming them
' line by line into a second file. Each line is passed through DeCrypt and compared with a header
' marker; on a match the header is copied, a freshly Crypt-ed value is written after it, and the
' old following line is read and dropped. Copying stops at the decoded "#END_MAIN" line or after
' 500000 lines, and then the copy replaces the original. The data-directory handler edits the
' saved map under g_ProjectPath, rescans the new folder and refreshes callingForm. The join and
' hyperlink handlers edit the working copy "_tmp1.gis" under g_TempPath and set m_isChanges.
' Option Compare Text makes = comparisons between strings, including the marker tests,
' case-insensitive.
Option Compare Text

Imports System.IO
Imports ADODB

Partial Public Class frmMapConfig2
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Points the current map's shapefiles at a new folder. Each layer in lstLayerOrder is checked
    ''' first, and the map file is left untouched unless every layer's .shp exists in the chosen
    ''' folder. After that check the map is rewritten, g_DataPath and the file list are rebuilt, and
    ''' .html templates are created for tables that lack one.
    ''' </summary>
    Private Sub btnChangeDir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChangeDir.Click

        Dim OpenFolderDialog As New FolderBrowserDialog
        OpenFolderDialog.ShowNewFolderButton = False
        OpenFolderDialog.Description = "This will change the path to all of the shapefiles in the current map. Each shapefile must be exist in the new directory or the new settings will not be applied."
        Dim result As DialogResult = OpenFolderDialog.ShowDialog() ' Show the dialog.
        If result = DialogResult.OK Then 'Test result.
            Dim newPath As String
            newPath = OpenFolderDialog.SelectedPath.ToString()

            Dim i As Integer
            For i = 0 To lstLayerOrder.Items.Count - 1
                Dim lyr As String
                lyr = lstLayerOrder.Items.Item(i)
                Dim sDataPath As String
                ' readGis returns the layer's data line from the saved map, and stripping "DATA "
                ' leaves the file's base name. For example, "DATA roads" becomes "roads" and is
                ' checked as newPath & "\roads.shp".
                sDataPath = callingForm.readGis(g_ProjectPath & callingForm.comboOpenMap.SelectedItem & ".gis", "#LAY_" & lyr & "_DATA")
                sDataPath = sDataPath.Replace("DATA ", "")
                If Not File.Exists(newPath & "\" & sDataPath & ".shp") Then
                    MsgBox("A layer was not found in new directory." & vbNewLine & "Please copy it to the new directory or remove it from the current map and try again." & vbNewLine & vbNewLine & "Layer Name: " & lyr & vbNewLine & "File Name: " & sDataPath)
                    Exit Sub
                End If
            Next

            ' A choice equal to the program's own Data folder is stored as the relative "..\Data",
            ' which is resolved again below against the user or startup folder. Under Option
            ' Compare Text this comparison ignores case.
            If newPath = Application.StartupPath & "\Data" Then newPath = "..\Data"

            Dim fName As String
            Dim tmpfName As String
            fName = g_ProjectPath & callingForm.comboOpenMap.SelectedItem & ".gis"
            tmpfName = g_ProjectPath & callingForm.comboOpenMap.SelectedItem & "_tmp.gis"


            If Not File.Exists(fName) Then
                MsgBox(fName & " not found")
                Me.Cursor = Nothing
                Exit Sub
            Else
                ' The old scratch file is removed because File.OpenWrite does not truncate, so
                ' leftover bytes from a longer earlier file would otherwise remain at its end.
                If File.Exists(tmpfName) Then
                    File.Delete(tmpfName)
                End If

                Dim tFile As FileStream, oFile As FileStream
                tFile = File.OpenRead(fName)
                oFile = File.OpenWrite(tmpfName)

                Dim tReader As StreamReader = New StreamReader(tFile)
                Dim oReader As StreamWriter = New StreamWriter(oFile)
                Dim temp As String
                Dim Fline As String
                Dim lcount As Long
                lcount = 0
                ' temp starts as Nothing, which does not equal "#END_MAIN", so the loop runs at
                ' least once. The #END_MAIN line itself is copied before the test ends the loop,
                ' and nothing after it reaches the new file.
                Do Until temp = "#END_MAIN"
                    Fline = tReader.ReadLine
                    temp = DeCrypt(Fline, "skywalker")
                    ' For example, a decoded "#BEGIN_DATAPATH" followed by "SHAPEPATH '..\Data'"
                    ' comes out as the same header followed by "SHAPEPATH 'D:\Maps'" when D:\Maps
                    ' was chosen. The new path is wrapped in single quotes.
                    If temp = "#BEGIN_DATAPATH" Then
                        oReader.Write(Fline)
                        oReader.WriteLine()
                        Fline = Crypt("SHAPEPATH '" & newPath & "'", "skywalker")
                        oReader.Write(Fline)
                        oReader.WriteLine()
                        ' The old path line is consumed here without being written or decoded, so
                        ' the loop test still sees the header's decoded text.
                        Fline = tReader.ReadLine
                    Else
                        oReader.Write(Fline)
                        oReader.WriteLine()
                    End If
                    ' The counter bounds the copy at 500000 lines. Reaching it shows a message and
                    ' leaves the loop, and the steps after the loop still run.
                    lcount = lcount + 1
                    If lcount > 500000 Then
                        MsgBox("500000 line limit reached")
                        Exit Do
                    End If
                Loop
                tReader.Close()
                oReader.Close()
                ' The old file is deleted first because File.Move will not overwrite an existing
                ' target.
                File.Delete(fName) 'delete old map file
                File.Move(tmpfName, fName) 'rename new map file
            End If

            ' "..\Data" resolves to the Data folder under the user's application data path when
            ' g_UseUserDir is positive, and under the startup folder otherwise. Any other choice
            ' is used as is, and g_DataPath always ends in "\" so file names can be appended
            ' directly.
            If newPath = "..\Data" Then
                If g_UseUserDir > 0 Then
                    g_DataPath = Application.UserAppDataPath & "\Data\"
                Else
                    g_DataPath = Application.StartupPath & "\Data\"
                End If
            Else
                g_DataPath = newPath & "\"
            End If
            txtCurDataDir.Text = g_DataPath

            lstShapefiles.Items.Clear()
            Dim dbfFilesArray As String()
            ' Shapefiles are listed without folder or extension; with g_DataPath "C:\App\Data\",
            ' "C:\App\Data\roads.shp" becomes "roads". Replace with vbTextCompare removes the
            ' folder regardless of case, and names containing a space are skipped.
            dbfFilesArray = Directory.GetFiles(g_DataPath, "*.shp")
            Dim i64 As Int64
            Dim shpFiles As String
            For i64 = 0 To dbfFilesArray.GetLength(0) - 1
                shpFiles = Replace(dbfFilesArray(i64), g_DataPath, "", 1, , vbTextCompare)
                shpFiles = Replace(shpFiles, ".shp", "", 1, , vbTextCompare)
                If InStr(shpFiles, " ", vbTextCompare) < 1 Then
                    lstShapefiles.Items.Add(shpFiles)
                End If
            Next

            Dim aryRasters() As String
            Dim rasterFile As String
            ' Rasters are found by each extension in g_RasterTypes and, unlike shapefiles, keep
            ' their extension in the list. Names with spaces are skipped here too, and i is reused
            ' from the layer check above.
            For i = 0 To g_RasterTypes.GetLength(0) - 1
                rasterFile = g_RasterTypes(i)
                aryRasters = Directory.GetFiles(g_DataPath, "*." & rasterFile)
                Dim j64 As Int64
                For j64 = 0 To aryRasters.GetLength(0) - 1
                    Dim iRaster As String = Replace(aryRasters(j64), g_DataPath, "", 1, , vbTextCompare)
                    If InStr(iRaster, " ", vbTextCompare) < 1 Then
                        lstShapefiles.Items.Add(iRaster)
                    End If
                Next
            Next

            ' Each table is copied to g_TempPath under this one fixed name before it is opened, so
            ' the query always names the same file. The copy is deleted before each use and again
            ' after the loop.
            Dim DBFtemp As String = "kjei422i.dbf"

            If File.Exists(g_TempPath & DBFtemp) Then File.Delete(g_TempPath & DBFtemp)

            Dim i3 As Int64
            Dim dbfFiles As String()
            dbfFiles = Directory.GetFiles(g_DataPath, "*.dbf")
            For i3 = 0 To dbfFiles.GetLength(0) - 1
                Dim iDBF As String
                iDBF = Replace(dbfFiles(i3), g_DataPath, "", 1, , vbTextCompare)
                iDBF = Replace(iDBF, ".dbf", "", 1, , vbTextCompare)
                If InStr(iDBF, " ", vbTextCompare) < 1 Then
                    ' A template is made only for tables that have no .html of the same base name
                    ' beside them, so existing templates are never overwritten.
                    If Not File.Exists(g_DataPath & iDBF & ".html") Then
                        If File.Exists(g_TempPath & DBFtemp) Then File.Delete(g_TempPath & DBFtemp)
                        File.Copy(g_DataPath & iDBF & ".dbf", g_TempPath & DBFtemp)

                        Dim jDataAdapter As Odbc.OdbcDataAdapter = New Odbc.OdbcDataAdapter()
                        Dim jDataSet As DataSet = New DataSet()
                        Dim tableDir As String = g_TempPath
                        Dim connStr As String = "Provider=MSDASQL/SQLServer ODBC;Driver={Microsoft Visual FoxPro Driver};SourceType=DBF;SourceDB=" & _
                                                tableDir & ";InternetTimeout=300000;Transact Updates=False"

                        Dim selectCommand As String = "SELECT * FROM " & DBFtemp


                        Dim adoCn As New Connection
                        Dim rst As New Recordset
                        ' With dBASE IV extended properties, the Jet OLE DB provider treats the
                        ' folder as the database and each .dbf in it as a table. The recordset is
                        ' forward-only and read-only, since only field names are read.
                        adoCn.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & g_TempPath & ";Extended Properties=DBASE IV")
                        rst.Open(selectCommand, adoCn, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)

                        ' The template holds a line with a single space, then a "DATA FILE:" line
                        ' with the table name, then one line per column pairing its name with a
                        ' bracketed placeholder. For example, a column POP gives "POP: [POP]".
                        Dim tableFile As FileStream = File.OpenWrite(g_DataPath & iDBF & ".html")
                        Dim tableWriter As New StreamWriter(tableFile)
                        tableWriter.Write(" ")
                        tableWriter.WriteLine()
                        tableWriter.Write("DATA FILE: " & iDBF)
                        tableWriter.WriteLine()

                        Dim fieldName As String
                        Dim iField As Integer
                        For iField = 0 To rst.Fields.Count - 1
                            fieldName = rst.Fields(iField).Name
                            tableWriter.Write(fieldName & ": " & "[" & fieldName & "]")
                            tableWriter.WriteLine()
                        Next

                        jDataSet.Dispose()
                        jDataAdapter.Dispose()
                        jDataSet = Nothing
                        jDataAdapter = Nothing
                        rst.Close()
                        adoCn.Close()
                        adoCn = Nothing
                        rst = Nothing


                        tableWriter.Close()
                    End If
                End If
            Next
            If File.Exists(g_TempPath & DBFtemp) Then File.Delete(g_TempPath & DBFtemp)

            ' Clearing and then restoring the selection makes callingForm's map combo change
            ' selection even when m_Map was already selected, before BuildTempFiles runs.
            callingForm.comboOpenMap.SelectedItem = Nothing
            callingForm.comboOpenMap.SelectedItem = m_Map
            BuildTempFiles()
        End If
        Me.Cursor = Nothing

    End Sub

    ''' <summary>
    ''' Records an external table to join to the layer chosen in comboLayers. The table's path is
    ''' written after the layer's "#LAY_&lt;layer&gt;_JNFL" header in the working map copy, and the
    ''' table's column names fill comboTableJoinField.
    ''' </summary>
    Private Sub btnOpenTable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpenTable.Click
        ' Any runtime error from here on, such as an unreadable file or a failed table open, jumps
        ' to err_handle, which shows one generic message and resets the cursor.
        On Error GoTo err_handle
        If m_isInit Then Exit Sub

        OpenFileDialog2.Title = "Join layer to external table"
        OpenFileDialog2.Filter = "DBASE IV (*.dbf)|*.dbf"

        If OpenFileDialog2.ShowDialog = Windows.Forms.DialogResult.OK Then
            Me.Cursor = Cursors.WaitCursor
            txtJoinTable.Text = ""
            comboTableJoinField.Items.Clear()

            Dim sTableType As String
            Dim sNewfName As String
            sNewfName = OpenFileDialog2.FileName
            ' String.EndsWith is case-sensitive even under Option Compare Text, so each test
            ' asks for a case-insensitive comparison.
            If sNewfName.EndsWith("csv", StringComparison.OrdinalIgnoreCase) Then sTableType = "csv"
            ' The type comes from the file's ending, and the last matching test wins. A name
            ' matching none leaves sTableType unset, so the path is still saved but no join fields
            ' are listed.
            If sNewfName.EndsWith("txt", StringComparison.OrdinalIgnoreCase) Then sTableType = "txt"
            If sNewfName.EndsWith("dbf", StringComparison.OrdinalIgnoreCase) Then sTableType = "dbf"

            Dim finfo As FileInfo
            Dim sNewDir As String
            Dim sNewFullName As String
            Dim sNewBaseName As String
            Dim sNewName As String
            finfo = New FileInfo(sNewfName)
            sNewDir = finfo.Directory.ToString
            sNewFullName = finfo.Name
            sNewBaseName = finfo.Name.Replace(finfo.Extension, "")


            ' Tables under the program's Data\Tables folder are stored relative, so
            ' "C:\App\Data\Tables\pop.dbf" becomes "..\Data\Tables\pop.dbf". StartsWith here
            ' compares case-sensitively, so the folder's case must match.
            If sNewfName.StartsWith(Path.Combine(Application.StartupPath, "Data", "Tables") & Path.DirectorySeparatorChar) Then
                sNewfName = sNewfName.Replace(Path.Combine(Application.StartupPath, "Data", "Tables") & Path.DirectorySeparatorChar, "..\Data\Tables\")
            End If

            ' Values after a header are stored with a leading "#", the same form the join-field
            ' and hyperlink handlers write.
            sNewName = "#" & sNewfName
            m_strCurExtent = GIS.IG88_Extent

            Dim sLayer As String
            sLayer = comboLayers.SelectedItem

            Dim tFileName As String, oFileName As String
            ' Join settings go to the working copy "_tmp1.gis" under g_TempPath, not to the saved
            ' map, and "_tmp2.gis" is the scratch output that replaces it.
            tFileName = g_TempPath & callingForm.comboOpenMap.SelectedItem & "_tmp1.gis"
            oFileName = g_TempPath & callingForm.comboOpenMap.SelectedItem & "_tmp2.gis"
            If Not File.Exists(tFileName) Then
                MsgBox(tFileName & " not found")
                Me.Cursor = Nothing
                Exit Sub
            Else

                If File.Exists(oFileName) Then File.Delete(oFileName)

                Dim tFile As FileStream, oFile As FileStream
                tFile = File.OpenRead(tFileName)
                oFile = File.OpenWrite(oFileName)


                Dim tReader As StreamReader = New StreamReader(tFile)
                Dim oReader As StreamWriter = New StreamWriter(oFile)
                Dim temp As String
                Dim Fline As String
                Dim lcount As Long
                lcount = 0
                Do Until temp = "#END_MAIN"
                    Fline = tReader.ReadLine
                    temp = DeCrypt(Fline, "skywalker")
                    ' With layer "parcels" this matches "#LAY_parcels_JNFL", and the line after it
                    ' becomes "#" plus the table path. Because = compares whole strings, this
                    ' header never matches the "_JNFLD" header written by comboLyrJoin.
                    If temp = "#LAY_" & sLayer & "_JNFL" Then
                        oReader.Write(Fline)
                        oReader.WriteLine()
                        Fline = Crypt(sNewName, "skywalker")
                        oReader.Write(Fline)
                        oReader.WriteLine()
                        Fline = tReader.ReadLine
                    Else
                        oReader.Write(Fline)
                        oReader.WriteLine()
                    End If
                    lcount = lcount + 1
                    If lcount > 500000 Then
                        MsgBox("500000 line limit reached")
                        Exit Do
                    End If
                Loop
                tReader.Close()
                oReader.Close()
                File.Delete(tFileName) 'delete old map file
                File.Move(oFileName, tFileName) 'rename new map file
                Me.Cursor = Nothing
            End If

            txtJoinTable.Text = sNewfName
            Dim firstline As String
            Select Case sTableType
                Case "csv"
                    Dim iFile As FileStream
                    Dim iReader As StreamReader
                    iFile = File.OpenRead(sNewfName)
                    iReader = New StreamReader(iFile)
                    ' Only the first line is read, and it is taken as the header row of column
                    ' names.
                    firstline = iReader.ReadLine()
                    iReader.Close()

                    Dim field As String
                    comboTableJoinField.Items.Clear()
                    Dim tempLine As String
                    tempLine = firstline
                    ' The header is split on commas with no quote handling, so "ID,NAME,POP" adds
                    ' ID and NAME inside the loop and POP afterwards. An empty file leaves
                    ' firstline Nothing, and the resulting error goes to err_handle.
                    While tempLine.IndexOf(",") > -1
                        field = tempLine.Substring(0, tempLine.IndexOf(","))
                        tempLine = tempLine.Substring(tempLine.IndexOf(",") + 1, tempLine.Length - tempLine.IndexOf(",") - 1)
                        comboTableJoinField.Items.Add(field)
                    End While
                    comboTableJoinField.Items.Add(tempLine)
                Case "txt"
                    Dim iFile As FileStream
                    Dim iReader As StreamReader
                    iFile = File.OpenRead(sNewfName)
                    iReader = New StreamReader(iFile)
                    firstline = iReader.ReadLine()
                    iReader.Close()

                    Dim field As String
                    comboTableJoinField.Items.Clear()
                    Dim tempLine As String
                    tempLine = firstline
                    ' The same split is done on tab characters.
                    While tempLine.IndexOf(vbTab) > -1
                        field = tempLine.Substring(0, tempLine.IndexOf(vbTab))
                        tempLine = tempLine.Substring(tempLine.IndexOf(vbTab) + 1, tempLine.Length - tempLine.IndexOf(vbTab) - 1)
                        comboTableJoinField.Items.Add(field)
                    End While
                    comboTableJoinField.Items.Add(tempLine)

                Case "dbf"
                    Dim connStr As String = "Provider=MSDASQL/SQLServer ODBC;Driver={Microsoft Visual FoxPro Driver};SourceType=DBF;SourceDB=" & sNewDir & _
                         ";InternetTimeout=300000;Transact Updates=False"
                    ' The base name becomes the bracketed table name, with any "]" removed so it
                    ' cannot close the bracket early. The file's folder serves as the Data Source.
                    Dim selectCommand As String = "SELECT * FROM [" & sNewBaseName.Replace("]", "") & "]"

                    Dim adoCn As New Connection
                    Dim rst As New Recordset
                    adoCn.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & sNewDir & ";Extended Properties=DBASE IV")
                    OpenReadOnlyOrClose(rst, selectCommand, adoCn)

                    comboTableJoinField.Items.Clear()
                    Dim iField As Integer
                    For iField = 0 To rst.Fields.Count - 1
                        comboTableJoinField.Items.Add(rst.Fields(iField).Name.ToString)
                    Next

                    rst.Close()
                    adoCn.Close()
            End Select

            ' Set once the working copy was rewritten, whether or not the layer's header was found
            ' in it.
            m_isChanges = True
        End If

        Exit Sub
err_handle:
        MsgBox("There was a problem accessing the table")
        Me.Cursor = Nothing
    End Sub

    ''' <summary>
    ''' Stores the layer field used for a join, written after "#LAY_&lt;layer&gt;_JNFLD" in the
    ''' working copy. Choosing "NONE" disables the table controls, but "#NONE" is still written.
    ''' </summary>
    Private Sub comboLyrJoin_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comboLyrJoin.SelectedIndexChanged
        If m_isInit Then Exit Sub
        If comboLyrJoin.SelectedItem = "NONE" Then
            txtJoinTable.Enabled = False
            btnOpenTable.Enabled = False
            comboTableJoinField.Enabled = False
        Else
            txtJoinTable.Enabled = True
            btnOpenTable.Enabled = True
            comboTableJoinField.Enabled = True
        End If

        ' The chosen field is stored with a leading "#"; for example, field PID gives "#PID".
        Dim tFileName As String, oFileName As String, LyrReadBack As String
        LyrReadBack = "#" & comboLyrJoin.SelectedItem
        Me.Cursor = Cursors.WaitCursor
        m_strCurExtent = GIS.IG88_Extent

        Dim layerfield As String
        layerfield = comboLayers.SelectedItem

        tFileName = g_TempPath & callingForm.comboOpenMap.SelectedItem & "_tmp1.gis"
        oFileName = g_TempPath & callingForm.comboOpenMap.SelectedItem & "_tmp2.gis"

        If Not File.Exists(tFileName) Then
            MsgBox(tFileName & " not found")
            Me.Cursor = Nothing
            Exit Sub
        Else
            If File.Exists(oFileName) Then
                File.Delete(oFileName)
            End If
            Dim tFile As FileStream, oFile As FileStream
            tFile = File.OpenRead(tFileName)
            oFile = File.OpenWrite(oFileName)
            Dim tReader As StreamReader = New StreamReader(tFile)
            Dim oReader As StreamWriter = New StreamWriter(oFile)
            Dim temp As String
            Dim Fline As String
            Dim lcount As Long
            lcount = 0
            ' The same header-and-replace copy as the other handlers, matched here on this layer's
            ' "_JNFLD" header.
            Do Until temp = "#END_MAIN"
                Fline = tReader.ReadLine
                temp = DeCrypt(Fline, "skywalker")
                ' With layer "parcels" and field PID selected, the line after "#LAY_parcels_JNFLD"
                ' becomes "#PID".
                If temp = "#LAY_" & layerfield & "_JNFLD" Then
                    oReader.Write(Fline)
                    oReader.WriteLine()
                    Fline = Crypt(LyrReadBack, "skywalker")
                    oReader.Write(Fline)
                    oReader.WriteLine()
                    Fline = tReader.ReadLine
                Else
                    oReader.Write(Fline)
                    oReader.WriteLine()
                End If
                lcount = lcount + 1
                If lcount > 500000 Then
                    MsgBox("500000 line limit reached")
                    Exit Do
                    'avoid infinite loop caused by oddly formatted #LAY_JNFLD lines
                End If
            Loop
            tReader.Close()
            oReader.Close()
            File.Delete(tFileName) 'delete old map file
            File.Move(oFileName, tFileName) 'rename new map file
            m_isChanges = True
            Me.Cursor = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Sets the layer's hyperlink field in the working copy and points the Hyperlink tool at that
    ''' layer and field.
    ''' </summary>
    Private Sub comboLyrHyp_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comboLyrHyp.SelectedIndexChanged
        If m_isInit Then Exit Sub
        Dim tFileName As String, oFileName As String, LyrReadBack As String
        LyrReadBack = "#" & comboLyrHyp.SelectedItem
        Me.Cursor = Cursors.WaitCursor
        m_strCurExtent = GIS.IG88_Extent

        Dim layerfield As String
        layerfield = comboLayers.SelectedItem


        tFileName = g_TempPath & callingForm.comboOpenMap.SelectedItem & "_tmp1.gis"
        oFileName = g_TempPath & callingForm.comboOpenMap.SelectedItem & "_tmp2.gis"
        If Not File.Exists(tFileName) Then
            MsgBox(tFileName & " not found")
            Me.Cursor = Nothing
            Exit Sub
        Else
            If File.Exists(oFileName) Then
                File.Delete(oFileName)
            End If

            Dim tFile As FileStream, oFile As FileStream
            tFile = File.OpenRead(tFileName)
            oFile = File.OpenWrite(oFileName)


            Dim tReader As StreamReader = New StreamReader(tFile)
            Dim oReader As StreamWriter = New StreamWriter(oFile)
            Dim temp As String
            Dim Fline As String
            Dim lcount As Long
            lcount = 0
            Do Until temp = "#END_MAIN"
                Fline = tReader.ReadLine
                temp = DeCrypt(Fline, "skywalker")

                ' Only the line after this layer's HYPFLD header is replaced, and the Hyperlink
                ' tool's layer and field (#BROW_HYP_LAY/_FLD) become this layer and field; all
                ' other lines are copied unchanged.
                If temp = "#LAY_" & layerfield & "_HYPFLD" Or temp = "#BROW_HYP_FLD" Or temp = "#BROW_HYP_LAY" Then
                    oReader.Write(Fline)
                    oReader.WriteLine()
                    Fline = Crypt(LyrReadBack, "skywalker")
                    ' With layer "parcels" and field URL, the lines after "#LAY_parcels_HYPFLD"
                    ' and "#BROW_HYP_FLD" become "#URL", and the line after "#BROW_HYP_LAY"
                    ' becomes "#parcels".
                    If temp = "#BROW_HYP_LAY" Then Fline = Crypt("#" & layerfield, "skywalker")
                    oReader.Write(Fline)
                    oReader.WriteLine()
                    Fline = tReader.ReadLine

                Else
                    oReader.Write(Fline)
                    oReader.WriteLine()
                End If
                ' This copy is bounded at 500000 lines, like the other rewrites.
                lcount = lcount + 1
                If lcount > 500000 Then
                    MsgBox("500000 line limit reached")
                    Exit Do
                End If
            Loop
            tReader.Close()
            oReader.Close()
            File.Delete(tFileName) 'delete old map file
            File.Move(oFileName, tFileName) 'rename new map file
            m_isChanges = True
            Me.Cursor = Nothing
        End If
    End Sub


End Class
