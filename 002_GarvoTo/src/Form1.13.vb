' Gives rubber-band feedback while the user drags over the map picture box PB1, and prints a
' one-page map sheet. The on-screen helpers convert form points to screen coordinates and draw
' with ControlPaint's reversible frame and line calls, where drawing the same shape a second time
' restores the pixels underneath. The line helpers that track state erase the line held in
' m_LastPoint1 and m_LastPoint2 before drawing and storing the new one, so those fields must match
' what is on screen. Printing runs from btnPrint_Click through the print dialog into
' MyPrintDocument_PrintPage, which lays out the map, a right-hand column with logo, legend, locus
' image, date, arrow and scale text, an optional title and a footer; the map comes either from
' PB1's image or from pbPrinting, which PrintPage resizes and refills by changing GIS settings,
' calling loadMap and restoring mode and zoom.
Option Compare Text



Imports System.Data.OleDb

Imports System.Windows
Imports System.Windows.Forms.DataGrid
Imports System.Data.SqlClient

Imports System.Drawing.Graphics
Imports System.Drawing.Color
Imports System.Drawing.Drawing2D
Imports System.Drawing.Image
Imports System.Drawing.Imaging
Imports System.Drawing.Printing

Imports System.Xml.XPath

Imports System.Net.Dns
Imports System.Net.Sockets
Imports Microsoft.VisualBasic.Compatibility

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "PRINTING CAPABILITY"

#End Region


