' Identify, hyperlink, the searches, the highlight and selection lists and the buffer,
' driven on the sample town through the main window's own handlers.
Public Class SelectionTests
    <Fact>
    Public Sub IdentifyShowsAndHighlightsTheClickedParcelAndShiftClickAdds()
        MainWindow.Use(Sub(f)
                           f.btnToolIdentify.PerformClick()
                           ClickParcel(f, 1)
                           ' The identify click highlights just the clicked parcel, replacing any
                           ' earlier highlight.
                           Assert.Equal({1}, GarvoTo.modPublic.g_SELECTION_IDs)
                           Assert.Contains("PARCELID: 01-001", GarvoTo.modPublic.g_frmInfo.TextBox1.Text)
                           ' The click handler reads the Shift state from the X server, so the key
                           ' is pressed there, and Finally releases it even if the click throws.
                           HoldShift(True)
                           Try
                               ClickParcel(f, 7)
                           Finally
                               HoldShift(False)
                           End Try
                           ' A Shift-click adds to the highlight, keeping the earlier parcel in
                           ' place, and the info form shows the newest parcel.
                           Assert.Equal({1, 7}, GarvoTo.modPublic.g_SELECTION_IDs)
                           Assert.Contains("OWNER: FISHER LINDA", GarvoTo.modPublic.g_frmInfo.TextBox1.Text)
                           ' A click that hits no parcel clears the highlight.
                           ClickAt(f, 200950, 900700) ' empty ground, right of parcel 8 and below parcel 9
                           Assert.Equal("Highlighted: 0", f.txtHL.Text.Trim())
                           ' the row through parcel 7 shows the map without the outlines
                           Dim row = ToPB1(f, 0, 900810).Y, shown = CType(f.PB1.Image, Drawing.Bitmap), mapOnly = CType(Field(f, "m_imgMapOnly"), Drawing.Bitmap)
                           Assert.True(Enumerable.Range(0, f.PB1.Width).All(Function(x) shown.GetPixel(x, row) = mapOnly.GetPixel(x, row)))
                       End Sub)
    End Sub

    <Fact>
    Public Sub HyperlinkHandsTheParcelsLinkToTheDesktop()
        MainWindow.Use(Sub(f)
                           f.btnToolHyper.PerformClick()
                           ClickParcel(f, 3)
                           ' The private fields hold the texts of the hyperlink message.
                           Assert.Equal("LINK: https://www.example.com/pleasantville/01-003", Field(f, "m_strHyperText2"))
                           Assert.Equal("Opening...", Field(f, "m_strHyperText3"))
                       End Sub)
    End Sub

    <Fact>
    Public Sub ChoosingAnAddressOfAStreetZoomsToItsParcel()
        MainWindow.Use(Sub(f)
                           ' Choosing the street first fills lstAddress with that street's
                           ' addresses.
                           f.lstStreet.SelectedIndex = f.lstStreet.FindStringExact("MAIN ST")
                           f.lstAddress.SelectedIndex = f.lstAddress.FindStringExact("21 MAIN ST")
                           ' Choosing an address highlights its one parcel and zooms to it.
                           Assert.Equal({6}, GarvoTo.modPublic.g_SELECTION_IDs)
                           AssertShows(f, 6)
                       End Sub)
    End Sub

    <Fact>
    Public Sub ParcelIDSearchZoomsToTheParcelFromTheListOrTheBox()
        MainWindow.Use(Sub(f)
                           f.lstZoom2.SelectedIndex = f.lstZoom2.FindStringExact("01-003")
                           Assert.Equal({3}, GarvoTo.modPublic.g_SELECTION_IDs)
                           AssertShows(f, 3)
                           ' The ID box sits in GroupPS, which is shown as a user would open it.
                           f.GroupPS.Visible = True
                           f.txtPSParcelID.Text = "99-999"
                           f.btnPSSearch.PerformClick()
                           ' An unknown ID shows a message and leaves the earlier highlight
                           ' unchanged.
                           Assert.Contains(Dialogs.Answered, Function(s) s.Contains("99-999 was not found"))
                           Assert.Equal({3}, GarvoTo.modPublic.g_SELECTION_IDs)
                           f.txtPSParcelID.Text = "02-007"
                           f.btnPSSearch.PerformClick()
                           Assert.Equal({7}, GarvoTo.modPublic.g_SELECTION_IDs)
                           AssertShows(f, 7)
                       End Sub)
    End Sub

    <Fact>
    Public Sub OwnerSearchZoomsToAllTheOwnersParcelsFromTheListOrTheBox()
        MainWindow.Use(Sub(f)
                           f.lstZoom4.SelectedIndex = f.lstZoom4.FindStringExact("BAKER SUSAN")
                           ' An owner with two parcels highlights both, and the view holds both of
                           ' them.
                           Assert.Equal({2, 10}, GarvoTo.modPublic.g_SELECTION_IDs)
                           AssertShows(f, 2) : AssertShows(f, 10)
                           f.GroupOS.Visible = True
                           ' "ma" lists two owners whose names only contain it, not begin with it,
                           ' and the names are in capitals. The search therefore matches anywhere
                           ' in the name and ignores case.
                           f.txtOSName.Text = "ma"
                           f.btnOSSearch.PerformClick()
                           Assert.Equal({"ADAMS JOHN & MARY", "EVANS MARK"}, f.lstboxMultiOwner.Items.Cast(Of String)())
                           ' Picking the second listed owner highlights that owner's one parcel.
                           f.lstboxMultiOwner.SelectedIndex = 1
                           Assert.Equal({6}, GarvoTo.modPublic.g_SELECTION_IDs)
                           AssertShows(f, 6)
                       End Sub)
    End Sub

    <Fact>
    Public Sub HighlightActionsZoomToAndClearTheHighlight()
        MainWindow.Use(Sub(f)
                           f.lstZoom2.SelectedIndex = f.lstZoom2.FindStringExact("01-010")
                           ' Zoom Full keeps the highlight in place for the action below.
                           f.btnZoomFull.PerformClick()
                           Dim fullWidth = GarvoTo.modPublic.m_EXT_width
                           f.cboHLDo.SelectedItem = "Zoom To Highlighted"
                           Assert.True(GarvoTo.modPublic.m_EXT_width < fullWidth / 2)
                           AssertShows(f, 10)
                           f.cboHLDo.SelectedItem = "Clear Highlighted"
                           ' Clear sets the shared array to Nothing, not to an empty array.
                           Assert.Null(GarvoTo.modPublic.g_SELECTION_IDs)
                           Assert.Equal("Highlighted: 0", f.txtHL.Text.Trim())
                       End Sub)
    End Sub

    <Fact>
    Public Sub SelectionListShowsTheParcelsRecordPicturesAndLookupNamesAndLocatesIt()
        MainWindow.Use(Sub(f)
                           For Each id In {"01-004", "01-001"}
                               f.lstZoom2.SelectedIndex = f.lstZoom2.FindStringExact(id)
                               f.btnAddToSelection.PerformClick()
                           Next
                           f.TabControl1.SelectedTab = f.Info
                           ' Index 0 is the first parcel added.
                           f.lstSelParcelIDs.SelectedIndex = 0
                           Assert.Contains("ADDRESS: 40 MAIN ST", f.txtSelCurAll.Text)
                           Assert.Contains("Mailing Address: 1 TOWN HALL SQ", f.txtOWNER.Text)
                           Assert.Contains("Year Built: 1901", f.txtBUILDING.Text)
                           ' The record's fields spread over several boxes: current details,
                           ' owner, building and lot.
                           Assert.Contains("Zoning: P", f.txtLOT.Text)
                           Assert.NotNull(f.pbHousePhoto.Image)
                           Assert.NotNull(f.pbSelectionLocation.Image)
                           ' Removing the first listed parcel keeps the two lists in step.
                           f.btnRemoveSelection2.PerformClick()
                           Assert.Equal({"01-001"}, f.lstSelParcelIDs.Items.Cast(Of String)())
                           Assert.Equal({1}, f.lstSelGISIDs.Items.Cast(Of Integer)())
                           f.lstSelParcelIDs.SelectedIndex = 0
                           ' Find On Map highlights the listed parcel through its GIS ID.
                           f.btnSelectionFindOnMap.PerformClick()
                           Assert.Equal({1}, GarvoTo.modPublic.g_SELECTION_IDs)
                           ' Removing a highlighted parcel that is not listed leaves the list as it is; the
                           ' listed one is removed.
                           f.TabControl1.SelectedTab = f.Map
                           f.btnToolIdentify.PerformClick()
                           ClickParcel(f, 4)
                           ' Parcel 4 is highlighted but no longer listed, so there is nothing to
                           ' remove.
                           f.btnRemoveFromSelection.PerformClick()
                           Assert.Equal({"01-001"}, f.lstSelParcelIDs.Items.Cast(Of String)())
                           ClickParcel(f, 1)
                           f.btnRemoveFromSelection.PerformClick()
                           Assert.Empty(f.lstSelParcelIDs.Items)
                       End Sub)
    End Sub

    <Fact>
    Public Sub BufferSelectsTheAbuttersOfTheHighlightedParcel()
        MainWindow.Use(Sub(f)
                           ' With nothing highlighted, the buffer shows a message and does not
                           ' run.
                           f.btnBufferAndSelect.PerformClick()
                           Assert.Contains(Dialogs.Answered, Function(s) s.Contains("Please select a parcel"))
                           f.lstZoom2.SelectedIndex = f.lstZoom2.FindStringExact("01-001")
                           f.cboBufferDist.Text = "100"
                           ' With this box checked, the parcels inside the 100-unit buffer go into
                           ' the selection list.
                           f.chkBuffSel.Checked = True
                           f.btnBufferAndSelect.PerformClick()
                           Assert.True(GarvoTo.modPublic.g_HaveBuffer)
                           ' The buffer's parcels come in no set order, so they are sorted before
                           ' comparing, and the parcel itself is among them.
                           Assert.Equal({"01-001", "01-002", "02-005", "02-006"}, f.lstSelParcelIDs.Items.Cast(Of String)().OrderBy(Function(s) s))
                           f.btnClearBuffer.PerformClick()
                           Assert.False(GarvoTo.modPublic.g_HaveBuffer)
                       End Sub)
    End Sub

    <Fact>
    Public Sub OwnerStreetAndParcelSearchesFindTheTypedTextAndPassOverBlankRows()
        MainWindow.Use(Sub(f)
                           ' The threshold is a string. At "1" every list counts as too long, so a
                           ' search runs only when Enter, ChrW(13), is pressed.
                           GarvoTo.modPublic.g_TooManyRecordsToSearchListsOnEachCharClick = "1"
                           ' Each list begins with a row left blank in the data, which the search passes over.
                           For Each list In {f.lstZoom4, f.lstStreet, f.lstZoom2}
                               Dim table = CType(list.DataSource, Data.DataTable)
                               ' A blank row is put at the top of each list's DataTable. A match
                               ' on it would leave the list blank, so the checks below show it is
                               ' passed over.
                               table.Rows.InsertAt(table.NewRow(), 0)
                           Next
                           f.txtSearchOwner.Text = "car"
                           ' The handlers are Private, so PressKey invokes them by name.
                           PressKey(f, "txtSearchOwner_KeyPress", ChrW(13))
                           Assert.Equal("CARTER ROBERT", f.lstZoom4.Text)
                           f.txtSearchStreet.Text = "mai"
                           PressKey(f, "txtSearchStreet_KeyPress", ChrW(13))
                           Assert.Equal("MAIN ST", f.lstStreet.Text)
                           f.txtSearchParcel.Text = "02-006"
                           PressKey(f, "txtSearchParcel_KeyPress", ChrW(13))
                           Assert.Equal("02-006", f.lstZoom2.Text)
                           ' A shorter list is searched at each key, with the key's character added.
                           GarvoTo.modPublic.g_TooManyRecordsToSearchListsOnEachCharClick = "50000"
                           f.txtSearchParcel.Text = "01-00"
                           ' The search text is the box text plus the pressed key, "01-00" and
                           ' "2", which finds "01-002".
                           PressKey(f, "txtSearchParcel_KeyPress", "2"c)
                           Assert.Equal("01-002", f.lstZoom2.Text)
                       End Sub)
    End Sub

    Private Sub PressKey(f As GarvoTo.Form1, handler As String, key As Char)
        ' The sender is passed as Nothing, so the handlers must not rely on it.
        GetType(GarvoTo.Form1).GetMethod(handler, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, {Nothing, New KeyPressEventArgs(key)})
    End Sub

    ' A left click of the current map tool on parcel gisId's box centre, as PB1 reports it.
    Friend Shared Sub ClickParcel(f As GarvoTo.Form1, gisId As Integer)
        ' GetShape reads shape gisId from the parcel layer's .shp file, and part 1 gives the
        ' bounds used for the click.
        Dim part = CType(GarvoTo.modGetShapeAndPoints.GetShape(f.LayerDataPath(GarvoTo.modPublic.m_ParcelLayerName) & ".shp", gisId), ms1138.CPolygon).Item(1)
        ClickAt(f, (part.Left + part.Right) / 2, (part.Top + part.Bottom) / 2)
    End Sub

    ' A left click of the current map tool on map point (x, y).
    Private Shared Sub ClickAt(f As GarvoTo.Form1, x As Double, y As Double)
        Dim p = ToPB1(f, x, y)
        ' PB1_MouseUp is invoked directly, with no Down before it, so this works for tools that
        ' act when the button is released.
        GetType(GarvoTo.Form1).GetMethod("PB1_MouseUp", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, {f.PB1, New MouseEventArgs(MouseButtons.Left, 1, p.X, p.Y, 0)})
    End Sub

    ' The PB1 pixel of map point (x, y).
    Private Shared Function ToPB1(f As GarvoTo.Form1, x As Double, y As Double) As Drawing.Point
        ' Pixel x grows from xMin, and pixel y grows downward from yMax. For example, xMin 1000,
        ' width 2000 and PB1 400 wide put x 1500 at pixel 100.
        Return New Drawing.Point(CInt((x - GarvoTo.modPublic.m_EXT_xMin) / GarvoTo.modPublic.m_EXT_width * f.PB1.Width),
                                 CInt((GarvoTo.modPublic.m_EXT_yMax - y) / GarvoTo.modPublic.m_EXT_height * f.PB1.Height))
    End Function

    ' The map extent holds parcel gisId's box and is no wider than a few parcels.
    Private Sub AssertShows(f As GarvoTo.Form1, gisId As Integer)
        Dim part = CType(GarvoTo.modGetShapeAndPoints.GetShape(f.LayerDataPath(GarvoTo.modPublic.m_ParcelLayerName) & ".shp", gisId), ms1138.CPolygon).Item(1)
        ' Only the left edge and top edge of the box are checked against the extent.
        Assert.InRange(part.Left, GarvoTo.modPublic.m_EXT_xMin, GarvoTo.modPublic.m_EXT_xMin + GarvoTo.modPublic.m_EXT_width)
        Assert.InRange(part.Top, GarvoTo.modPublic.m_EXT_yMax - GarvoTo.modPublic.m_EXT_height, GarvoTo.modPublic.m_EXT_yMax)
        ' The view must be narrower than the full extent, so it has been zoomed in.
        Assert.True(GarvoTo.modPublic.m_EXT_width < GarvoTo.modPublic.m_ORIG_EXT_width)
    End Sub

    Friend Shared Function Field(f As GarvoTo.Form1, name As String) As Object
        ' A wrong name makes GetField return Nothing, and the GetValue call then fails.
        Return GetType(GarvoTo.Form1).GetField(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)
    End Function

    ' Presses or releases the left Shift key on the test's X display (GetAsyncKeyState reads it there).
    Private Sub HoldShift(down As Boolean)
        ' Passing Nothing opens the display named by the DISPLAY environment variable.
        Dim display = XOpenDisplay(Nothing)
        ' The keysym is turned into the display's keycode and sent as a key press or release with
        ' no delay.
        XTestFakeKeyEvent(display, XKeysymToKeycode(display, New IntPtr(&HFFE1)), down, 0)
        ' XSync waits until the server has handled the event, so the next click sees the new key
        ' state.
        XSync(display, False)
        XCloseDisplay(display)
    End Sub

    ''' <summary>
    ''' These are Xlib and XTest entry points, loaded from the shared libraries named here.
    ''' </summary>
    <Runtime.InteropServices.DllImport("libX11.so.6")> Private Shared Function XOpenDisplay(name As String) As IntPtr
    End Function
    <Runtime.InteropServices.DllImport("libX11.so.6")> Private Shared Function XKeysymToKeycode(display As IntPtr, keysym As IntPtr) As Byte
    End Function
    <Runtime.InteropServices.DllImport("libX11.so.6")> Private Shared Function XSync(display As IntPtr, discard As Boolean) As Integer
    End Function
    <Runtime.InteropServices.DllImport("libX11.so.6")> Private Shared Function XCloseDisplay(display As IntPtr) As Integer
    End Function
    ''' <summary>
    ''' The keycode is declared UInteger, so the Byte from XKeysymToKeycode widens into it.
    ''' </summary>
    <Runtime.InteropServices.DllImport("libXtst.so.6")> Private Shared Function XTestFakeKeyEvent(display As IntPtr, keycode As UInteger, isPress As Boolean, delay As UIntPtr) As Integer
    End Function
End Class
