' Stores choices made on a map configuration dialog in the project's encrypted .gis file, and
' fills field lists from the tables the user picks. Each handler that saves a choice first returns
' if m_isInit is set. It then copies the map's .gis file line by line to a _tmp.gis sibling,
' decrypting each line with DeCrypt to look for one marker. The line after that marker is swapped
' for a freshly encrypted value. The copy then replaces the original, and callingForm.comboOpenMap
' is set to Nothing and back to m_Map. Option Compare Text makes the = and <> string tests here
' case-insensitive, including the marker matches.
Option Compare Text
#Region "Imports statements"
Imports System.IO
Imports System.Data
Imports System.Data.Odbc
Imports System.Drawing.Drawing2D
Imports System.Data.SqlClient
Imports ADODB
#End Region

Partial Public Class frmMapConfig2
    Inherits System.Windows.Forms.Form

#Region "Local vars"
#End Region

#Region " Controls Declaration"
#End Region

    Private Sub radSingle_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radSingle.CheckedChanged
        'update the field
        If m_isInit Then Exit Sub
        ' CheckedChanged also fires when this radio button is unchecked. In that case the handler
        ' does nothing, and the other radio button's handler does the work.
        If radSingle.Checked = True Then
            C_comboAddressField.Enabled = False
            C_txtLZ2.Enabled = False
            Button8.Enabled = False
            C_txtLZlabel2.Enabled = False
            C_lbl_5.Enabled = False
            ' Both zoom text boxes are emptied, so no value left over from the other mode stays on
            ' screen.
            C_txtLZ.Text = ""
            C_txtLZ2.Text = ""

            ' Single mode shows only Label1 on the calling form and hides the address and street
            ' lists that the two-step zoom uses.
            callingForm.Label1.Visible = True
            callingForm.lblZoomL.Visible = False
            callingForm.lblZoomAddress.Visible = False
            callingForm.lstAddress.Visible = False
            callingForm.lstStreet.Visible = False

            callingForm.Label1.Text = "Zoom To"
            callingForm.lblZoomL.Text = "Select"
            callingForm.lblZoomAddress.Text = "Zoom To"

            ' m_strLeftZoomType keeps the mode as the literal "SINGLE", and the double-mode
            ' handler sets it to "MULTI".
            m_strLeftZoomType = "SINGLE"

            Me.Cursor = Cursors.WaitCursor
            Dim strIn, strOut As String


            ' The map file is the project path plus the name selected on the calling form. For
            ' example, map "Town" gives Town.gis and Town_tmp.gis in g_ProjectPath.
            strIn = g_ProjectPath & callingForm.comboOpenMap.SelectedItem & ".gis"
            strOut = g_ProjectPath & callingForm.comboOpenMap.SelectedItem & "_tmp.gis"

            If Not File.Exists(strIn) Then
                MsgBox(strIn & " not found")
                Me.Cursor = Nothing
                Exit Sub
            End If

            ' File.OpenWrite does not truncate an existing file, so a leftover temp file is
            ' deleted first. Otherwise its trailing bytes could survive in the new copy.
            If File.Exists(strOut) Then
                File.Delete(strOut)
            End If

            Dim fStreamIn As FileStream = File.OpenRead(strIn)
            Dim fStreamOut As FileStream = File.OpenWrite(strOut)
            Dim srIn As New StreamReader(fStreamIn)
            Dim srOut As New StreamWriter(fStreamOut)
            Dim strCode As String
            Dim strLine As String
            Dim iCount As Long

            ' strCode starts as Nothing, which VB treats as "" here, so the loop runs at least
            ' once. The loop stops after copying the "#END_MAIN" line, so the rewritten file ends
            ' at that marker.
            While strCode <> "#END_MAIN"
                strLine = srIn.ReadLine()
                strCode = DeCrypt(strLine, "skywalker")
                ' When the marker is found, the marker line is copied unchanged and the encrypted
                ' "#SINGLE" is written as the new value. Then the next input line, the old value,
                ' is read and dropped. For example, marker, "#MULTI", "#X" becomes marker,
                ' "#SINGLE", "#X".
                If strCode = "#BROW_LZTP_LAY" Then
                    srOut.Write(strLine)
                    srOut.WriteLine()
                    strLine = Crypt("#SINGLE", "skywalker")
                    srOut.Write(strLine)
                    srOut.WriteLine()
                    strLine = srIn.ReadLine
                Else
                    srOut.Write(strLine)
                    srOut.WriteLine()
                End If
                iCount = iCount + 1
                ' This caps the loop at 500000 lines. If the cap is hit, the message appears and
                ' the partial copy is still swapped in below.
                If iCount > 500000 Then
                    MsgBox("500000 line limit reached")
                    Exit While
                End If
            End While

            ' Both streams are closed before the files are deleted or moved, because open handles
            ' would block those calls.
            srIn.Close()
            srOut.Close()

            ' The original is deleted before the move, because File.Move fails when the target
            ' exists.
            File.Delete(strIn)
            File.Move(strOut, strIn)

            ' Setting the selection to Nothing and then back to m_Map changes the combo's
            ' selection twice, even though the map name is the same.
            callingForm.comboOpenMap.SelectedItem = Nothing
            callingForm.comboOpenMap.SelectedItem = m_Map
            Me.Cursor = Nothing
        End If
    End Sub

    Private Sub radDouble_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radDouble.CheckedChanged
        'update the field
        If m_isInit Then Exit Sub
        ' This mirrors the single-mode handler. It enables the second zoom field controls, shows
        ' the address and street lists on the calling form, and stores "#MULTI" after the
        ' "#BROW_LZTP_LAY" marker.
        If radDouble.Checked = True Then
            C_comboAddressField.Enabled = True
            C_txtLZ2.Enabled = True
            Button8.Enabled = True
            C_txtLZlabel2.Enabled = True
            C_lbl_5.Enabled = True

            callingForm.Label1.Visible = False
            callingForm.lblZoomL.Visible = True
            callingForm.lblZoomAddress.Visible = True
            callingForm.lstAddress.Visible = True
            callingForm.lstStreet.Visible = True

            callingForm.Label1.Text = "Zoom To"
            callingForm.lblZoomL.Text = "Select"
            callingForm.lblZoomAddress.Text = "Zoom To"

            C_txtLZ.Text = ""
            C_txtLZ2.Text = ""

            m_strLeftZoomType = "MULTI"

            Me.Cursor = Cursors.WaitCursor
            Dim strIn, strOut As String

            strIn = g_ProjectPath & callingForm.comboOpenMap.SelectedItem & ".gis"
            strOut = g_ProjectPath & callingForm.comboOpenMap.SelectedItem & "_tmp.gis"

            If Not File.Exists(strIn) Then
                MsgBox(strIn & " not found")
                Me.Cursor = Nothing
                Exit Sub
            End If

            If File.Exists(strOut) Then
                File.Delete(strOut)
            End If

            Dim fStreamIn As FileStream = File.OpenRead(strIn)
            Dim fStreamOut As FileStream = File.OpenWrite(strOut)
            Dim srIn As New StreamReader(fStreamIn)
            Dim srOut As New StreamWriter(fStreamOut)
            Dim strCode As String
            Dim strLine As String
            Dim iCount As Long

            ' This is the same copy loop as in single mode. The line after "#BROW_LZTP_LAY" is
            ' replaced and everything else is copied as read, up to "#END_MAIN".
            While strCode <> "#END_MAIN"
                strLine = srIn.ReadLine()
                strCode = DeCrypt(strLine, "skywalker")
                If strCode = "#BROW_LZTP_LAY" Then
                    srOut.Write(strLine)
                    srOut.WriteLine()
                    strLine = Crypt("#MULTI", "skywalker")
                    srOut.Write(strLine)
                    srOut.WriteLine()
                    strLine = srIn.ReadLine
                Else
                    srOut.Write(strLine)
                    srOut.WriteLine()
                End If
                iCount = iCount + 1
                If iCount > 500000 Then
                    MsgBox("500000 line limit reached")
                    Exit While
                End If
            End While

            srIn.Close()
            srOut.Close()

            ' The temporary copy takes the original's name only after both streams are closed.
            File.Delete(strIn)
            File.Move(strOut, strIn)

            callingForm.comboOpenMap.SelectedItem = Nothing
            callingForm.comboOpenMap.SelectedItem = m_Map
            Me.Cursor = Nothing
        End If
    End Sub

    Private Sub btnOpenTable2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOpenTable2.Click
        'open file, get fields and set properties
        On Error GoTo L0
        If m_isInit Then Exit Sub
        OpenFileDialog2.Title = "Join layer to external table"
        OpenFileDialog2.Filter = "Comma Seperated Values (*.csv)|*.csv|Tab Delimited (*.txt)|*.txt|DBASE IV (*.dbf)|*.dbf"
        If OpenFileDialog2.ShowDialog() = DialogResult.OK Then
            Me.Cursor = Cursors.WaitCursor
            txtJoinTable2.Text = ""
            comboTableJoinField2.Items.Clear()
            ' The tests below give "csv", "txt" or "dbf" only when the path ends with one of those
            ' letter groups. Any other name leaves strFileExt Nothing.
            Dim strFullPath As String = (OpenFileDialog2.FileName)
            Dim strFileExt As String
            ' String.EndsWith ignores Option Compare, so each test asks for a case-insensitive
            ' comparison. A name ending in "CSV" is treated as csv, and the field list is
            ' filled.
            If strFullPath.EndsWith("csv", StringComparison.OrdinalIgnoreCase) Then
                strFileExt = "csv"
            End If
            If strFullPath.EndsWith("txt", StringComparison.OrdinalIgnoreCase) Then
                strFileExt = "txt"
            End If
            If strFullPath.EndsWith("dbf", StringComparison.OrdinalIgnoreCase) Then
                strFileExt = "dbf"
            End If

            ' strTablePath is the folder and strTableName the file name. strTableNameLine is the
            ' name with its extension removed, for example "roads.dbf" becomes "roads" for the dbf
            ' query.
            Dim strTablePath, strTableName, strTableNameLine As String
            Dim fiFilePath As New FileInfo(strFullPath)
            strTablePath = fiFilePath.Directory.ToString()
            strTableName = fiFilePath.Name
            strTableNameLine = fiFilePath.Name.Replace(fiFilePath.Extension, Nothing)
            ' The full path, prefixed with "#", is the value stored in the .gis file for this
            ' layer's join table.
            Dim strLine As String = "#" & strFullPath
            ' The current extent is saved before the rewrite, so GoBackToExtent can return the
            ' view to it after the map is reselected.
            m_strCurExtent = GIS.IG88_Extent

            'now write to the main file
            Dim strIn, strOut, strCurLayer, strTemp As String
            strCurLayer = comboLayers.SelectedItem
            strIn = g_ProjectPath & callingForm.comboOpenMap.SelectedItem & ".gis"
            strOut = g_ProjectPath & callingForm.comboOpenMap.SelectedItem & "_tmp.gis"
            If Not File.Exists(strIn) Then
                MsgBox(strIn & " not found")
                Me.Cursor = Nothing
                Exit Sub
            End If
            If File.Exists(strOut) Then
                File.Delete(strOut)
            End If
            Dim fsIn As FileStream = File.OpenRead(strIn)
            Dim fsOut As FileStream = File.OpenWrite(strOut)
            Dim sr As New IO.StreamReader(fsIn)
            Dim sw As New IO.StreamWriter(fsOut)
            Dim strCod As String
            Dim iCount As Long
            While strCod <> "#END_MAIN"
                strTemp = sr.ReadLine
                strCod = DeCrypt(strTemp, "skywalker")
                ' The marker is built from the layer chosen in comboLayers. For example, layer
                ' ROADS gives "#LAY_ROADS_JNFL2", and the line after it becomes the encrypted
                ' path.
                If strCod = "#LAY_" & strCurLayer & "_JNFL2" Then
                    sw.Write(strTemp)
                    sw.WriteLine()
                    strTemp = Crypt(strLine, "skywalker")
                    sw.Write(strTemp)
                    sw.WriteLine()
                    strTemp = sr.ReadLine
                Else
                    sw.Write(strTemp)
                    sw.WriteLine()
                End If
                iCount = iCount + 1
                If iCount > 500000 Then
                    MsgBox("500000 line limit reached")
                    Exit While
                End If
            End While
            sr.Close()
            sw.Close()
            File.Delete(strIn)
            File.Move(strOut, strIn)
            callingForm.comboOpenMap.SelectedItem = Nothing
            callingForm.comboOpenMap.SelectedItem = m_Map
            ' The extent is restored only after the map has been reselected on the calling form.
            GoBackToExtent(m_strCurExtent)
            Me.Cursor = Nothing
            ' The text box shows the path only after the .gis file has been rewritten. If an error
            ' occurs before this line, the box stays empty because it was cleared above.
            txtJoinTable2.Text = strFullPath

            'now populate the combo
            Select Case strFileExt

                Case "csv"
                    Dim fsIn2 As FileStream
                    Dim srIn2 As StreamReader
                    Dim strTest, strHead1, strDbName As String
                    fsIn2 = File.OpenRead(strFullPath)
                    srIn2 = New StreamReader(fsIn2)
                    ' Only the first line is read, because it is taken as the header of field
                    ' names.
                    strHead1 = srIn2.ReadLine()
                    srIn2.Close()
                    comboTableJoinField2.Items.Clear()
                    strTest = strHead1
                    ' The header is cut at each comma in turn, and the text after the last comma
                    ' is added once the loop ends. For example, "ID,NAME,ZIP" gives ID, NAME and
                    ' ZIP. A header with no comma gives one item, the whole line.
                    While strTest.IndexOf(",") > -1
                        strDbName = strTest.Substring(0, strTest.IndexOf(","))
                        strTest = strTest.Substring(strTest.IndexOf(",") + 1, _
                            strTest.Length - (strTest.IndexOf(",") + 1))
                        comboTableJoinField2.Items.Add(strDbName)
                    End While
                    comboTableJoinField2.Items.Add(strTest)

                Case "txt"
                    Dim fsIn2 As FileStream
                    Dim srIn2 As StreamReader
                    Dim strTest, strHead2, strDbName As String
                    fsIn2 = File.OpenRead(strFullPath)
                    srIn2 = New StreamReader(fsIn2)
                    strHead2 = srIn2.ReadLine()
                    srIn2.Close()
                    comboTableJoinField2.Items.Clear()
                    strTest = strHead2
                    ' This works like the csv case but splits on tab characters. For example,
                    ' "ID<tab>NAME" gives ID and NAME.
                    While strTest.IndexOf(vbTab) > -1
                        strDbName = strTest.Substring(0, strTest.IndexOf(vbTab))
                        strTest = strTest.Substring(strTest.IndexOf(vbTab) + 1, _
                            strTest.Length - (strTest.IndexOf(vbTab) + 1))
                        comboTableJoinField2.Items.Add(strDbName)
                    End While
                    comboTableJoinField2.Items.Add(strTest)

                Case "dbf"
                    Dim dataConnectString As String
                    Dim dataConn As ADODB.Connection
                    Dim dataRS As ADODB.Recordset
                    Dim strSQL As String
                    Dim f As Integer
                    dataConnectString = "Provider=MSDASQL/SQLServer ODBC;Driver={Microsoft Visual FoxPro Driver};SourceType=DBF;SourceDB=" & strTablePath & ";InternetTimeout=300000;Transact Updates=False"
                    strSQL = "SELECT * FROM " & strTableNameLine
                    dataConn = New ADODB.ConnectionClass()
                    dataRS = New ADODB.RecordsetClass()
                    ' The Jet provider opens the folder as a dBASE IV source, so the SQL above
                    ' names the table by its file name without extension.
                    dataConn.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strTablePath & ";Extended Properties=DBASE IV")
                    ' If the open fails, the helper closes the connection and rethrows, so control
                    ' reaches L0.
                    OpenReadOnlyOrClose(dataRS, strSQL, dataConn)
                    comboTableJoinField2.Items.Clear()
                    ' Field names come from the recordset's Fields collection, so no rows have to
                    ' be read.
                    For f = 0 To dataRS.Fields.Count - 1
                        comboTableJoinField2.Items.Add(dataRS.Fields.Item(f).Name.ToString)
                    Next f
                    dataRS.Close()
                    dataConn.Close()

            End Select
        End If
        ' This Exit Sub keeps the normal path from falling through into the L0 error block.
        Exit Sub