#Region "ASF_FastImages"


    '**************************************************************************************************************************
    Private Sub MyDrawReversibleRectangle(ByVal p1 As Point, ByVal p2 As Point)

        ' Records the selection box in form terms before drawing it: the m_Box fields get the
        ' ordered min, max and size, and m_strCenterBoxXY gets the centre as "x+y". Example: p1
        ' (50,30) and p2 (10,70) give Xmin 10, Xmax 50, width 40 and centre x 40/2+10 = 30; Y
        ' takes the Else branch, giving Ymin 30, Ymax 70, height 40 and centre y 50, so the string
        ' is "30+50". An odd width such as 41 gives a centre of 30.5, which CStr formats with the
        ' current culture's decimal separator.
        Dim r As Rectangle
        Dim m_BoxCenter2 As Double


        If p1.X > p2.X Then
            m_BoxXmin = p2.X
            m_BoxXmax = p1.X
            m_BoxWidth = p1.X - p2.X
            m_BoxCenter2 = (p1.X - p2.X) / 2 + p2.X
        Else
            m_BoxXmin = p1.X
            m_BoxXmax = p2.X
            m_BoxWidth = p2.X - p1.X
            m_BoxCenter2 = (p2.X - p1.X) / 2 + p1.X
        End If

        Dim m_BoxCenter1 As Double

        If p1.Y > p2.Y Then
            m_BoxYmin = p2.Y
            m_BoxYmax = p1.Y
            m_BoxHeight = p1.Y - p2.Y
            m_BoxCenter1 = (p1.Y - p2.Y) / 2 + p2.Y
        Else
            m_BoxYmin = p1.Y
            m_BoxYmax = p2.Y
            m_BoxHeight = p2.Y - p1.Y
            m_BoxCenter1 = (p2.Y - p1.Y) / 2 + p1.Y
        End If

        m_strCenterBoxXY = CStr(m_BoxCenter2) & "+" & CStr(m_BoxCenter1)

        ' The frame is drawn in screen coordinates, so both corners are converted from the form's
        ' client area and then shifted by TabControl1's location plus fixed offsets of 4 and 22;
        ' the m_Box values above stay in the unshifted input coordinates.
        p1 = PointToScreen(p1)
        p2 = PointToScreen(p2)


        p1.X = p1.X + TabControl1.Location.X + 4
        p1.Y = p1.Y + TabControl1.Location.Y + 22
        p2.X = p2.X + TabControl1.Location.X + 4
        p2.Y = p2.Y + TabControl1.Location.Y + 22

        ' The shifted corners are ordered again so the Rectangle has a non-negative width and
        ' height whichever way the drag went. Calling this a second time with the same points
        ' erases the frame.
        If p1.X < p2.X Then
            r.X = p1.X
            r.Width = p2.X - p1.X
        Else
            r.X = p2.X
            r.Width = p1.X - p2.X
        End If
        If p1.Y < p2.Y Then
            r.Y = p1.Y
            r.Height = p2.Y - p1.Y
        Else
            r.Y = p2.Y
            r.Height = p1.Y - p2.Y
        End If

        ControlPaint.DrawReversibleFrame(r, Color.Cyan, FrameStyle.Thick)

    End Sub
    '**************************************************************************************************************************
    Private Sub DrawLocusRectangle(ByVal p1 As Point, ByVal p2 As Point)
        ' Takes points already in screen coordinates and keeps no bookkeeping: it orders the
        ' corners into a non-negative Rectangle and toggles a cyan frame there, so the caller
        ' erases it by calling again with the same points.
        Dim r As Rectangle

        If p1.X < p2.X Then
            r.X = p1.X
            r.Width = p2.X - p1.X
        Else
            r.X = p2.X
            r.Width = p1.X - p2.X
        End If
        If p1.Y < p2.Y Then
            r.Y = p1.Y
            r.Height = p2.Y - p1.Y
        Else
            r.Y = p2.Y
            r.Height = p1.Y - p2.Y
        End If

        ControlPaint.DrawReversibleFrame(r, Color.Cyan, FrameStyle.Thick)

    End Sub
    '**************************************************************************************************************************
    Private Sub DrawLineFromCenter(ByVal p1 As Point)

        ' Rubber-band line from the middle of PB1 to the pointer. The previous line is toggled off
        ' using the stored endpoints, then the new line is toggled on and stored, so each call
        ' leaves one line on screen.
        Dim p2 As Point

        ControlPaint.DrawReversibleLine(m_LastPoint1, m_LastPoint2, Color.Cyan)
        ' PB1's size divided by 2 is a Double converted implicitly to Integer with banker's
        ' rounding, so a width of 301 gives 150 and 303 gives 152.
        p2.X = PB1.Width / 2
        p2.Y = PB1.Height / 2

        ' Both points go to screen coordinates and are then shifted by PB1's location, so the
        ' fixed end lands at PB1's middle as PB1 is placed on the form.
        p1 = PointToScreen(p1)
        p2 = PointToScreen(p2)
        p1.X = p1.X + PB1.Location.X
        p1.Y = p1.Y + PB1.Location.Y
        p2.X = p2.X + PB1.Location.X
        p2.Y = p2.Y + PB1.Location.Y

        ' The loose end is clamped to PB1's area on the screen, from its location's screen point
        ' plus its size on each axis.
        Dim p As Point = PointToScreen(PB1.Location)
        If p1.X > p.X + PB1.Width Then p1.X = p.X + PB1.Width
        If p1.X < p.X Then p1.X = p.X
        If p1.Y > p.Y + PB1.Height Then p1.Y = p.Y + PB1.Height
        If p1.Y < p.Y Then p1.Y = p.Y

        ControlPaint.DrawReversibleLine(p2, p1, Color.Cyan)

        ' The centre end is stored first and the clamped pointer end second; the next call erases
        ' exactly this pair.
        m_LastPoint1 = p2
        m_LastPoint2 = p1

    End Sub
    '**************************************************************************************************************************
    Private Sub DrawLine(ByVal p1 As Point, ByVal p2 As Point)

        ' Rubber-band line between two points given in form client coordinates; erases the stored
        ' line first, then draws and stores the new one.
        ControlPaint.DrawReversibleLine(m_LastPoint1, m_LastPoint2, Color.Cyan)
        p1 = PointToScreen(p1)
        p2 = PointToScreen(p2)

        ' p is the screen position of the same TabControl1-based origin used to shift p1 and p2,
        ' and serves as the top-left corner of a clamp box of PB1's size.
        Dim p As Point
        p.X = TabControl1.Location.X + 4
        p.Y = TabControl1.Location.Y + 22
        p = PointToScreen(p)

        p1.X = p1.X + TabControl1.Location.X + 4
        p1.Y = p1.Y + TabControl1.Location.Y + 22
        p2.X = p2.X + TabControl1.Location.X + 4
        p2.Y = p2.Y + TabControl1.Location.Y + 22

        ' Only the moving end p2 is clamped; p1 is used as given. Example: with p at (100,200) and
        ' PB1 400 wide, an end at x 650 becomes 500 and one at x 80 becomes 100.
        If p2.X > p.X + PB1.Width Then p2.X = p.X + PB1.Width
        If p2.X < p.X Then p2.X = p.X
        If p2.Y > p.Y + PB1.Height Then p2.Y = p.Y + PB1.Height
        If p2.Y < p.Y Then p2.Y = p.Y

        ControlPaint.DrawReversibleLine(p1, p2, Color.Cyan)
        m_LastPoint1 = p1
        m_LastPoint2 = p2

    End Sub
    '**************************************************************************************************************************
    Private Sub DrawLineFirstTime(ByVal p1 As Point, ByVal p2 As Point)

        ' Expects both points already in screen coordinates: it toggles off the stored line and
        ' toggles on p1 to p2, leaving m_LastPoint1 and m_LastPoint2 as they were, so removing
        ' this new line takes another call with the same points.
        ControlPaint.DrawReversibleLine(m_LastPoint1, m_LastPoint2, Color.Cyan)

        ControlPaint.DrawReversibleLine(p1, p2, Color.Cyan)

    End Sub
    '**************************************************************************************************************************
    Private Sub DrawLine2(ByVal p1 As Point, ByVal p2 As Point)

        ' Finishes a line: erases the stored rubber-band line, then converts and clamps the points
        ' in the same steps as DrawLine, but paints a solid 3-pixel plum line instead of a
        ' reversible one.
        ControlPaint.DrawReversibleLine(m_LastPoint1, m_LastPoint2, Color.Cyan)
        p1 = PointToScreen(p1)
        p2 = PointToScreen(p2)

        Dim ScreenPoint() As Point
        Dim p As Point
        p.X = TabControl1.Location.X + 4
        p.Y = TabControl1.Location.Y + 22
        p = PointToScreen(p)

        p1.X = p1.X + TabControl1.Location.X + 4
        p1.Y = p1.Y + TabControl1.Location.Y + 22
        p2.X = p2.X + TabControl1.Location.X + 4
        p2.Y = p2.Y + TabControl1.Location.Y + 22

        If p2.X > p.X + PB1.Width Then p2.X = p.X + PB1.Width
        If p2.X < p.X Then p2.X = p.X
        If p2.Y > p.Y + PB1.Height Then p2.Y = p.Y + PB1.Height
        If p2.Y < p.Y Then p2.Y = p.Y

        ' The line is drawn on PB1's own surface, so the screen points go back to PB1's client
        ' coordinates.
        ReDim ScreenPoint(1)
        ScreenPoint(0) = PB1.PointToClient(p1)
        ScreenPoint(1) = PB1.PointToClient(p2)

        ' The pen paints through PB1.CreateGraphics onto PB1's current surface; PB1.Image itself
        ' is not changed by this call.
        Dim mypen = New Pen(Color.Plum, 3)
        PB1.CreateGraphics.DrawLines(mypen, ScreenPoint)

        ' This line is not reversible, so -1 marks that there is no line for the next call to erase.
        m_LastPoint1 = New Point(-1, -1)
        m_LastPoint2 = m_LastPoint1

    End Sub
    '**************************************************************************************************************************
    Private Sub DrawLineFirstTime2(ByVal p1 As Point, ByVal p2 As Point)

        ' Same steps as DrawLineFirstTime: points are taken as screen coordinates and the stored
        ' endpoints are neither used for the new line nor updated.
        ControlPaint.DrawReversibleLine(m_LastPoint1, m_LastPoint2, Color.Cyan)

        ControlPaint.DrawReversibleLine(p1, p2, Color.Cyan)

    End Sub

    '**************************************************************************************************************************
    Private Sub DrawX()
        'DRAW X ON SCREEN
        Dim p1 As Point
        ' Marks PB1's centre with an X whose arms reach 1% of PB1's width from the centre on both
        ' axes, offset by panelPB1's location and converted to screen coordinates. Example: PB1
        ' 500 by 300 gives distance 5, so one stroke runs from (245,145) to (255,155) before the
        ' offset. Both strokes are reversible, so a second call removes the X.
        Dim p2 As Point
        Dim p3 As Point
        Dim p4 As Point
        Dim distance As Double
        distance = PB1.Width * 0.01

        p1.X = PB1.Width / 2 - distance + panelPB1.Location.X
        p1.Y = PB1.Height / 2 - distance + panelPB1.Location.Y
        p2.X = PB1.Width / 2 + distance + panelPB1.Location.X
        p2.Y = PB1.Height / 2 + distance + panelPB1.Location.Y

        p3.X = PB1.Width / 2 + distance + panelPB1.Location.X
        p3.Y = PB1.Height / 2 - distance + panelPB1.Location.Y
        p4.X = PB1.Width / 2 - distance + panelPB1.Location.X
        p4.Y = PB1.Height / 2 + distance + panelPB1.Location.Y

        p1 = PointToScreen(p1)
        p2 = PointToScreen(p2)
        p3 = PointToScreen(p3)
        p4 = PointToScreen(p4)

        ControlPaint.DrawReversibleLine(p1, p2, Color.Cyan)
        ControlPaint.DrawReversibleLine(p3, p4, Color.Cyan)

    End Sub
