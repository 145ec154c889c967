' Prints a one-page record sheet for the parcel chosen in lstSelParcelIDs, prints every listed
' parcel in turn, exports selected parcels joined with an external table to a tab-delimited text
' file, and locates the chosen parcel on the map. btnPrintRecord_Click sets up MyPrintDocument2
' and either previews it or sends it to the printer, and MyPrintDocument2_PrintPage draws the page
' for whatever index is then selected. btnPrintAllRecords_Click sets m_isPrintMulti and steps
' SelectedIndex through the list, calling btnPrintRecord_Click for each index so each record
' prints without a preview. The export reads the layer's join settings from the project's .gis
' file, writes a header row of field names, then writes lines of grid values followed by
' joined-table values.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.IO

Partial Public Class Form1
	Inherits System.Windows.Forms.Form

    'set to true when printing all



    Private Const SWP_HIDEWINDOW As Integer = &H80

    ''' <summary>
    ''' Draws a single page, so HasMorePages is always set False at the end. Every position is an
    ''' offset from e.MarginBounds, and the location image comes from g_REAL_SELECTION_BMP at
    ''' lstSelParcelIDs.SelectedIndex, so an item must be selected whenever pbSelectionLocation
    ''' holds an image.
    ''' </summary>
    Private Sub MyPrintDocument2_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles MyPrintDocument2.PrintPage
        Dim strTitle As String = m_strTitle

        Dim mybgcolorGainsboro As New SolidBrush(Color.Gainsboro)
        Dim mybgcolorLightgray As New SolidBrush(Color.LightGray)
        Dim mybrushBlack As New SolidBrush(Color.Black)
        Dim mybrushPC As New SolidBrush(Color.LightSlateGray)
        Dim mybrushwhite As New SolidBrush(Color.White)
        Dim mypenGray As New Pen(Color.Gray, 2)
        Dim mypenDimGray As New Pen(Color.DimGray, 3)
        Dim gra As Graphics = e.Graphics

        Dim recTitle As New Rectangle
        Dim recLogo As Rectangle
        Dim recLocationSign As Rectangle
        Dim recHousePhoto As Rectangle
        Dim photoHeight As Integer, photoWidth As Integer
        Dim hammyScale As Single
        Dim elbowGrease As Single
        Dim celerySticks As Single
        Dim sPrepText As String

        gra.SmoothingMode = SmoothingMode.AntiAlias
        gra.InterpolationMode = InterpolationMode.HighQualityBicubic
        ' On a printer page libgdiplus places text in points but shapes in hundredths of an inch; in
        ' points scaled by 0.72 both are in hundredths of an inch. The preview draws on a bitmap.
        If Not MyPrintDocument2.PrintController.IsPreview Then gra.PageUnit = GraphicsUnit.Point : gra.ScaleTransform(0.72, 0.72)

        'The border
        gra.DrawRectangle(mypenDimGray, e.MarginBounds)

        ' hammyScale is 0.5% of the margin width. For example, a width of 750 gives 3.75,
        ' elbowGrease gives -3.75, and with a 100-wide pbLogo celerySticks gives 107.5.
        hammyScale = e.MarginBounds.Width * 0.005
        elbowGrease = -hammyScale
        celerySticks = ((pbLogo.Width) + hammyScale) + (hammyScale)

        gra.FillRectangle(mybgcolorGainsboro, e.MarginBounds)

        ' With the numbers above, Y is Top + 3.75, Width is 750 - 111.25 = 638.75, and Height is
        ' the margin height minus 7.5. Rectangle fields are Integer, so each Single result is
        ' rounded on assignment.
        recTitle.X = (e.MarginBounds.Left + hammyScale)
        recTitle.Y = (e.MarginBounds.Top + (elbowGrease + hammyScale + hammyScale))
        recTitle.Width = (e.MarginBounds.Width() - (celerySticks + hammyScale))
        recTitle.Height = (e.MarginBounds.Height - (elbowGrease + hammyScale + hammyScale + hammyScale))

        gra.FillRectangle(mybgcolorGainsboro, recTitle)

        gra.InterpolationMode = InterpolationMode.Default
        gra.InterpolationMode = InterpolationMode.HighQualityBicubic

        Dim pbLogoHEight As Integer
        Dim pbLogoWidth As Integer

        ' Uses the logo image's own size when there is one, otherwise the control's size.
        ' pbLogoHEight then pushes the location frame, the building photo and the text panel down,
        ' and pbLogoWidth pushes the title and sign to the right.
        If Not pbLogo.Image Is Nothing Then
            pbLogoHEight = pbLogo.Image.Height
            pbLogoWidth = pbLogo.Image.Width
        Else
            pbLogoHEight = pbLogo.Height
            pbLogoWidth = pbLogo.Width
        End If

        '------Placement of the logo
        Dim myBitmapLogo As Bitmap

        If Not pbLogo.Image Is Nothing Then

            ' Copies the logo at its natural size and draws it 30 in and 20 down from the margin
            ' corner. The frame around it is 4 wider and 2 taller than the bitmap.
            myBitmapLogo = New Bitmap(pbLogo.Image, pbLogoWidth, pbLogoHEight)

            gra.DrawImage(myBitmapLogo, e.MarginBounds.Left + 30, e.MarginBounds.Top + 20)

            recLogo.X = e.MarginBounds.Left + 30
            recLogo.Y = e.MarginBounds.Top + 20

            recLogo.Width = myBitmapLogo.Width + 4 : recLogo.Height = myBitmapLogo.Height + 2

            gra.DrawRectangle(mypenGray, recLogo)

        End If
        '--------------------

        gra.DrawString(txtTitle.Text, txtTitlePrint.Font, Brushes.Black, e.MarginBounds.Left + 30 + pbLogoWidth + 15, e.MarginBounds.Top + 17)

        ' The sign image sits beside the logo, 15 to the right of its edge and 48 below the margin
        ' top, under the title drawn at 17.
        Dim bmpsign As Bitmap

        bmpsign = New Bitmap(Me.logoSignPrint.Image)

        gra.DrawImage(bmpsign, e.MarginBounds.Left + 30 + pbLogoWidth + 15, e.MarginBounds.Top + 48)


        ' The header's x position adds PictureBox4's image width to the sign position, so
        ' PictureBox4 must hold an image when a page is drawn.
        gra.DrawString(Me.txtHeaderPrint.Text, Me.txtHeaderPrint.Font, Brushes.Maroon, Me.PictureBox4.Image.Width + 15 + e.MarginBounds.Left + 30 + pbLogoWidth + 7, e.MarginBounds.Top + 56)

        gra.DrawString(Label8Print.Text, Label8Print.Font, Brushes.Black, e.MarginBounds.Left + 30 + pbLogoWidth + 30 + 180, e.MarginBounds.Top + 56)

        ' The frame height follows the selected location bitmap. Without an image, a 280 by 208
        ' default is used, giving a frame 216 high.
        If Not pbSelectionLocation.Image Is Nothing Then
            photoHeight = g_REAL_SELECTION_BMP(lstSelParcelIDs.SelectedIndex).Height
            photoWidth = g_REAL_SELECTION_BMP(lstSelParcelIDs.SelectedIndex).Width
        Else
            photoHeight = 208
            photoWidth = 280
        End If

        recLocationSign.X = e.MarginBounds.Left + 30 : recLocationSign.Y = e.MarginBounds.Top + 30 + pbLogoHEight + 30
        ' "/" is floating division, so a 560 by 420 bitmap gives (280 / 560) * 420 = 210, plus 8,
        ' for a frame 218 high that leaves 8 of silver below the image.
        recLocationSign.Width = 290 : recLocationSign.Height = ((280 / photoWidth) * photoHeight) + 8 'maintain aspect ratio for bmp image

        ' The silver fill goes down first so the image, or the placeholder text, is drawn over it,
        ' and the border is drawn last on top.
        gra.FillRectangle(Brushes.Silver, recLocationSign)

        If Not pbSelectionLocation.Image Is Nothing Then

            ' Scales the selected bitmap to 280 wide with its height in proportion and places it
            ' at the frame's top-left corner, leaving 10 of silver to the right inside the
            ' 290-wide frame.
            Dim bmpPHOTO1 As New Bitmap(g_REAL_SELECTION_BMP(lstSelParcelIDs.SelectedIndex), 280, (280 / g_REAL_SELECTION_BMP(lstSelParcelIDs.SelectedIndex).Width) * (g_REAL_SELECTION_BMP(lstSelParcelIDs.SelectedIndex).Height))
            gra.DrawImage(bmpPHOTO1, e.MarginBounds.Left + 30, e.MarginBounds.Top + 30 + pbLogoHEight + 30)

        Else
            gra.DrawString("Location image unavailable", txtNoPhoto.Font, Brushes.White, e.MarginBounds.Left + 30 + 10, e.MarginBounds.Top + 30 + pbLogoHEight + 30 + 10)

        End If

        ' Recomputes the same rectangle before the border, using the same photoWidth and
        ' photoHeight, so the border matches the fill exactly.
        recLocationSign.X = e.MarginBounds.Left + 30 : recLocationSign.Y = e.MarginBounds.Top + 30 + pbLogoHEight + 30
        recLocationSign.Width = 290 : recLocationSign.Height = ((280 / photoWidth) * photoHeight) + 8 'maintain aspect ratio for bmp image

        gra.DrawRectangle(mypenDimGray, recLocationSign)


        'Beginning HOUSE PHOTO PRINTING
        Dim photo1Height As Integer
        Dim photo1Width As Integer

        ' Same sizing rule as the location frame, but the default without a photo is 280 by 180,
        ' giving a frame 188 high.
        If Not pbHousePhoto.Image Is Nothing Then
            photo1Height = pbHousePhoto.Image.Height
            photo1Width = pbHousePhoto.Image.Width
        Else
            photo1Height = 180
            photo1Width = 280
        End If

        ' This offset is fixed at 338 below the margin top plus the logo height and does not
        ' depend on the location image. The location frame starts at 60 plus the logo height, so a
        ' 218-high location frame ends 60 above this one.
        recHousePhoto.X = e.MarginBounds.Left + 30 : recHousePhoto.Y = e.MarginBounds.Top + 30 + pbLogoHEight + 180 + 128
        recHousePhoto.Width = 290 : recHousePhoto.Height = ((280 / photo1Width) * photo1Height) + 8 'maintain aspect ratio for bmp image

        gra.FillRectangle(Brushes.Silver, recHousePhoto)

        If Not pbHousePhoto.Image Is Nothing Then
            ' Scales the building photo to 280 wide, keeping its aspect ratio, in the same way as
            ' the location image.
            Dim bmpPhoto As New Bitmap(pbHousePhoto.Image, 280, ((280 / pbHousePhoto.Image.Width) * pbHousePhoto.Image.Height))
            gra.DrawImage(bmpPhoto, e.MarginBounds.Left + 30, e.MarginBounds.Top + 30 + pbLogoHEight + 180 + 128)
        Else
            gra.DrawString("Building photo unavailable", txtNoPhoto.Font, Brushes.White, e.MarginBounds.Left + 30 + 10, e.MarginBounds.Top + 30 + pbLogoHEight + 180 + 128 + 10)
        End If

        recHousePhoto.X = e.MarginBounds.Left + 30 : recHousePhoto.Y = e.MarginBounds.Top + 30 + pbLogoHEight + 180 + 128
        recHousePhoto.Width = 290 : recHousePhoto.Height = ((280 / photo1Width) * photo1Height) + 8 'maintain aspect ratio for bmp image

        gra.DrawRectangle(mypenDimGray, recHousePhoto)


        Dim fontLegendPrint As Font = fontPrintLegendText.Font

        Dim linespacing As Single = fontLegendPrint.Height

        ' Reuses recHousePhoto for the right-hand text panel: 350 in from the margin, level with
        ' the location frame's top, and 370 by 830 in size.
        recHousePhoto.X = e.MarginBounds.Left + 350 : recHousePhoto.Y = e.MarginBounds.Top + 30 + pbLogoHEight + 30
        recHousePhoto.Width = 370 : recHousePhoto.Height = 830
        gra.FillRectangle(Brushes.White, recHousePhoto)

        recHousePhoto.Width = recHousePhoto.Width : recHousePhoto.Height = recHousePhoto.Height
        gra.DrawRectangle(mypenDimGray, recHousePhoto)

        ' Builds the owner, building and lot sections, each with a heading and a blank line. They
        ' are drawn as one string starting 10 inside the panel's top-left corner.
        sPrepText = "OWNER INFORMATION:" & vbCrLf & vbCrLf & Me.txtOWNER.Text & vbCrLf & "BUILDING INFORMATION:" & vbCrLf & vbCrLf & _
        Me.txtBUILDING.Text & vbCrLf + "LOT INFORMATION:" + vbCrLf + vbCrLf + Me.txtLOT.Text
        gra.DrawString(sPrepText, fontLegendPrint, Brushes.Black, e.MarginBounds.Left + 360, e.MarginBounds.Top + 40 + pbLogoHEight + 30)

        sPrepText = "www.parcelmaps.example"
        ' The three footer strings share the baseline 20 above the bottom margin: one at the left,
        ' one near the right, one near the centre.
        gra.DrawString(sPrepText, fontLegendPrint, Brushes.Black, e.MarginBounds.Left + 30, e.MarginBounds.Bottom - 20)

        sPrepText = "info@parcelmaps.example"
        ' The x position is pulled left from the right margin by twice the string length plus 110,
        ' so a longer string starts further left.
        gra.DrawString(sPrepText, fontLegendPrint, Brushes.Black, e.MarginBounds.Right - (sPrepText.Length * 2) - 110, e.MarginBounds.Bottom - 20)

        sPrepText = "ParcelMaps"
        ' Centres by the margin midpoint minus half the character count minus 20. For example,
        ' width 750 and 10 characters gives Left + 375 - 5 - 20 = Left + 350.
        gra.DrawString(sPrepText, fontLegendPrint, Brushes.Black, e.MarginBounds.Left + (e.MarginBounds.Width / 2) - (sPrepText.Length / 2) - 20, e.MarginBounds.Bottom - 20)

        ' e.Graphics belongs to the print controller, which disposes it after the page (Mono's printing
        ' loses the page when it is disposed here).

        e.HasMorePages = False

    End Sub

    ''' <summary>
    ''' The record preview's Print button (the first on its tool bar) prints the record.
    ''' </summary>
    Private Sub PrintPREVIEWPage_ButtonClick(ByVal sender As Object, ByVal e As ToolBarButtonClickEventArgs)
        ' Only the first tool bar button prints. Any other button falls through and does nothing
        ' here.
        If e.Button Is CType(sender, ToolBar).Buttons(0) Then
            ' A StandardPrintController is not a preview, so the page handler takes its printer
            ' branch and applies the point scaling.
            MyPrintDocument2.PrintController = New StandardPrintController
            MyPrintDocument2.Print()
        End If
    End Sub

    ''' <summary>
    ''' Either shows a preview of the selected record or prints it directly. The preview appears
    ''' only outside kiosk mode and when not called from the print-all loop.
    ''' </summary>
    Private Sub btnPrintRecord_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrintRecord.Click
        Me.Cursor = Cursors.WaitCursor
        ' The form stays disabled while the preview or print runs, so the selection cannot change
        ' mid-print. It is enabled again when the print fails too.
        Me.Enabled = False
        Try

            ' The dialog is never shown. Setting its Document makes its PageSettings the
            ' document's default page settings, so the changes below apply to MyPrintDocument2.
            Dim ThePrintPAGES As New System.Windows.Forms.PageSetupDialog

            ThePrintPAGES.Document = MyPrintDocument2

            ThePrintPAGES.PageSettings.Landscape = False

            ' Margins are in hundredths of an inch, so 50 on each side is half an inch, and
            ' e.MarginBounds in the page handler shrinks to match.
            ThePrintPAGES.PageSettings.Margins.Bottom = 50
            ThePrintPAGES.PageSettings.Margins.Top = 50
            ThePrintPAGES.PageSettings.Margins.Left = 50
            ThePrintPAGES.PageSettings.Margins.Right = 50

            Dim PrintPREVIEWPage As New PrintPreviewDialog

            PrintPREVIEWPage.Document = MyPrintDocument2      'associate this (me control object) with printing object.
            PrintPREVIEWPage.Text = "Print Preview"
            ' Mono's preview leaves its own controller on the document and its Print button unwired, so the
            ' document is sent to the printer again here, and the Print button (first) prints the record.
            MyPrintDocument2.PrintController = New StandardPrintController
            ' A new preview dialog is built on every call, so each dialog gets exactly one handler
            ' on its tool bar. This assumes the dialog's first control is a ToolBar.
            AddHandler CType(PrintPREVIEWPage.Controls(0), ToolBar).ButtonClick, AddressOf PrintPREVIEWPage_ButtonClick

            PrintPREVIEWPage.Size = Me.Size
            ' Kiosk mode "1" always prints directly. Outside kiosk mode, m_isPrintMulti decides
            ' between the preview and a direct print.
            If g_PMB_strKioskMode <> "1" Then
                If m_isPrintMulti = False Then
                    PrintPREVIEWPage.ShowDialog()
                Else
                    ThePrintPAGES.Document.Print()
                End If
            Else
                ThePrintPAGES.Document.Print()
            End If

        Finally
            ' Runs even when printing throws. There is no Catch, so the exception still reaches
            ' the caller, and in the print-all loop it ends the loop.
            Me.Enabled = True
            Me.Cursor = Nothing
        End Try

        ' Shown only after a single kiosk print. The print-all loop shows it once itself, and the
        ' value "NONE" turns the message off.
        If (m_isPrintMulti = False) AndAlso (g_PMB_strKioskMode = "1") Then
            If g_PMB_strPrintMessage <> "NONE" Then
                MsgBox(g_PMB_strPrintMessage)
            End If
        End If

    End Sub

    '###########################   Export the selected records with their joined table values to a text file   ###########################
    Private Sub btnExportTable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExportTable.Click
        ' With nothing listed there is nothing to export, so the handler returns before any file
        ' is touched.
        If Me.lstSelParcelIDs.Items.Count < 1 Then
            MsgBox("No parcels in current selection list")
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor

        Dim i, j, k As Integer
        Dim m_LayerJoinField, m_LayerJoinFile, m_LayerJoinFileField As String
        Dim strValue As String
        Dim strSearchString As String
        Dim strCheckField As String
        Dim strNOTFound(0) As String
        Dim tab As String

        Dim myapp As String = g_CurrentMapName
        Dim p_LayerName As String = m_ParcelLayerName
        ' The export always goes to the same Labels.txt in g_DocumentsPath and replaces the
        ' previous export each time.
        Dim strDBaseFile As String = g_DocumentsPath & "Labels" & ".txt"
        Dim Fld As String 'Field Value
        Dim CheckForSearchString As Boolean = False 'ENABLE or DISABLE loop to track for join fields
        Dim bIsSTring As Boolean
        Dim m_objFldsJOIN As Collection
        Dim m_objFlds As Collection 'holds background fields from selected records
        Dim bRecordsFound As Boolean

        Dim Fil As FileStream
        Dim Writer As StreamWriter
        Dim RsJOINS As ADODB.Recordset

        'This code pulls the layer joined info
        m_LayerJoinField = readGis(g_ProjectPath & myapp & ".gis", "#LAY_" & p_LayerName & "_JNFLD")
        ' Each value read from the .gis file has its first character dropped before use. The join
        ' file and join file field are read only when the join field is not "NONE", so otherwise
        ' m_LayerJoinFile stays Nothing.
        m_LayerJoinField = m_LayerJoinField.Remove(0, 1)
        If Not m_LayerJoinField = "NONE" Then
            m_LayerJoinFile = readGis(g_ProjectPath & myapp & ".gis", "#LAY_" & p_LayerName & "_JNFL")
            m_LayerJoinFile = m_LayerJoinFile.Remove(0, 1)

            m_LayerJoinFileField = readGis(g_ProjectPath & myapp & ".gis", "#LAY_" & p_LayerName & "_JNFLFLD")
            m_LayerJoinFileField = m_LayerJoinFileField.Remove(0, 1)
        End If
        ' A relative table path is rebased to the per-user app data folder when g_UseUserDir is
        ' positive, otherwise to the startup folder. A layer without a join has no table path.
        If m_LayerJoinFile IsNot Nothing AndAlso m_LayerJoinFile.StartsWith("..\Data\Tables\") Then
            If g_UseUserDir > 0 Then
                ' For example, "..\Data\Tables\owners.dbf" becomes the user app data path followed
                ' by "\Data\Tables\owners.dbf".
                m_LayerJoinFile = m_LayerJoinFile.Replace("..\Data\Tables\", Application.UserAppDataPath & "\Data\Tables\")
            Else
                m_LayerJoinFile = m_LayerJoinFile.Replace("..\Data\Tables\", Application.StartupPath & "\Data\Tables\")
            End If
        End If

        'READ FIELD NAMES
        m_objFlds = GetFieldNames(myapp, p_LayerName)
        ' The header lists the background fields first and the joined fields second. Every data
        ' line below is built in that same order, so the columns line up.
        m_objFldsJOIN = GetJoinedFieldNames(myapp, p_LayerName)

        'Start the text file export
        If Not System.IO.File.Exists(strDBaseFile) Then
            ' The old file is deleted and an empty one created first because OpenWrite does not
            ' truncate. Otherwise a shorter export would keep the tail of the previous one.
            System.IO.File.Create(strDBaseFile).Close()
        Else
            Try
                ' Deletion fails while another program holds the file open. The handler then exits
                ' before any writer exists.
                System.IO.File.Delete(strDBaseFile)
            Catch ex As Exception
                Me.Cursor = Nothing
                MsgBox("An export document is already open." + vbCrLf + "Please close it and try again.")
                Exit Sub
            End Try
            System.IO.File.Create(strDBaseFile).Close()
        End If
        Fil = System.IO.File.OpenWrite(strDBaseFile)
        Writer = New StreamWriter(Fil)

        'Write the background field headers
        For j = 1 To m_objFlds.Count
            ' tab starts as Nothing, which VB concatenates as an empty string. Each background
            ' field is followed by a tab; joined fields are tab-separated with no trailing tab.
            tab = tab & m_objFlds.Item(j) & vbTab
        Next
        'Write the Joined Layer field Headers
        For j = 1 To m_objFldsJOIN.Count
            If j < m_objFldsJOIN.Count Then
                tab = tab & m_objFldsJOIN.Item(j) & vbTab
            Else
                tab = tab & m_objFldsJOIN.Item(j)
            End If
        Next
        Writer.Write(tab)
        Writer.WriteLine()

        Dim dsGetThem As New DataSet
        ' The grid's DataSource is converted to a DataSet at run time. The New DataSet is replaced
        ' at once, and only its first table's columns are used.
        dsGetThem = Me.DG_GETINFO.DataSource

        i = -1
        ' i is the grid column that holds the join key. It is used to read each parcel's search
        ' string from the grid.
        i = dsGetThem.Tables(0).Columns.IndexOf(m_LayerJoinField)   'Need BG field element reference for Me.DG_GetInfo[i, x] call
        If i < 0 Then
            Writer.Close()
            Me.Cursor = Nothing
            MsgBox("Can't find join field: " + m_LayerJoinField + vbCrLf + "In layer: " + p_LayerName)
            Exit Sub
        End If

        'Loop through all selected Items
        For k = 0 To g_REAL_SELECTION_IDs.Length - 1
            strValue = ""                           'For building Joined Field Recordset values into writeable string
            ' When chkExclude is checked, any ID also in g_BUFFERED_IDs is skipped entirely and
            ' produces no line.
            If Not chkExclude.Checked OrElse Not Array.IndexOf(g_BUFFERED_IDs, g_REAL_SELECTION_IDs(k)) > -1 Then
                strSearchString = Trim(CStr(Me.DG_GETINFO.Item(g_REAL_SELECTION_IDs(k) - 1, i)))  'Get the search string

                'go directly to the Joined Layers recordset by the Selection string
                If strSearchString <> "" Then
                    ' A blank key skips the lookup, so RsJOINS is Nothing and the parcel takes the
                    ' grid-only branch below.
                    RsJOINS = GetMultipleRecords(m_LayerJoinFile, m_LayerJoinFileField, strSearchString)
                Else
                    RsJOINS = Nothing
                End If

                bRecordsFound = False
                If Not RsJOINS Is Nothing Then
                    ' MoveFirst throws on a recordset with no rows. The exception is swallowed and
                    ' bRecordsFound stays False, so an empty result also takes the grid-only
                    ' branch.
                    Try
                        RsJOINS.MoveFirst()
                        bRecordsFound = True
                    Catch ex As Exception
                    End Try
                End If

                If bRecordsFound Then
                    ' Writes one line per matching joined record, each repeating all grid values
                    ' for the parcel. A parcel with three matches therefore gives three lines.
                    Do While Not RsJOINS.EOF
                        For j = 0 To dsGetThem.Tables(0).Columns.Count - 1
                            Try
                                Fld = Trim(CStr(Me.DG_GETINFO.Item(g_REAL_SELECTION_IDs(k) - 1, j))) 'Get the string value
                            Catch ex As Exception
                                Fld = ""
                            End Try
                            ' When CheckForSearchString is True, a value in the column named by
                            ' strCheckField that is already in strNOTFound marks the line for
                            ' skipping. A value not yet seen is appended to strNOTFound.
                            If CheckForSearchString = True Then
                                If Fld.Trim() <> "" Then
                                    If dsGetThem.Tables(0).Columns(j).Caption.ToString = strCheckField Then
                                        If Array.IndexOf(strNOTFound, Fld) > -1 Then
                                            bIsSTring = True
                                        Else
                                            ReDim Preserve strNOTFound(strNOTFound.GetUpperBound(0) + 1)
                                            strNOTFound(strNOTFound.GetUpperBound(0)) = Fld
                                        End If
                                    End If
                                End If
                            End If

                            ' Empty values become a single space so every column keeps a
                            ' placeholder. The first value has no leading tab, so "A", "", "C"
                            ' becomes "A", tab, space, tab, "C".
                            If strValue = "" Then
                                If Fld.Trim(" "c) = "" Then
                                    strValue = " "
                                Else
                                    strValue = Fld
                                End If
                            Else
                                If Fld.Trim(" "c) = "" Then
                                    strValue = strValue + Chr(9) + " "
                                Else
                                    strValue = strValue + Chr(9) + Fld
                                End If
                            End If
                            Fld = ""                             'CLEAR the string incase another isloop
                        Next
                        For j = 0 To RsJOINS.Fields.Count - 1
                            Try
                                Fld = Trim(CStr(RsJOINS.Fields.Item(j).Value)) 'Get the string value
                            Catch ex As Exception
                                Fld = ""
                            End Try
                            If CheckForSearchString = True Then
                                If Fld.Trim() <> "" Then
                                    ' Joined field names are compared with a "*" prefix, because
                                    ' strCheckField names a joined field in that form.
                                    If "*" & RsJOINS.Fields.Item(j).Name = strCheckField Then
                                        If Array.IndexOf(strNOTFound, Fld) > -1 Then
                                            bIsSTring = True
                                        Else
                                            ReDim Preserve strNOTFound(strNOTFound.GetUpperBound(0) + 1)
                                            strNOTFound(strNOTFound.GetUpperBound(0)) = Fld
                                        End If
                                    End If
                                End If
                            End If

                            If strValue = "" Then
                                If Fld.Trim(" "c) = "" Then
                                    strValue = " "
                                Else
                                    strValue = Fld
                                End If
                            Else
                                If Fld.Trim(" "c) = "" Then
                                    strValue = strValue + Chr(9) + " "
                                Else
                                    strValue = strValue + Chr(9) + Fld
                                End If
                            End If
                            Fld = ""         'This clears the Field String so that it dosen't roll on in following enumerations
                        Next
                        If bIsSTring = False Then
                            Writer.Write(strValue)
                            Writer.WriteLine()
                        End If
                        ' bIsSTring is reset after each line so a skip applies only to the line
                        ' that set it.
                        bIsSTring = False
                        strValue = ""
                        RsJOINS.MoveNext()
                    Loop
                Else
                    ' Writes a single line of grid values for a parcel that has no joined rows.
                    For j = 0 To dsGetThem.Tables(0).Columns.Count - 1
                        Try
                            Fld = Trim(CStr(Me.DG_GETINFO.Item(g_REAL_SELECTION_IDs(k) - 1, j))) 'Get the string value
                        Catch ex As Exception
                            Fld = ""
                        End Try
                        If CheckForSearchString = True Then
                            If Fld.Trim() <> "" Then
                                If dsGetThem.Tables(0).Columns(j).Caption.ToString = strCheckField Then
                                    If Array.IndexOf(strNOTFound, Fld) > -1 Then
                                        bIsSTring = True
                                    Else
                                        ReDim Preserve strNOTFound(strNOTFound.GetUpperBound(0) + 1)
                                        strNOTFound(strNOTFound.GetUpperBound(0)) = Fld
                                    End If
                                End If
                            End If
                        End If

                        If strValue = "" Then
                            If Fld.Trim(" "c) = "" Then
                                strValue = " "
                            ElseIf Not strValue = "" Then
                                strValue = strValue + Chr(9) + Fld
                            Else
                                strValue = Fld
                            End If
                        Else
                            If Fld.Trim(" "c) = "" Then
                                strValue = strValue + Chr(9) + " "
                            Else
                                strValue = strValue + Chr(9) + Fld
                            End If
                        End If
                        Fld = ""                             'CLEAR the string incase another isloop
                    Next
                    ' When a recordset exists but has no rows, one space per joined field pads the
                    ' line to the header's width. When RsJOINS is Nothing, no padding is added and
                    ' the line holds only the grid columns.
                    If Not RsJOINS Is Nothing Then
                        For j = 0 To RsJOINS.Fields.Count - 1
                            Fld = " "

                            If strValue = "" Then
                                strValue = " "
                            Else
                                strValue = strValue + Chr(9) + Fld
                            End If
                        Next
                    End If
                    If bIsSTring = False Then
                        Writer.Write(strValue)
                        Writer.WriteLine()
                    End If
                    bIsSTring = False
                    strValue = ""
                End If
            End If
            strValue = ""
            strSearchString = ""
            ' RsJOINS is cleared for each parcel, so a later parcel with a blank key cannot reuse
            ' the previous parcel's recordset.
            RsJOINS = Nothing 'MUST clear the object
        Next k
        ' Closing the writer also closes the FileStream under it, so the file is complete before
        ' it is opened below.
        Writer.Close()
        Fil.Close()
        Fil = Nothing

        Try
            ' Opens the finished file in the program the system associates with .txt files.
            System.Diagnostics.Process.Start(strDBaseFile)
        Catch Ex As Exception

            Me.Cursor = Nothing
            MsgBox("There was an error viewing the table")
            Exit Sub
        End Try

        Me.Cursor = Nothing
    End Sub

    '##################################################   All Matching Records   ##################################################
    Private Sub btnPrintAllRecords_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrintAllRecords.Click
        Dim i As Integer
        If Me.lstSelParcelIDs.Items.Count < 1 Then
            MsgBox("No parcels in current selection list")
            Exit Sub

        End If

        ' Refuses the whole batch if the list is longer than g_PrintAllLimit, rather than printing
        ' only part of it.
        If Me.lstSelParcelIDs.Items.Count > g_PrintAllLimit Then
            MsgBox("Selection count exeeds the print limit of " & g_PrintAllLimit)
            Exit Sub
        End If
        ' In kiosk mode the price is confirmed once for the whole batch, not once per page.
        If g_PMB_strKioskMode = "1" Then
            If g_PMB_strPrintPrice <> "NONE" Then
                If MsgBox("Printouts are " & g_PMB_strPrintPrice & " each.  Continue?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If
        End If
        ' While this flag is set, btnPrintRecord_Click prints straight to the printer with no
        ' preview and skips its own kiosk message. The message is shown once after the loop
        ' instead. A failed print clears the flag too.
        m_isPrintMulti = True
        Try
            For i = 0 To Me.lstSelParcelIDs.Items.Count - 1

                ' The page handler reads SelectedIndex, so setting it before each call picks the
                ' record that is printed. Three items give three print jobs, for indexes 0, 1 and
                ' 2.
                Me.lstSelParcelIDs.SelectedIndex = i
                btnPrintRecord_Click(Me, e)

            Next i
        Finally
            ' The flag is cleared even when a print throws, so later single prints go back to
            ' showing the preview.
            m_isPrintMulti = False
        End Try
        ' Shown once after a completed batch. A failed print propagates past this point, so the
        ' message is not shown then.
        If g_PMB_strKioskMode = "1" Then
            If g_PMB_strPrintMessage <> "NONE" Then
                MsgBox(g_PMB_strPrintMessage)
            End If
        End If
    End Sub


    Private Sub btnSelectionFindOnMap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectionFindOnMap.Click
        ' lstSelGISIDs is read at the parcel list's selected index, so both lists must hold
        ' matching entries in the same order.
        If Me.lstSelParcelIDs.SelectedIndex < 0 Then

            MsgBox("Please select a Parcel ID from the list above")
            Exit Sub

        End If
        isDontSelect = False
        HLorSELbyGISID(Me.lstSelGISIDs.Items.Item(Me.lstSelParcelIDs.SelectedIndex))

    End Sub

End Class
