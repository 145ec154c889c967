Imports System.Drawing
Imports System.Reflection
Imports GarvoTo

' The tools of comboPlugins, opened as the user opens them, on the sample town.
Public Class ToolTests
    ''' <summary>
    ''' Install folder with a trailing slash, so file names can be appended directly.
    ''' </summary>
    Private Shared ReadOnly here As String = Application.StartupPath & "/"

    ''' <summary>Chooses a tool in comboPlugins and returns its window.</summary>
    Private Shared Function Open(f As Form1, name As String, formType As String) As Form
        ' Setting SelectedItem fires the combo's selection handler, which opens the tool as a
        ' user's choice would; the window is then found by type name among visible open forms, and
        ' First throws if none came up.
        f.comboPlugins.SelectedItem = name
        Return Application.OpenForms.Cast(Of Form)().First(Function(x) x.GetType().Name = formType AndAlso x.Visible)
    End Function

    ''' <summary>Runs action while a UI timer hands each new window (a modal dialog) to answer.</summary>
    Private Shared Sub Answering(answer As Action(Of Form), action As Action)
        ' Forms already open are remembered so that only a window appearing while action runs is
        ' handed to answer; message boxes are skipped here.
        Dim before = Application.OpenForms.Cast(Of Form)().ToList()
        Dialogs.WhileTicking(100, Sub(t)
                                      For Each d In Application.OpenForms.Cast(Of Form)().ToList()
                                          If Not before.Contains(d) AndAlso d.Visible AndAlso Not d.GetType().Name.Contains("MessageBox") Then
                                              ' The timer is stopped before answer runs, so one
                                              ' call answers one dialog and a window opened by the
                                              ' answer itself is not picked up.
                                              t.Stop()
                                              answer(d)
                                              Exit For
                                          End If
                                      Next
                                  End Sub, action)
    End Sub

    ''' <summary>Answers an InputBox or a file dialog with text, pressing its OK/Save button.</summary>
    Private Shared Sub Typing(text As String, action As Action)
        Answering(Sub(d)
                      ' The dialog form keeps the FileDialog it shows in a private owner field;
                      ' reading it by reflection tells a file dialog from an input box.
                      Dim owner = d.GetType().GetField("owner", BindingFlags.NonPublic Or BindingFlags.Instance)
                      If owner IsNot Nothing AndAlso TypeOf owner.GetValue(d) Is FileDialog Then
                          Dim fd = owner.GetValue(d)
                          ' The file name box and the open/save button are private fields declared
                          ' on the type the dialog derives from, so they are read through
                          ' BaseType.
                          Dim field = Function(n As String) fd.GetType().BaseType.GetField(n, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(fd)
                          CType(field("fileNameComboBox"), Control).Text = text
                          CType(field("openSaveButton"), Button).PerformClick()
                          Return
                      End If
                      ' Any other dialog is treated as an input box: every text box anywhere in it
                      ' gets the text, then the button labelled OK, ampersand ignored, is pressed;
                      ' First throws if there is none.
                      For Each c In All(d).OfType(Of TextBox)()
                          c.Text = text
                      Next
                      All(d).OfType(Of Button)().First(Function(b) b.Text.Replace("&", "") = "OK").PerformClick()
                  End Sub, action)
    End Sub

    Private Shared Function All(c As Control) As IEnumerable(Of Control)
        ' Yields every descendant, each parent before its own children, so controls nested in
        ' panels or group boxes are found too.
        Return c.Controls.Cast(Of Control)().SelectMany(Function(x) {x}.Concat(All(x)))
    End Function

    Private Shared Sub Click(c As Control, x As Integer, y As Integer, Optional down As Boolean = True, Optional up As Boolean = True)
        Dim e As New MouseEventArgs(MouseButtons.Left, 1, x, y, 0)
        ' The protected OnMouseDown and OnMouseUp are called through reflection so the control's
        ' handlers run as for a left click at x, y without a real pointer; leaving out down or up
        ' splits a drag into press, moves and release.
        If down Then GetType(Control).GetMethod("OnMouseDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {e})
        If up Then GetType(Control).GetMethod("OnMouseUp", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {e})
    End Sub

    Private Shared Sub Move(c As Control, x As Integer, y As Integer)
        ' Click count 0 marks a move with the left button held, the step between the press and
        ' release sent by Click.
        GetType(Control).GetMethod("OnMouseMove", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {New MouseEventArgs(MouseButtons.Left, 0, x, y, 0)})
    End Sub

    Private Shared Function Pixel(f As Form1, x As Integer, y As Integer) As Color
        ' Reads the colour at x, y of the image shown in PB1, so drawing is checked on the map
        ' picture itself; the cast throws if that image is not a Bitmap.
        Return CType(f.PB1.Image, Bitmap).GetPixel(x, y)
    End Function

    <Fact>
    Public Sub InfoWindowShowsTheChosenParcelsText()
        MainWindow.Use(Sub(f)
                           ' Chooses the parcel with GIS id 2, whose text is expected to contain
                           ' 01-002 once the info window is open.
                           f.HLorSELbyGISID(2)
                           Dim info = Open(f, "Info Window", "frmInfo")
                           Assert.Contains("01-002", g_frmInfo.TextBox1.Text)
                           ' Choosing the tool a second time must not open another window; the
                           ' refusal shows up among the recorded answers.
                           f.comboPlugins.SelectedItem = "Info Window"
                           Assert.Contains(Dialogs.Answered, Function(m) m.Contains("Info Window is already open"))
                           ' The info window is shared through modPublic, so it is hidden rather
                           ' than closed and later tests start without it showing.
                           g_frmInfo.Visible = False
                       End Sub)
    End Sub

    <Fact>
    Public Sub HelpShowsItsPictureAndTheVendorLinkGoesToTheDesktop()
        MainWindow.Use(Sub(f)
                           f.btnHelp.PerformClick()
                           Assert.True(g_frmHelp.Visible)
                           g_frmHelp.Visible = False ' a shared window: the next tests start without it
                           ' OnLinkClicked is raised by reflection with the label's first link;
                           ' HandedToDesktop returns what the click passed on, which must be the
                           ' vendor address.
                           Assert.Equal("http://www.gis-vendor.example", ReportTests.HandedToDesktop(Sub() GetType(LinkLabel).GetMethod("OnLinkClicked", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.LinkLabel1, {New LinkLabelLinkClickedEventArgs(f.LinkLabel1.Links(0))})))
                       End Sub)
    End Sub

    <Fact>
    Public Sub WebPublisherCancelCloses()
        MainWindow.Use(Sub(f)
                           Dim wp = CType(Open(f, "Web Publisher", "frmWebPublish"), frmWebPublish)
                           wp.btnCancel.PerformClick()
                           ' Cancel must clear the shared open flag as well as disposing the
                           ' window.
                           Assert.False(g_isWebPublisherOpen)
                           Assert.True(wp.IsDisposed)
                       End Sub)
    End Sub

    <Fact>
    Public Sub BookmarksKeepGroupsAndShowTheStoredExtent()
        ' Bookmarks keeps its groups under Plugins/Bookmarks; removing the folder first makes the
        ' lists start empty, which the exact list checks below rely on.
        If Directory.Exists(here & "Plugins/Bookmarks") Then Directory.Delete(here & "Plugins/Bookmarks", True)
        MainWindow.Use(Sub(f)
                           Dim bm = CType(Open(f, "Bookmarks", "frmBookmarkTool"), frmBookmarkTool)
                           ' Button1 asks for a group name in an input box; two groups are made so
                           ' one can be removed later and the other kept.
                           Typing("Town", Sub() bm.Button1.PerformClick())
                           Typing("Scratch", Sub() bm.Button1.PerformClick())
                           bm.lstGroups.SelectedItem = "Town"
                           f.btnZoomIn.PerformClick()
                           ' The extent after one zoom-in is the one the bookmark should bring
                           ' back; it is four numbers joined by +, split further down.
                           Dim stored = GIS.IG88_Extent
                           Typing("Corner", Sub() bm.btnAdd.PerformClick())
                           ' An empty name is also submitted; the list check after it shows that
                           ' no bookmark was added for it.
                           Typing("", Sub() bm.btnAdd.PerformClick())
                           Assert.Equal({"Corner"}, bm.lstNames.Items.Cast(Of String)())
                           f.btnZoomFull.PerformClick()
                           Assert.NotEqual(stored, GIS.IG88_Extent)
                           f.btnToolZoomIn.PerformClick()
                           ' Choosing the bookmark is what moves the map back to its stored
                           ' extent.
                           bm.lstNames.SelectedItem = "Corner"
                           ' mapserv fits the extent to the picture again, within a small fraction of a foot
                           Dim a = stored.Split("+"c), b = GIS.IG88_Extent.Split("+"c)
                           ' Each of the four numbers may differ by at most one: for a stored
                           ' 1000.4, any result from 999.4 to 1001.4 passes.
                           For i = 0 To 3
                               Assert.InRange(CDbl(b(i)), CDbl(a(i)) - 1, CDbl(a(i)) + 1)
                           Next
                           bm.lstGroups.SelectedItem = "Scratch"
                           ' Scratch is removed and the tool reopened, so the group check after it
                           ' shows the change was saved and not only kept in the window.
                           bm.btnRemoveGroup7.PerformClick()
                           bm.Close()
                           bm = CType(Open(f, "Bookmarks", "frmBookmarkTool"), frmBookmarkTool)
                           Assert.Equal({"Town"}, bm.lstGroups.Items.Cast(Of String)())
                           bm.lstGroups.SelectedItem = "Town"
                           bm.lstNames.SelectedItem = "Corner"
                           ' Removing the only name empties the name list; btnClear then removes
                           ' all groups.
                           bm.btnRemove.PerformClick()
                           Assert.Empty(bm.lstNames.Items)
                           bm.btnClear.PerformClick()
                           Assert.Empty(bm.lstGroups.Items)
                       End Sub)
    End Sub

    <Fact>
    Public Sub AddressViewerExportsTheIdentifiedParcelsJoinedRecords()
        Dim csv = here & "addresses.csv"
        ' An export left by an earlier run is removed so the final read sees only this run's file.
        File.Delete(csv)
        MainWindow.Use(Sub(f)
                           ' Items are matched by their displayed text through GetItemText, so
                           ' this works whatever objects lstZoom2 holds.
                           f.lstZoom2.SelectedItem = f.lstZoom2.Items.Cast(Of Object)().First(Function(o) f.lstZoom2.GetItemText(o) = "01-003")
                           Dim ma = CType(Open(f, "Address Viewer", "frmMultiAdd"), frmMultiAdd)
                           Assert.Equal(1, CType(ma.DG_ATTRIBUTES.DataSource, DataTable).Rows.Count)
                           ' Button1 opens a save dialog, which Typing answers with the full path
                           ' of the CSV.
                           Typing(csv, Sub() ma.Button1.PerformClick())
                           ma.Close()
                       End Sub)
        Assert.Contains("01-003", File.ReadAllText(csv))
    End Sub

    <Fact>
    Public Sub DrawingPaletteDrawsAndUndoesAndClosingRestoresTheMap()
        MainWindow.Use(Sub(f)
                           ' The untouched colour at 20,20 is kept to check that undo and clearing
                           ' restore the map.
                           Dim before = Pixel(f, 20, 20)
                           Dim pal = CType(Open(f, "Drawing", "frmDrawing"), frmDrawing)
                           ' While the palette is open the map's zoom buttons are disabled;
                           ' closing it must enable them again.
                           Assert.False(f.btnZoomIn.Enabled)
                           ' RadioButton1 selects a mode in which a single click at 20,20 leaves
                           ' blue there; Button2 then undoes that one step.
                           pal.RadioButton1.Checked = True
                           Click(f.PB1, 20, 20)
                           Assert.Equal(Color.Blue.ToArgb(), Pixel(f, 20, 20).ToArgb())
                           pal.Button2.PerformClick()
                           Assert.Equal(before.ToArgb(), Pixel(f, 20, 20).ToArgb())
                           ' The colour dialog is answered through its private owner field: the
                           ' ColorDialog's Color is set to red before OK, so the strokes below are
                           ' red.
                           Answering(Sub(d)
                                         CType(d.GetType().GetField("owner", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(d), ColorDialog).Color = Color.Red
                                         All(d).OfType(Of Button)().First(Function(b) b.Text = "OK").PerformClick()
                                     End Sub, Sub() pal.btnBackgroundColor.PerformClick())
                           pal.comboLineWidth.SelectedItem = 8
                           ' A line is drawn as press at 30,60, move to 130,60 and release; with
                           ' width 8 the pixel at 80,62, midway along and 2 below the centre line,
                           ' must be red.
                           Click(f.PB1, 30, 60, up:=False)
                           Move(f.PB1, 130, 60)
                           Click(f.PB1, 130, 60, down:=False)
                           Assert.Equal(Color.Red.ToArgb(), Pixel(f, 80, 62).ToArgb())
                           pal.comboPaintBrush.SelectedItem = 10
                           ' A brush stroke of size 10 from x 30 to 32 must cover 31,103, three
                           ' pixels below the stroke.
                           Click(f.PB1, 30, 100, up:=False)
                           Move(f.PB1, 32, 100)
                           Click(f.PB1, 32, 100, down:=False)
                           Assert.Equal(Color.Red.ToArgb(), Pixel(f, 31, 103).ToArgb())
                           pal.comboFonts.SelectedItem = "DejaVu Sans"
                           pal.chkBold.Checked = True
                           pal.comboFontSize.SelectedItem = 40
                           pal.chkIt.Checked = True
                           ' The four font controls combine into the shared g_DrawingFont: bold,
                           ' italic and size 40 all at once.
                           Assert.True(g_DrawingFont.Bold AndAlso g_DrawingFont.Italic AndAlso g_DrawingFont.Size = 40)
                           Click(f.PB1, 30, 150)
                           f.txtDrawingText.Text = "WWWW"
                           ' Setting Text alone does not run the key handler, so Enter, character
                           ' 13, is sent through OnKeyPress to place the text at the point
                           ' clicked.
                           GetType(Control).GetMethod("OnKeyPress", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.txtDrawingText, {New KeyPressEventArgs(ChrW(13))})
                           ' The text's exact placement depends on font metrics, so a red pixel
                           ' anywhere in column 45 from y 150 to 209 is accepted.
                           Assert.True(Enumerable.Range(150, 60).Any(Function(y) Pixel(f, 45, y).ToArgb() = Color.Red.ToArgb()))
                           ' Button1 clears the drawing: the line pixel at 80,62 must again show
                           ' the colour first read at 20,20.
                           pal.Button1.PerformClick()
                           Assert.Equal(before.ToArgb(), Pixel(f, 80, 62).ToArgb())
                           pal.Close()
                           Assert.True(f.btnZoomIn.Enabled)
                       End Sub)
    End Sub
    <Fact>
    Public Sub DataViewerShowsTablesAndZoomsToTheChosenRowsFeature()
        MainWindow.Use(Sub(f)
                           Dim dv = CType(Open(f, "Data Viewer", "frmAttributes"), frmAttributes)
                           ' Choosing a layer in ListBox1 loads its table; the streets sample
                           ' holds two features.
                           dv.ListBox1.SelectedItem = "streets"
                           Assert.Equal("2 total features", dv.lblCount.Text)
                           Dim full = GIS.IG88_Extent
                           ' btnZoomOut is expected to zoom to the current row's feature, so the
                           ' extent must change.
                           dv.DG_ATTRIBUTES.CurrentRowIndex = 1 ' ELM ST, a line running north-south through the middle of its box
                           dv.btnZoomOut.PerformClick()
                           Assert.NotEqual(full, GIS.IG88_Extent)
                           ' The chosen feature is drawn cyan; a north-south line through the
                           ' centre shows in one of the five pixels from 2 left to 2 right of the
                           ' picture's middle.
                           Assert.Contains(Color.Cyan.ToArgb(), Enumerable.Range(-2, 5).Select(Function(d) Pixel(f, f.PB1.Width \ 2 + d, f.PB1.Height \ 2).ToArgb()))
                           dv.ListBox1.SelectedItem = "parcels"
                           Dim tbl = CType(dv.DG_ATTRIBUTES.DataSource, DataTable)
                           Assert.Contains("MAIL_ADDR", tbl.Columns.Cast(Of DataColumn)().Select(Function(c) c.ColumnName))
                           full = GIS.IG88_Extent
                           dv.DG_ATTRIBUTES.CurrentRowIndex = 2
                           dv.btnZoomOut.PerformClick()
                           Assert.NotEqual(full, GIS.IG88_Extent)
                           ' The middle column is searched from y 10 to Height-11 for a cyan
                           ' pixel; First throws, failing the test, if the parcel is not drawn
                           ' there.
                           Assert.Equal(Color.Cyan.ToArgb(), Pixel(f, f.PB1.Width \ 2, 10 + Enumerable.Range(0, f.PB1.Height - 20).First(Function(y) Pixel(f, f.PB1.Width \ 2, 10 + y).ToArgb() = Color.Cyan.ToArgb())).ToArgb())
                           dv.Close()
                       End Sub)
    End Sub

    <Fact>
    Public Sub QueryBuilderBuildsAppliesExportsSavesAndZooms()
        Dim csv = here & "query.csv", shp = here & "query_out"
        ' Outputs of an earlier run, including all three shapefile parts, are removed so the
        ' checks see only this run's files.
        For Each x In {csv, shp & ".shp", shp & ".shx", shp & ".dbf"}
            File.Delete(x)
        Next
        MainWindow.Use(Sub(f)
                           Dim qb = CType(Open(f, "Query Builder", "frmQueryTool"), frmQueryTool)
                           qb.comboLayer.SelectedItem = "parcels"
                           ' Fields are matched by their ending, so any prefix the list puts
                           ' before STYLE still matches.
                           qb.comboField.SelectedItem = qb.comboField.Items.Cast(Of Object)().First(Function(o) CStr(o).EndsWith("STYLE"))
                           qb.btnAddToQuery.PerformClick()
                           ' Adding a field with no value chosen must be refused with a message
                           ' before a valid condition is built.
                           Assert.Contains(Dialogs.Answered, Function(m) m.Contains("Please select values"))
                           ' Values are compared trimmed, so a padded CAPE entry still matches.
                           qb.lstValues.SelectedIndex = Enumerable.Range(0, qb.lstValues.Items.Count).First(Function(i) qb.lstValues.GetItemText(qb.lstValues.Items(i)).Trim() = "CAPE")
                           qb.radioEquals.Checked = True
                           qb.btnAddToQuery.PerformClick()
                           qb.btnApplyQuery.PerformClick()
                           Dim out = CType(qb.DG_QUERYOUT.DataSource, DataTable)
                           ' The query must narrow the parcels: at least one row and fewer than
                           ' 12.
                           Assert.True(out.Rows.Count > 0 AndAlso out.Rows.Count < 12)
                           Typing(csv, Sub() qb.btnExportTable.PerformClick())
                           Assert.Contains("CAPE", File.ReadAllText(csv))
                           ' Button1 saves the query under a name typed in an input box; after New
                           ' Query it is chosen again from comboPrev, bringing back its single
                           ' condition.
                           Typing("capes", Sub() qb.Button1.PerformClick())
                           qb.btnNewQuery.PerformClick()
                           Assert.Empty(qb.lstQuery.Items)
                           qb.comboLayer.SelectedItem = "parcels"
                           qb.comboPrev.SelectedItem = "capes"
                           Assert.Equal(1, qb.lstQuery.Items.Count)
                           qb.btnApplyQuery.PerformClick()
                           Dim full = GIS.IG88_Extent
                           qb.btnZoomTo.PerformClick()
                           Assert.NotEqual(full, GIS.IG88_Extent)
                           ' Written as a shapefile through a save dialog and read back once Use
                           ' has returned.
                           Typing(shp & ".shp", Sub() qb.btnExportShape.PerformClick())
                           ' btnClearPrev removes every saved query, so comboPrev ends empty.
                           qb.btnClearPrev.PerformClick()
                           Assert.Empty(qb.comboPrev.Items)
                           qb.Close()
                       End Sub)
        Assert.NotNull(GetShape(shp & ".shp", 2)) ' the two CAPE parcels, read back as a layer
    End Sub

    <Fact>
    Public Sub AbuttersToolWritesTheAbuttingOwnersMailingLabels()
        Dim dir = here & "Plugins/AbuttersTool"
        ' The tool keeps its settings under Plugins/AbuttersTool; deleting them makes it start
        ' unconfigured, shown by its disabled group box.
        If Directory.Exists(dir) Then Directory.Delete(dir, True)
        MainWindow.Use(Sub(f)
                           Dim tool = CType(Open(f, "Abutters Tool", "frmAbuttersTool"), frmAbuttersTool)
                           Assert.False(tool.GroupBox1.Enabled)
                           tool.btnConfig.PerformClick()
                           Dim cfg = Application.OpenForms.OfType(Of frmAbuttersConfig)().Single()
                           ' Eight choices, one each for ComboBox1 to ComboBox8, which are found
                           ' by name anywhere in the config window.
                           Dim chosen = {"OWNER", "NONE", "NONE", "*MAIL_ADDR", "*MAIL_CITY", "*MAIL_STATE", "*MAIL_ZIP", "NONE"}
                           For i = 0 To 7
                               CType(cfg.Controls.Find("ComboBox" & (i + 1), True)(0), ComboBox).SelectedItem = chosen(i)
                           Next
                           cfg.btnContinue.PerformClick()
                           Assert.Equal({"OWNER", "NONE", "NONE", "*MAIL_ADDR", "NONE", "*MAIL_CITY", "*MAIL_STATE", "*MAIL_ZIP"}, File.ReadAllLines(dir & "/fields"))
                           ' The third line of the config file names the layer the tool works on.
                           Assert.Equal("parcels", File.ReadAllLines(dir & "/config")(2))
                           Assert.True(tool.GroupBox1.Enabled)
                           ' Labels asked for before any buffer must be refused with the
                           ' buffer-and-select message, which is checked after Use.
                           tool.btnLabels.PerformClick()
                           ' Buffer parcel 01-002 with Select ticked (the default): the parcels found go on to the selection list.
                           f.lstZoom2.SelectedIndex = f.lstZoom2.FindStringExact("01-002")
                           f.cboBufferDist.Text = "20"
                           Assert.True(f.chkBuffSel.Checked)
                           f.btnBufferAndSelect.PerformClick()
                           ' The second run writes Labels.txt from the parcels the buffer put on
                           ' the selection list.
                           tool.btnLabels.PerformClick()
                           tool.Close()
                       End Sub)
        Assert.Contains(Dialogs.Answered, Function(m) m.Contains("Please buffer and select"))
        ' With a string, DoesNotContain checks that no recorded message equals that text exactly.
        Assert.DoesNotContain("Error loading lists.", Dialogs.Answered)
        Dim labels = File.ReadAllLines(dir & "/Labels/Labels.txt")
        ' Three lines are expected, and the two after the first are checked as owners' labels.
        Assert.Equal(3, labels.Length)
        ' Tabs follow the saved fields: owner, two empty NONE fields, address, one empty field,
        ' then city, state and zip.
        Assert.Equal("ADAMS JOHN & MARY" & vbTab & vbTab & vbTab & "10 MAIN ST" & vbTab & vbTab & "PLEASANTVILLE" & vbTab & "ST" & vbTab & "00000", labels(1))
        Assert.StartsWith("CARTER ROBERT", labels(2))
    End Sub

End Class