#End Region

#Region "btnPrint_Click"


    ''' <summary>
    ''' Binds the dialog to MyPrintDocument before showing it, so the printer and settings chosen
    ''' apply to that document; Print, which raises BeginPrint, PrintPage and EndPrint, runs only on
    ''' OK.
    ''' </summary>
    Private Sub btnPrint_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles btnPrint.Click

        MyPrintDialog.Document = MyPrintDocument
        Dim result As DialogResult = MyPrintDialog.ShowDialog()

        If result = DialogResult.OK Then
            MyPrintDocument.Print()
        End If

    End Sub
#End Region

#Region "MyPrintDocument_PrintPage"
    ''' <summary>
    ''' Draws the whole sheet on one page; HasMorePages is set False at the end, so the job never
    ''' asks for a second page. The margin box is outlined and filled grey, then the map area rect2
    ''' and a right column dblWidthRect wide are laid out from i_margin, which is 0.5% of the margin
    ''' width.
    ''' </summary>
    Private Sub MyPrintDocument_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) _
        Handles MyPrintDocument.PrintPage

        Dim isPrintFromPB1 As Boolean
        ' The global is read once here, so both later branches agree on where the map image comes
        ' from.
        isPrintFromPB1 = g_isPrintFromPB1

        Dim m_print_title As String = m_strTitle

        Dim mygrayBrush2 = New SolidBrush(Color.Gainsboro)
        Dim mygrayBrush3 = New SolidBrush(Color.LightGray)
        Dim myBrush As Object
        myBrush = New SolidBrush(Color.Black)
        Dim dkgraybrush = New SolidBrush(Color.LightSlateGray)
        Dim whtbrush = New SolidBrush(Color.White)

        Dim myGrayPen = New Pen(Color.Gray, 2)
        Dim myGrayPen_thick = New Pen(Color.Gray, 3)

        Dim g As Graphics = e.Graphics

        '********* GRAPHICS START *********
        g.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias
        g.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.HighQualityBicubic

        g.DrawRectangle(myGrayPen, e.MarginBounds)

        Dim i_margin As Single
        ' Example: a 750-unit margin width gives i_margin 3.75; with pbLogo 150 wide, dblWidthRect
        ' is 157.5 and rect2.Width is CInt(750 - 161.25) = 589.
        i_margin = (e.MarginBounds.Width * 0.005)
        ' spacer is the negative margin, so rect2.Y works out to Top plus one i_margin and
        ' rect2.Height to the margin height minus two i_margin.
        Dim spacer As Single = -i_margin

        Dim dblWidthRect As Single
        dblWidthRect = pbLogo.Width + i_margin + i_margin
        g.FillRectangle(mygrayBrush2, e.MarginBounds)

        Dim rect2 As Rectangle
        Dim rect7 As Rectangle

        ' dimension the outer background square
        rect2.X = CInt(e.MarginBounds.Left + i_margin)
        rect2.Y = CInt(e.MarginBounds.Top + spacer + i_margin + i_margin)

        rect2.Width = CInt(e.MarginBounds.Width - (dblWidthRect + i_margin))
        rect2.Height = CInt(e.MarginBounds.Height - (spacer + i_margin + i_margin + i_margin))

        g.FillRectangle(mygrayBrush2, rect2)
        ' pbPrinting is rebuilt only when not printing from PB1: it is sized 40 narrower and 30
        ' shorter than rect2, then filled by two loadMap rounds.
        If isPrintFromPB1 = False Then
            pbPrinting.Refresh()
            g_needToMakePrintPB = True
            g_printWidth = rect2.Width - 40
            g_printHeight = rect2.Height - 30
            pbPrinting.Width = g_printWidth
            pbPrinting.Height = g_printHeight

            pbPrinting.Refresh()


            Dim sNewMode As String
            Dim sNewZoom As String
            Dim sNewExtent As String
            ' Mode and zoom are saved before and restored after each loadMap call, so GIS is left
            ' with the mode and zoom it had before printing; the XY string puts the request at
            ' pbPrinting's centre in the same "x+y" form as m_strCenterBoxXY.
            sNewMode = GIS.IG88_Mode
            sNewZoom = GIS.IG88_Zoom

            GIS.IG88_Mode = "browse"

            GIS.IG88_XY = CStr(pbPrinting.Width / 2) & "+" & CStr(pbPrinting.Height / 2)
            GIS.IG88_Zoom = "0"
            loadMap()

            GIS.IG88_Mode = sNewMode
            GIS.IG88_Zoom = sNewZoom

            pbPrinting.Refresh()


            ' The second round first asks NewMapScale for an extent built from g_curScale and the
            ' m_EXT bounds, then applies it in browse mode with zoom "0" before reloading.
            sNewExtent = NewMapScale(CStr(g_curScale), m_EXT_xMin, m_EXT_xMax, m_EXT_yMin, m_EXT_yMax)

            sNewMode = GIS.IG88_Mode
            sNewZoom = GIS.IG88_Zoom

            GIS.IG88_Mode = "browse"
            GIS.IG88_Extent = sNewExtent
            GIS.IG88_Zoom = "0"
            GIS.IG88_Mode = "browse"

            GIS.IG88_XY = CStr(pbPrinting.Width / 2) & "+" & CStr(pbPrinting.Height / 2)
            GIS.IG88_Zoom = "0"
            loadMap()

            GIS.IG88_Mode = sNewMode
            GIS.IG88_Zoom = sNewZoom

            pbPrinting.Refresh()

        End If 'isPrintFromPB1 = False

        rect7.X = CInt(e.MarginBounds.Right - (dblWidthRect - i_margin))
        rect7.Y = CInt(e.MarginBounds.Top + i_margin)
        rect7.Width = pbLogo.Width
        rect7.Height = pbLogo.Height

        ' The logo is redrawn 3 px narrower and 2 px shorter than its box.
        ' A town without a logo file leaves pbLogo empty; its place stays blank.
        If Not pbLogo.Image Is Nothing Then
        Dim thisBMPCropped = New Bitmap(pbLogo.Image, pbLogo.Width - 3, pbLogo.Height - 2)
        g.DrawImage(thisBMPCropped, rect7.X, rect7.Y)
        End If

        Dim recLeft As Integer
        recLeft = e.MarginBounds.Left


        Dim rect0 As Rectangle

        ' dimension index map location
        rect0.X = CInt(recLeft + e.MarginBounds.Width - dblWidthRect + i_margin)
        rect0.Y = CInt(e.MarginBounds.Top + e.MarginBounds.Height - (pbLogo.Height + i_margin + i_margin))
        rect0.Y = rect0.Y + 4

        Dim widthRatioLocus As Double
        ' pbLocus.Image must be set here, since its Width is read without a Nothing check. The
        ' locus copy is pbLogo.Width wide and pbLocus.Height times (pbLogo.Width - i_margin) /
        ' image width tall.
        widthRatioLocus = (pbLogo.Width - i_margin) / pbLocus.Image.Width

        Dim thisBMPCropped_2 = New Bitmap(pbLocus.Image, pbLogo.Width, pbLocus.Height * widthRatioLocus)
        ' Drawn one unit up and left of rect0; rect0 is then moved back and sized to the copy, and
        ' is used only to centre the date and scale text.
        g.DrawImage(thisBMPCropped_2, rect0.X - 1, rect0.Y - 1)

        rect0.X = rect0.X + 1
        rect0.Y = rect0.Y + 1

        rect0.Width = thisBMPCropped_2.Width
        rect0.Height = thisBMPCropped_2.Height


        Dim tileRect2 As Rectangle
        g.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.Default

        tileRect2.X = CInt(e.MarginBounds.Right - (dblWidthRect - i_margin))
        ' tileRect2 sits above the locus area by PB_print_logo's height plus margins; its Y
        ' anchors the date 30 units above it and the scale text 12 units above it.
        tileRect2.Y = CInt(e.MarginBounds.Top + e.MarginBounds.Height - (pbLogo.Height + i_margin + i_margin + _
                               PB_print_logo.Height + i_margin + i_margin))
        tileRect2.Width = PB_print_logo.Width
        tileRect2.Height = PB_print_logo.Height

        Dim thisBMPCropped_3 = New Bitmap(PB_print_logo.Image, PB_print_logo.Width, PB_print_logo.Height)

        g.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.HighQualityBicubic

        '******************************
        Dim current_date As Date
        current_date = System.DateTime.Today

        Dim stringToUse As String
        stringToUse = current_date.ToShortDateString

        Dim TEMPXY_X As Integer
        fontPrintLegendText.Text = stringToUse
        ' The date is centred in rect0 by setting it as fontPrintLegendText's Text and reading
        ' that control's Width; the scale text later reuses the same control the same way.
        TEMPXY_X = rect0.X + (rect0.Width - fontPrintLegendText.Width) / 2

        g.DrawString(stringToUse, fontPrintLegendText.Font, Brushes.Black, TEMPXY_X, _
                                                tileRect2.Y - 30)

        '******************************


        g.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.Default

        Dim tileRect3 As Rectangle

        tileRect3.X = CInt(e.MarginBounds.Right - (dblWidthRect - i_margin))
        ' tileRect3 stacks one PB_print_arrow_small height plus margins above tileRect2; the arrow
        ' from pbArrowGreySM is drawn 30 right of and 35 above its corner, and the legend box ends
        ' 40 above it.
        tileRect3.Y = CInt(e.MarginBounds.Top + e.MarginBounds.Height - (pbLogo.Height + i_margin + i_margin + _
                               PB_print_logo.Height + i_margin + i_margin + _
                               PB_print_arrow_small.Height + i_margin + i_margin))
        tileRect3.Width = PB_print_arrow_small.Width
        tileRect3.Height = PB_print_arrow_small.Height

        Dim thisBMPCropped_4 = New Bitmap(pbArrowGreySM.Image, pbArrowGreySM.Width, pbArrowGreySM.Height)
        g.DrawImage(thisBMPCropped_4, tileRect3.X + 30, tileRect3.Y - 35)

        g.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.HighQualityBicubic

        '*******************************************************************

        g.DrawImage(pbLegend.Image, e.MarginBounds.Left + (e.MarginBounds.Width - dblWidthRect) + i_margin, e.MarginBounds.Top + rect7.Height + i_margin + i_margin)

#Region "UNFORTUNATELY, PICTURE BINDING --> TO REPLACE graphics"
        Dim needToLoop As Boolean

        Dim PB1_smallMapImage As Bitmap

        Dim intPB1Width As Integer
        Dim intPB1Height As Integer

        ' From PB1 the image is fitted into rect2 by comparing height-to-width ratios: a taller
        ' image is scaled to rect2's height less two margins and centred horizontally (needToLoop
        ' True), otherwise it is scaled to the width and centred vertically.
        If isPrintFromPB1 = True Then
            PB1_smallMapImage = New Bitmap(PB1.Image)

            Dim viewRatio As Single
            viewRatio = (rect2.Height + i_margin + i_margin) / (rect2.Width + i_margin + i_margin)

            Dim dblImageProportions As Single
            dblImageProportions = PB1_smallMapImage.Height / PB1_smallMapImage.Width

            Dim scalePrint As Single
            If dblImageProportions > viewRatio Then
                scalePrint = (rect2.Height - i_margin - i_margin) / PB1_smallMapImage.Height
                needToLoop = True
            Else
                scalePrint = (rect2.Width - i_margin - i_margin) / PB1_smallMapImage.Width
            End If

            'dimension the newprintimage
            Dim newPrintWidth As Single
            Dim newPrintHeight As Single


            newPrintWidth = PB1_smallMapImage.Width * scalePrint
            newPrintHeight = PB1_smallMapImage.Height * scalePrint

            Dim diffX As Single = 0.0390117
            Dim newPrintHeight_storage As Single = newPrintHeight
            Dim newPrintWidth_storage As Single = newPrintWidth

            ' The fitted size is reduced by the fraction diffX, but the centring offsets below use
            ' the stored pre-reduction size. Example: rect2 589 by 946, i_margin 3.75, image 800
            ' by 600: 0.75 is below 953.5/596.5, scale 581.5/800 gives 581.5 by 436.1, reduced to
            ' about 558.8 by 419.1, and the top offset is (946 - 7.5 - 436.1)/2, about 251.2.
            newPrintWidth = newPrintWidth - (newPrintWidth * diffX)
            newPrintHeight = newPrintHeight - (newPrintHeight * diffX)


            Dim PB1_printImage As New Bitmap(PB1_smallMapImage, newPrintWidth, newPrintHeight)

            ' dimension the displayed image
            Dim newImage_startX As Single
            Dim newImage_startY As Single

            If needToLoop = False Then
                newImage_startX = rect2.X + i_margin
                newImage_startY = rect2.Y + i_margin + ((rect2.Height - i_margin - i_margin - newPrintHeight_storage) / 2)
            Else
                newImage_startX = rect2.X + i_margin + ((rect2.Width - i_margin - i_margin - newPrintWidth_storage) / 2)
                newImage_startY = rect2.Y + i_margin
            End If

            g.drawimage(PB1_printImage, newImage_startX, newImage_startY)
            intPB1Width = PB1_printImage.Width
            intPB1Height = PB1_printImage.Height
        Else

            'just draw the pbPrinting for printing
            Dim pbPrinting_Image As New Bitmap(pbPrinting.Image)
            g.DrawImage(pbPrinting_Image, rect2.Left, rect2.Top)
            intPB1Width = pbPrinting_Image.Width
            intPB1Height = pbPrinting_Image.Height
        End If

#End Region


        '******************************

        Dim code As String

        Dim i_PrintScaler As Double
        Dim scaleFraction2 As Double

        Dim mapSize_1 As Double
        Dim imageSize_1 As Double

        imageSize_1 = e.PageSettings.Bounds.Width / 100
        mapSize_1 = intPB1Width


        scaleFraction2 = 1.0#
        ' The page width cancels out: imageSize_1 times mapSize_1 over the bounds width equals
        ' mapSize_1/100, so the scaler is 100 / intPB1Width times m_EXT_width. Example: width 559
        ' and m_EXT_width 5000 give 894.45, printed as "1 in = 894.45" and the unit abbreviation.
        ' The division is Double, so a zero width gives an infinite value rather than an
        ' exception.
        i_PrintScaler = scaleFraction2 / (imageSize_1 * (mapSize_1 / e.PageSettings.Bounds.Width))
        i_PrintScaler = System.Math.Round(i_PrintScaler * m_EXT_width, 2)
        code = "1 in = " + CStr(i_PrintScaler) + " " + g_strCurrentMapUnits_ABRV
        fontPrintLegendText.Text = code

        Dim TEMPXY2_X As Integer = rect0.X + (rect0.Width - fontPrintLegendText.Width) / 2
        g.DrawString(code, fontPrintLegendText.Font, Brushes.Black, TEMPXY2_X, _
            tileRect2.Y - 12)


#Region "Title Text"
        ' The title block is drawn only when txtTitle holds more than spaces. Outside kiosk mode a
        ' non-blank m_strTitle is appended after " - ", so "Parcels" and "Zoning" print as
        ' "Parcels - Zoning"; in kiosk mode only txtTitle is used.
        If txtTitle.Text.Trim(" "c) = "" Then

        Else
            If txtTitle.Text.Trim(" "c) = "" Then

            Else
                If g_PMB_isKioskMode = False Then
                    m_print_title = m_print_title.Trim(" "c)
                    If m_print_title = "" Then
                    Else
                        m_print_title = " - " & m_print_title
                    End If
                    printfont1.Text = txtTitle.Text.Trim & m_print_title
                Else
                    printfont1.Text = txtTitle.Text.Trim
                End If

                '********** PRINT THE TITLE ON TOP OF THE PCMAP ********
                Dim myFont As Drawing.Font
                Dim currentFontHeight As Single

                myFont = printfont1.Font
                currentFontHeight = myFont.Height


                Dim rect4 As Rectangle

                ' dimension the background square
                rect4.X = CInt(e.MarginBounds.Left + i_margin)
                rect4.Y = CInt(e.MarginBounds.Top)
                ' The grey band behind the title is sized from printfont1's Width after its Text
                ' is set, plus SW_SHOWDEFAULT and one i_margin, and is 8 units taller than the
                ' font.
                rect4.Width = CInt(printfont1.Width + SW_SHOWDEFAULT + i_margin)
                rect4.Height = CInt(currentFontHeight + 8)

                g.FillRectangle(mygrayBrush2, rect4)
                g.DrawString(printfont1.Text, myFont, Brushes.Black, e.MarginBounds.Left + i_margin, e.MarginBounds.Top + i_margin)
            End If
        End If
#End Region


        ' this entire section draws the legend
        Dim fontFont As Drawing.Font
        Dim codeHeight As Single

        fontFont = fontPrintLegendText.Font
        codeHeight = fontFont.Height


        Dim rect8 As Rectangle

        ' dimension the background square
        rect8.X = CInt(20 + e.MarginBounds.Left + (e.MarginBounds.Width - dblWidthRect) + i_margin)
        rect8.Y = CInt(e.MarginBounds.Top + rect7.Height + i_margin + i_margin)
        rect8.Width = CInt((e.MarginBounds.Right - 2) - rect8.X)
        rect8.Height = (tileRect3.Y - 40) - rect8.Y

        g.FillRectangle(mygrayBrush2, rect8)

        Dim i_LegendItemYGapArrow As Double = 2.5

        Dim intRowPtr1 As Integer
        Dim myString As String

        ' One line per lstLayers item, in list order, starting 3 below rect8's top and spaced by
        ' the font height plus 2.5; a 13-unit font puts rows at 3, 18.5, 34 and so on.
        For intRowPtr1 = 0 To lstLayers.Items.Count - 1
            myString = lstLayers.Items(intRowPtr1)

            g.DrawString(myString, fontFont, Brushes.Black, 20 + e.MarginBounds.Left + (e.MarginBounds.Width - dblWidthRect) + i_margin, _
                e.MarginBounds.Top + rect7.Height + i_margin + i_margin + _
                intRowPtr1 * (codeHeight + i_LegendItemYGapArrow) + 3)
        Next


#Region "QUANELIN moniker"

        Dim drawFont_QUANELIN As Drawing.Font = fontPrintLegendTextB.Font

#End Region

        Dim drawFont_legend As Drawing.Font = fontPrintLegendText.Font

        Dim rect9 As Rectangle

        ' dimension the background square
        rect9.X = e.MarginBounds.Left + 2
        ' The footer is a fixed 242 by 18 grey box on the bottom margin; the name and the text
        ' after it are drawn 8 and 96 units in from the left margin, in two different label fonts.
        rect9.Y = e.MarginBounds.Bottom - 20
        rect9.Height = 18
        rect9.Width = 242

        g.FillRectangle(mygrayBrush2, rect9)

        Dim xresName As String = "PelleTro"
        g.DrawString(xresName, drawFont_QUANELIN, Brushes.Black, CInt(e.MarginBounds.Left + 8), (e.MarginBounds.Bottom - 18))

        xresName = " -  www.pelletro.example"

        g.DrawString(xresName, drawFont_legend, Brushes.Black, CInt(e.MarginBounds.Left + 96), (e.MarginBounds.Bottom - 18))
        ' e.Graphics is left to the print controller, which still ends the page with it (disposing it here crashes Mono's printing).

        e.HasMorePages = False
    End Sub
#End Region

#Region "MyPrintDocument_EndPrint"
    ''' <summary>
    ''' Empty handler: nothing is released or reset here after the job ends.
    ''' </summary>
    Private Sub MyPrintDocument_EndPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) _
    Handles MyPrintDocument.EndPrint

    End Sub
#End Region

#Region "MyPrintDocument_BeginPrint"
    ''' <summary>
    ''' Empty handler: no per-job setup happens here before the first PrintPage call.
    ''' </summary>
    Private Sub MyPrintDocument_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) _
    Handles MyPrintDocument.BeginPrint

    End Sub
#End Region

End Class
