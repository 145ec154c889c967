' Manages the map form's parcel selection: removing highlighted features from it, clearing the
' selection or the buffer, redrawing the map, and exporting the selected features' attributes to a
' tab-delimited Labels.txt before opening a chosen label document. The selection is held in five
' parallel g_REAL_SELECTION_* arrays that must stay index-aligned. RemoveFromSelection drops one
' index from every array, and ClearSelection resets each of them to a one-element array. A map
' redraw briefly switches the GIS to browse mode at zoom "0", centred on PB1, calls loadMap, and
' then restores the saved mode and zoom. Option Compare Text makes the file's "=" string
' comparisons case-insensitive, which affects checks such as the "NONE" join test and the
' column-caption matches.
Option Compare Text

Imports System.IO
Imports ADODB

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

    ''' <summary>
    ''' Removes the currently highlighted features (g_SELECTION_IDs) from the selection list boxes
    ''' and from the parallel selection arrays, then clears the highlight and redraws. A Nothing
    ''' array, or a first element below 1, counts as nothing highlighted.
    ''' </summary>
    Private Sub btnRemoveFromSelection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveFromSelection.Click
        If g_SELECTION_IDs Is Nothing Then
            MsgBox("No parcels highlighted")
            Exit Sub
        Else
            If g_SELECTION_IDs(0) < 1 Then
                MsgBox("No parcels highlighted")
                Exit Sub
            End If
        End If

        ' The cursor is saved here so it can be restored at the end, after RemoveFromSelection and
        ' RedrawMap have changed it along the way.
        Dim orgCursor As Cursor = Me.Cursor
        Me.Cursor = Cursors.WaitCursor

        PB1.Refresh()

        Dim i As Integer
        ' Repeats the RedrawMap sequence before the lists change: it saves mode and zoom, reloads
        ' in browse mode at the PB1 centre, and then restores both values.
        Dim z As String = GIS.IG88_Mode
        Dim j As String = GIS.IG88_Zoom
        GIS.IG88_Mode = "browse"
        ' The centre is sent as "x+y". A 800x600 box gives "400+300", and an odd width such as 801
        ' gives "400.5".
        GIS.IG88_XY = CType(PB1.Width / 2, String) & "+" & CType(PB1.Height / 2, String)
        GIS.IG88_Zoom = "0"
        loadMap()
        GIS.IG88_Mode = z
        GIS.IG88_Zoom = j

        ' With fewer than two listed parcels, the whole selection is reset through ClearSelection
        ' instead of shrinking the arrays, but only when a highlighted feature is in the list.
        If Me.lstSelParcelIDs.Items.Count < 2 Then
            For i = 0 To g_SELECTION_IDs.Length - 1
                If Me.lstSelGISIDs.Items.Contains(g_SELECTION_IDs(i)) Then
                    ClearSelection()
                    Exit For
                End If
            Next
        Else
            Dim searchIDX As Integer
            ' For each highlighted ID that is non-zero and shown in lstSelGISIDs, its position in
            ' g_REAL_SELECTION_IDs is looked up before RemoveFromSelection shrinks the arrays.
            ' That position reads the parcel ID from DG_ZOOM at row ID-1, so ID 5 reads row 4,
            ' column g_intJFindex.
            For i = 0 To g_SELECTION_IDs.Length - 1
                ' Zero entries are padding in the highlight array and are skipped. CType("0",
                ' Double) is simply 0.
                If Not g_SELECTION_IDs(i) = CType("0", Double) Then
                    If Me.lstSelGISIDs.Items.Contains(g_SELECTION_IDs(i)) Then
                        Me.lstSelGISIDs.Items.Remove(g_SELECTION_IDs(i))
                        searchIDX = Array.IndexOf(g_REAL_SELECTION_IDs, g_SELECTION_IDs(i))
                        Me.lstSelParcelIDs.Items.Remove(Trim(CType(DG_ZOOM.Item(g_REAL_SELECTION_IDs(searchIDX) - 1, g_intJFindex), String)))
                        RemoveFromSelection(searchIDX)
                    End If
                End If
            Next
        End If

        ' The highlight arrays and the add/remove/clear buttons are reset whichever branch ran, so
        ' the buttons stay hidden until a new highlight is made.
        g_SELECTION_IDs = Nothing
        g_SELECTION_POINTS = Nothing
        g_SELECTION_LINES = Nothing
        g_SELECTION_POLYS = Nothing

        Me.btnAddToSelection.Visible = False
        Me.btnRemoveFromSelection.Visible = False
        Me.btnClearSelection.Visible = False
        RedrawMap()

        ' Selects the last remaining parcel. When the list is empty this sets -1, which means no
        ' selection.
        Me.lstSelParcelIDs.SelectedIndex = Me.lstSelParcelIDs.Items.Count - 1

        Me.Cursor = orgCursor
    End Sub

    ''' <summary>
    ''' Deletes element theIndex from each of the five parallel selection arrays. For each one it
    ''' allocates an array one element shorter and copies every other element across in order. For
    ''' example, IDs {7,3,9} with theIndex 1 gives ReDim(1) and the result {7,9}. A one-element
    ''' array becomes empty, because ReDim(-1). theIndex must be a valid index in every array, and
    ''' all five arrays must have the same length.
    ''' </summary>
    Public Sub RemoveFromSelection(ByVal theIndex As Integer)
        Me.Cursor = Cursors.WaitCursor
        ' The photo and location images may belong to the removed parcel, so they are cleared.
        pbHousePhoto.Image = Nothing
        pbSelectionLocation.Image = Nothing

        ' Remove the selected item at the specified positions in the various selection arrays
        Dim newIDs() As Integer = Nothing
        Dim newParcels() As String = Nothing
        Dim newPoly() As ms1138.CPolygon = Nothing
        Dim newBitmap() As System.Drawing.Bitmap
        Dim i, intTracker As Integer

        intTracker = 0
        ReDim newIDs(UBound(g_REAL_SELECTION_IDs) - 1)
        For i = 0 To UBound(g_REAL_SELECTION_IDs)
            If Not (i = theIndex) Then
                newIDs(intTracker) = g_REAL_SELECTION_IDs(i)
                intTracker = intTracker + 1
            End If
        Next i
        g_REAL_SELECTION_IDs = Nothing
        g_REAL_SELECTION_IDs = newIDs
        newIDs = Nothing
        newParcels = Nothing
        newPoly = Nothing

        intTracker = 0
        ReDim newParcels(UBound(g_REAL_SELECTION_PARCELIDs) - 1)
        For i = 0 To UBound(g_REAL_SELECTION_PARCELIDs)
            If Not (i = theIndex) Then
                newParcels(intTracker) = g_REAL_SELECTION_PARCELIDs(i)
                intTracker = intTracker + 1
            End If
        Next i
        g_REAL_SELECTION_PARCELIDs = Nothing
        g_REAL_SELECTION_PARCELIDs = newParcels
        newIDs = Nothing
        newParcels = Nothing
        newPoly = Nothing

        intTracker = 0
        ReDim newPoly(UBound(g_REAL_SELECTION_POLYS) - 1)
        For i = 0 To UBound(g_REAL_SELECTION_POLYS)
            If Not (i = theIndex) Then
                newPoly(intTracker) = g_REAL_SELECTION_POLYS(i)
                intTracker = intTracker + 1
            End If
        Next i
        g_REAL_SELECTION_POLYS = Nothing
        g_REAL_SELECTION_POLYS = newPoly
        newIDs = Nothing
        newParcels = Nothing
        newPoly = Nothing

        intTracker = 0
        ' newParcels is reused as the String buffer for the text array. It was set to Nothing
        ' above, so ReDim gives it a fresh size.
        ReDim newParcels(UBound(g_REAL_SELECTION_TEXT) - 1)
        For i = 0 To UBound(g_REAL_SELECTION_TEXT)
            If Not (i = theIndex) Then
                newParcels(intTracker) = g_REAL_SELECTION_TEXT(i)
                intTracker = intTracker + 1
            End If
        Next i
        g_REAL_SELECTION_TEXT = Nothing
        g_REAL_SELECTION_TEXT = newParcels
        newIDs = Nothing
        newParcels = Nothing
        newPoly = Nothing
        newBitmap = Nothing

        intTracker = 0
        ReDim newBitmap(UBound(g_REAL_SELECTION_BMP) - 1)
        For i = 0 To UBound(g_REAL_SELECTION_BMP)
            If Not (i = theIndex) Then
                newBitmap(intTracker) = g_REAL_SELECTION_BMP(i)
                intTracker = intTracker + 1
            End If
        Next i
        g_REAL_SELECTION_BMP = Nothing
        g_REAL_SELECTION_BMP = newBitmap
        newIDs = Nothing
        newParcels = Nothing
        newPoly = Nothing
        newBitmap = Nothing

        ' The cursor is set to Nothing rather than to a saved value. btnRemoveFromSelection_Click
        ' restores its own saved cursor afterwards.
        Me.Cursor = Nothing
    End Sub

    ''' <summary>
    ''' Exports the selection for labels. It writes a header of layer and joined field names, then
    ''' one tab-separated line per selected feature and joined record, to Labels.txt in
    ''' g_DocumentsPath. It then records the chosen label type in labels.txt and opens the matching
    ''' document.
    ''' </summary>
    Private Sub btnLabelsII_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLabelsII.Click
        If Me.lstSelParcelIDs.Items.Count < 1 Then
            MsgBox("No parcels in current selection list")
            Exit Sub
        End If

        If Me.comboLabelType.Text.Trim = "" Then
            MsgBox("Please select a document to load")
            Exit Sub
        End If

        If g_REAL_SELECTION_IDs Is Nothing Then
            MsgBox("No features selected")
            Exit Sub
        Else
            If g_REAL_SELECTION_IDs.Length < 1 Then
                MsgBox("No features selected")
                Exit Sub
            End If
        End If

        Me.Cursor = Cursors.WaitCursor

        Dim myMapName As String = g_CurrentMapName
        Dim myLayerName As String = m_ParcelLayerName
        Dim myNewdoc As String = g_DocumentsPath & "Labels.txt"
        Dim myDocPath As String = g_DocumentsPath
        Dim myValuesDelimited As String = ""
        Dim myFields As Collection
        Dim myJoinedFields As Collection
        Dim lockField, lockDuplicate As Boolean
        Dim fieldName As String
        Dim minSearchString, value, txtToWrite As String
        Dim faileds(0) As String
        Dim i, j, m As Integer
        Dim f As DataSet
        Dim xset, yset As FileStream
        Dim rs As Recordset

        Dim myProjName As String

        ' readGis reads keys from the map's .gis project file, and Remove(0, 1) drops the first
        ' character of each value. _JNFLD names the join column in the layer data. Unless it is
        ' "NONE", _JNFL gives the joined table path and _JNFLFLD gives the field to match in that
        ' table. With "NONE", myValuesDelimited stays "".
        myProjName = readGis(g_ProjectPath & myMapName & ".gis", "#LAY_" & myLayerName & "_JNFLD")
        myProjName = myProjName.Remove(0, 1)
        If Not myProjName = "NONE" Then
            myValuesDelimited = readGis(g_ProjectPath & myMapName & ".gis", "#LAY_" & myLayerName & "_JNFL")
            myValuesDelimited = myValuesDelimited.Remove(0, 1)
            minSearchString = readGis(g_ProjectPath & myMapName & ".gis", "#LAY_" & myLayerName & "_JNFLFLD")
            minSearchString = minSearchString.Remove(0, 1)
        End If

        'MOVE TABLE
        If myValuesDelimited.StartsWith("..\Data\Tables\") Then
            If g_UseUserDir > 0 Then
                myValuesDelimited = myValuesDelimited.Replace("..\Data\Tables\", Application.UserAppDataPath & "\Data\Tables\")
            Else
                myValuesDelimited = myValuesDelimited.Replace("..\Data\Tables\", Application.StartupPath & "\Data\Tables\")
            End If
        End If

        myFields = modDataAccess.GetFieldNames(myMapName, myLayerName)
        myJoinedFields = modDataAccess.GetJoinedFieldNames(myMapName, myLayerName)

        ' Labels.txt is recreated on every run. If the delete fails, the file is assumed to be
        ' open elsewhere and the export stops before anything is written.
        If Not File.Exists(myNewdoc) Then
            File.Create(myNewdoc).Close()
        Else
            Try
                File.Delete(myNewdoc)
            Catch ex As Exception
                Me.Cursor = Nothing
                MsgBox("An export document is already open." & ChrW(13) & ChrW(10) & "Please close it and try again.")
                Exit Sub
            End Try
            File.Create(myNewdoc).Close()
        End If
        xset = File.OpenWrite(myNewdoc)

        Dim sWriter As New StreamWriter(xset)

        ' Line starts as Nothing, which concatenation treats as "". Each layer field is followed
        ' by a tab, and the joined fields are tab-separated with no trailing tab, so the header
        ' has one column per layer field plus one per joined field.
        Dim Line As String
        For i = 1 To myFields.Count
            Line = Line & myFields(i) & ChrW(Keys.Tab) '009
        Next

        For i = 1 To myJoinedFields.Count
            If i < myJoinedFields.Count Then
                Line = Line & myJoinedFields(i) & ChrW(Keys.Tab)
            Else
                Line = Line & myJoinedFields(i)
            End If
        Next i

        sWriter.Write(Line)
        sWriter.WriteLine()


        f = New DataSet
        ' f points at the grid's data source and is used only for column names and counts. The
        ' join column is found by name in its first table.
        f = DG_GETINFO.DataSource

        Dim joinColumn As Integer = -1

        joinColumn = f.Tables(0).Columns.IndexOf(myProjName)

        If joinColumn < 0 Then
            sWriter.Close()
            xset.Close()
            Me.Cursor = Nothing
            MsgBox("Can't find join field: " & myProjName & ChrW(13) & ChrW(10) & "In layer: " & myLayerName)
            Exit Sub
        End If

        ' Each selected feature produces one line per joined record found, or a single line padded
        ' with blanks when there is no record set.
        For m = 0 To UBound(g_REAL_SELECTION_IDs)
            txtToWrite = ""

            ' When Exclude is checked, features that also appear in g_BUFFERED_IDs are skipped
            ' entirely.
            If chkExclude.Checked AndAlso Array.IndexOf(g_BUFFERED_IDs, g_REAL_SELECTION_IDs(m)) > -1 Then 'check if user wants to exclude buffer ids
                GoTo NextFeature
            End If

            ' Selection IDs are 1-based grid rows, so ID m reads row m-1. An empty join value
            ' means there is no lookup and rs stays Nothing.
            Dim searchString As String = Trim(DG_GETINFO.Item(g_REAL_SELECTION_IDs(m) - 1, joinColumn))

            If Not searchString = "" Then
                rs = GetMultipleRecords(myValuesDelimited, minSearchString, searchString)
            Else
                rs = Nothing
            End If

            ' If MoveFirst throws on the record set, control jumps to the FirstColumn fallback.
            ' There, padCount is taken from rs.Fields.Count because rs is not Nothing.
            If Not rs Is Nothing Then
                Try
                    rs.MoveFirst()
                Catch ex As Exception
                    GoTo FirstColumn
                End Try
                ' Each record line repeats the feature's own grid values and then adds the
                ' record's field values, so every joined match becomes a full row under the
                ' header.
                While Not rs.EOF
                    For j = 0 To f.Tables(0).Columns.Count - 1
                        Try
                            value = Trim(DG_GETINFO.Item(g_REAL_SELECTION_IDs(m) - 1, j))
                        Catch ex As Exception
                            value = ""
                        End Try
                        If lockField = True Then
                            If Not value.Trim = "" Then
                                If f.Tables(0).Columns(j).Caption.ToString = fieldName Then
                                    If Array.IndexOf(faileds, value) > -1 Then
                                        lockDuplicate = True
                                    Else
                                        ReDim Preserve faileds(UBound(faileds) + 1)
                                        faileds(UBound(faileds)) = value
                                    End If
                                End If
                            End If
                        End If
                        ' The first value starts the line and later values are prefixed with a
                        ' tab. Blank values are written as a single space so the columns stay
                        ' aligned: "A", "", "C" becomes "A<tab> <tab>C".
                        If txtToWrite = "" Then
                            If value.Trim(New Char() {" "}) = "" Then
                                txtToWrite = " "
                            Else
                                txtToWrite = value
                            End If
                        Else
                            If value.Trim(New Char() {" "}) = "" Then
                                txtToWrite = txtToWrite & ChrW(Keys.Tab) & " "
                            Else
                                txtToWrite = txtToWrite & ChrW(Keys.Tab) & value
                            End If
                        End If
                        value = ""
                    Next
                    For i = 0 To rs.Fields.Count - 1
                        Try
                            value = Trim(rs.Fields(i).Value)
                        Catch ex As Exception
                            value = ""
                        End Try

                        If lockField = True Then
                            If Not value.Trim = "" Then
                                If "*" & rs.Fields(i).Name = fieldName Then
                                    If Array.IndexOf(faileds, value) > -1 Then
                                        lockDuplicate = True
                                    Else
                                        ReDim Preserve faileds(UBound(faileds) + 1)
                                        faileds(UBound(faileds)) = value
                                    End If
                                End If
                            End If
                        End If
                        If txtToWrite = "" Then
                            If value.Trim(New Char() {" "}) = "" Then
                                txtToWrite = " "
                            Else
                                txtToWrite = value
                            End If
                        Else
                            If value.Trim(New Char() {" "}) = "" Then
                                txtToWrite = txtToWrite & ChrW(Keys.Tab) & " "
                            Else
                                txtToWrite = txtToWrite & ChrW(Keys.Tab) & value
                            End If
                        End If
                        value = ""
                    Next

                    ' The line is written unless it was flagged as a duplicate, and the flag is
                    ' reset for the next line.
                    If lockDuplicate = False Then
                        sWriter.Write(txtToWrite)
                        sWriter.WriteLine()
                    End If
                    lockDuplicate = False

                    txtToWrite = ""
                    rs.MoveNext()
                End While
            Else
FirstColumn:
                ' FirstColumn is the fallback used when there is no record set, or when MoveFirst
                ' failed. It writes the feature's grid values followed by blank padding for the
                ' joined columns.
                For j = 0 To f.Tables(0).Columns.Count - 1
                    Try
                        value = Trim(DG_GETINFO.Item(g_REAL_SELECTION_IDs(m) - 1, j))
                    Catch ex As Exception
                        value = ""
                    End Try
                    If lockField = True Then
                        If Not value.Trim = "" Then
                            If f.Tables(0).Columns(j).Caption.ToString = fieldName Then
                                If Array.IndexOf(faileds, value) > -1 Then
                                    lockDuplicate = True
                                Else
                                    ReDim Preserve faileds(UBound(faileds) + 1)
                                    faileds(UBound(faileds)) = value
                                End If
                            End If
                        End If
                    End If

                    If txtToWrite = "" Then
                        If value.Trim(New Char() {" "}) = "" Then
                            txtToWrite = " "
                        ElseIf Not txtToWrite = "" Then
                            txtToWrite = txtToWrite & ChrW(Keys.Tab) & value
                        Else
                            txtToWrite = value
                        End If
                    Else
                        If value.Trim(New Char() {" "}) = "" Then
                            txtToWrite = txtToWrite & ChrW(Keys.Tab) & " "
                        Else
                            txtToWrite = txtToWrite & ChrW(Keys.Tab) & value
                        End If
                    End If
                    value = ""
                Next
                ' The padding keeps the column count equal to the header's. Without a record set
                ' the count comes from myJoinedFields, otherwise from rs, so three joined fields
                ' append "<tab> " three times.
                Dim padCount As Integer
                If rs Is Nothing Then
                    padCount = myJoinedFields.Count
                Else
                    padCount = rs.Fields.Count
                End If
                For i = 0 To padCount - 1
                    value = " "

                    If txtToWrite = "" Then
                        txtToWrite = " "
                    Else
                        txtToWrite = txtToWrite & ChrW(Keys.Tab) & value
                    End If

                Next
                If lockDuplicate = False Then
                    sWriter.Write(txtToWrite)
                    sWriter.WriteLine()
                End If
                lockDuplicate = False

                txtToWrite = ""
            End If
' This point is reached both normally and by the buffer-exclusion GoTo. It resets the per-feature
' text and releases the record set.
NextFeature:
            txtToWrite = ""
            searchString = ""
            rs = Nothing
        Next
        sWriter.Close()
        xset.Close()
        xset = Nothing

        Dim labelFile As String

        ' labels.txt in g_ConfigDir is rewritten to hold just the selected label type name on one
        ' line. Both branches delete, recreate and write the file, and any error is ignored.
        labelFile = g_ConfigDir & "labels.txt"
        If Not File.Exists(labelFile) Then
            File.Create(labelFile).Close()
            Try
                File.Delete(labelFile)
                File.Create(labelFile).Close()
                yset = File.OpenWrite(labelFile)
                Dim tWriter As New StreamWriter(yset)
                tWriter.Write(comboLabelType.SelectedItem)
                tWriter.WriteLine()
                tWriter.Close()
                yset.Close()
                yset = Nothing
            Catch ex As Exception
            End Try
        Else
            Try
                File.Delete(labelFile)
                File.Create(labelFile).Close()
                yset = File.OpenWrite(labelFile)
                Dim tWriter As New StreamWriter(yset)
                tWriter.Write(comboLabelType.SelectedItem)
                tWriter.WriteLine()
                tWriter.Close()
                yset.Close()
                yset = Nothing
            Catch ex As Exception
            End Try
        End If

        Dim rtfPath As String
        ' The chosen document in g_DocumentsPath is opened through its shell file association. A
        ' failure to start it is ignored.
        rtfPath = myDocPath & comboLabelType.SelectedItem

        Try
            System.Diagnostics.Process.Start(rtfPath)
        Catch ex As Exception
        End Try

        Me.Cursor = Nothing
    End Sub

    Private Sub btnText_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnText.Click
    End Sub

    ''' <summary>
    ''' Empties the selection lists, detail boxes and images, and resets all five parallel arrays to
    ''' one-element arrays rather than leaving them Nothing, so later UBound calls still work. It
    ''' then redraws the map without the highlight.
    ''' </summary>
    Public Sub ClearSelection()
        Dim orgCursor As Cursor = Me.Cursor
        Me.Cursor = Cursors.WaitCursor

        Me.lstSelGISIDs.Items.Clear()
        Me.lstSelParcelIDs.Items.Clear()
        txtOWNER.Text = ""
        txtLOT.Text = ""
        txtBUILDING.Text = ""
        Me.txtSelCurAll.Text = ""
        Me.pbHousePhoto.Image = Nothing
        Me.pbSelectionLocation.Image = Nothing
        g_REAL_SELECTION_IDs = Nothing
        g_REAL_SELECTION_PARCELIDs = Nothing
        g_REAL_SELECTION_POLYS = Nothing
        g_REAL_SELECTION_TEXT = Nothing
        g_REAL_SELECTION_BMP = Nothing
        ReDim g_REAL_SELECTION_IDs(0)
        ReDim g_REAL_SELECTION_PARCELIDs(0)
        ReDim g_REAL_SELECTION_POLYS(0)
        ReDim g_REAL_SELECTION_TEXT(0)
        ReDim g_REAL_SELECTION_BMP(0)

        RedrawMap()

        Me.Cursor = orgCursor
    End Sub

    ''' <summary>
    ''' Reloads the map in browse mode at zoom "0", centred on the picture box, and then puts back
    ''' the caller's mode and zoom. Without the restore, the user's current tool and zoom would be
    ''' lost.
    ''' </summary>
    Public Sub RedrawMap()
        PB1.Refresh()

        Dim z As String = GIS.IG88_Mode
        Dim j As String = GIS.IG88_Zoom
        GIS.IG88_Mode = "browse"
        GIS.IG88_XY = CType(PB1.Width / 2, String) & "+" & CType(PB1.Height / 2, String)
        GIS.IG88_Zoom = "0"
        loadMap()
        GIS.IG88_Mode = z
        GIS.IG88_Zoom = j
    End Sub

    Private Sub btnClearSelection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClearSelection.Click
        ClearSelection()
    End Sub

    Private Sub btnClearSelection2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClearSelection2.Click
        ClearSelection()
    End Sub

    ''' <summary>
    ''' Drops the buffer by clearing g_HaveBuffer and both buffer polygons, one in form coordinates
    ''' and one in world coordinates, and then redraws.
    ''' </summary>
    Private Sub btnClearBuffer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClearBuffer.Click
        Dim orgCursor As Cursor = Me.Cursor
        Me.Cursor = Cursors.WaitCursor

        g_HaveBuffer = False
        g_BufferPoly_FORM = Nothing
        g_BufferPoly_WORLD = Nothing

        RedrawMap()

        Me.Cursor = orgCursor
    End Sub

End Class
