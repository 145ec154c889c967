' Handles buffering of the selected polygons and the selection of parcel-layer features inside
' that buffer. btnBuffer_Click copies the current selection into the g_BUFFERED arrays, optionally
' generalizes it, and buffers each polygon into g_BUFFER_POLYS. It then clears the selection, sets
' g_HaveBuffer and zooms to the buffer. btnSelect_Click refuses to run until g_HaveBuffer is True,
' rebuilds the selection from each buffer's widened envelope, and calls AddSelectionText to build
' per-feature text from DG_GETINFO and up to two joined tables. Option Compare Text makes the =
' and <> string tests here, such as against "NONE", case-insensitive.
Option Compare Text

Imports Microsoft.Win32
Imports System.String
Imports System.Object
Imports System.Math

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Validates the selection and the buffer distance before changing the cursor or any map state,
    ''' so each early exit leaves the previous buffer untouched.
    ''' </summary>
    Private Sub btnBuffer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBuffer.Click
        If g_SELECTION_IDs Is Nothing Then
            MsgBox("Please select a parcel")
            Me.Cursor = Nothing
            Exit Sub
        End If

        ' IsNumeric must pass before the CDbl below, or the conversion would throw; a rejected
        ' entry is reset to the default "20".
        If Not IsNumeric(cboBufferDist.Text) Then
            MsgBox("Please enter numbers only for buffer size.")
            cboBufferDist.Text = "20"
            Me.Cursor = Nothing
            Exit Sub
        End If

        ' Upper bound on the distance: "150" passes, while "99999" or more is rejected and reset
        ' to "20".
        If CDbl(cboBufferDist.Text) >= 99999 Then
            MsgBox("Buffer must be less than 99999")
            cboBufferDist.Text = "20"
            Me.Cursor = Nothing
            Exit Sub
        End If

        Dim CurCursor As Cursor
        Dim i, k As Integer
        Dim extent As String
        Dim g_BufferLookStep As Double
        Dim strBufSize As String
        Dim featId As String

        ' The original cursor is kept so the normal path can restore it at the end; the early
        ' exits instead set Me.Cursor to Nothing.
        CurCursor = Me.Cursor
        Me.Cursor = Cursors.WaitCursor

        ' Cleared first so btnSelect_Click refuses to run if this handler stops part way, for
        ' example when the user declines the large-polygon prompt.
        g_HaveBuffer = False
        Me.PB1.Refresh()

        Dim IG88_SAVEMODE As String
        Dim IG88_SAVEZOOM As String
        ' Mode and zoom are saved, the map is reloaded in "browse" mode centred on PB1 with zoom
        ' "0", and both are then restored so the user's active tool setting survives the reload.
        IG88_SAVEMODE = GIS.IG88_Mode
        IG88_SAVEZOOM = GIS.IG88_Zoom
        GIS.IG88_Mode = "browse"
        GIS.IG88_XY = PB1.Width / 2 & "+" & PB1.Height / 2
        GIS.IG88_Zoom = "0"
        Call loadMap()
        GIS.IG88_Mode = IG88_SAVEMODE
        GIS.IG88_Zoom = IG88_SAVEZOOM


        'change buffer size
        strBufSize = cboBufferDist.Text
        ' strBufSize is a String, so the multiplication converts it to a number and stores the
        ' product back as text; with "20" and a g_BufferPercentIncrease of 1.5 it becomes "30".
        strBufSize = strBufSize * g_BufferPercentIncrease
        g_BufferLookStep = g_LookStep

        featId = g_SELECTION_IDs(0)

        ' Cleared so results from an earlier buffer run are not carried into this one.
        g_BUFFER_POLYS = Nothing
        g_BUFFERED_POLYS = Nothing
        g_BUFFERED_IDs = Nothing

        'keep track of the last buffered polygon points
        For k = 0 To g_SELECTION_IDs.Length - 1
            ' The copy grows one slot per pass: k = 0 creates a one-element array, and each later
            ' ReDim Preserve to the current Length adds one slot whose index equals k. For three
            ' IDs the lengths go 1, 2, 3, giving the IDs in the same order.
            If k = 0 Then
                ReDim g_BUFFERED_IDs(0)
                g_BUFFERED_IDs(0) = g_SELECTION_IDs(k)
            Else
                ReDim Preserve g_BUFFERED_IDs(g_BUFFERED_IDs.Length)
                g_BUFFERED_IDs(k) = g_SELECTION_IDs(k)
            End If
        Next

        ' Same one-slot-at-a-time copy for the selected polygons, kept in g_BUFFERED_POLYS after
        ' the selection is cleared below.
        For k = 0 To g_SELECTION_POLYS.Length - 1
            If k = 0 Then
                ReDim g_BUFFERED_POLYS(0)
                g_BUFFERED_POLYS(0) = g_SELECTION_POLYS(k)
            Else
                ReDim Preserve g_BUFFERED_POLYS(g_BUFFERED_POLYS.Length)
                g_BUFFERED_POLYS(k) = g_SELECTION_POLYS(k)   'give new polygon
            End If
        Next

        '***************************************************************************************
        'GENERALIZE SHAPES
        Dim generalizeShp As New GeneralizeShapes
        ' Each selected polygon is simplified in place before buffering, by loading it,
        ' generalizing it and writing the result back. A negative g_dblGenTol skips this step.
        For i = 0 To g_SELECTION_POLYS.Length - 1
            If CDbl(g_dblGenTol) >= 0 Then
                generalizeShp.LetPolyline2(g_SELECTION_POLYS(i))
                generalizeShp.Generalize(g_dblGenTol, False)
                generalizeShp.GetResultCPoly(g_SELECTION_POLYS(i))
            End If 'generalize
        Next
        'END GENERALIZE SHAPES  ***********************************************************


        'Get poly points for each selected feature
        For k = 0 To g_SELECTION_POLYS.Length - 1
            ' The conversion and buffering that follow work on g_TryRealPolyPoints for the current
            ' polygon.
            SetRealPolyPoints(g_SELECTION_POLYS(k))

            'Get buffer/look positions using current extent
            ConvertWorldPointsToFormWorld(g_TryRealPolyPoints, g_SELECTIONSHAPE_xMin, g_SELECTIONSHAPE_yMax)
            ' The x-span of the selection shape is stored as an Integer, so it is rounded. For
            ' xMin 100.2 and xMax 350.9 it is 251, and the origin passed to buffering is moved 251
            ' left of xMin and 251 above yMax.
            Dim pixelsToDegrees As Integer
            pixelsToDegrees = g_SELECTIONSHAPE_xMax - g_SELECTIONSHAPE_xMin

            ' Above 500 points the user may cancel; cancelling exits with g_HaveBuffer still False
            ' and the buffer arrays already cleared.
            If g_TryRealPolyPoints.Length > 500 Then
                If MsgBox("The selected polygon contains a large number of points." & vbCrLf & "Buffering could take a while.  Continue?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then 'user choose no
                    Me.Cursor = Nothing
                    Exit Sub
                End If
            End If

            ' A g_isRubberBandBuffer of 0 selects BufferPoly_ARCS_EXACT, and any other number
            ' selects BufferPoly_ARCS; both receive the same points, size, origin and step.
            If CDbl(g_isRubberBandBuffer) = 0 Then
                BufferPoly_ARCS_EXACT(g_TryRealPolyPoints, strBufSize, g_SELECTIONSHAPE_xMin - pixelsToDegrees, g_SELECTIONSHAPE_yMax + pixelsToDegrees, g_BufferLookStep)
            Else
                BufferPoly_ARCS(g_TryRealPolyPoints, strBufSize, g_SELECTIONSHAPE_xMin - pixelsToDegrees, g_SELECTIONSHAPE_yMax + pixelsToDegrees, g_BufferLookStep)
            End If
        Next

        '***************************************************************************************
        'GENERALIZE SHAPES

        For i = 0 To g_BUFFER_POLYS.Length - 1
            ' The buffer output gets its own generalization pass with a separate tolerance,
            ' g_dblGenBufferTol, which is skipped when negative.
            If CDbl(g_dblGenBufferTol) >= 0 Then
                generalizeShp.LetPolyline2(g_BUFFER_POLYS(i))
                generalizeShp.Generalize(g_dblGenBufferTol, False)
                generalizeShp.GetResultCPoly(g_BUFFER_POLYS(i))
            End If 'generalize
        Next
        generalizeShp = Nothing
        'END GENERALIZE SHAPES  ***********************************************************


        ' show buffer
        g_HaveBuffer = True
        GroupBox1.Enabled = True

        ' clear out selection from selected
        g_SELECTION_IDs = Nothing
        g_SELECTION_POINTS = Nothing
        g_SELECTION_LINES = Nothing
        g_SELECTION_POLYS = Nothing
        g_CurrentSelectionType = Nothing
        ' The redraw runs after g_HaveBuffer is set and the selection arrays are emptied, so it
        ' draws the new state.
        RedrawMap()

        ' zoom to buffer extent
        extent = GetExtentOfPolys(g_BUFFER_POLYS)
        ' GetExtentOfPolys returns "-1" when it has no extent, and the zoom is then skipped.
        ' Otherwise the reload also sets IG88_Extent, which is left in place while mode and zoom
        ' are restored.
        If extent <> "-1" Then
            IG88_SAVEMODE = GIS.IG88_Mode
            IG88_SAVEZOOM = GIS.IG88_Zoom
            GIS.IG88_Mode = "browse"
            GIS.IG88_XY = PB1.Width / 2 & "+" & PB1.Height / 2
            GIS.IG88_Extent = extent
            GIS.IG88_Zoom = "0"
            Call loadMap()
            GIS.IG88_Mode = IG88_SAVEMODE
            GIS.IG88_Zoom = IG88_SAVEZOOM
        End If
        Me.Cursor = CurCursor
    End Sub


    ''' <summary>
    ''' Requires a finished buffer (g_HaveBuffer) and a parcel layer name in m_ParcelLayerName. It
    ''' replaces the current selection with features found around each buffer polygon.
    ''' </summary>
    Private Sub btnSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelect.Click
        If g_HaveBuffer = False Then
            MsgBox("Please create a buffer first")
            Exit Sub
        End If

        'must have planning layer selected for module to allow selection
        'get parcel layer 
        Dim strLayName, strBufferSize As String

        Dim CurCursor As Cursor
        Dim extent, IG88_SAVEMODE, IG88_SAVEZOOM As String
        Dim shpCount, selectWithinBufferAmountToAdd As Integer
        CurCursor = Me.Cursor
        Me.Cursor = Cursors.WaitCursor

        strLayName = m_ParcelLayerName
        If strLayName Is Nothing Or strLayName = "" Then
            MsgBox("Please choose a layer containing features you would like to select.")
            Me.Cursor = Nothing
            Exit Sub
        End If

        strBufferSize = cboBufferDist.Text

        'selecting multiple poly's (by comparing 'g_BUFFERED_POLYS' and compare g_SELECTION_POLYS with partial overlaps)

        'must account for buffer size to ensure selecting for all overlapping parcels as well.
        If g_SelectWithinBufferAddAmount = -1 Then
            ' The margin comes from the buffer text only when g_SelectWithinBufferAddAmount is the
            ' -1 sentinel, and it is twice the typed size: "20" gives 40. The typed size is not
            ' scaled by g_BufferPercentIncrease here.
            If Not IsNumeric(strBufferSize) Then
                MsgBox("Please enter numbers only for buffer size.")
                Me.Cursor = CurCursor
                Exit Sub
            End If
            selectWithinBufferAmountToAdd = (strBufferSize * 2)
        Else
            ' Any other setting is used as a fixed margin regardless of the buffer size.
            selectWithinBufferAmountToAdd = g_SelectWithinBufferAddAmount
        End If


        ' Points, lines and polygons get a fresh one-slot array, but g_SELECTION_IDs stays
        ' Nothing. The later IsNot Nothing tests treat it still being Nothing as an empty
        ' selection.
        g_SELECTION_IDs = Nothing
        g_SELECTION_POINTS = Nothing
        ReDim g_SELECTION_POINTS(0)
        g_SELECTION_LINES = Nothing
        ReDim g_SELECTION_LINES(0)
        g_SELECTION_POLYS = Nothing
        ReDim g_SELECTION_POLYS(0)

        'select within buffer only using polys not lines
        For shpCount = 0 To g_BUFFER_POLYS.Length - 1
            Dim selMaxX, selMinX, selMaxY, selMinY As Double

            ' The envelope is read from item 1 of each buffer polygon. With Left 1000, Right 1200
            ' and a margin of 40, the x range queried is 960 to 1240. With Bottom 500 and Top 700,
            ' the y values passed are 460 and 740.
            selMinX = g_BUFFER_POLYS(shpCount).Item(1).Left
            selMaxX = g_BUFFER_POLYS(shpCount).Item(1).Right
            selMaxY = g_BUFFER_POLYS(shpCount).Item(1).Bottom
            selMinY = g_BUFFER_POLYS(shpCount).Item(1).Top
            GetFeaturesInExtentUseEnvelope(strLayName, selMinX - selectWithinBufferAmountToAdd, selMaxX + selectWithinBufferAmountToAdd, selMaxY - selectWithinBufferAmountToAdd, selMinY + selectWithinBufferAmountToAdd)
            ' The envelope query runs first and the polygon test second, once for each buffer
            ' polygon in order, against the same layer.
            SelectWithinBuffer_Multi(strLayName, g_BUFFER_POLYS(shpCount))
        Next

        'get text for each parcel
        If g_SELECTION_IDs IsNot Nothing AndAlso g_SELECTION_IDs.Length > g_AddSelTextLimit Then
            ' Above g_AddSelTextLimit the user decides whether to gather text. Answering No leaves
            ' g_SELECTION_TEXT as an earlier run left it.
            If MsgBox("More than " & g_AddSelTextLimit & " features selected. Gathering text information will take some time." & vbCrLf & _
                      "Would you like to gather text information?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                AddSelectionText()
            End If
        ElseIf g_SELECTION_IDs IsNot Nothing Then
            AddSelectionText()
        End If

        'Enable select within buffer button
        Me.GroupBox3.Enabled = True

        ' zoom to selected extent
        extent = GetExtentOfPolys(g_SELECTION_POLYS)
        If extent <> "-1" Then
            IG88_SAVEMODE = GIS.IG88_Mode
            IG88_SAVEZOOM = GIS.IG88_Zoom
            GIS.IG88_Mode = "browse"
            GIS.IG88_XY = PB1.Width / 2 & "+" & PB1.Height / 2
            GIS.IG88_Extent = extent
            GIS.IG88_Zoom = "0"
            Call loadMap()
            GIS.IG88_Mode = IG88_SAVEMODE
            GIS.IG88_Zoom = IG88_SAVEZOOM
        End If

        'show the selection edit buttons
        If g_SELECTION_IDs IsNot Nothing Then
            ' The add, remove and clear buttons appear only when the rebuilt selection has IDs;
            ' they are not hidden otherwise.
            Me.btnAddToSelection.Visible = True
            Me.btnRemoveFromSelection.Visible = True
            Me.btnClearSelection.Visible = True
        End If

        ' UNCHECK THE TOOL BAR
        If Me.Panel1.Visible = True Then m_isZoomBox = True
        If Me.Panel2.Visible = True Then m_isZoomOut = True
        If Me.Panel4.Visible = True Then m_isHandPan = True
        If Me.Panel5.Visible = True Then m_isQuery = True
        If Me.Panel3.Visible = True Then m_isMeasure = True
        If Me.Panel6.Visible = True Then m_isHyper = True
        Me.Cursor = CurCursor
    End Sub

    ''' <summary>
    ''' Builds two outputs. prpLayerName is one running text for all selected features, written to
    ''' g_frmInfo.TextBox1 at the end. g_SELECTION_TEXT holds one summary per selected ID, in the
    ''' same order as g_SELECTION_IDs.
    ''' </summary>
    Private Sub AddSelectionText()
        ' Any failure shows one message, then hides the progress bar and notice.
        On Error GoTo Err
        ' The local g_iRecordCounter is the next free index in g_SELECTION_TEXT.
        Dim i, g_iRecordCounter As Integer
        Dim prpLayerName, strTableValue, strTableLayerName, strTableLayerJoinField,
            strTable2LayerName, strTable2Value, strTable2LayerJoinField, tmpsummary, join1temp, join2temp As String
        Me.ProgressBar1.Show()
        Me.ProgressBar1.Maximum = g_SELECTION_IDs.Length
        Me.ProgressBar1.Refresh()
        Me.ProgressBar1.Value = 0
        Me.txtNotice.Text = " Gathering Parcel Information...   "
        Me.txtNotice.Visible = True
        Me.txtNotice.Refresh()

        Dim dsView As DataSet

        Dim varProjPath As String = g_ProjectPath
        Dim varMapName As String = comboOpenMap.Text
        Dim ParcelLayer As String = m_ParcelLayerName
        ' Join settings come from the map's .gis file, read with keys built from the parcel layer
        ' name. Each stored value begins with a character that Remove(0, 1) drops, and a value
        ' with no characters makes Remove throw into the Err handler.
        strTableValue = readGis(varProjPath & varMapName & ".gis", "#LAY_" & ParcelLayer & "_JNFLD")
        strTableValue = strTableValue.Remove(0, 1) 'remove "^" at beginning of variable

        strTable2Value = readGis(varProjPath & varMapName & ".gis", "#LAY_" & ParcelLayer & "_JNFLD2")
        strTable2Value = strTable2Value.Remove(0, 1) 'remove "^" at beginning of variable

        ' "NONE", matched case-insensitively, means the layer has no first join, so its table name
        ' and join field are not read.
        If strTableValue <> "NONE" Then
            strTableLayerName = readGis(varProjPath & varMapName & ".gis", "#LAY_" & ParcelLayer & "_JNFL")
            strTableLayerName = strTableLayerName.Remove(0, 1)
            strTableLayerJoinField = readGis(varProjPath & varMapName & ".gis", "#LAY_" & ParcelLayer & "_JNFLFLD")
            strTableLayerJoinField = strTableLayerJoinField.Remove(0, 1)
        End If
        ' A table path that starts with "..\Data\Tables\" is rebased: "..\Data\Tables\A" becomes
        ' UserAppDataPath & "\Data\Tables\A" when g_UseUserDir > 0, otherwise StartupPath &
        ' "\Data\Tables\A".
        If strTableLayerName IsNot Nothing AndAlso strTableLayerName.StartsWith("..\Data\Tables\") Then
            If g_UseUserDir > 0 Then
                strTableLayerName = strTableLayerName.Replace("..\Data\Tables\", Application.UserAppDataPath & "\Data\Tables\")
            Else
                strTableLayerName = strTableLayerName.Replace("..\Data\Tables\", Application.StartupPath & "\Data\Tables\")
            End If
        End If
        ' Mirrors the first join's reading and path rebasing for the second join, using the keys
        ' ending in 2.
        If strTable2Value <> "NONE" Then
            strTable2LayerName = readGis(varProjPath & varMapName & ".gis", "#LAY_" & ParcelLayer & "_JNFL2")
            strTable2LayerName = strTable2LayerName.Remove(0, 1)
            strTable2LayerJoinField = readGis(varProjPath & varMapName & ".gis", "#LAY_" & ParcelLayer & "_JNFLFLD2")
            strTable2LayerJoinField = strTable2LayerJoinField.Remove(0, 1)
        End If
        If strTable2LayerName IsNot Nothing AndAlso strTable2LayerName.StartsWith("..\Data\Tables\") Then
            If g_UseUserDir > 0 Then
                strTable2LayerName = strTable2LayerName.Replace("..\Data\Tables\", Application.UserAppDataPath & "\Data\Tables\")
            Else
                strTable2LayerName = strTable2LayerName.Replace("..\Data\Tables\", Application.StartupPath & "\Data\Tables\")
            End If
        End If

        g_SELECTION_TEXT = Nothing
        ReDim g_SELECTION_TEXT(0)
        dsView = New DataSet
        ' Only Tables(0) of the grid's data source is used; its column captions label each value.
        dsView = Me.DG_GETINFO.DataSource
        g_iRecordCounter = 0
        ' Each selected ID is used as a 1-based row number in DG_GETINFO, so ID 7 reads grid row
        ' 6.
        For i = 0 To g_SELECTION_IDs.Length - 1
            Me.ProgressBar1.Value = i

            tmpsummary = "" 'reset for each selected feature
            Dim k, s As Integer

            'data grid shows all data

            For k = 0 To dsView.Tables(0).Columns.Count - 1
                ' prpLayerName is never reset and collects every feature, while tmpsummary starts
                ' empty for each one. Each line reads "CAPTION: value", with the caption
                ' uppercased.
                prpLayerName = prpLayerName & vbCrLf & UCase(dsView.Tables(0).Columns(k).Caption) & ": " & DG_GETINFO(g_SELECTION_IDs(i) - 1, k)
                tmpsummary = tmpsummary & vbCrLf & UCase(dsView.Tables(0).Columns(k).Caption) & ": " & DG_GETINFO(g_SELECTION_IDs(i) - 1, k)
            Next k
            If strTableValue <> "NONE" Then
                For k = 0 To dsView.Tables(0).Columns.Count - 1
                    ' The first column whose caption equals the join field, ignoring case,
                    ' supplies the trimmed join key.
                    If dsView.Tables(0).Columns(k).Caption = strTableValue Then
                        join1temp = DG_GETINFO(g_SELECTION_IDs(i) - 1, k)
                        join1temp = join1temp.Trim 'remove leading and trailing white space
                        Exit For
                    End If
                Next
                ' A blank key skips the lookup. Items from the returned Collection, which is
                ' 1-based, are appended to both texts.
                If join1temp <> "" Then
                    Dim Coll1 As Collection
                    Coll1 = GetJoinedRow_FieldsANDValues(1, strTableLayerName, strTableLayerJoinField, join1temp)
                    For s = 1 To Coll1.Count
                        prpLayerName = prpLayerName & vbCrLf & Coll1.Item(s)
                        tmpsummary = tmpsummary & vbCrLf & Coll1.Item(s)
                    Next
                    'clean up object
                    Coll1 = Nothing
                    ' The Address Viewer shows the joined records of the last parcel.
                    AddJoinedDataToOutput(ParcelLayer, "moose", strTableValue, join1temp, strTableLayerName, strTableLayerJoinField, DG_GETINFO, New TextBox, True)
                End If
                ' Reset so a key from this feature cannot be reused for the next one when no
                ' column caption matches.
                join1temp = ""
            End If

            ' The second join adds its fields to both texts, but unlike the first join it makes no
            ' AddJoinedDataToOutput call.
            If strTable2Value <> "NONE" Then
                For k = 0 To dsView.Tables(0).Columns.Count - 1
                    If dsView.Tables(0).Columns(k).Caption = strTable2Value Then
                        join2temp = DG_GETINFO(g_SELECTION_IDs(i) - 1, k)
                        join2temp = join2temp.Trim 'remove leading and trailing white space
                        Exit For
                    End If
                Next
                If join2temp <> "" Then
                    Dim Coll2 As Collection
                    Coll2 = GetJoinedRow_FieldsANDValues(2, strTable2LayerName, strTable2LayerJoinField, join2temp)
                    For s = 1 To Coll2.Count
                        prpLayerName = prpLayerName & vbCrLf & Coll2.Item(s)
                        tmpsummary = tmpsummary & vbCrLf & Coll2.Item(s)
                    Next
                    'clean up object
                    Coll2 = Nothing
                End If
                join2temp = ""
            End If


            ' The blank line separates features only in the combined text, not in the per-feature
            ' summaries.
            prpLayerName = prpLayerName & vbCrLf & vbCrLf


            'add array element
            tmpsummary = tmpsummary
            ' Because g_SELECTION_TEXT was given one slot above, the Else path runs. ReDim
            ' Preserve to the counter sizes it to the count so far: for i = 1 the array becomes
            ' length 2 and index 1 is filled.
            If g_SELECTION_TEXT Is Nothing Then
                ReDim g_SELECTION_TEXT(0)
                g_iRecordCounter = 0
            Else
                ReDim Preserve g_SELECTION_TEXT(g_iRecordCounter)
            End If

            g_SELECTION_TEXT(g_iRecordCounter) = tmpsummary
            g_iRecordCounter = g_iRecordCounter + 1 'increment counter
            tmpsummary = ""
        Next i
        ' The combined text is written once, after every feature is processed.
        g_frmInfo.TextBox1.Text = prpLayerName
        Me.ProgressBar1.Visible = False
        Me.txtNotice.Text = ""
        Me.txtNotice.Visible = False
        Exit Sub
Err:
        ' After a failure, g_SELECTION_TEXT keeps the summaries built so far and
        ' g_frmInfo.TextBox1 is not updated.
        MsgBox("Error adding selection text.")
        Me.ProgressBar1.Visible = False
        Me.txtNotice.Text = ""
        Me.txtNotice.Visible = False
    End Sub

    ''' <summary>
    ''' Shared by both combo boxes: only digits and Backspace are accepted, and a zero is refused
    ''' where it would become the leading digit.
    ''' </summary>
    Private Sub PositiveWholeNumbersOnly_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles _
            cboSetScale.KeyPress, cboBufferDist.KeyPress
        Dim trapTextBox As ComboBox
        trapTextBox = CType(sender, ComboBox)


        ' ":" is the character after "9", so this range covers "0" through "9".
        If ((e.KeyChar >= "0"c) And (e.KeyChar < ":"c)) Or (e.KeyChar = ControlChars.Back) Then
            ' A zero is blocked when the box is empty or when its whole text is selected, because
            ' typing would replace the text. With "20" fully selected, "0" is refused and "5" is
            ' accepted.
            If e.KeyChar = "0" And trapTextBox.Text = Nothing Then
                e.Handled = True
                Exit Sub
            ElseIf e.KeyChar = "0" And trapTextBox.SelectedText = trapTextBox.Text Then
                e.Handled = True
                Exit Sub
            End If
            e.Handled = False
        Else
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Searches lstZoom2 for the first row whose value starts with the typed text, ignoring case.
    ''' Above g_TooManyRecordsToSearchListsOnEachCharClick items, only Enter runs the search;
    ''' otherwise every key does.
    ''' </summary>
    Private Sub txtSearchParcel_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSearchParcel.KeyPress
        Dim varLineage As String
        Dim i, j, selectedIndex As Integer
        Dim sst As String
        If Me.lstZoom2.Items.Count > g_TooManyRecordsToSearchListsOnEachCharClick Then
            If Asc(e.KeyChar) = 13 Then
                sst = UCase(Me.txtSearchParcel.Text)
                For i = 0 To Me.lstZoom2.Items.Count - 1
                    Dim r As DataRowView
                    r = CType(Me.lstZoom2.Items.Item(i), DataRowView)
                    If IsDBNull(r(0)) Then Continue For
                    varLineage = (UCase(r(0)))
                    If varLineage.StartsWith(sst) Then
                        ' The flag is True only while SelectedIndex changes because of this
                        ' search.
                        m_isInitializingMainfromList = True
                        Me.lstZoom2.SelectedIndex = i
                        m_isInitializingMainfromList = False
                        Exit Sub
                    End If
                Next
                ' With no match, the current index is cleared with the flag set and then
                ' reassigned with the flag cleared, so that reassignment counts as a normal
                ' selection change.
                selectedIndex = Me.lstZoom2.SelectedIndex
                m_isInitializingMainfromList = True
                Me.lstZoom2.ClearSelected()
                m_isInitializingMainfromList = False
                Me.lstZoom2.SelectedIndex = selectedIndex
                Exit Sub
            End If
        Else 'less records
            ' With the smaller list, Enter reapplies the current selection the same way, without
            ' searching.
            If Asc(e.KeyChar) = 13 Then
                selectedIndex = Me.lstZoom2.SelectedIndex
                m_isInitializingMainfromList = True
                Me.lstZoom2.ClearSelected()
                m_isInitializingMainfromList = False
                Me.lstZoom2.SelectedIndex = selectedIndex
                Exit Sub
            End If
            ' Selected text is dropped first, so the search uses only the new key. If "12" is
            ' selected and "3" is typed, the prefix is "3".
            If Me.txtSearchParcel.SelectedText <> "" Then
                Me.txtSearchParcel.Text = ""
            End If
            ' The key is not marked Handled, so the box also receives it; the text plus that key
            ' is what the box will show.
            sst = UCase(Me.txtSearchParcel.Text & e.KeyChar)
            For j = 0 To Me.lstZoom2.Items.Count - 1
                Dim r As DataRowView
                r = CType(Me.lstZoom2.Items.Item(j), DataRowView)
                ' A row with no value is passed over.
                If IsDBNull(r(0)) Then Continue For
                varLineage = (UCase(r(0)))
                If varLineage.StartsWith(sst) Then
                    m_isInitializingMainfromList = True
                    Me.lstZoom2.SelectedIndex = j
                    m_isInitializingMainfromList = False
                    Exit Sub
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Has an empty body, so changes to the owner search text trigger nothing here.
    ''' </summary>
    Private Sub txtSearchOwner_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSearchOwner.TextChanged
    End Sub

End Class
