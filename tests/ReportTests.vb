Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Imports System.Reflection

' Reports, printing and map export, driven on the sample town through the main
' window's own buttons. The record pages go to the default printer (CUPS with cups-pdf, see .ci/run).
Public Class ReportTests
    ''' <summary>
    ''' These flags reach the private instance fields of framework types used by the answering
    ''' helpers.
    ''' </summary>
    Private Const Hidden As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance

    <Fact>
    Public Sub ViewTextTableWritesTheSelectedParcelsRowsAndOpensTheFile()
        MainWindow.Use(Sub(f)
                           SelectParcels(f, "01-001", "02-007")
                           ' The click writes Labels.txt and then hands the file to xdg-open,
                           ' which HandedToDesktop replaces with a recorder.
                           Dim opened = HandedToDesktop(Sub() f.btnViewTextTable.PerformClick())
                           Dim lines = File.ReadAllLines(GarvoTo.modPublic.g_DocumentsPath & "Labels.txt")
                           Assert.StartsWith("PARCELID" & vbTab & "MAIL_ADDR", lines(0))
                           ' The file holds one row after the header for each selected parcel, in
                           ' the order they were added.
                           Assert.Equal({"01-001", "02-007"}, lines.Skip(1).Select(Function(l) l.Split(vbTab)(0)))
                           Assert.EndsWith("/Documents/Labels.txt", opened)
                       End Sub)
        ' Dialogs.Answered holds the texts of the messages answered during the run. This is
        ' checked after the window has closed, so messages from any step count.
        Assert.DoesNotContain(Dialogs.Answered, Function(s) s.Contains("error viewing"))
    End Sub

    <Fact>
    Public Sub LabelsViewWritesTheTableAndOpensTheChosenLabelDocument()
        MainWindow.Use(Sub(f)
                           SelectParcels(f, "01-003")
                           ' The value must match an item of comboLabelType exactly, or the
                           ' selection does not change.
                           f.comboLabelType.SelectedItem = "Avery5160.rtf"
                           Dim opened = HandedToDesktop(Sub() f.btnLaunchLabels.PerformClick())
                           Dim lines = File.ReadAllLines(GarvoTo.modPublic.g_DocumentsPath & "Labels.txt")
                           ' Two lines, the header plus this one parcel's row, show that the file
                           ' is rewritten for the current selection.
                           Assert.Equal(2, lines.Length)
                           Assert.StartsWith("01-003" & vbTab, lines(1))
                           Assert.EndsWith("/Documents/Avery5160.rtf", opened)
                       End Sub)
    End Sub

    <Fact>
    Public Sub PrintRecordPreviewsTheParcelsRecordPage()
        MainWindow.Use(Sub(f)
                           SelectParcels(f, "01-001")
                           Dim page As Bitmap = Nothing
                           ' Each tick offers the open forms in turn. PreviewPage gives Nothing
                           ' until the preview has drawn a page. Only then is the dialog closed
                           ' and True returned, so the timer keeps offering it until then.
                           Answering(Function(o)
                                         page = PreviewPage(o)
                                         If page IsNot Nothing Then o.Close()
                                         Return page IsNot Nothing
                                     End Function, Sub() f.btnPrintRecord.PerformClick())
                           ' Print Record also fills the record fields on the Info tab, and the
                           ' owner line is one of them.
                           Assert.Contains("Owner: ADAMS JOHN & MARY", f.txtOWNER.Text)
                           ' Portrait, Gainsboro background, the white details panel, the location
                           ' picture with the parcel's red selection outline.
                           Assert.True(page.Height > page.Width)
                           ' Coordinates are pixels of the first preview page. (60,60) falls in
                           ' the margin, and (700,800) falls inside the details panel.
                           Assert.Equal(Color.Gainsboro.ToArgb(), page.GetPixel(60, 60).ToArgb())
                           Assert.Equal(Color.White.ToArgb(), page.GetPixel(700, 800).ToArgb())
                           ' More than 50 strongly red pixels must lie in the region of the
                           ' location picture, where the selection outline is drawn.
                           Assert.True(CountPixels(page, New Rectangle(80, 180, 290, 200), Function(c) c.R > 200 AndAlso c.G < 60 AndAlso c.B < 60) > 50)
                       End Sub)
    End Sub

    <Fact>
    Public Sub PrintAllRecordsPrintsEverySelectedRecordWithinTheLimit()
        MainWindow.Use(Sub(f)
                           SelectParcels(f, "01-001", "01-002", "02-007")
                           ' A preview of one record first: the batch must still reach the printer.
                           Answering(Function(o) PreviewPage(o) IsNot Nothing AndAlso Close(o), Sub() f.btnPrintRecord.PerformClick())
                           Dim printed As New List(Of String)
                           ' Each printed page records the selected parcel ID. A preview would add
                           ' " preview", so the expected list also shows that the batch went to
                           ' the printer and not to a preview.
                           AddHandler f.MyPrintDocument2.PrintPage, Sub(o, e) printed.Add(f.lstSelParcelIDs.SelectedItem & If(f.MyPrintDocument2.PrintController.IsPreview, " preview", ""))
                           Dim pdfs = PdfCount()
                           ' With 3 parcels selected and a limit of 2, nothing is printed and a
                           ' message is shown instead; that message is checked after the window
                           ' closes.
                           GarvoTo.modPublic.g_PrintAllLimit = 2
                           f.btnPrintAllRecords.PerformClick()
                           Assert.Empty(printed)
                           GarvoTo.modPublic.g_PrintAllLimit = 3
                           ' A limit equal to the count is accepted. All three records print in
                           ' list order, with the selection moving to each in turn.
                           f.btnPrintAllRecords.PerformClick()
                           Assert.Equal({"01-001", "01-002", "02-007"}, printed)
                           ' Spooling to cups-pdf finishes after the click returns. This polls up
                           ' to 100 × 200 ms, 20 s in all, for three new PDFs.
                           For i = 1 To 100
                               If PdfCount() >= pdfs + 3 Then Exit For
                               Threading.Thread.Sleep(200)
                           Next
                           Assert.True(PdfCount() >= pdfs + 3, "cups-pdf wrote no PDF for each record")
                           ' A print that fails leaves the window usable, and Print Record previews again.
                           Dim fail As PrintPageEventHandler = Sub(o, e) Throw New InvalidOperationException("printer gone")
                           ' The failing handler is added after the recording one, so its
                           ' exception leaves the print through PerformClick.
                           AddHandler f.MyPrintDocument2.PrintPage, fail
                           Assert.Throws(Of InvalidOperationException)(Sub() f.btnPrintAllRecords.PerformClick())
                           ' The handler is removed so the preview that follows can draw.
                           RemoveHandler f.MyPrintDocument2.PrintPage, fail
                           ' Read, then enabled for the window to close.
                           Dim usable = f.Enabled, cursor = f.Cursor
                           f.Enabled = True
                           Assert.True(usable)
                           Assert.Equal(Cursors.Default, cursor)
                           Dim previewed = False
                           Answering(Function(o)
                                         If PreviewPage(o) Is Nothing Then Return False
                                         previewed = True
                                         Return Close(o)
                                     End Function, Sub() f.btnPrintRecord.PerformClick())
                           Assert.True(previewed)
                       End Sub)
        Assert.Contains(Dialogs.Answered, Function(s) s.Contains("exeeds the print limit of 2"))
    End Sub

    <Fact>
    Public Sub PreviewAsksTheTitleAndShowsTheLandscapePageLayout()
        MainWindow.Use(Sub(f)
                           Dim page As Bitmap = Nothing
                           Answering(Function(o)
                                         ' The title box is answered first; every other form falls
                                         ' through to the preview check.
                                         If TypeOf o Is GarvoTo.frmInputBox Then Return Answer(CType(o, GarvoTo.frmInputBox), "Main Street")
                                         page = PreviewPage(o)
                                         If page IsNot Nothing Then o.Close()
                                         Return page IsNot Nothing
                                     End Function, Sub() f.btnPreview.PerformClick())
                           ' The typed title is kept in the shared m_strTitle.
                           Assert.Equal("Main Street", GarvoTo.modPublic.m_strTitle)
                           Assert.True(page.Width > page.Height)
                           ' The map fills the left of the page with the parcels' fill colour; the
                           ' right column holds the legend on Gainsboro.
                           Dim parcel = MostCommonColour(CType(f.PB1.Image, Bitmap), Color.White)
                           ' The region is the left two thirds of the page, inside a 40-pixel
                           ' margin. More than 10000 pixels there must have the parcel colour.
                           Assert.True(CountPixels(page, New Rectangle(40, 40, page.Width * 2 \ 3, page.Height - 80), Function(c) c.ToArgb() = parcel.ToArgb()) > 10000)
                           ' A point 60 pixels in from the right edge, at mid height, falls in the
                           ' legend column.
                           Assert.Equal(Color.Gainsboro.ToArgb(), page.GetPixel(page.Width - 60, page.Height \ 2).ToArgb())
                       End Sub)
    End Sub

    <Fact>
    Public Sub ExportSavesThePageLayoutOrTheMapInTheChosenType()
        ' One folder is reused across runs; CreateDirectory does nothing if it already exists.
        Dim folder = Path.Combine(Path.GetTempPath(), "reports-export")
        Directory.CreateDirectory(folder)
        MainWindow.Use(Sub(f)
                           Dim paper = f.MyPrintDocument.DefaultPageSettings.PaperSize
                           ' The page layout is exported with the third file type, which is read
                           ' back as a PNG.
                           Dim layout = CType(Export(f, 1, 3, Path.Combine(folder, "layout.png")), Bitmap)
                           Assert.True(layout.RawFormat.Equals(ImageFormat.Png))
                           ' The exported size is the default paper with width and height swapped,
                           ' so the layout is landscape.
                           Assert.Equal(New Size(paper.Height, paper.Width), layout.Size)
                           Assert.Equal(Color.Gainsboro.ToArgb(), layout.GetPixel(layout.Width - 60, layout.Height \ 2).ToArgb())
                           ' Map only is exported with the first file type, a JPEG as large as the
                           ' whole form.
                           Dim map = Export(f, 2, 1, Path.Combine(folder, "map.jpg"))
                           Assert.True(map.RawFormat.Equals(ImageFormat.Jpeg))
                           Assert.Equal(f.Size, map.Size)
                           ' The EMF type holds an enhanced metafile, not the PNG that GDI+ writes for it.
                           Dim emf = Export(f, 2, 6, Path.Combine(folder, "map.emf"))
                           Assert.True(emf.RawFormat.Equals(ImageFormat.Emf))
                           Assert.Equal(f.Size, emf.Size)
                       End Sub)
    End Sub

    ''' <summary>btnExport answered as a user does: frmInputBoxX picks the page layout (1) or the
    ''' map only (2), frmInputBox gets a title, the save dialog a file name and the type
    ''' filterIndex. Returns the saved image.</summary>
    Private Shared Function Export(f As GarvoTo.Form1, exportType As Integer, filterIndex As Integer, file As String) As Image
        ' An old file from an earlier run is removed first, so the image read back can only be
        ' this export's; File.Delete does not fail when the file is absent.
        IO.File.Delete(file)
        Answering(Function(o)
                      If TypeOf o Is GarvoTo.frmInputBoxX Then
                          ' Both buttons are assigned, so exactly one is checked whatever the
                          ' form's default was.
                          CType(o, GarvoTo.frmInputBoxX).RadioButton2.Checked = (exportType = 2)
                          CType(o, GarvoTo.frmInputBoxX).RadioButton1.Checked = (exportType = 1)
                          CType(o, GarvoTo.frmInputBoxX).btnOK.PerformClick()
                          Return True
                      End If
                      If TypeOf o Is GarvoTo.frmInputBox Then Return Answer(CType(o, GarvoTo.frmInputBox), "Export")
                      ' A form that hosts the save dialog keeps it in a private field named owner.
                      ' Forms without that field, or holding another object there, return False
                      ' and are offered again on the next tick.
                      Dim owner = o.GetType().GetField("owner", Hidden)
                      If owner Is Nothing OrElse Not TypeOf owner.GetValue(o) Is SaveFileDialog Then Return False
                      ' Mono's save dialog: type the name, pick the type, press Save.
                      Dim dialog = owner.GetValue(o)
                      ' filterIndex counts from 1 like FileDialog.FilterIndex, while the combo box
                      ' counts from 0, hence the -1.
                      CType(GetType(FileDialog).GetField("fileTypeComboBox", Hidden).GetValue(dialog), ComboBox).SelectedIndex = filterIndex - 1
                      CType(GetType(FileDialog).GetField("fileNameComboBox", Hidden).GetValue(dialog), ComboBox).Text = file
                      CType(GetType(FileDialog).GetField("openSaveButton", Hidden).GetValue(dialog), Button).PerformClick()
                      Return True
                  End Function, Sub() f.btnExport.PerformClick())
        Using s As New FileStream(file, FileMode.Open, FileAccess.Read)
            ' The bytes are copied into a MemoryStream, so the file can close with Using while the
            ' image keeps a stream it can read for as long as it lives. RawFormat reports the
            ' encoding actually written.
            Return Image.FromStream(New MemoryStream(New BinaryReader(s).ReadBytes(CInt(s.Length))))
        End Using
    End Function

    ''' <summary>Puts the parcels into the selection list as a user does: pick each in the parcel ID
    ''' list, then Add To Parcel Selection; then shows the Parcel Selection tab.</summary>
    Private Shared Sub SelectParcels(f As GarvoTo.Form1, ParamArray parcelIDs() As String)
        For Each id In parcelIDs
            ' FindStringExact gives -1 for an unknown ID, which clears the list's selection. The
            ' check below catches that case.
            f.lstZoom2.SelectedIndex = f.lstZoom2.FindStringExact(id)
            f.btnAddToSelection.PerformClick()
        Next
        ' The selection list must hold exactly these IDs in this order, so a missing or repeated
        ' ID fails here.
        Assert.Equal(parcelIDs, f.lstSelParcelIDs.Items.Cast(Of String)())
        ' The record and report buttons act on the Info tab's selection list, so that tab is
        ' shown.
        f.TabControl1.SelectedTab = f.Info
    End Sub

    ''' <summary>Runs action while a UI timer offers each shown form to answer; answer returns True
    ''' once it has dealt with the form.</summary>
    Private Shared Sub Answering(answer As Func(Of Form, Boolean), action As Action)
        Dialogs.WhileTicking(300, Sub(t)
                                      ' OpenForms is copied with ToList because answering can
                                      ' close a form while the loop runs. At most one form is
                                      ' dealt with per tick.
                                      For Each o As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                          If o.Visible AndAlso answer(o) Then Exit For
                                      Next
                                  End Sub, action)
    End Sub

    Private Shared Function Answer(box As GarvoTo.frmInputBox, text As String) As Boolean
        box.TextBox1.Text = text
        box.btnOK.PerformClick()
        ' It returns True so it can serve directly as an answer callback's result.
        Return True
    End Function

    Private Shared Function Close(o As Form) As Boolean
        o.Close()
        ' It returns True so it can end an AndAlso chain in an answer callback.
        Return True
    End Function

    ''' <summary>The first page a shown print preview has drawn, or Nothing.</summary>
    Private Shared Function PreviewPage(o As Form) As Bitmap
        If Not TypeOf o Is PrintPreviewDialog Then Return Nothing
        ' First throws if the dialog has no PrintPreviewControl.
        Dim control = o.Controls.OfType(Of PrintPreviewControl)().First()
        ' The private page_infos field stays empty until the control has rendered, which is why
        ' Nothing is returned before then.
        Dim pages = CType(GetType(PrintPreviewControl).GetField("page_infos", Hidden).GetValue(control), PreviewPageInfo())
        If pages Is Nothing OrElse pages.Length = 0 Then Return Nothing
        ' The page is copied into a new Bitmap, so it stays valid after the dialog is closed.
        Return New Bitmap(pages(0).Image)
    End Function

    ''' <summary>Runs action with a recording xdg-open first on PATH (the desktop's part) and
    ''' returns the path it was handed.</summary>
    Friend Shared Function HandedToDesktop(action As Action) As String
        ' The folder name carries the process id, so test runs at the same time do not share a
        ' recorder.
        Dim folder = Path.Combine(Path.GetTempPath(), "reports-desktop-" & Process.GetCurrentProcess().Id)
        Directory.CreateDirectory(folder)
        Dim log = Path.Combine(folder, "opened")
        File.Delete(log)
        ' The script writes to a .tmp file and then renames it, so the poll below never reads a
        ' half-written path.
        File.WriteAllText(Path.Combine(folder, "xdg-open"), "#!/bin/sh" & vbLf & "echo ""$1"" > " & log & ".tmp && mv " & log & ".tmp " & log & vbLf)
        Process.Start("chmod", "+x " & Path.Combine(folder, "xdg-open")).WaitForExit()
        Dim oldPath = Environment.GetEnvironmentVariable("PATH")
        ' The folder goes first on PATH, so a lookup of xdg-open finds the recorder before the
        ' real one. PATH is restored in Finally even if the action throws.
        Environment.SetEnvironmentVariable("PATH", folder & ":" & oldPath)
        Try
            action()
        Finally
            Environment.SetEnvironmentVariable("PATH", oldPath)
        End Try
        ' The opener may finish after the click returns. This polls 50 × 100 ms, 5 s in all, and
        ' gives "" if xdg-open was never run.
        For i = 1 To 50
            If File.Exists(log) Then Return File.ReadAllText(log).Trim()
            Threading.Thread.Sleep(100)
        Next
        Return ""
    End Function

    Private Shared Function PdfCount() As Integer
        ' cups-pdf writes into PDF in the home that /etc/passwd gives the job's user, whatever $HOME says.
        Dim home = File.ReadAllLines("/etc/passwd").Select(Function(l) l.Split(":"c)).First(Function(p) p(0) = Environment.UserName)(5)
        Dim folder = Path.Combine(home, "PDF")
        ' A PDF folder that does not yet exist counts as 0 files.
        Return If(Directory.Exists(folder), Directory.GetFiles(folder, "*.pdf").Length, 0)
    End Function

    Private Shared Function CountPixels(b As Bitmap, r As Rectangle, test As Func(Of Color, Boolean)) As Integer
        Dim n = 0
        ' The rectangle is clipped to the bitmap. For example, Left 40 and Width 600 on a 500-wide
        ' bitmap scan x from 40 to 499.
        For x = r.Left To Math.Min(r.Right, b.Width) - 1
            For y = r.Top To Math.Min(r.Bottom, b.Height) - 1
                If test(b.GetPixel(x, y)) Then n += 1
            Next
        Next
        Return n
    End Function

    Private Shared Function MostCommonColour(b As Bitmap, except As Color) As Color
        Dim counts As New Dictionary(Of Integer, Integer)
        ' Only every third column and row is sampled, which is enough to find the dominant fill.
        For x = 0 To b.Width - 1 Step 3
            For y = 0 To b.Height - 1 Step 3
                Dim c = b.GetPixel(x, y).ToArgb()
                If c <> except.ToArgb() Then counts(c) = If(counts.ContainsKey(c), counts(c), 0) + 1
            Next
        Next
        ' First throws if every sample was the excepted colour.
        Return Color.FromArgb(counts.OrderByDescending(Function(p) p.Value).First().Key)
    End Function
End Class
