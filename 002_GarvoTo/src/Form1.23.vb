' Handles the search boxes, the building of a selection list from highlighted map features, and
' the drawing of map overlays on the main form. A key press in the owner or street box selects the
' first matching row of that box's bound list. Adding to the selection copies each highlighted
' feature's ID, parcel ID, polygon, text and optional location bitmap into the g_REAL_SELECTION_
' arrays. Those arrays must keep one length, so that one index names one parcel. Choosing a parcel
' in lstSelParcelIDs reads the arrays back by that index, and DrawOverlays paints them and the
' current highlights over the map image. With Option Compare Text, every = and <> between strings
' in this file ignores case.
Option Compare Text

Imports System.Math
Imports System.Convert
Imports System.Drawing.Drawing2D
Imports VB = Microsoft.VisualBasic
Imports E22.GISToolKit
Imports System.IO

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "VARIABLES/DECLARATIONS"

    '3/26/07 to work around the datagrid.currentrowindex=i not selecting the correct row on a filtered datagrid

#End Region


#Region " SEARCH "

    ''' <summary>
    ''' Selects the first lstZoom4 row whose first column starts with the typed text, ignoring case.
    ''' KeyPress runs before the character reaches the box, so the new character is appended by
    ''' hand: with "SMI" in the box and t pressed, the search is for "SMIT". Lists longer than
    ''' g_TooManyRecordsToSearchListsOnEachCharClick are searched only when Enter is pressed, which
    ''' keeps typing quick.
    ''' </summary>
    Private Sub txtSearchOwner_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSearchOwner.KeyPress

        Dim i As Integer
        Dim strTemp As String
        Dim strSearch As String



        'If we optimized the searching for large # of records then use another technique
        If lstZoom4.Items.Count > g_TooManyRecordsToSearchListsOnEachCharClick Then
            ' Enter is character 13. This search uses the box text alone, because Enter is not
            ' added to it.
            If Asc(e.KeyChar) = 13 Then

                Dim rowview As DataRowView
                Dim j As Integer
                Dim strS As String
                Dim tempx As String

                strS = UCase(txtSearchOwner.Text)

                For j = 0 To lstZoom4.Items.Count - 1
                    rowview = lstZoom4.Items(j)
                    ' A row with no value is passed over, as in the search of shorter lists.
                    If IsDBNull(rowview(0)) Then Continue For
                    tempx = UCase(rowview(0))
                    If tempx.StartsWith(strS) Then
                        ' The flag is True only while this search moves the selection, and it is
                        ' lowered straight afterwards.
                        m_isInitializingMainfromList = True
                        lstZoom4.SelectedIndex = j
                        m_isInitializingMainfromList = False

                        Return
                    End If
                Next

                ' With no match, the current row is cleared while the flag is up. It is then
                ' chosen again with the flag down, so the change event for that same row runs with
                ' the flag False.
                Dim inttempx As Integer = lstZoom4.SelectedIndex
                m_isInitializingMainfromList = True
                lstZoom4.ClearSelected()
                m_isInitializingMainfromList = False
                lstZoom4.SelectedIndex = inttempx
                Return
            End If

            ' On a long list, any key other than Enter does no search; the character still goes
            ' into the box.
            Return
        End If


        ' On a short list, Enter only reselects the current row in the same clear-and-reselect
        ' way.
        If Asc(e.KeyChar) = 13 Then
            Dim inttempx As Integer = lstZoom4.SelectedIndex
            m_isInitializingMainfromList = True
            lstZoom4.ClearSelected()
            m_isInitializingMainfromList = False
            lstZoom4.SelectedIndex = inttempx
            Return
        End If


        ' Typing over highlighted text starts a new search from an empty box instead of appending
        ' to the old text.
        If txtSearchOwner.SelectedText <> "" Then txtSearchOwner.Text = ""
        'normal processing
        strSearch = UCase$(txtSearchOwner.Text + e.KeyChar)
        ' Rows are tried in list order, and the loop stops at the first match.
        For i = 0 To (lstZoom4.Items.Count - 1)

            Dim rowview As DataRowView
            rowview = lstZoom4.Items(i)

            ' A row whose first column is DBNull cannot be turned into a string. The exception is
            ' caught and that row is passed over.
            Try

                strTemp = UCase(rowview(0))


                If strTemp.StartsWith(strSearch) Then
                    m_isInitializingMainfromList = True
                    lstZoom4.SelectedIndex = i
                    m_isInitializingMainfromList = False
                    Exit For
                End If
            Catch ex As Exception

            End Try

        Next i


    End Sub


    ''' <summary>
    ''' Works like the owner search, on lstStreet and txtSearchStreet. Both handlers have to be
    ''' changed together to keep the same behaviour.
    ''' </summary>
    Private Sub txtSearchStreet_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSearchStreet.KeyPress

        Dim i As Integer
        Dim strTemp As String
        Dim strSearch As String

        'If we optimized the searching for large # of records then use another technique
        If lstStreet.Items.Count > g_TooManyRecordsToSearchListsOnEachCharClick Then
            If Asc(e.KeyChar) = 13 Then

                Dim rowview As DataRowView
                Dim j As Integer
                Dim strS As String
                Dim tempx As String

                strS = UCase(txtSearchStreet.Text)

                For j = 0 To lstStreet.Items.Count - 1
                    rowview = lstStreet.Items(j)
                    ' A row with no value is passed over, as in the search of shorter lists.
                    If IsDBNull(rowview(0)) Then Continue For
                    tempx = UCase(rowview(0))
                    If tempx.StartsWith(strS) Then
                        m_isInitializingMainfromList = True
                        lstStreet.SelectedIndex = j
                        m_isInitializingMainfromList = False

                        Return
                    End If
                Next

                Dim inttempx As Integer = lstStreet.SelectedIndex
                m_isInitializingMainfromList = True
                lstStreet.ClearSelected()
                m_isInitializingMainfromList = False
                lstStreet.SelectedIndex = inttempx
                Return
            End If

            Return
        End If

        If Asc(e.KeyChar) = 13 Then
            Dim inttempx As Integer = lstStreet.SelectedIndex
            m_isInitializingMainfromList = True
            lstStreet.ClearSelected()
            m_isInitializingMainfromList = False
            lstStreet.SelectedIndex = inttempx
            Return
        End If


        If txtSearchStreet.SelectedText <> "" Then txtSearchStreet.Text = ""
        strSearch = UCase$(txtSearchStreet.Text + e.KeyChar)
        For i = 0 To (lstStreet.Items.Count - 1)

            Dim rowview As DataRowView
            rowview = lstStreet.Items(i)


            Try

                strTemp = UCase(rowview(0))


                If strTemp.StartsWith(strSearch) Then
                    m_isInitializingMainfromList = True
                    lstStreet.SelectedIndex = i
                    m_isInitializingMainfromList = False
                    Exit For
                End If
            Catch ex As Exception

            End Try

        Next i
    End Sub


    Private Sub txtSearchParcel_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSearchParcel.TextChanged

    End Sub

    ''' <summary>
    ''' Adds each highlighted feature to the selection lists and the g_REAL_SELECTION_ arrays, then
    ''' hides the selection buttons. It does nothing when no feature is highlighted or when more
    ''' than g_TooManyToSelect are.
    ''' </summary>
    Private Sub btnAddToSelection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddToSelection.Click
        If Not g_SELECTION_IDs Is Nothing Then
            If g_SELECTION_IDs(0) < 1 Then
                MsgBox("No parcels highlighted")
                Return
            End If
        Else
            MsgBox("No parcels highlighted")
            Return
        End If

        'If more than x features are selected then don't try to create selection list or draw a selection
        If g_SELECTION_IDs.Length > g_TooManyToSelect Then
            MsgBox("Too many features to build selection list" & vbCrLf & _
                   "To view information, please use the Feature Information plugin")
            Return
        End If


        Dim DRV As DataRowView

        Dim cur As Cursor = Me.Cursor
        Me.Cursor = Cursors.WaitCursor

        ' The extent is saved so that the final reload can return to the area shown at the start,
        ' whatever the loop does in between.
        Dim ORG_IG88_Extent As String = GIS.IG88_Extent

        Dim TEMPimage As System.Drawing.Image
        Dim PB As System.Drawing.Bitmap
        Dim G As Graphics

        PB1.Refresh()

        Dim i As Integer
        Dim strTempParcelID As String
        Dim ORG_Mode As String
        Dim ORG_Zoom As String
        'Get original mode and zoom
        ORG_Mode = GIS.IG88_Mode
        ' Mode and zoom are switched only for this one loadMap and are restored right after it. XY
        ' is the centre of PB1; for example, a 600 x 400 box gives "300+200".
        ORG_Zoom = GIS.IG88_Zoom
        'Declare function variables from Manifold object
        GIS.IG88_Mode = "browse"
        GIS.IG88_XY = CStr(Me.PB1.Width / 2) & "+" & CStr(Me.PB1.Height / 2)
        GIS.IG88_Zoom = "0"
        'get map from server
        loadMap()
        GIS.IG88_Mode = ORG_Mode
        GIS.IG88_Zoom = ORG_Zoom
        ' pbCover stays on top with this map picture for the whole loop and is hidden at the end.
        pbCover.Image = PB1.Image

        pbCover.Refresh()
        pbCover.BringToFront()
        pbCover.Visible = True


        Me.txtNotice.BringToFront()
        Me.ProgressBar1.BringToFront()
        ' The bar gets one step more than there are IDs, and each ID adds one step.
        Me.ProgressBar1.Maximum = g_SELECTION_IDs.Length + 1
        Me.ProgressBar1.Step = 1

        ProgressBar1.Value = 0

        txtNotice.Text = " Selecting features...   "
        txtNotice.Visible = True
        txtNotice.Refresh()
        ProgressBar1.Show()

        Me.m_isAddingToSel = True

        '7/17/07 used for custom selection zoom
        g_needToMakeSitePB = True
        ' Each GIS ID is a 1-based row of DG_ZOOM: ID 5 reads row 4, column g_intJFindex, for its
        ' parcel ID. IDs of "0", IDs already in lstSelGISIDs and rows with a blank parcel ID are
        ' skipped.
        For i = 0 To g_SELECTION_IDs.Length - 1

            ProgressBar1.Increment(1)

            'Highlight this feature
            If g_SELECTION_IDs(i) <> "0" Then

                'if not already selected
                If Not Me.lstSelGISIDs.Items.Contains(g_SELECTION_IDs(i)) Then

                    'need to get the parcelid from the datagrid from selection
                    strTempParcelID = Trim(Me.DG_ZOOM.Item((g_SELECTION_IDs(i) - 1), g_intJFindex))
                    'Add all selected parcels to the listboxes if it is not already selected
                    If strTempParcelID <> "" Then
                        ' From here on, the five g_REAL_SELECTION_ arrays are written at the same
                        ' last index, which keeps them parallel.
                        Me.lstSelGISIDs.Items.Add(g_SELECTION_IDs(i))
                        'Create and add item to the Selection Listbox

                        If g_REAL_SELECTION_PARCELIDs(0) <> "" Then

                            ' An empty first parcel ID marks a fresh one-slot selection, and that
                            ' slot is filled in place. Otherwise each array grows by one: a Length
                            ' of 3 gives ReDim to upper bound 3, so the Length becomes 4 and the
                            ' new entry goes at index 3.
                            ReDim Preserve g_REAL_SELECTION_IDs(g_REAL_SELECTION_IDs.Length)
                            ReDim Preserve g_REAL_SELECTION_PARCELIDs(g_REAL_SELECTION_PARCELIDs.Length)
                            ReDim Preserve g_REAL_SELECTION_POLYS(g_REAL_SELECTION_POLYS.Length)
                            ReDim Preserve g_REAL_SELECTION_TEXT(g_REAL_SELECTION_TEXT.Length)
                            ' The bitmap slot is added even when no location image is made, so it
                            ' can stay Nothing.
                            ReDim Preserve g_REAL_SELECTION_BMP(g_REAL_SELECTION_BMP.Length)
                        End If


                        g_REAL_SELECTION_IDs(g_REAL_SELECTION_IDs.Length - 1) = g_SELECTION_IDs(i)
                        g_REAL_SELECTION_PARCELIDs(g_REAL_SELECTION_PARCELIDs.Length - 1) = strTempParcelID
                        Me.lstSelParcelIDs.Items.Add(g_REAL_SELECTION_PARCELIDs(g_REAL_SELECTION_PARCELIDs.Length - 1))
                        g_REAL_SELECTION_POLYS(g_REAL_SELECTION_POLYS.Length - 1) = g_SELECTION_POLYS(i)

                        Try
                            ' g_SELECTION_TEXT may be shorter than the ID array or missing. In
                            ' that case the parcel gets empty text.
                            g_REAL_SELECTION_TEXT(g_REAL_SELECTION_TEXT.Length - 1) = g_SELECTION_TEXT(i)
                        Catch ex As Exception
                            g_REAL_SELECTION_TEXT(g_REAL_SELECTION_TEXT.Length - 1) = ""
                        End Try


                    ' A location image is made only when it is enabled and the highlight count is
                    ' within g_DontLocIfMoreThan.
                    If g_doLocImage > 0 AndAlso g_SELECTION_IDs.Length <= g_DontLocIfMoreThan Then

                        'Also get the site location of this feature
                        Dim ParcelID As String = strTempParcelID
                        ' strSelectionText and isDontSelect are set only around HLorSELbyGISID and
                        ' reset after it. pbSite is cleared first, so any image found afterwards
                        ' comes from this call.
                        GIS.strSelectionText = "&psel=" & strTempParcelID
                                isDontSelect = True
                                pbSite.Image = Nothing
                                HLorSELbyGISID(g_SELECTION_IDs(i))
                        If Not pbSite.Image Is Nothing Then
                                TEMPimage = pbSite.Image
                                ' New Bitmap copies the picture, so later changes to pbSite do not
                                ' alter the stored image.
                                PB = New Bitmap(TEMPimage)
                                g_REAL_SELECTION_BMP(g_REAL_SELECTION_BMP.Length - 1) = PB
                        End If

                        GIS.strSelectionText = ""
                            isDontSelect = False

                            DRV = Nothing
                    End If

                    End If
                End If
            End If
        Next

        Me.m_isAddingToSel = False
        g_needToMakeSitePB = False

        ' The highlight arrays are emptied, so DrawOverlays draws no highlights after this.
        ' Setting lstSelParcelIDs to its last item next runs its handler for the newest parcel;
        ' with an empty list the index is -1 and nothing is chosen.
        g_SELECTION_IDs = Nothing
        g_SELECTION_POINTS = Nothing
        g_SELECTION_LINES = Nothing
        g_SELECTION_POLYS = Nothing

        'set selection in list to last one
        lstSelParcelIDs.SelectedIndex = lstSelParcelIDs.Items.Count - 1

        'ReLoad original area
        ORG_Mode = GIS.IG88_Mode
        ' Mode and zoom are read again here, after being restored, and only the extent saved at
        ' the start is put back for this reload.
        ORG_Zoom = GIS.IG88_Zoom
        'Declare function variables from Manifold object
        GIS.IG88_Mode = "browse"
        GIS.IG88_XY = CStr(Me.PB1.Width / 2) & "+" & CStr(Me.PB1.Height / 2)
        GIS.IG88_Extent = ORG_IG88_Extent
        GIS.IG88_Zoom = "0"
        'get map from server
        loadMap()
        GIS.IG88_Mode = ORG_Mode
        GIS.IG88_Zoom = ORG_Zoom

        ' The selection buttons are hidden once the features have been added.
        Me.btnAddToSelection.Visible = False
        Me.btnRemoveFromSelection.Visible = False
        Me.btnClearSelection.Visible = False
        Me.ProgressBar1.Visible = False
        txtNotice.Text = ""
        txtNotice.Visible = False
        pbCover.Visible = False
        pbCover.Image = Nothing
        pbCover.SendToBack()

        Me.Cursor = cur

    End Sub

    ''' <summary>
    ''' Draws the selection list, the highlight and the buffer over the last map picture into PB1
    ''' (btnAddToSelection and every loadMap on PB1).
    ''' </summary>
    Private Sub DrawOverlays()
        Dim TEMPimage As System.Drawing.Image
        Dim PB As System.Drawing.Bitmap
        Dim G As Graphics
        Dim i As Integer

        ' The bitmap is a new copy of m_imgMapOnly when that is set, or of PB1.Image otherwise, so
        ' the source picture itself is never drawn on.
        TEMPimage = PB1.Image
        If Not m_imgMapOnly Is Nothing Then TEMPimage = m_imgMapOnly

        PB = New Bitmap(TEMPimage)

        G = Graphics.FromImage(PB)


        'Turn on AntiAliasing
        G.SmoothingMode = SmoothingMode.AntiAlias

        'Draw real polgon selection
        Dim iRealID As Integer
        ' Layers are painted in order, each over the last: saved selection, current highlights,
        ' buffer, then buffered features. The saved selection is drawn only when its first parcel
        ' ID is not empty, the same empty-slot rule that btnAddToSelection_Click uses.
        If g_REAL_SELECTION_PARCELIDs(0) <> "" Then
            For iRealID = 0 To g_REAL_SELECTION_IDs.Length - 1

                ' SetPolyPoints and the conversion leave the form points in g_arrayPolyPoints,
                ' which the fill and the outline then read.
                SetPolyPoints(g_REAL_SELECTION_POLYS(iRealID))
                ConvertWorldPointsToForm(g_arrayPolyPoints)

                G.FillPolygon(g_Brush_Selection, g_arrayPolyPoints)
                G.DrawPolygon(g_PEN_Selection_POLY, g_arrayPolyPoints)


            Next
        End If

        If Not g_SELECTION_IDs Is Nothing Then
            For i = 0 To g_SELECTION_IDs.Length - 1

                'Highlight this feature
                'Select the appropriate color
                If g_CurrentSelectionType > 0 Then
                    ' g_CurrentSelectionType decides how every highlight is drawn: 1 for points, 2
                    ' for lines, 3 for polygons. Any other value draws nothing.
                    Select Case g_CurrentSelectionType
                        Case 1 'points
                            Dim PTS_WORLD As New Point
                            PTS_WORLD.X = g_SELECTION_POINTS(i).X
                            PTS_WORLD.Y = g_SELECTION_POINTS(i).Y
                            'Get buffer points
                            ConvertWorldPOINTToForm(PTS_WORLD)
                            ' Draws a 6 x 6 circle centred on the converted point. For example,
                            ' form point (100, 50) gives a box starting at (97, 47).
                            Dim rect As New Rectangle((g_arrayPolyPoints(0).X - 3), (g_arrayPolyPoints(0).Y - 3), 6, 6)
                            G.DrawEllipse(g_PEN_GetInfo_POINT, rect)
                        Case 2 'lines
                            SetLinePoints(g_SELECTION_LINES(i))
                            ConvertWorldLinePointsToForm(g_arrayLinePoints)

                            Dim j As Integer
                            ' Each pass joins point j-1 to point j. With five converted points, j
                            ' runs from 1 to 3.
                            For j = 1 To g_arrayLinePoints.GetLength(0) - 2
                                G.DrawLine(g_PEN_GetInfo_LINE, g_arrayLinePoints(j - 1), g_arrayLinePoints(j))
                            Next
                        ' A highlighted polygon whose ID is in g_BUFFERED_IDs is also appended to
                        ' g_BUFFERED_POLYS, which must already exist for the ReDim. Both branches
                        ' paint it the same way here, and the buffer pass below paints it again.
                        Case 3 'polygons
                            'If in buffered list then draw it with the buffer colors
                            If Not g_BUFFERED_IDs Is Nothing AndAlso Array.IndexOf(g_BUFFERED_IDs, g_SELECTION_IDs(i)) > -1 Then

                                'Add it to the buffered polygon array so we can add color to the property later
                                ReDim Preserve g_BUFFERED_POLYS(g_BUFFERED_POLYS.Length)
                                g_BUFFERED_POLYS(g_BUFFERED_POLYS.Length - 1) = g_SELECTION_POLYS(i)

                                SetPolyPoints(g_SELECTION_POLYS(i))
                                ConvertWorldPointsToForm(g_arrayPolyPoints)

                                G.FillPolygon(g_Brush_GetInfo, g_arrayPolyPoints)
                                G.DrawPolygon(g_PEN_GetInfo_POLY, g_arrayPolyPoints)
                            Else
                                SetPolyPoints(g_SELECTION_POLYS(i))
                                ConvertWorldPointsToForm(g_arrayPolyPoints)

                                G.FillPolygon(g_Brush_GetInfo, g_arrayPolyPoints)
                                G.DrawPolygon(g_PEN_GetInfo_POLY, g_arrayPolyPoints)
                            End If

                    End Select
                End If
            Next
        End If

        'Draw Buffer
        Dim z As Integer
        If g_HaveBuffer Then
            ' Buffer polygons go through SetRealPolyPoints and ConvertWorldPointsToForm_1138. The
            ' drawing then reads g_arrayPolyPoints, the same output array the other converters
            ' fill.
            For z = 0 To g_BUFFER_POLYS.Length - 1
                SetRealPolyPoints(g_BUFFER_POLYS(z))
                ConvertWorldPointsToForm_1138(g_TryRealPolyPoints_WORLD)
                G.FillPolygon(g_Brush_Buffer, g_arrayPolyPoints)
                G.DrawPolygon(g_PEN_Buffer, g_arrayPolyPoints)
            Next
        End If

        'Redraw SelBuffer
        Dim izx As Integer
        If g_HaveBuffer Then
            If Not g_BUFFERED_POLYS Is Nothing Then 'there is no buffer sel if no buffer

                ' These are the polygons collected in the highlight pass. They are drawn last, in
                ' the buffer feature colours, so they sit on top.
                For izx = 0 To g_BUFFERED_POLYS.Length - 1

                    SetPolyPoints(g_BUFFERED_POLYS(izx))
                    ConvertWorldPointsToForm(g_arrayPolyPoints)
                    G.FillPolygon(g_Brush_BufferFeature, g_arrayPolyPoints)
                    G.DrawPolygon(g_PEN_BufferFeature, g_arrayPolyPoints)
                Next
            End If
        End If

        ' PB1 shows the finished picture; the new bitmap replaces the one it held.
        PB1.Image = PB
        PB1.Refresh()
    End Sub

    ''' <summary>
    ''' Shows the stored details of the parcel chosen in lstSelParcelIDs. The first index whose
    ''' parcel ID equals the chosen one, ignoring case, supplies both the text and the location
    ''' image. This relies on the g_REAL_SELECTION_ arrays staying parallel.
    ''' </summary>
    Private Sub lstSelParcelIDs_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstSelParcelIDs.SelectedIndexChanged

        Me.txtSelCurAll.Clear()
        Me.txtOWNER.Clear()
        Me.txtLOT.Clear()
        Me.txtBUILDING.Clear()
        Me.pbHousePhoto.Image = Nothing

        Dim i As Integer
        'Get the Current parcelID
        Dim strTempParcelID As String = lstSelParcelIDs.SelectedItem

        Dim strTmp As String

        'Get the textstring that corresponds to this ID
        For i = 0 To g_REAL_SELECTION_PARCELIDs.Length - 1

            If g_REAL_SELECTION_PARCELIDs(i) = strTempParcelID Then
                'Load all the data boxes for the selected parcel
                If g_REAL_SELECTION_TEXT.Length > 0 Then
                    Me.txtSelCurAll.Text = g_REAL_SELECTION_TEXT(i)
                End If
                ' TranslateInfo is given the text before the first two characters and the
                ' asterisks are stripped below.
                TranslateInfo(txtSelCurAll.Text)

                'Load the photo in the database is requested
                If g_doPhotoImage > 0 Then
                    If g_isDemo Then
                        ' In demo mode, the photo name comes from the last character of a random
                        ' number as text; for example, "0.7055475" gives "photo5".
                        strTmp = Rnd()
                        strTmp = "photo" & strTmp.Substring((strTmp.Length - 1))

                        If File.Exists(g_PhotoPath & strTmp & ".jpg") Then
                            txtNoPhoto.Visible = False
                            Me.pbHousePhoto.Image = Image.FromFile(Replace(g_PhotoPath & strTmp & ".jpg", "\", "/"))
                        Else
                            txtNoPhoto.Visible = True
                        End If
                    Else
                        ' Outside demo mode, the photo is the parcel ID plus ".jpg" in
                        ' g_PhotoPath. A missing file shows txtNoPhoto instead, and backslashes in
                        ' the path are turned into forward slashes before loading.
                        If File.Exists(g_PhotoPath & strTempParcelID & ".jpg") Then
                            txtNoPhoto.Visible = False
                            Me.pbHousePhoto.Image = Image.FromFile(Replace(g_PhotoPath & strTempParcelID & ".jpg", "\", "/"))
                        Else
                            txtNoPhoto.Visible = True
                        End If
                    End If

                Else
                    txtNoPhoto.Visible = True
                End If

                Try
                    ' Text shorter than two characters makes Remove throw. The error is caught and
                    ' the text is left as it is.
                    txtSelCurAll.Text = txtSelCurAll.Text.Remove(0, 2)
                    txtSelCurAll.Text = txtSelCurAll.Text.Replace("*", "")
                Catch ex As Exception

                End Try

                'Load the location image if enabled
                If g_doLocImage > 0 Then
                    ' Slot i of g_REAL_SELECTION_BMP can be Nothing, which leaves the box empty.
                    Me.pbSelectionLocation.Image = g_REAL_SELECTION_BMP(i)
                End If
                Exit For
            End If
        Next

        ' Each box is scrolled back to its start so its text is read from the top.
        Me.txtOWNER.SelectionStart = 0
        Me.txtOWNER.ScrollToCaret()

        Me.txtBUILDING.SelectionStart = 0
        Me.txtBUILDING.ScrollToCaret()

        Me.txtLOT.SelectionStart = 0
        Me.txtLOT.ScrollToCaret()

        Me.txtSelCurAll.SelectionStart = 0
        Me.txtSelCurAll.ScrollToCaret()

    End Sub

    Private Sub lstSelGISIDs_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstSelGISIDs.SelectedIndexChanged

    End Sub

#End Region

End Class
