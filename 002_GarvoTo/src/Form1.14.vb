' Handles the map form's print preview and page setup, turns the GIS control's IG88_Extent string
' into numeric bounds, and opens tool windows picked from the plugin combo box. Printing goes
' through the shared MyPrintDocument: btnSetup_Click lets the user edit its page settings, and
' btnPreview_Click forces landscape and margins on it before previewing or, in kiosk mode,
' printing at once. ParseCurrentExtent fills the m_EXT_ fields and ParseOriginalExtent the
' m_ORIG_EXT_ fields, each from the extent text as it stands when called. Option Compare Text
' makes every = and Select Case string test here case-insensitive, including the "NONE" checks and
' the plugin names.
Option Compare Text
Option Explicit On 

Imports Microsoft.VisualBasic.Compatibility
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices.Marshal
Imports System.Threading
Imports System.Data.OleDb
Imports ADODB


Partial Public Class Form1
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Marks the printout as coming from PB1 when a buffer exists, a selection list exists or the
    ''' first real selection ID is positive; the flag is set before the kiosk price prompt, so it
    ''' stays set even if the user then answers No.
    ''' </summary>
    Private Sub btnPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPreview.Click

        If g_HaveBuffer = True Then g_isPrintFromPB1 = True
        If Not g_SELECTION_IDs Is Nothing Then g_isPrintFromPB1 = True
        If Not g_REAL_SELECTION_IDs Is Nothing Then
            ' Assumes the array has at least one element whenever it is not Nothing, since element
            ' 0 is read directly.
            If g_REAL_SELECTION_IDs(0) > 0 Then g_isPrintFromPB1 = True
        End If

        If g_PMB_strKioskMode = "1" Then
            If Not g_PMB_strPrintPrice = "NONE" Then
                ' Answering No leaves before the form is disabled, so nothing needs restoring on
                ' that path.
                If MsgBox("Printouts are " & g_PMB_strPrintPrice & " each.  Continue?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
            End If
        End If

        ' The form stays disabled for the whole dialog sequence; the Finally block restores
        ' Enabled and the cursor even if a dialog or the print call throws.
        Me.Cursor = Cursors.WaitCursor
        Me.Enabled = False

        Try
            Dim tmpOrigExtent As String = GIS.IG88_Extent
            Dim objInputBox As New frmInputBox
            ' The title dialog is modal and shown only outside kiosk mode, so the title is entered
            ' before the preview starts.
            If g_PMB_isKioskMode = False Then
                objInputBox.Label1.Text = "To add a title to your map, enter it here:"
                objInputBox.TextBox1.Text = ""
                objInputBox.ShowDialog()
            End If

            ' This page setup dialog is never shown; it serves only to reach MyPrintDocument's
            ' page settings, because assigning Document makes PageSettings the document's default
            ' page settings.
            Dim obj As New System.Windows.Forms.PageSetupDialog


            'Assign the document that will set up the page:

            obj.Document = MyPrintDocument
            obj.PageSettings.Landscape = True
            ' Margins are in hundredths of an inch, so 25 gives a quarter-inch border on every
            ' side.
            obj.PageSettings.Margins.Bottom = 25
            obj.PageSettings.Margins.Top = 25
            obj.PageSettings.Margins.Left = 25
            obj.PageSettings.Margins.Right = 25


            Dim dialog As New System.Windows.Forms.PrintPreviewDialog
            dialog.Document = MyPrintDocument
            dialog.Text = "Print Preview"
            ' These indexes follow Mono's PrintPreviewDialog: Controls(0) is its ToolBar (buttons Print,
            ' Zoom, ...; child controls Page label, page NumericUpDown, Close).
            CType(dialog.Controls(0), ToolBar).Buttons(1).Visible = False  'Gets rid of Zoom
            dialog.Controls(0).Controls(1).Visible = False  'Gets rid of up/down/left/right arrows
            CType(dialog.Controls(0), ToolBar).Buttons(0).Visible = False  'Gets rid of Printer Icon

            ' The preview opens at the main form's size.
            dialog.Size = Me.Size

            If g_PMB_strKioskMode <> "1" Then
                ' Mono's preview draws each page on an unturned sheet of PaperSize, so for the preview the
                ' landscape sheet is given as the paper itself, and the page settings are put back after.
                Dim paper As PaperSize = obj.PageSettings.PaperSize
                ' For example a Letter sheet of 850 by 1100 hundredths becomes 1100 by 850 with
                ' Landscape off; after the modal preview closes, the original PaperSize object and
                ' Landscape are put back so a real print uses normal landscape settings.
                obj.PageSettings.PaperSize = New PaperSize(paper.PaperName, paper.Height, paper.Width) : obj.PageSettings.Landscape = False
                dialog.ShowDialog()
                obj.PageSettings.PaperSize = paper : obj.PageSettings.Landscape = True
            Else
                ' Kiosk mode skips the preview and prints straight away with MyPrintDocument's
                ' current settings.
                obj.Document.Print()
            End If

            objInputBox.Dispose()
            obj.Dispose()
            dialog.Dispose()
        Finally
            Me.Enabled = True
            Me.Cursor = Nothing
        End Try

        ' The kiosk message is shown after Finally, so the form is already enabled; an exception
        ' escaping the Try skips it.
        If g_PMB_strKioskMode = "1" Then
            If Not g_PMB_strPrintMessage = "NONE" Then
                MsgBox(g_PMB_strPrintMessage)
            End If
        End If

        ' Cleared only after a preview or print finishes without an exception; a throw in the Try
        ' leaves the flag as it was.
        g_needToMakePrintPB = False
    End Sub

    ''' <summary>
    ''' Edits the same MyPrintDocument settings; orientation and margins chosen here are overwritten
    ''' on the next preview, while other choices such as paper size carry into it.
    ''' </summary>
    Private Sub btnSetup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetup.Click
        PageSetupDialog1.Document = MyPrintDocument
        PageSetupDialog1.ShowDialog(Me)
    End Sub

    Private Sub PrintDataDialog_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
    End Sub

    Private Sub BuildFormImage()
    End Sub

    ''' <summary>
    ''' Splits the extent text into four signed numbers and stores the first as x-min, then y-min,
    ''' x-max and y-max, plus the derived width and height, in the m_EXT_ fields.
    ''' </summary>
    Private Sub ParseCurrentExtent()


        ' Any failure, such as an empty string, a missing sign that leaves an index at -1, or text
        ' that will not convert to Double, jumps to WhereErr; fields already assigned keep their
        ' new values and the rest keep their old ones.
        On Error GoTo WhereErr

        'This sub parses the IG88_Extent property into workable numbers!
        Dim tmpCurrentExtentString As String = GIS.IG88_Extent
        Dim intPlacePlus As Integer = -1
        Dim intPlaceDoublePlus As Integer = -1
        ' If a "+-" or "++" pair exists, the string is split at the first one: the part before it
        ' gives the first two numbers and the part from its second character on gives the last
        ' two.
        intPlacePlus = tmpCurrentExtentString.IndexOf("+-")
        Dim intHyphen1Place As Integer = intPlacePlus
        If intPlacePlus < 0 Then
            intPlaceDoublePlus = tmpCurrentExtentString.IndexOf("++")
            intHyphen1Place = intPlaceDoublePlus
        End If

        Dim intHyphen2Place As Integer = -1
        Dim intHyphen3Place As Integer = -1
        Dim tmpMaxX As String
        Dim tmpMinX As String
        Dim tmpMaxY As String
        Dim tmpMinY As String

        ' With no pair, numbers are peeled off from the right: each cut is at the last "+", or the
        ' last "-" if there is none, so each slice keeps its sign. E.g. "-100+200+300+400" loses
        ' its lead "-", and cuts at 11, 7 and 3 give "+400", "+300", "+200" and "100".
        If intPlacePlus < 0 And intPlaceDoublePlus < 0 Then
            Dim strLeadSign As String = ""
            ' A leading sign belongs to the first number and is removed so it is not taken as a
            ' cut point; it is put back onto the x-min text after this branch's conversions.
            If tmpCurrentExtentString.Substring(0, 1) = "-" Or tmpCurrentExtentString.Substring(0, 1) = "+" Then
                strLeadSign = tmpCurrentExtentString.Substring(0, 1)
                tmpCurrentExtentString = tmpCurrentExtentString.Substring(1, tmpCurrentExtentString.Length - 1)
            End If
            intHyphen3Place = tmpCurrentExtentString.LastIndexOf("+")
            If intHyphen3Place < 0 Then
                intHyphen3Place = tmpCurrentExtentString.LastIndexOf("-")
            End If
            tmpMaxY = tmpCurrentExtentString.Substring(intHyphen3Place, tmpCurrentExtentString.Length - intHyphen3Place)
            Dim chopped As String = tmpCurrentExtentString.Substring(0, intHyphen3Place)
            intHyphen2Place = chopped.LastIndexOf("+")
            If intHyphen2Place < 0 Then
                intHyphen2Place = chopped.LastIndexOf("-")
            End If
            tmpMaxX = chopped.Substring(intHyphen2Place, chopped.Length - intHyphen2Place)
            chopped = chopped.Substring(0, intHyphen2Place)
            Dim intHyphen4Place As Integer = -1
            intHyphen4Place = chopped.LastIndexOf("+")
            If intHyphen4Place < 0 Then
                intHyphen4Place = chopped.LastIndexOf("-")
            End If
            tmpMinY = chopped.Substring(intHyphen4Place, chopped.Length - intHyphen4Place)
            tmpMinX = chopped.Substring(0, intHyphen4Place)
            ' Leading plus signs are removed from each slice before conversion.
            If tmpMinX.Substring(0, 1) = "+" Then
                tmpMinX = tmpMinX.Substring(1, tmpMinX.Length - 1)
            End If
            If tmpMinY.Substring(0, 1) = "+" Then
                tmpMinY = tmpMinY.Substring(1, tmpMinY.Length - 1)
            End If
            If tmpMaxX.Substring(0, 1) = "+" Then
                tmpMaxX = tmpMaxX.Substring(1, tmpMaxX.Length - 1)
            End If
            If tmpMaxY.Substring(0, 1) = "+" Then
                tmpMaxY = tmpMaxY.Substring(1, tmpMaxY.Length - 1)
            End If
            ' These assignments are repeated after the If block, so the later ones decide the
            ' stored values; only those see the restored lead sign, giving x-min -100 rather than
            ' 100 in the example.
            m_EXT_xMin = CType(tmpMinX, Double)
            m_EXT_yMin = CType(tmpMinY, Double)
            m_EXT_xMax = CType(tmpMaxX, Double)
            m_EXT_yMax = CType(tmpMaxY, Double)
            tmpMinX = strLeadSign & tmpMinX
        Else
            ' For example "100+200+-300+400" has its pair at index 7, giving "100+200" and
            ' "-300+400"; cuts at 3 and 4 give "100", "+200", "-300" and "+400", which CType
            ' converts with their signs.
            Dim tmpXString As String = tmpCurrentExtentString.Substring(0, intHyphen1Place)
            Dim tmpYString As String = tmpCurrentExtentString.Substring(intHyphen1Place + 1, tmpCurrentExtentString.Length - (intHyphen1Place + 1))
            intHyphen2Place = tmpXString.LastIndexOf("+")
            ' A "+" at index 0 or 1, or none at all, is not used as the cut; the last "-" is used
            ' instead, so "-5-10" splits at index 2 into "-5" and "-10".
            If intHyphen2Place <= 1 Then
                intHyphen2Place = tmpXString.LastIndexOf("-")
            End If
            intHyphen3Place = tmpYString.LastIndexOf("+")
            If intHyphen3Place <= 1 Then
                intHyphen3Place = tmpYString.LastIndexOf("-")
            End If
            tmpMinX = tmpXString.Substring(0, intHyphen2Place)
            tmpMinY = tmpXString.Substring(intHyphen2Place, tmpXString.Length - intHyphen2Place)
            tmpMaxX = tmpYString.Substring(0, intHyphen3Place)
            tmpMaxY = tmpYString.Substring(intHyphen3Place, tmpYString.Length - intHyphen3Place)
        End If
        m_EXT_xMax = CType(tmpMaxX, Double)
        m_EXT_xMin = CType(tmpMinX, Double)
        m_EXT_yMin = CType(tmpMinY, Double)
        m_EXT_yMax = CType(tmpMaxY, Double)
        ' Width and height are max minus min: for "-100+200+300+400" width is 300 - (-100) = 400
        ' and height 400 - 200 = 200; either is negative when a max is below its min.
        m_EXT_width = CType(tmpMaxX, Double) - CType(tmpMinX, Double)
        m_EXT_height = CType(tmpMaxY, Double) - CType(tmpMinY, Double)

        Exit Sub
' Reports the failure in TextBox1 and starts Timer4 instead of passing an error to the caller.
WhereErr:
        TextBox1.Text = "Error Parsing Extent"
        Timer4.Enabled = True
    End Sub

    ''' <summary>
    ''' Same parse as ParseCurrentExtent on the current IG88_Extent text, with the final values
    ''' going to the m_ORIG_EXT_ fields; it has no error handler, so empty or malformed text throws
    ''' to the caller.
    ''' </summary>
    Private Sub ParseOriginalExtent()

        'This sub parses the IG88_Extent property into workable numbers!
        Dim tmpCurrentExtentString As String = GIS.IG88_Extent
        Dim intPlacePlus As Integer = -1
        Dim intPlaceDoublePlus As Integer = -1
        intPlacePlus = tmpCurrentExtentString.IndexOf("+-")
        Dim intHyphen1Place As Integer = intPlacePlus
        If intPlacePlus < 0 Then
            intPlaceDoublePlus = tmpCurrentExtentString.IndexOf("++")
            intHyphen1Place = intPlaceDoublePlus
        End If

        Dim intHyphen2Place As Integer = -1
        Dim intHyphen3Place As Integer = -1

        Dim tmpMaxX As String
        Dim tmpMinX As String
        Dim tmpMaxY As String
        Dim tmpMinY As String

        If intPlacePlus < 0 And intPlaceDoublePlus < 0 Then
            Dim strLeadSign As String = ""
            If tmpCurrentExtentString.Substring(0, 1) = "-" Or tmpCurrentExtentString.Substring(0, 1) = "+" Then
                strLeadSign = tmpCurrentExtentString.Substring(0, 1)
                tmpCurrentExtentString = tmpCurrentExtentString.Substring(1, tmpCurrentExtentString.Length - 1)
            End If
            intHyphen3Place = tmpCurrentExtentString.LastIndexOf("+")
            If intHyphen3Place < 0 Then
                intHyphen3Place = tmpCurrentExtentString.LastIndexOf("-")
            End If
            tmpMaxY = tmpCurrentExtentString.Substring(intHyphen3Place, tmpCurrentExtentString.Length - intHyphen3Place)
            Dim chopped As String = tmpCurrentExtentString.Substring(0, intHyphen3Place)
            intHyphen2Place = chopped.LastIndexOf("+")
            If intHyphen2Place < 0 Then
                intHyphen2Place = chopped.LastIndexOf("-")
            End If
            tmpMaxX = chopped.Substring(intHyphen2Place, chopped.Length - intHyphen2Place)
            chopped = chopped.Substring(0, intHyphen2Place)
            Dim intHyphen4Place As Integer = -1
            intHyphen4Place = chopped.LastIndexOf("+")
            If intHyphen4Place < 0 Then
                intHyphen4Place = chopped.LastIndexOf("-")
            End If
            tmpMinY = chopped.Substring(intHyphen4Place, chopped.Length - intHyphen4Place)
            tmpMinX = chopped.Substring(0, intHyphen4Place)
            If tmpMinX.Substring(0, 1) = "+" Then
                tmpMinX = tmpMinX.Substring(1, tmpMinX.Length - 1)
            End If
            If tmpMinY.Substring(0, 1) = "+" Then
                tmpMinY = tmpMinY.Substring(1, tmpMinY.Length - 1)
            End If
            If tmpMaxX.Substring(0, 1) = "+" Then
                tmpMaxX = tmpMaxX.Substring(1, tmpMaxX.Length - 1)
            End If
            If tmpMaxY.Substring(0, 1) = "+" Then
                tmpMaxY = tmpMaxY.Substring(1, tmpMaxY.Length - 1)
            End If
            ' These four lines write the m_EXT_ fields, not the m_ORIG_EXT_ ones, so on this
            ' branch a call also changes the current-extent values, with x-min lacking any
            ' stripped lead sign.
            m_EXT_xMin = CType(tmpMinX, Double)
            m_EXT_yMin = CType(tmpMinY, Double)
            m_EXT_xMax = CType(tmpMaxX, Double)
            m_EXT_yMax = CType(tmpMaxY, Double)
            tmpMinX = strLeadSign & tmpMinX
        Else
            Dim tmpXString As String = tmpCurrentExtentString.Substring(0, intHyphen1Place)
            Dim tmpYString As String = tmpCurrentExtentString.Substring(intHyphen1Place + 1, tmpCurrentExtentString.Length - (intHyphen1Place + 1))
            intHyphen2Place = tmpXString.LastIndexOf("+")
            If intHyphen2Place <= 1 Then
                intHyphen2Place = tmpXString.LastIndexOf("-")
            End If
            intHyphen3Place = tmpYString.LastIndexOf("+")
            If intHyphen3Place <= 1 Then
                intHyphen3Place = tmpYString.LastIndexOf("-")
            End If
            tmpMinX = tmpXString.Substring(0, intHyphen2Place)
            tmpMinY = tmpXString.Substring(intHyphen2Place, tmpXString.Length - intHyphen2Place)
            tmpMaxX = tmpYString.Substring(0, intHyphen3Place)
            tmpMaxY = tmpYString.Substring(intHyphen3Place, tmpYString.Length - intHyphen3Place)
        End If
        ' Only these final lines fill the original-extent fields, with the lead sign restored on
        ' x-min.
        m_ORIG_EXT_xMax = CType(tmpMaxX, Double)
        m_ORIG_EXT_xMin = CType(tmpMinX, Double)
        m_ORIG_EXT_yMin = CType(tmpMinY, Double)
        m_ORIG_EXT_yMax = CType(tmpMaxY, Double)
        m_ORIG_EXT_width = CType(tmpMaxX, Double) - CType(tmpMinX, Double)
        m_ORIG_EXT_height = CType(tmpMaxY, Double) - CType(tmpMinY, Double)
    End Sub

    ''' <summary>
    ''' Each tool case refuses a second copy by checking a global open flag or the Visible state of
    ''' a shared form; this handler reads those flags but never sets them.
    ''' </summary>
    Private Sub comboPlugins_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comboPlugins.SelectedIndexChanged

        ' Nothing opens without a loaded map, and this exit leaves the chosen item showing.
        If m_isMapLoaded = False Then
            MsgBox("Please load a map")
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor

        Select Case Me.comboPlugins.SelectedItem

            Case "Enhanced Printing"

            Case "Buffer Tool"

            Case "Editor"

            Case "Info Window"
                ' Info Window and Address Viewer reuse single global form instances and only make
                ' them visible, while the other tools create a new window that is handed this
                ' form.
                If g_frmInfo.Visible = True Then
                    MsgBox("Info Window is already open... please find it")
                    Me.Cursor = Nothing
                    Exit Sub
                Else
                    g_frmInfo.Visible = True
                End If

            Case "Drawing"
                ' Early exits reset the cursor themselves because they skip the shared reset at
                ' the end, which also leaves the combo showing the chosen item.
                If g_isDrawingToolOpen = True Then
                    MsgBox("Drawing Tool is already open... please find its window")
                    Me.Cursor = Nothing
                    Exit Sub
                End If

                Dim frm As New frmDrawing(Me)

                frm.Show()

            Case "Bookmarks"
                If g_isBookmarkToolOpen = True Then
                    MsgBox("Bookmarks window is already open... please find it")
                    Me.Cursor = Nothing
                    Exit Sub
                End If

                Dim frmBookmarks As New frmBookmarkTool(Me)
                frmBookmarks.Show()

            Case "Data Viewer"
                If g_isAttributeViewerOpen = True Then
                    MsgBox("Data Viewer is already open... please find its window")
                    Me.Cursor = Nothing
                    Exit Sub
                End If

                Dim frmAttr As New frmAttributes(Me)
                frmAttr.Show()

            Case "Query Builder"
                If g_isQueryToolOpen Then
                    MsgBox("Query Builder is already open... please find its window")
                    Me.Cursor = Nothing
                    Exit Sub
                End If

                Dim frm As New frmQueryTool(Me)
                frm.Show()

            Case "Abutters Tool"

                Dim index As Integer
                ' The Abutters Tool needs the parcel layer listed in lstLayers; IndexOf gives -1
                ' when m_ParcelLayerName is not among the items.
                index = lstLayers.Items.IndexOf(m_ParcelLayerName)

                If index < 0 Then

                    MsgBox("Parcel layer not found in map... Cannot run AbuttersTool.")
                    Me.Cursor = Nothing
                    Exit Sub
                End If

                If g_isAbuttersToolOpen = True Then
                    MsgBox("Abutters Tool is already open... please find its window")
                    Me.Cursor = Nothing
                    Exit Sub
                End If

                Dim frmTemp As New frmAbuttersTool(Me)

                frmTemp.Show()

            Case "MapbookTool"

            Case "Web Publisher"
                If g_isWebPublisherOpen = True Then
                    MsgBox("Web Publisher is already open... please find its window")
                    Me.Cursor = Nothing
                    Exit Sub
                End If
                Dim frm As New frmWebPublish(Me)
                frm.Show()
            Case "Address Viewer"
                If g_frmMultiAdd.Visible = True Then
                    MsgBox("Address Viewer is already open... please find its window")
                    Me.Cursor = Nothing
                    Exit Sub
                Else
                    g_frmMultiAdd.Visible = True
                End If

            ' "Select" only resets the cursor and keeps the item shown.
            Case "Select"

                Me.Cursor = Nothing
                Exit Sub


            Case Else


        End Select

        Me.Cursor = Nothing
        ' Clearing the selection raises this handler again with no item, which matches none of the
        ' named cases and so only resets the cursor and selection once more.
        comboPlugins.SelectedItem = Nothing
    End Sub

    Private Sub Form1_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged

    End Sub


    Private Sub pbLocus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbLocus.Click
    End Sub
End Class