L0:
        MsgBox("There was a problem accessing the table")
        Me.Cursor = Nothing

    End Sub

    Private Sub ComboLyrJoin2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboLyrJoin2.SelectedIndexChanged
        'update the field
        If m_isInit Then Exit Sub

        ' Choosing "NONE" disables the join table controls. The value "#NONE" is still written to
        ' the .gis file below.
        If ComboLyrJoin2.SelectedItem = "NONE" Then
            txtJoinTable2.Enabled = False
            btnOpenTable2.Enabled = False
            comboTableJoinField2.Enabled = False
        Else
            txtJoinTable2.Enabled = True
            btnOpenTable2.Enabled = True
            comboTableJoinField2.Enabled = True
        End If

        ' The chosen item, prefixed with "#", becomes the stored value. If nothing is selected,
        ' only "#" is stored.
        Dim strLine As String = "#" & ComboLyrJoin2.SelectedItem
        Me.Cursor = Cursors.WaitCursor
        m_strCurExtent = GIS.IG88_Extent

        'now write to the main file
        Dim strIn, strOut, strCurLayer, strTemp As String
        strCurLayer = comboLayers.SelectedItem
        strIn = g_ProjectPath & callingForm.comboOpenMap.SelectedItem & ".gis"
        strOut = g_ProjectPath & callingForm.comboOpenMap.SelectedItem & "_tmp.gis"
        If Not File.Exists(strIn) Then
            MsgBox(strIn & " not found")
            Me.Cursor = Nothing
            Exit Sub
        End If
        If File.Exists(strOut) Then
            File.Delete(strOut)
        End If
        Dim fsIn As FileStream = File.OpenRead(strIn)
        Dim fsOut As FileStream = File.OpenWrite(strOut)
        Dim sr As New IO.StreamReader(fsIn)
        Dim sw As New IO.StreamWriter(fsOut)
        Dim strCod As String
        Dim iCount As Long
        While strCod <> "#END_MAIN"
            strTemp = sr.ReadLine
            strCod = DeCrypt(strTemp, "skywalker")
            ' The marker is "_JNFLD2", which is different from the "_JNFL2" marker used for the
            ' table path. Each layer can therefore keep its own join layer value, found by the
            ' layer name from comboLayers.
            If strCod = "#LAY_" & strCurLayer & "_JNFLD2" Then
                sw.Write(strTemp)
                sw.WriteLine()
                strTemp = Crypt(strLine, "skywalker")
                sw.Write(strTemp)
                sw.WriteLine()
                strTemp = sr.ReadLine
            Else
                sw.Write(strTemp)
                sw.WriteLine()
            End If
            iCount = iCount + 1
            If iCount > 500000 Then
                MsgBox("500000 line limit reached")
                Exit While
            End If
        End While
        sr.Close()
        sw.Close()
        File.Delete(strIn)
        File.Move(strOut, strIn)
        callingForm.comboOpenMap.SelectedItem = Nothing
        callingForm.comboOpenMap.SelectedItem = m_Map
        ' As in the other join handlers, the extent saved before the rewrite is restored after the
        ' map is reselected.
        GoBackToExtent(m_strCurExtent)
        Me.Cursor = Nothing

    End Sub

    Private Sub comboTableJoinField2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comboTableJoinField2.SelectedIndexChanged
        'update the field
        If m_isInit Then Exit Sub
        ' The field chosen from the join table's header, prefixed with "#", is what gets stored.
        Dim strLine As String = "#" & comboTableJoinField2.SelectedItem
        Me.Cursor = Cursors.WaitCursor
        m_strCurExtent = GIS.IG88_Extent

        'now write to the main file
        Dim strIn, strOut, strCurLayer, strTemp As String
        strCurLayer = comboLayers.SelectedItem
        strIn = g_ProjectPath & callingForm.comboOpenMap.SelectedItem & ".gis"
        strOut = g_ProjectPath & callingForm.comboOpenMap.SelectedItem & "_tmp.gis"
        If Not File.Exists(strIn) Then
            MsgBox(strIn & " not found")
            Me.Cursor = Nothing
            Exit Sub
        End If
        If File.Exists(strOut) Then
            File.Delete(strOut)
        End If
        Dim fsIn As FileStream = File.OpenRead(strIn)
        Dim fsOut As FileStream = File.OpenWrite(strOut)
        Dim sr As New IO.StreamReader(fsIn)
        Dim sw As New IO.StreamWriter(fsOut)
        Dim strCod As String
        Dim iCount As Long
        While strCod <> "#END_MAIN"
            strTemp = sr.ReadLine
            strCod = DeCrypt(strTemp, "skywalker")
            ' "_JNFLFLD2" is the third per-layer join marker. Only the line after it is replaced.
            If strCod = "#LAY_" & strCurLayer & "_JNFLFLD2" Then
                sw.Write(strTemp)
                sw.WriteLine()
                strTemp = Crypt(strLine, "skywalker")
                sw.Write(strTemp)
                sw.WriteLine()
                strTemp = sr.ReadLine
            Else
                sw.Write(strTemp)
                sw.WriteLine()
            End If
            iCount = iCount + 1
            If iCount > 500000 Then
                MsgBox("500000 line limit reached")
                Exit While
            End If
        End While
        sr.Close()
        sw.Close()
        File.Delete(strIn)
        File.Move(strOut, strIn)
        callingForm.comboOpenMap.SelectedItem = Nothing
        callingForm.comboOpenMap.SelectedItem = m_Map
        GoBackToExtent(m_strCurExtent)
        Me.Cursor = Nothing

    End Sub

    Private Sub C_comboRZlayer2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C_comboRZlayer2.SelectedIndexChanged
        'update the field
        If m_isInit Then Exit Sub
        Me.Cursor = Cursors.WaitCursor
        ' The old field list and text are cleared before loading, so a failed load leaves them
        ' empty.
        C_comboRZfield2.Items.Clear()
        C_txtRZ.Text = ""
        Dim dataAdaptor As OdbcDataAdapter = New OdbcDataAdapter()
        Dim dataSet As DataSet = New DataSet()
        ' From here on, errors are skipped and execution continues with the next statement. A
        ' failed query therefore leaves C_comboRZfield2 partly or fully empty, with no message.
        On Error Resume Next
        If C_comboRZlayer2.SelectedItem <> "NONE" Then
            Dim strFileName As String
            Dim strPath As String
            Dim i As Integer
            Dim dataConnectString As String
            Dim strSQL As String
            ' readGis is asked for the value stored after this layer's "_DATA" marker in the open
            ' map's .gis file.
            strFileName = callingForm.readGis(g_ProjectPath & callingForm.comboOpenMap.SelectedItem & ".gis", "#LAY_" & C_comboRZlayer2.SelectedItem & "_DATA")
            ' The "DATA " prefix is removed to leave the table name. For example, "DATA parcels"
            ' becomes "parcels", and the query becomes select * from parcels.dbf.
            strFileName = strFileName.Replace("DATA ", "")
            strPath = g_DataPath
            ' Tables are read from g_DataPath through the Visual FoxPro ODBC driver. Fill loads
            ' the whole result set just to get its column captions.
            dataConnectString = "Provider=MSDASQL/SQLServer ODBC;Driver={Microsoft Visual FoxPro Driver};SourceType=DBF;SourceDB=" & strPath & ";InternetTimeout=300000;Transact Updates=False"
            strSQL = "select * from " & strFileName & ".dbf"
            dataAdaptor = New OdbcDataAdapter(strSQL, dataConnectString)
            dataAdaptor.Fill(dataSet)
            For i = 0 To dataSet.Tables(0).Columns.Count - 1
                ' Captions are upper-cased, so the list shows field names in capitals whatever
                ' their case in the dbf.
                C_comboRZfield2.Items.Add(UCase(dataSet.Tables(0).Columns(i).Caption.ToString()))
            Next i
            C_comboRZfield2.Enabled = True
            dataAdaptor.Dispose()
            dataSet.Dispose()
        Else
            Dim strIn, strOut As String


            ' Choosing "NONE" stores "#NONE" after the "#BROW_RZ_LAY" marker, using the same
            ' copy-and-replace steps as the other handlers.
            strIn = g_ProjectPath & callingForm.comboOpenMap.SelectedItem & ".gis"
            strOut = g_ProjectPath & callingForm.comboOpenMap.SelectedItem & "_tmp.gis"

            If Not File.Exists(strIn) Then
                MsgBox(strIn & " not found")
                Me.Cursor = Nothing
                Exit Sub
            End If

            If File.Exists(strOut) Then
                File.Delete(strOut)
            End If

            Dim fStreamIn As FileStream = File.OpenRead(strIn)
            Dim fStreamOut As FileStream = File.OpenWrite(strOut)
            Dim srIn As New StreamReader(fStreamIn)
            Dim srOut As New StreamWriter(fStreamOut)
            Dim strCode As String
            Dim strLine As String
            Dim iCount As Long

            While strCode <> "#END_MAIN"
                strLine = srIn.ReadLine()
                strCode = DeCrypt(strLine, "skywalker")
                If strCode = "#BROW_RZ_LAY" Then
                    srOut.Write(strLine)
                    srOut.WriteLine()
                    strLine = Crypt("#NONE", "skywalker")
                    srOut.Write(strLine)
                    srOut.WriteLine()
                    strLine = srIn.ReadLine
                Else
                    srOut.Write(strLine)
                    srOut.WriteLine()
                End If
                iCount = iCount + 1
                If iCount > 500000 Then
                    MsgBox("500000 line limit reached")
                    Exit While
                End If
            End While

            srIn.Close()
            srOut.Close()

            File.Delete(strIn)
            File.Move(strOut, strIn)

            callingForm.comboOpenMap.SelectedItem = Nothing
            callingForm.comboOpenMap.SelectedItem = m_Map

            ' Bindings and the data source are cleared before Items.Clear, because a ListBox does
            ' not allow its Items collection to be changed while DataSource is set.
            callingForm.lstZoom2.DataBindings.Clear()
            callingForm.lstZoom2.DataSource = Nothing
            callingForm.lstZoom2.Items.Clear()
            callingForm.lstZoom2.Refresh()
            C_comboRZfield2.Items.Clear()
            C_comboRZfield2.Enabled = False

        End If
        ' Because errors are skipped, this reset still runs after a failed query. The early Exit
        ' Sub above resets the cursor itself.
        Me.Cursor = Nothing
    End Sub

    ''' <summary>
    ''' Opens rs forward-only and read-only on conn. If the open fails, conn is closed before the
    ''' error goes on to the caller's handler.
    ''' </summary>
    Private Sub OpenReadOnlyOrClose(ByVal rs As ADODB.Recordset, ByVal strSQL As String, ByVal conn As ADODB.Connection)
        Try
            ' Forward-only, read-only access is enough here, because the caller only reads the
            ' field names.
            rs.Open(strSQL, conn, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
        Catch
            conn.Close()
            Throw
        End Try
    End Sub

    Private Sub C_comboRZfield2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C_comboRZfield2.SelectedIndexChanged
        ' After the init check the handler does nothing, so choosing a field here writes nothing
        ' to the .gis file.
        If m_isInit Then Exit Sub

    End Sub

End Class
