Option Compare Text

Imports System.Data.OleDb
Imports ADODB
Imports GarvoTo.modDataAccess
Imports GarvoTo.modGISFunctions
Imports System.IO

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region " Main Form Capture and Redraw Code "

#Region " Main Form Events and Functions Code "

    ''' <summary>
    ''' Builds and saves the export image. Export type 1 composes a landscape page with the map,
    ''' title, logo, locus map, date, south arrow, legend and scale text. Any other nonzero type
    ''' saves the PB1 image alone.
    ''' </summary>
    Private Sub btnExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExport.Click
        Dim rect_Printer, rect_Locus, rect_SouthArrow, rect_PrintLogo, rect_Logo, rect_Title, rect_legend As Rectangle
        Dim i_logo_ref As Bitmap

        Dim isPrintFromPB1 As Boolean = g_isPrintFromPB1

        Dim fPrintWidth As Int32
        Dim fPrintHeight As Int32

        With SaveFileDialog1
            .Title = "Export Map Image"
            .Filter = "JPEG Image: (*.jpg)|*.jpg|GIF Image: (*.gif)|*.gif|PNG Image: (*.png)|*.png|Bitmap Image: (*.bmp)|*.bmp|TIFF Image: (*.tif)|*.tif|EMF Image: (*.emf)|*.emf"
            .FileName = g_CurrentMapName & "_Export"
        End With

        Dim exportDlg As New frmInputBoxX
        exportDlg.ShowDialog()

        ' A g_ExportType of 0 means the choice dialog was cancelled, so nothing is drawn or saved.
        If g_ExportType = 0 Then 'else user selected cancel
            Return
        End If

        Dim strDateCreated As String
        Dim strWorkingMap As String
        Dim strNewMapScale As String
        Dim IG88_Zoom As String

        Dim shouldHaveTitle As Boolean
        Dim printTitle As String

        If g_ExportType = 1 Then 'map only, no legend
            shouldHaveTitle = True
            Dim InputDialog As New frmInputBox
            ' In kiosk mode the title prompt is skipped. The title text is still read later from
            ' modPublic.m_strTitle.
            If Not g_PMB_isKioskMode Then
                InputDialog.Label1.Text = "To add a title to your map, enter it here:"
                InputDialog.TextBox1.Text = ""
                InputDialog.ShowDialog()
            End If
        Else
            shouldHaveTitle = False
        End If

        Dim PrintMargins As New PageSetupDialog
        Dim printWidth As Int32

        PrintMargins.Document = Me.MyPrintDocument
        ' Landscape must be set before Bounds is read so that width and height come back in
        ' landscape order.
        PrintMargins.PageSettings.Landscape = True
        ' Mono's Bounds leaves out the margins; without margins it is the whole page, as here.
        PrintMargins.PageSettings.Margins = New System.Drawing.Printing.Margins(0, 0, 0, 0)

        'have to ref each individually in order to capture
        'the width and height as integers.  integer size is required
        'by the saveFile methods
        printWidth = PrintMargins.PageSettings.Bounds.Width
        Dim pageHeight As Integer = PrintMargins.PageSettings.Bounds.Height

        'Create the final bitmap that will be returned from this loop
        Dim exportMap As New Bitmap(printWidth, pageHeight)

        'Create  a graphics string that will paint the bitmap
        ' and create the final print-ready composition
        'NOTE: This is the "official" graphics object that will
        'repeatedly paint onto the newly created export map 
        Dim mapGraphics As Graphics
        mapGraphics = Graphics.FromImage(exportMap)

        rect_Printer = PrintMargins.PageSettings.Bounds

        ' ------------- Variables for title bar 
        Dim br_mstrip As SolidBrush
        Dim br_left As SolidBrush
        Dim br_text As SolidBrush
        Dim br_right As SolidBrush
        Dim br_bg As SolidBrush
        Dim br_box2 As SolidBrush
        Dim p_right As Pen
        Dim p_bg As Pen
        Dim br_w As SolidBrush
        ' ---------------------- variables for title bar
        If shouldHaveTitle Then
            '------------------------------Setup Title Bar Data
            printTitle = modPublic.m_strTitle

            'Setup default colors for header
            br_mstrip = New SolidBrush(Color.Gainsboro)
            br_left = New SolidBrush(Color.LightSlateGray)
            br_text = New SolidBrush(Color.LightGray)
            br_right = New SolidBrush(Color.Gainsboro)
            br_bg = New SolidBrush(Color.Black)

            br_box2 = New SolidBrush(Color.White)

            p_right = New Pen(Color.Gray, 2)
            p_bg = New Pen(Color.Gray, 3)
            br_w = New SolidBrush(Color.White)

            'Clear the page in gainsboro and draw rectangle

            mapGraphics.FillRectangle(br_right, rect_Printer)
            ' Padding is 0.5% of the page width, so 1100 gives 5.5. Rectangle fields are integers,
            ' so every edge built from padding is rounded.
            Dim padding As Single = rect_Printer.Width * 0.005
            ' This negative value cancels one padding term below. The title area therefore starts
            ' one padding below the page top and is two paddings shorter than the page.
            Dim paddingPrintable As Single = -padding
            ' This is the right-hand column reserved for the logo, legend, locus map, date and
            ' scale. With a 150 wide logo it is 161 wide, which leaves a map area 933.5 (rounded
            ' to 934) wide on an 1100 page.
            Dim logoWidth As Single = pbLogo.Width + padding + padding

            rect_Title.X = rect_Printer.Left + padding
            rect_Title.Y = rect_Printer.Top + paddingPrintable + padding + padding
            rect_Title.Width = rect_Printer.Width - (logoWidth + padding)
            rect_Title.Height = rect_Printer.Height - (paddingPrintable + padding + padding + padding)

            ' When not printing from PB1, the map is redrawn into pbPrinting at the exact size of
            ' the map area. The flag set here is cleared at the end of the composition.
            If Not isPrintFromPB1 Then
                'fill the rect_title space with the map from PB1,
                'then fill the white space 
                pbPrinting.Refresh()
                g_needToMakePrintPB = True
                g_printWidth = rect_Title.Width
                g_printHeight = rect_Title.Height

                pbPrinting.Width = g_printWidth
                pbPrinting.Height = g_printHeight

                pbPrinting.Refresh()

                'change working map to this size
                strWorkingMap = modPublic.GIS.IG88_Mode
                IG88_Zoom = modPublic.GIS.IG88_Zoom

                modPublic.GIS.IG88_Mode = "browse"
                ' The centre is sent as "x+y". The / operator gives a Double, so an odd size gives
                ' a fraction, for example 934 x 839 gives "467+419.5".
                modPublic.GIS.IG88_XY = pbPrinting.Width / 2 & "+" & pbPrinting.Height / 2
                modPublic.GIS.IG88_Zoom = "0"
                modGISFunctions.loadMap()
                modPublic.GIS.IG88_Mode = strWorkingMap
                modPublic.GIS.IG88_Zoom = IG88_Zoom
                pbPrinting.Refresh()

                'change working map back to original size
                strNewMapScale = NewMapScale(g_curScale, m_EXT_xMin, m_EXT_xMax, m_EXT_yMin, m_EXT_yMax)
                strWorkingMap = modPublic.GIS.IG88_Mode
                IG88_Zoom = modPublic.GIS.IG88_Zoom

                modPublic.GIS.IG88_Mode = "browse"
                modPublic.GIS.IG88_Extent = strNewMapScale
                modPublic.GIS.IG88_Zoom = "0"
                modPublic.GIS.IG88_Mode = "browse"
                modPublic.GIS.IG88_XY = pbPrinting.Width / 2 & "+" & pbPrinting.Height / 2
                modPublic.GIS.IG88_Zoom = "0"

                modGISFunctions.loadMap()
                modPublic.GIS.IG88_Mode = strWorkingMap
                modPublic.GIS.IG88_Zoom = IG88_Zoom

                pbPrinting.Refresh()

            End If

            'fill the logo space with blank
            rect_Logo.X = (rect_Printer.Right - (logoWidth - padding))
            rect_Logo.Y = rect_Printer.Top + padding
            rect_Logo.Width = pbLogo.Width
            rect_Logo.Height = pbLogo.Height

            ' A town without a logo file leaves pbLogo empty; its place stays blank.
            If Not pbLogo.Image Is Nothing Then
            i_logo_ref = New Bitmap(pbLogo.Image, pbLogo.Width, pbLogo.Height)
            mapGraphics.DrawImage(i_logo_ref, rect_Logo.X, rect_Logo.Y)
            i_logo_ref.Dispose()
            End If

            'Draw the locus footprint into the rect_locus space
            'in a sloppy manner with blank space to the left
            rect_Locus.X = rect_Printer.Left + rect_Printer.Width - logoWidth + padding
            ' The locus map sits at the bottom of the right column, 4 units lower than its padded
            ' position.
            rect_Locus.Y = rect_Printer.Top + rect_Printer.Height - (pbLogo.Height + padding + padding)
            rect_Locus.Y = rect_Locus.Y + 4

            Dim iRatio As Double = ((pbLogo.Width - padding) / pbLocus.Image.Width)
            Dim iScaledLocus As New Bitmap(pbLocus.Image, pbLogo.Width, pbLocus.Height * iRatio)
            mapGraphics.DrawImage(iScaledLocus, rect_Locus.X, rect_Locus.Y)

            'Reset rect_Locus
            rect_Locus.X = rect_Locus.X + 1
            rect_Locus.Y = rect_Locus.Y + 1
            rect_Locus.Width = iScaledLocus.Width
            rect_Locus.Height = iScaledLocus.Height

            'Draw the print logo into the rect_PrintLogo space
            mapGraphics.InterpolationMode = Drawing2D.InterpolationMode.Default

            rect_PrintLogo.X = rect_Printer.Right - (logoWidth - padding)
            ' The print logo is stacked directly above the locus map.
            rect_PrintLogo.Y = rect_Printer.Top + rect_Printer.Height - (pbLogo.Height + padding + padding + PB_print_logo.Height + padding + padding)
            rect_PrintLogo.Width = PB_print_logo.Width
            rect_PrintLogo.Height = PB_print_logo.Height

            Dim IBigLogo As New Bitmap(PB_print_logo.Image, PB_print_logo.Width, PB_print_logo.Height)
            mapGraphics.DrawImage(IBigLogo, rect_PrintLogo.X + 5, rect_PrintLogo.Y + 10)

            mapGraphics.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic

            'Write the date in white area above the print logo
            Dim curDate As Date
            curDate = DateTime.Today
            strDateCreated = curDate.ToShortDateString()

            ' The label serves as a text ruler. After its Text is set, its Width is taken as the
            ' rendered width of that text.
            fontPrintLegendText.Text = strDateCreated 'set the text of default size
            'get the width of the string as it would appear on screen at this font size
            'calc what that will be when written to the screen based upon the extents of the locus rectangle
            Dim dateStartX As Int32 = rect_Locus.X + (rect_Locus.Width - fontPrintLegendText.Width) / 2
            ' The date goes 30 units above the print logo and the scale text 12 above it. Changing
            ' either offset can make the two lines overlap.
            mapGraphics.DrawString(strDateCreated, Me.fontPrintLegendText.Font, System.Drawing.Brushes.Black, dateStartX, rect_PrintLogo.Y - 30)
            mapGraphics.InterpolationMode = Drawing2D.InterpolationMode.Default

            'Draw the South arrow into the rect_SouthArrow space
            rect_SouthArrow.X = rect_Printer.Right - (logoWidth - padding)
            ' The south arrow rectangle is stacked above the print logo. The arrow bitmap itself
            ' is drawn from the pbArrowGreySM control.
            rect_SouthArrow.Y = rect_Printer.Top + rect_Printer.Height - (pbLogo.Height + padding + padding + PB_print_logo.Height + padding + padding + PB_print_arrow_small.Height + padding + padding)
            rect_SouthArrow.Width = PB_print_arrow_small.Width
            rect_SouthArrow.Height = PB_print_arrow_small.Height

            Dim ISouthArrow As New Bitmap(pbArrowGreySM.Image, pbArrowGreySM.Width, pbArrowGreySM.Height)
            ' The net vertical offset is 20 - 75 + 20 = -35, so the arrow is drawn 35 above and 30
            ' right of its rectangle.
            mapGraphics.DrawImage(ISouthArrow, rect_SouthArrow.X + 30, rect_SouthArrow.Y + 20 - 25 * 3 + 20)

            mapGraphics.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic

            'draw the legend into the rect_legend space
            mapGraphics.DrawImage(pbLegend.Image, rect_Printer.Left + (rect_Printer.Width - logoWidth) + padding, (rect_Printer.Top + rect_Logo.Height) + padding + padding)

            'Draw the PB1 map into the rect_Title space
            If isPrintFromPB1 Then
                Dim i_map_ref As New Bitmap(Me.PB1.Image)

                'Scale the image
                Dim actualScaledRatio As Single
                Dim scaleFactor As Single
                Dim printboxHeight As Single 'scaled
                Dim printboxWidth As Single 'scaled
                Dim printboxOffsetX As Single 'scaled
                Dim printboxOffsetY As Single 'scaled
                Dim rect_ImageEdge As Single 'scaled
                Dim tinyBoxSeed As Single
                Dim scaledHeight As Single
                Dim scaledWidth As Single
                Dim TallImage As Boolean

                ' The height-to-width ratio of the padded map area is compared with that of the
                ' image. A relatively taller image is fitted to the height, any other image to the
                ' width. For example, an area ratio of 0.9 and an 800 x 600 image (ratio 0.75) fit
                ' the width with a scale of (934 - 11) / 800, about 1.15.
                actualScaledRatio = (rect_Title.Height + padding + padding) / (rect_Title.Width + padding + padding)
                rect_ImageEdge = i_map_ref.Height / i_map_ref.Width

                If rect_ImageEdge > actualScaledRatio Then
                    'reset the scale factor and write the image
                    scaleFactor = (rect_Title.Height - padding - padding) / i_map_ref.Height
                    TallImage = True
                Else
                    scaleFactor = (rect_Title.Width - padding - padding) / i_map_ref.Width
                End If

                printboxWidth = i_map_ref.Width * scaleFactor
                printboxHeight = i_map_ref.Height * scaleFactor

                'seed the variable with bad numbers for the tiny box size
                'to allow for ratio calcs
                tinyBoxSeed = 0.0390117
                scaledHeight = printboxHeight
                scaledWidth = printboxWidth
                printboxWidth = printboxWidth
                printboxHeight = printboxHeight

                'Centering code
                Dim r As Bitmap
                r = New Bitmap(i_map_ref, printboxWidth, printboxHeight)

                ' An image fitted to the width is centred vertically, and one fitted to the height
                ' is centred horizontally.
                If Not TallImage Then
                    ''center image from left to right
                    printboxOffsetX = rect_Title.X + padding
                    printboxOffsetY = rect_Title.Y + padding + (rect_Title.Height - padding - padding - scaledHeight) / 2
                Else
                    ''center image from top to bottom
                    printboxOffsetX = rect_Title.X + padding + (rect_Title.Width - padding - padding - scaledWidth) / 2
                    printboxOffsetY = rect_Title.Y + padding
                End If
                mapGraphics.DrawImage(r, printboxOffsetX, printboxOffsetY)

                ' fPrintWidth feeds the scale calculation below, so each branch must set it.
                fPrintHeight = r.Height
                fPrintWidth = r.Width
                r.Dispose()
                i_map_ref.Dispose()
            Else
                Dim i_map_ref As New Bitmap(Me.pbPrinting.Image)
                mapGraphics.DrawImage(i_map_ref, rect_Title.Left, rect_Title.Top)
                fPrintHeight = i_map_ref.Height
                fPrintWidth = i_map_ref.Width
                i_map_ref.Dispose()

            End If

            'Draw the Mapname into the blank upper left corner of the printer blank space

            'Need to make this flexible with the resolution of the printer
            If Not txtTitle.Text.Trim(" ") = "" Then
                If Not txtTitle.Text.Trim(" ") = "" Then
                    printTitle = printTitle.Trim(" ")
                    If Not printTitle = "" Then
                        printTitle = " - " & printTitle
                    End If
                    printfont1.Text = txtTitle.Text.Trim & printTitle

                    Dim printfont As System.Drawing.Font
                    printfont = printfont1.Font

                    Dim sizeFloat As Single
                    sizeFloat = printfont.Height

                    Dim TitleRect As New Rectangle

                    'this is the correct printRect
                    'centering lets the text resize so it fits
                    TitleRect.X = rect_Printer.Left + padding
                    TitleRect.Y = rect_Printer.Top
                    ' The white box behind the title takes its width from the label ruler, plus
                    ' 10.
                    TitleRect.Width = printfont1.Width + 10
                    TitleRect.Height = sizeFloat + 5 + padding
                    mapGraphics.FillRectangle(br_box2, TitleRect)

                    'left justified text
                    mapGraphics.DrawString(printfont1.Text, printfont, System.Drawing.Brushes.Black, rect_Printer.Left + padding, rect_Printer.Top + padding)
                End If

            End If

            '-----------------------------------
            '   SET FONT HEIGHT
            Dim myFont As Font
            Dim fontHeight As Single
            myFont = fontPrintLegendText.Font
            fontHeight = myFont.Height

            'make rect_legend the entire legend
            rect_legend.X = 20 + rect_Printer.Left + (rect_Printer.Width - logoWidth) + padding
            rect_legend.Y = rect_Printer.Top + rect_Logo.Height + padding + padding

            Dim legHeight As Single
            ' The legend box holds the layer count plus two lines of text, plus 20. For example, 5
            ' layers at font height 13 gives 7 * 13 + 20 = 111.
            legHeight = (Me.lstLayers.Items.Count + 2) * fontHeight + 20

            'The legend is complicated - Draw it block by block
            '---------------------------------------------
            '   DRAW OUTER BLOCK AROUND LEGEND
            rect_legend.Width = 70
            rect_legend.Height = legHeight
            mapGraphics.FillRectangle(br_mstrip, rect_legend)

            '---------------------------------------------
            '   WRITE TEXT IN BOX
            For z As Int32 = 0 To Me.lstLayers.Items.Count - 1
                ' Layer names are spaced by the font height plus 2.5 and start 20 units inside the
                ' right column, aligned with the legend box.
                mapGraphics.DrawString(lstLayers.Items(z), myFont, System.Drawing.Brushes.Black, 20 + rect_Printer.Left + (rect_Printer.Width - logoWidth) + padding, (rect_Printer.Top + rect_Logo.Height) + padding + padding + (z * (fontHeight + 2.5)) + 3)
            Next z

            Dim mapScalePercent As Double  'scale of final printlayout to actual map
            Dim dataLengthInPrint As Double 'what 1 inch on the map represents
            Dim scaleString As String
            ' This reduces to 100 / fPrintWidth, the inverse of the printed map width in inches,
            ' since the page uses 100 units per inch. A 923 wide map gives about 0.1083, and a map
            ' extent 5000 units wide gives "1 in = 541.71".
            mapScalePercent = 1 / ((rect_Printer.Width / 100) * (fPrintWidth / rect_Printer.Width))
            dataLengthInPrint = Math.Round(mapScalePercent * modPublic.m_EXT_width, 2)
            scaleString = "1 in = " & CType(dataLengthInPrint, String) & " " & modPublic.g_strCurrentMapUnits_ABRV

            Me.fontPrintLegendText.Text = scaleString   'set the text of default size

            'get the width of the string as it would appear on screen at this font size
            'calc what that will be when written to the screen based upon the extents of the locus rectangle
            Dim scaleStartX As Int32 = rect_Locus.X + (rect_Locus.Width - fontPrintLegendText.Width) / 2

            mapGraphics.DrawString(scaleString, Me.fontPrintLegendText.Font, System.Drawing.Brushes.Black, scaleStartX, rect_PrintLogo.Y - 12)

            br_mstrip.Dispose()
            br_left.Dispose()
            br_text.Dispose()
            br_right.Dispose()
            br_bg.Dispose()
            br_box2.Dispose()
            p_right.Dispose()
            p_bg.Dispose()
            br_w.Dispose()
            iScaledLocus.Dispose()
            IBigLogo.Dispose()
            ISouthArrow.Dispose()

        End If

        ' The flag is cleared whether or not the framed composition ran, before the save dialog
        ' opens.
        g_needToMakePrintPB = False

        ' If the save dialog is cancelled, the composed page is discarded and no file is written.
        If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            If shouldHaveTitle Then
                Dim fileMap As New Bitmap(exportMap)
                ' FilterIndex is 1-based and must follow the order of the entries in the Filter
                ' string set above.
                Select Case SaveFileDialog1.FilterIndex
                    Case 1 'jpeg
                        fileMap.Save(SaveFileDialog1.FileName, System.Drawing.Imaging.ImageFormat.Jpeg)
                        Exit Select
                    Case 2 'gif
                        fileMap.Save(SaveFileDialog1.FileName, System.Drawing.Imaging.ImageFormat.Gif)
                        Exit Select
                    Case 3 'png
                        fileMap.Save(SaveFileDialog1.FileName, System.Drawing.Imaging.ImageFormat.Png)
                        Exit Select
                    Case 4 'bmp
                        fileMap.Save(SaveFileDialog1.FileName, System.Drawing.Imaging.ImageFormat.Bmp)
                        Exit Select
                    Case 5 'tif
                        fileMap.Save(SaveFileDialog1.FileName, System.Drawing.Imaging.ImageFormat.Tiff)
                        Exit Select
                    Case 6 'emf
                        SaveAsEmf(fileMap, SaveFileDialog1.FileName)
                        Exit Select
                End Select
                fileMap.Dispose()
            Else
                ' The unframed export stretches the PB1 image to the form's size, not to the page
                ' size.
                Dim outMapRef As New Bitmap(Me.PB1.Image, Me.Width, Me.Height)
                Select Case SaveFileDialog1.FilterIndex
                    Case 1 'jpeg
                        outMapRef.Save(SaveFileDialog1.FileName, System.Drawing.Imaging.ImageFormat.Jpeg)
                        Exit Select
                    Case 2 'gif
                        outMapRef.Save(SaveFileDialog1.FileName, System.Drawing.Imaging.ImageFormat.Gif)
                        Exit Select
                    Case 3 'png
                        outMapRef.Save(SaveFileDialog1.FileName, System.Drawing.Imaging.ImageFormat.Png)
                        Exit Select
                    Case 4 'bmp
                        outMapRef.Save(SaveFileDialog1.FileName, System.Drawing.Imaging.ImageFormat.Bmp)
                        Exit Select
                    Case 5 'tif
                        outMapRef.Save(SaveFileDialog1.FileName, System.Drawing.Imaging.ImageFormat.Tiff)
                        Exit Select
                    Case 6 'emf
                        SaveAsEmf(outMapRef, SaveFileDialog1.FileName)
                        Exit Select
                End Select
                outMapRef.Dispose()
            End If
        End If

        mapGraphics.Dispose()
        exportMap.Dispose()

    End Sub

    ''' <summary>
    ''' GDI+ has no EMF encoder and libgdiplus records no metafile, so the file is written here: an
    ''' EMR_HEADER, one EMR_STRETCHDIBITS record holding the image as a bottom-up 24-bit DIB, and
    ''' EMR_EOF, at 96 pixels per inch.
    ''' </summary>
    Private Sub SaveAsEmf(ByVal img As Image, ByVal fileName As String)
        Dim w As Integer = img.Width
        Dim h As Integer = img.Height
        Dim bmp As New Bitmap(w, h, Imaging.PixelFormat.Format24bppRgb)
        Using g As Graphics = Graphics.FromImage(bmp)
            g.DrawImage(img, 0, 0, w, h)
        End Using
        Dim data As Imaging.BitmapData = bmp.LockBits(New Rectangle(0, 0, w, h), Imaging.ImageLockMode.ReadOnly, Imaging.PixelFormat.Format24bppRgb)
        Dim stride As Integer = (w * 3 + 3) And Not 3
        Dim bits(stride * h - 1) As Byte
        For y As Integer = 0 To h - 1
            Runtime.InteropServices.Marshal.Copy(New IntPtr(data.Scan0.ToInt64() + CLng(y) * data.Stride), bits, (h - 1 - y) * stride, w * 3)
        Next
        bmp.UnlockBits(data)
        bmp.Dispose()
        Using bw As New IO.BinaryWriter(IO.File.Create(fileName))
            Dim put As Action(Of Integer()) = Sub(values) Array.ForEach(values, Sub(v) bw.Write(v))
            ' EMR_HEADER: bounds in pixels and frame in 0.01 mm (both inclusive), signature " EMF",
            ' version, file size, 3 records, 1 handle, no description or palette, and a 96 dpi
            ' reference device of 960 pixels on 254 mm.
            put(New Integer() {1, 88, 0, 0, w - 1, h - 1, 0, 0, CInt((w - 1) * 2540 / 96), CInt((h - 1) * 2540 / 96), &H464D4520, &H10000, 88 + 120 + bits.Length + 20, 3})
            bw.Write(CShort(1))
            bw.Write(CShort(0))
            put(New Integer() {0, 0, 0, 960, 960, 254, 254})
            ' EMR_STRETCHDIBITS: bounds, destination, source rectangle, offsets and sizes of the
            ' BITMAPINFOHEADER and bits, DIB_RGB_COLORS, SRCCOPY, destination size; then the
            ' BITMAPINFOHEADER and the bits.
            put(New Integer() {&H51, 120 + bits.Length, 0, 0, w - 1, h - 1, 0, 0, 0, 0, w, h, 80, 40, 120, bits.Length, 0, &HCC0020, w, h, 40, w, h})
            bw.Write(CShort(1))
            bw.Write(CShort(24))
            put(New Integer() {0, bits.Length, 3780, 3780, 0, 0})
            bw.Write(bits)
            ' EMR_EOF with no palette.
            put(New Integer() {&HE, 20, 0, 16, 20})
        End Using
    End Sub

    ''' <summary>
    ''' Timer1 acts as a one-shot timer: it draws once and then stops itself.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        DrawX()
        Timer1.Stop()
    End Sub

    Private Sub Form1_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Move

    End Sub

    Private Sub Form1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' A full-size background is rescaled to the form's new size on each resize.
        If m_strBackground <> "NONE" AndAlso m_strBackgroundType = "full" Then
            Dim oldBackground As Image = Me.BackgroundImage
            Dim resizedBackground As New Bitmap(oldBackground, Me.Width, Me.Height)
            Me.BackgroundImage = resizedBackground
            oldBackground.Dispose()
        End If
        m_Sized = True
    End Sub

    Private Sub comboFactor_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comboFactor.SelectedIndexChanged
        If comboFactor.Text <> "" Then
            ' The stored factor is one more than the selected value, so "2" becomes "3". Text that
            ' is not numeric makes CDbl throw.
            m_ZoomFactor = CStr(CDbl(comboFactor.Text) + 1)
        End If
    End Sub

    ''' <summary>
    ''' This disables the controls that EnableAll turns back on. Keep the two lists in step.
    ''' </summary>
    Public Sub unEnableAll()
        comboPlugins.Enabled = False
        btnExport.Enabled = False
        comboOpenMap.Enabled = False
        btnZoomFull.Enabled = False
        btnRefresh.Enabled = False
        btnToolIdentify.Enabled = False
        btnToolZoomOut.Enabled = False
        btnToolZoomIn.Enabled = False
        lstAddress.Enabled = False
        btnZoomOut.Enabled = False
        btnEast.Enabled = False
        btnWest.Enabled = False
        btnZoomIn.Enabled = False
        btnSouth.Enabled = False
        btnNorth.Enabled = False
        btnPrint.Enabled = False
        btnToolMeasure.Enabled = False
        btnToolPan.Enabled = False
        TextBox1.Enabled = False
        lstZoom2.Enabled = False
        lstStreet.Enabled = False
        lstLayers.Enabled = False
        pbLocus.Enabled = False
        comboFactor.Enabled = False
        btnPreview.Enabled = False
        btnLyrSetMinScale.Enabled = False
        btnSetup.Enabled = False
    End Sub

    Public Sub EnableAll()
        lstZoom2.Enabled = True
        lstStreet.Enabled = True
        lstLayers.Enabled = True
        lstAddress.Enabled = True
        comboPlugins.Enabled = True
        btnExport.Enabled = True
        comboOpenMap.Enabled = True
        btnZoomFull.Enabled = True
        btnRefresh.Enabled = True
        btnToolIdentify.Enabled = True
        btnToolZoomOut.Enabled = True
        btnToolZoomIn.Enabled = True
        lstAddress.Enabled = True
        btnZoomOut.Enabled = True
        btnEast.Enabled = True
        btnWest.Enabled = True
        btnZoomIn.Enabled = True
        btnSouth.Enabled = True
        btnNorth.Enabled = True
        btnPrint.Enabled = True
        btnToolMeasure.Enabled = True
        btnToolPan.Enabled = True
        TextBox1.Enabled = True
        lstZoom2.Enabled = True
        lstStreet.Enabled = True
        lstLayers.Enabled = True
        pbLocus.Enabled = True
        comboFactor.Enabled = True
        btnPreview.Enabled = True
        btnLyrSetMinScale.Enabled = True
        btnSetup.Enabled = True
    End Sub

    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick

    End Sub

    Private Sub pbLocus_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbLocus.MouseEnter

    End Sub

    Private Sub pbLocus_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbLocus.MouseDown

    End Sub

    ''' <summary>
    ''' On close, the error reporting service is restarted if the wasErrorRep flag is set. Any
    ''' failure there is swallowed so the temp cleanup still runs.
    ''' </summary>
    Private Sub Form1_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        Dim strFileArray() As String
        Dim i As Int32
        ' A second copy closing at start leaves the running copy's Temp and seat alone.
        If CheckInstanceOfApp() Then Exit Sub
        Try
            If wasErrorRep = True Then
                Dim m_PC As New System.ServiceProcess.ServiceController     'start the error reporting service again
                m_PC.DisplayName = "Error Reporting Service"
                m_PC.Start()
                m_PC.Close()
                m_PC.Dispose()
            End If

        Catch ex As Exception

        End Try

        'make sure legend picture box is not using legend.bmp
        If Not Me.pbLegend.Image Is Nothing Then
            Me.pbLegend.Image.Dispose()
        End If

        strFileArray = System.IO.Directory.GetFiles(g_TempPath, "*.*")
        For i = 0 To strFileArray.GetLength(0) - 1
            ' Every temp file except the legend image is deleted. Option Compare Text makes this
            ' path match case-insensitive, and it matches only if g_TempPath ends with a
            ' separator.
            If Not strFileArray(i) = (g_TempPath & "legend" & m_strMapImageFormat) Then
                System.IO.File.Delete(strFileArray(i))
            End If
        Next i

        strFileArray = System.IO.Directory.GetFiles(g_TempPath, "*.map")
        For i = 0 To strFileArray.GetLength(0) - 1
            If System.IO.File.Exists(strFileArray(i)) = True Then
                System.IO.File.Delete(strFileArray(i))
            End If
        Next i

        strFileArray = System.IO.Directory.GetFiles(g_TempPath, "*.bkp")
        For i = 0 To strFileArray.GetLength(0) - 1
            If System.IO.File.Exists(strFileArray(i)) = True Then
                System.IO.File.Delete(strFileArray(i))
            End If
        Next i

        ' The license key is unlocked last, after the temp files are gone.
        UnlockLicenseKey()

    End Sub

    ''' <summary>
    ''' Decrypts the file line by line and returns the decrypted line that follows the line equal to
    ''' strKey. The search stops at "#END_MAIN" or after 500000 lines. A missing file shows a
    ''' message and returns Nothing, as does a key that is never found.
    ''' </summary>
    Public Function readGis(ByVal strGISfile As String, ByVal strKey As String) As String
        Dim stdRed As String, newText, inpString As String
        Dim fs As FileStream, infile As StreamReader
        Dim loops As Int64
        If (File.Exists(strGISfile) = False) Then
            MsgBox(strGISfile & " not found")
        Else
            fs = System.IO.File.OpenRead(strGISfile)
            infile = New StreamReader(fs)
            ' inpString starts as Nothing, and Nothing <> "#END_MAIN" is True in VB, so the first
            ' line is always read. The key match is case-insensitive under Option Compare Text.
            Do While inpString <> "#END_MAIN"
                newText = infile.ReadLine()
                If newText Is Nothing Then Exit Do
                inpString = DeCrypt(newText, "skywalker")
                Select Case inpString
                    Case Is = strKey
                        newText = infile.ReadLine()
                        inpString = DeCrypt(newText, "skywalker")
                        stdRed = inpString
                        Exit Do
                    Case Else
                End Select
                loops = loops + 1
                If loops > 500000 Then
                    MsgBox("500000 line limit reached")
                    Exit Do
                End If
            Loop
            infile.Close()
        End If
        Return stdRed
    End Function

