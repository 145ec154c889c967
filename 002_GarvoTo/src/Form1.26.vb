' Handles the selection and highlight side of the map form. Combo boxes and buttons lead to
' zooming, clearing or removing parcels, and batch loops write map snapshots and list contents to
' disk. Highlighted parcels live in the shared g_SELECTION_* arrays and selected parcels in the
' g_REAL_SELECTION_* arrays. A Nothing array, or one whose first element is empty or below 1,
' counts as an empty set. Each reload saves GIS.IG88_Mode and IG88_Zoom, forces browse mode at
' PB1's center with zoom "0", calls loadMap, then restores those two values. Option Compare Text
' makes every string test here ignore case, including the Select Case on combo text.
Option Compare Text
Imports System.Drawing.Drawing2D


Partial Public Class Form1

    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Steps through every row of lstZoom2 and selects each one, which raises the list's selection
    ''' events. ughfoundone is tested only after that. When it is set, btnBuffer_Click builds a
    ''' buffer, and the map picture is saved as a JPEG named after the row's first column.
    ''' </summary>
    Private Sub Button2_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        For index As Integer = 0 To Me.lstZoom2.Items.Count - 1

            Dim currow As DataRowView = Me.lstZoom2.Items(index)
            Dim town As String = CStr(currow.Item(0))
            Me.lstZoom2.SelectedIndex = index

            If ughfoundone = True Then
                Me.btnBuffer_Click(Me, e)

                ' The Bitmap(image, width, height) constructor scales PB1's image to the form's
                ' size, not to PB1's size.
                Dim newImg As New Bitmap(Me.PB1.Image, Me.Width, Me.Height)
                newImg.Save("C:\buffertest10\" & town & ".jpg", System.Drawing.Imaging.ImageFormat.Jpeg)
                newImg = Nothing
                ' Reset so that the next row is saved only if the flag gets set again.
                ughfoundone = False
            End If
        Next
    End Sub

    ''' <summary>
    ''' Removes the chosen parcel from lstSelParcelIDs and the entry at the same index from
    ''' lstSelGISIDs, clears the highlight, and redraws.
    ''' </summary>
    Private Sub btnRemoveSelection2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveSelection2.Click

        If Me.lstSelParcelIDs.SelectedIndex < 0 Then
            MsgBox("Please select a Parcel ID from the list above")
            Exit Sub
        End If

        Me.PB1.Refresh()

        Dim old_mode As String = GIS.IG88_Mode
        Dim old_zoom As String = GIS.IG88_Zoom

        ' Reloads in browse mode at PB1's center, then puts back the saved mode and zoom so the
        ' active tool keeps its settings.
        GIS.IG88_Mode = "browse"
        GIS.IG88_XY = CStr(Me.PB1.Width / 2) & "+" & CStr(Me.PB1.Height / 2)
        GIS.IG88_Zoom = "0"
        Me.loadMap()
        GIS.IG88_Mode = old_mode
        GIS.IG88_Zoom = old_zoom

        ' With fewer than two entries, removing one leaves nothing, so the whole selection is
        ' cleared instead.
        If Me.lstSelParcelIDs.Items.Count < 2 Then
            Me.ClearSelection()
        Else
            Me.RemoveFromSelection(Me.lstSelParcelIDs.SelectedIndex)
        End If

        'clear the map
        g_SELECTION_IDs = Nothing
        g_SELECTION_POINTS = Nothing
        g_SELECTION_LINES = Nothing
        g_SELECTION_POLYS = Nothing

        'clear result window
        Me.btnAddToSelection.Visible = False
        Me.btnRemoveFromSelection.Visible = False
        Me.btnClearSelection.Visible = False

        ' The GIS ID is removed by index before the parcel item, because removing the item changes
        ' SelectedIndex. Afterwards the last remaining entry is selected, or -1 when the list is
        ' empty.
        If Me.lstSelParcelIDs.SelectedIndex > -1 Then Me.lstSelGISIDs.Items.RemoveAt(Me.lstSelParcelIDs.SelectedIndex)
        Me.lstSelParcelIDs.Items.Remove(Me.lstSelParcelIDs.SelectedItem)
        Me.lstSelParcelIDs.SelectedIndex = Me.lstSelParcelIDs.Items.Count - 1

        Me.RedrawMap()

    End Sub

    ''' <summary>
    ''' Refreshes the highlighted and selected counters and caches them in m_lastHLCount and
    ''' m_lastSelCount. Only the first element decides emptiness: a three-element ID array starting
    ''' with 0 shows "Highlighted: 0", while one starting with 5 shows "Highlighted: 3".
    ''' </summary>
    Public Sub UpdateCount()

        If Not g_SELECTION_IDs Is Nothing Then 'select one from highlighted
            If g_SELECTION_IDs(0) < 1 Then
                Me.txtHL.Text = "Highlighted: 0 "
                m_lastHLCount = 0
            Else
                m_lastHLCount = g_SELECTION_IDs.Length
                Me.txtHL.Text = "Highlighted: " & g_SELECTION_IDs.Length
            End If
        Else
            Me.txtHL.Text = "Highlighted: 0 "
            m_lastHLCount = 0
        End If
        If Not g_REAL_SELECTION_PARCELIDs Is Nothing Then 'select one from highlighted
            If g_REAL_SELECTION_PARCELIDs(0) = "" Then
                Me.txtSEL.Text = "Selected: 0 "
                m_lastSelCount = 0
            Else
                m_lastSelCount = g_REAL_SELECTION_PARCELIDs.Length
                Me.txtSEL.Text = "Selected: " & g_REAL_SELECTION_PARCELIDs.Length
            End If
        Else
            Me.txtSEL.Text = "Selected: 0 "
            m_lastSelCount = 0
        End If
    End Sub

    ''' <summary>
    ''' The chosen text picks the action. Matching ignores case, and text that matches no case does
    ''' nothing.
    ''' </summary>
    Private Sub cboSELDo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSELDo.SelectedIndexChanged
        Select Case Me.cboSELDo.SelectedItem
            Case "Zoom To Selected Parcels"

                Me.ZoomToSelected()

            Case "Add Highlighted to Selection"
                Me.btnAddToSelection_Click(Me, e)

            Case "Remove Highlighted from Selection"
                Me.btnRemoveFromSelection_Click(Me, e)

            Case "Clear Parcel Selection List"
                Me.ClearSelection()
        End Select
    End Sub

    ''' <summary>
    ''' Zooms to the bounding box of the selected parcels' polygons. It stops with a message when
    ''' the selection is empty and leaves the view unchanged when GetExtentOfPolys returns "-1".
    ''' </summary>
    Public Sub ZoomToSelected()


        If Not g_REAL_SELECTION_PARCELIDs Is Nothing Then 'select one from highlighted
            If g_REAL_SELECTION_PARCELIDs(0) = "" Then
                MsgBox("No parcels in selection")
                Exit Sub
            End If
        Else
            MsgBox("No parcels in selection")
            Exit Sub
        End If

        ' The cursor is saved here so it can be restored after the map reloads.
        Dim oldcur As Cursor = Me.Cursor
        Me.Cursor = Cursors.WaitCursor



        Dim extent As String = Me.GetExtentOfPolys(g_REAL_SELECTION_POLYS)
        If extent <> "-1" Then
            Dim old_mode As String = GIS.IG88_Mode
            Dim old_zoom As String = GIS.IG88_Zoom

            'pan map and zoom to the extents of selection
            GIS.IG88_Mode = "browse"
            GIS.IG88_XY = CStr(Me.PB1.Width / 2) & "+" & CStr(Me.PB1.Height / 2)
            ' Unlike mode and zoom, IG88_Extent is not restored afterwards, so it keeps the new
            ' extent.
            GIS.IG88_Extent = extent
            GIS.IG88_Zoom = "0"
            Me.loadMap()
            GIS.IG88_Mode = old_mode
            GIS.IG88_Zoom = old_zoom
        End If

        Me.Cursor = oldcur

    End Sub
    ''' <summary>
    ''' Follows the same flow as ZoomToSelected, but tests the highlighted IDs and measures
    ''' g_SELECTION_POLYS.
    ''' </summary>
    Public Sub ZoomToHighlighted()

        If Not g_SELECTION_IDs Is Nothing Then 'select one from highlighted
            If g_SELECTION_IDs(0) < 1 Then
                MsgBox("No parcels highlighted")
                Exit Sub
            End If
        Else
            MsgBox("No parcels highlighted")
            Exit Sub
        End If
        Dim oldcur As Cursor = Me.Cursor
        Me.Cursor = Cursors.WaitCursor



        Dim extent As String = Me.GetExtentOfPolys(g_SELECTION_POLYS)
        If extent <> "-1" Then
            Dim old_mode As String = GIS.IG88_Mode
            Dim old_zoom As String = GIS.IG88_Zoom

            'pan map and zoom to the extents of selection
            GIS.IG88_Mode = "browse"
            GIS.IG88_XY = CStr(Me.PB1.Width / 2) & "+" & CStr(Me.PB1.Height / 2)
            GIS.IG88_Extent = extent
            GIS.IG88_Zoom = "0"
            Me.loadMap()
            GIS.IG88_Mode = old_mode
            GIS.IG88_Zoom = old_zoom
        End If

        Me.Cursor = oldcur

    End Sub

    ''' <summary>
    ''' "Clear Highlighted" drops the highlight arrays and buffer state, hides the progress bar and
    ''' notice, and reloads the map. If a full background image is in use, it is rebuilt at the
    ''' form's current size.
    ''' </summary>
    Private Sub cboHLDo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboHLDo.SelectedIndexChanged
        Select Case Me.cboHLDo.SelectedItem
            Case "Clear Highlighted"

                Dim oldcur As Cursor = Me.Cursor
                Me.Cursor = Cursors.WaitCursor

                'clear Map
                g_SELECTION_IDs = Nothing
                g_SELECTION_POINTS = Nothing
                g_SELECTION_LINES = Nothing
                g_SELECTION_POLYS = Nothing
                ' The buffer flag, the selection type and both buffer polygons are cleared
                ' together with the highlight.
                modPublic.g_HaveBuffer = False
                modPublic.g_CurrentSelectionType = 0
                modPublic.g_BufferPoly_FORM = Nothing
                modPublic.g_BufferPoly_WORLD = Nothing

                Me.ProgressBar1.Visible = False
                Me.txtNotice.Text = ""
                Me.txtNotice.Visible = False
                Me.PB1.Refresh()

                Dim old_mode As String = GIS.IG88_Mode
                Dim old_zoom As String = GIS.IG88_Zoom

                GIS.IG88_Mode = "browse"
                GIS.IG88_XY = CStr(Me.PB1.Width / 2) & "+" & CStr(Me.PB1.Height / 2)
                GIS.IG88_Zoom = "0"
                Me.loadMap()
                GIS.IG88_Mode = old_mode
                GIS.IG88_Zoom = old_zoom

                ' The background is rebuilt only when one is set and its type is "full"; both
                ' comparisons ignore case.
                If m_strBackground <> "NONE" Then
                    If m_strBackgroundType = "full" Then
                        Dim bm As New Bitmap(Me.BackgroundImage, Me.Width, Me.Height)
                        Me.BackgroundImage = bm
                    End If
                End If

                Me.Cursor = oldcur
            Case "Zoom To Highlighted"
                Me.ZoomToHighlighted()
        End Select
    End Sub

    ''' <summary>
    ''' Returns the polygons' bounding box as "xmin+ymin+xmax+ymax", padded by 100 on each side, in
    ''' the form ZoomToSelected stores in IG88_Extent. Bounds start at ±99999999 sentinels, and if
    ''' any bound still holds its sentinel the result is "-1". That happens for an empty array or
    ''' when no polygon's Item(1).Count is positive. Example: Left 10, Right 50, Bottom 20, Top 80
    ''' gives "-90+-80+150+180".
    ''' </summary>
    Public Function GetExtentOfPolys(ByVal inPolys() As ms1138.CPolygon) As String
        Dim xmax As Double = -99999999
        Dim xmin As Double = 99999999
        Dim ymax As Double = -99999999
        Dim ymin As Double = 99999999
        Dim parts As Integer
        For i As Integer = 0 To inPolys.Length - 1
            For parts = 1 To inPolys(i).Item(1).Count
                If xmax < inPolys(i).Item(1).Right Then
                    xmax = inPolys(i).Item(1).Right
                End If
                If xmin > inPolys(i).Item(1).Left Then
                    xmin = inPolys(i).Item(1).Left
                End If
                If ymax < inPolys(i).Item(1).Top Then
                    ymax = inPolys(i).Item(1).Top
                End If
                If ymin > inPolys(i).Item(1).Bottom Then
                    ymin = inPolys(i).Item(1).Bottom
                End If
            Next
        Next
        If xmax = -99999999 Or xmin = 99999999 Or ymax = -99999999 Or ymin = 99999999 Then
            Return "-1"
        Else
            Return xmin - 100 & "+" & ymin - 100 & "+" & xmax + 100 & "+" & ymax + 100
        End If
    End Function

    ''' <summary>
    ''' Writes the first column of every row in lstZoom2, lstStreet and lstZoom4 to three separate
    ''' text files, one value per line; the variable sql holds each file path.
    ''' </summary>
    Private Sub btnExportLists_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExportLists.Click

        Dim currrow As DataRowView = Me.lstZoom2.SelectedItem
        Dim sql As String
        Dim file As String = ""

        For i As Long = 0 To Me.lstZoom2.Items.Count - 1
            currrow = Me.lstZoom2.Items(i)

            ' A CRLF follows every row except the last, so the file has no trailing line break.
            If i < Me.lstZoom2.Items.Count - 1 Then
                file = CStr(file & currrow.Item(0) & vbCrLf)
            Else
                file = CStr(file & currrow.Item(0))
            End If
        Next
        file = file.Trim(vbCr)

        sql = "C:\listoutPIN.txt"
        modDataAccess.SaveTextToFile(file, sql, "")
        file = ""
        For i As Long = 0 To Me.lstStreet.Items.Count - 1
            currrow = Me.lstStreet.Items(i)

            If i < Me.lstStreet.Items.Count - 1 Then
                file = CStr(file & currrow.Item(0) & vbCrLf)
            Else
                file = CStr(file & currrow.Item(0))
            End If
        Next
        file = file.Trim(vbCr)

        sql = "C:\listoutSTR.txt"

        modDataAccess.SaveTextToFile(file, sql, "")
        file = ""
        For i As Long = 0 To Me.lstZoom4.Items.Count - 1
            currrow = Me.lstZoom4.Items(i)

            If i < Me.lstZoom4.Items.Count - 1 Then
                file = CStr(file & currrow.Item(0) & vbCrLf)
            Else
                file = CStr(file & currrow.Item(0))
            End If
        Next
        file = file.Trim(vbCr)

        sql = "C:\listoutOWN.txt"

        modDataAccess.SaveTextToFile(file, sql, "")
    End Sub



    ''' <summary>
    ''' Empty handler: typing in txtSearchStreet triggers no action here.
    ''' </summary>
    Private Sub txtSearchStreet_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSearchStreet.TextChanged

    End Sub


    ''' <summary>
    ''' No Handles clause, so nothing calls this unless it is wired up elsewhere.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub




    ''' <summary>
    ''' Wired to GroupSS.Enter but performs nothing.
    ''' </summary>
    Private Sub GroupBox6_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupSS.Enter

    End Sub

    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Label27_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub


End Class