#End Region

#Region " Main Form Tool Bar Code "

    ''' <summary>
    ''' Switches to the hand pan tool. Only Panel4 is shown, only m_isHandPan is set, and btnToolPan
    ''' is the button that gets highlighted.
    ''' </summary>
    Private Sub btnHandPan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHandPan.Click
        Panel1.Visible = False
        Panel2.Visible = False
        Panel3.Visible = False
        Panel4.Visible = True
        Panel5.Visible = False
        Panel6.Visible = False

        btnToolPan.ForeColor = System.Drawing.Color.DarkCyan

        ' The cursor is loaded from a resource named "handpan.cur" embedded alongside the Form1
        ' type.
        Dim PanningCursorRef As New Cursor(Me.GetType(), "handpan.cur")
        btnToolZoomIn.ForeColor = System.Drawing.Color.Black
        btnToolZoomOut.ForeColor = System.Drawing.Color.Black
        btnToolMeasure.ForeColor = System.Drawing.Color.Black
        btnToolIdentify.ForeColor = System.Drawing.Color.Black
        btnToolHyper.ForeColor = System.Drawing.Color.Black

        m_isHyper = False
        m_isZoomOut = False
        m_isQuery = False
        m_isPan = False
        m_isHandPan = True
        m_isZoomBox = False
        m_isMeasure = False
        Me.PB1.Cursor = PanningCursorRef
        GIS.IG88_Mode = "browse"
        GIS.IG88_Zoom = "0"

        Me.Cursor = PanningCursorRef

    End Sub

#End Region

#End Region

#Region " Help System"

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        'show the help button at some point
        MsgBox("Help system coming soon!")
    End Sub
#End Region

End Class
