''' <summary>
''' Drives the main window's map settings editor through its controls and its private click
''' handlers. Each test then checks what was written to the map project Pleasantville.gis and to
''' config.cfg, and whether the map image was redrawn. UseEditor opens the editor with the Settings
''' button inside MainWindow.Use and hands both forms to the test. It writes both files back from
''' saved bytes afterwards, so every test starts from the same files. An optional second run starts
''' the main window again to check what is read back at start. Colour, file and input dialogs are
''' answered by timers that fill them through private fields and press their OK buttons.
''' </summary>
Public Class MapConfigTests
    ''' <summary>
    ''' The single map project that every test edits in place. UseEditor restores it after each
    ''' test, so no test sees another test's changes.
    ''' </summary>
    Private Shared ReadOnly Gis As String = Path.Combine(Application.StartupPath, "Maps", "Pleasantville.gis")
    ''' <summary>
    ''' The program's configuration file. Title, colour, kiosk and print settings are written here,
    ''' and UseEditor restores it together with the project.
    ''' </summary>
    Private Shared ReadOnly Cfg As String = Path.Combine(Application.StartupPath, "Config", "config.cfg")

    ''' <summary>Runs the main window with the editor open; the map project and config.cfg are put back afterwards.</summary>
    Private Shared Sub UseEditor(use As Action(Of GarvoTo.Form1, GarvoTo.frmMapConfig2), Optional restarted As Action(Of GarvoTo.Form1) = Nothing)
        ' Both files are read whole before anything runs, so the Finally can put them back byte
        ' for byte even when an assertion or the program throws partway through.
        Dim keptGis = File.ReadAllBytes(Gis), keptCfg = File.ReadAllBytes(Cfg), ran = False
        Try
            MainWindow.Use(Sub(f)
                               ran = True
                               ' Clicking Settings opens the editor. Single both finds the editor
                               ' and fails the test if none, or more than one, is open.
                               f.btnSettings.PerformClick()
                               Dim ed = Application.OpenForms.OfType(Of GarvoTo.frmMapConfig2)().Single()
                               Try
                                   use(f, ed)
                               Finally
                                   ' Some tests close the editor themselves to check what closing
                                   ' does. It is closed here only if still open, so a test that
                                   ' fails partway does not leave it open for the next window.
                                   If Not ed.IsDisposed Then ed.Close()
                               End Try
                           End Sub)
            Assert.True(ran, "The main window closed at once: another GarvoTo is running")
            ' The second run starts in a fresh main window after the first one has closed. The
            ' files are restored only in the Finally, so this run sees the edited project and
            ' config exactly as the editor left them.
            If restarted IsNot Nothing Then
                ran = False
                MainWindow.Use(Sub(f)
                                   ran = True
                                   restarted(f)
                               End Sub)
                Assert.True(ran, "The main window closed at once: another GarvoTo is running")
            End If
        Finally
            File.WriteAllBytes(Gis, keptGis)
            File.WriteAllBytes(Cfg, keptCfg)
        End Try
    End Sub

    ''' <summary>Runs a private handler of the form; the evaluation build disables some of their controls.</summary>
    Private Shared Sub Handle(form As Object, handler As String)
        ' The handler is looked up by name on the form's runtime type and invoked with a Nothing
        ' sender and empty EventArgs. It runs whether or not its button is enabled. A name that
        ' matches no private instance method leaves GetMethod with Nothing, and the call throws.
        form.GetType().GetMethod(handler, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(form, {Nothing, EventArgs.Empty})
    End Sub

    ''' <summary>Runs action, typing text into the input boxes it opens and pressing OK.</summary>
    Private Shared Sub TypeIntoInputBoxes(text As String, action As Action)
        ' Every 100 ms the timer picks out open forms whose type is exactly Form and which have an
        ' accept button. It types the text into the single TextBox of each and accepts it. The
        ' ticks keep firing while action waits inside the box's modal loop.
        Dialogs.WhileTicking(100, Sub(t)
                                      ' ToList copies the open forms first, because pressing OK
                                      ' closes a box and so changes Application.OpenForms during
                                      ' the loop.
                                      For Each box In Application.OpenForms.Cast(Of Form)().Where(Function(b) b.GetType() Is GetType(Form) AndAlso b.AcceptButton IsNot Nothing).ToList()
                                          box.Controls.OfType(Of TextBox)().Single().Text = text
                                          box.AcceptButton.PerformClick()
                                      Next
                                  End Sub, action)
    End Sub

    ''' <summary>Runs action, choosing colour and OK in the colour dialog it opens.</summary>
    Private Shared Sub PickColour(dialog As ColorDialog, colour As Drawing.Color, action As Action)
        ' fill sets dialog.Color while the dialog is on screen, and then the private okButton is
        ' pressed. The handler that opened the dialog therefore gets colour back as the chosen
        ' colour.
        Answer(dialog, "okButton", Sub() dialog.Color = colour, action)
    End Sub

    ''' <summary>Runs action, choosing the file and Open in the file dialog it opens.</summary>
    Private Shared Sub PickFile(dialog As FileDialog, file As String, action As Action)
        ' The path is typed into the private fileNameComboBox field declared on FileDialog, and
        ' then openSaveButton is pressed.
        Answer(dialog, "openSaveButton", Sub() CType(GetType(FileDialog).GetField("fileNameComboBox", Flags).GetValue(dialog), ComboBox).Text = file, action)
    End Sub

    ''' <summary>
    ''' Binding flags for the private instance fields and methods of the dialogs reached by
    ''' reflection in this class.
    ''' </summary>
    Private Const Flags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance

    ''' <summary>The map project's layer block markers (#CLASS_BEGIN_LAY_name), in file order.</summary>
    Private Shared Function LayerBlocks() As List(Of String)
        ' Each project line is decrypted with the same key the tests use elsewhere, and only the
        ' class-begin markers are kept. Comparing the indexes of two markers then tells which
        ' layer block comes first in the file.
        Return File.ReadAllLines(Gis).Select(Function(l) GarvoTo.modEncrypt.DeCrypt(l, "skywalker")).Where(Function(l) l.StartsWith("#CLASS_BEGIN_LAY_")).ToList()
    End Function

    ''' <summary>The colours (ARGB) of a picture's pixels.</summary>
    Private Shared Function Colours(picture As Drawing.Image) As HashSet(Of Integer)
        ' Copying into a new Bitmap lets GetPixel read any Image. Every pixel's ARGB value goes
        ' into the set, so a test can ask whether a colour appears anywhere in the map or legend.
        Dim bitmap As New Drawing.Bitmap(picture), seen As New HashSet(Of Integer)
        For x = 0 To bitmap.Width - 1
            For y = 0 To bitmap.Height - 1
                seen.Add(bitmap.GetPixel(x, y).ToArgb())
            Next
        Next
        Return seen
    End Function

    ''' <summary>Runs action; when its dialog shows, fill runs and the dialog's okButton (a private field) is pressed.</summary>
    Private Shared Sub Answer(dialog As CommonDialog, okButton As String, fill As Action, action As Action)
        Dialogs.WhileTicking(100, Sub(t)
                                      ' The dialog's private form field is read on each tick.
                                      ' Nothing happens until that form exists and is visible,
                                      ' which is after the handler's ShowDialog has put it up.
                                      Dim box As Form = GetType(CommonDialog).GetField("form", Flags).GetValue(dialog)
                                      If box IsNot Nothing AndAlso box.Visible Then
                                          fill()
                                          Dim type = dialog.GetType()
                                          ' The okButton field may be declared on a base class
                                          ' rather than on the dialog's own type. The loop
                                          ' therefore walks up BaseType until GetField finds it.
                                          Do While type.GetField(okButton, Flags) Is Nothing
                                              type = type.BaseType
                                          Loop
                                          CType(type.GetField(okButton, Flags).GetValue(dialog), Button).PerformClick()
                                      End If
                                  End Sub, action)
    End Sub

    <Fact>
    Public Sub SettingsOpensTheEditorOnTheOpenMap()
        ' While the editor is open, the program keeps a working copy Pleasantville_tmp1.gis in
        ' Temp and disables Settings. Closing the editor deletes the copy and enables the button
        ' again.
        UseEditor(Sub(f, ed)
                      Assert.Equal("Pleasantville", ed.cboMaps.Text)
                      Assert.Contains("parcels", ed.comboLayers.Items.Cast(Of Object)().Select(Function(o) o.ToString()))
                      Assert.False(f.btnSettings.Enabled)
                      Dim temp1 = Path.Combine(Application.StartupPath, "Temp", "Pleasantville_tmp1.gis")
                      Assert.True(File.Exists(temp1))
                      ed.Close()
                      Assert.True(f.btnSettings.Enabled)
                      Assert.False(File.Exists(temp1))
                  End Sub)
    End Sub

    <Fact>
    Public Sub MapUnitsAreSavedAndTheMapRedraws()
        UseEditor(Sub(f, ed)
                      Dim before = f.PB1.Image
                      ' Choosing a unit writes it to the project at once, with no save step.
                      ' NotSame compares references, so any redraw that gives PB1.Image a new
                      ' image passes.
                      ed.comboMapUnits.SelectedItem = "METERS"
                      Assert.Equal("UNITS METERS", f.readGis(Gis, "#BEGIN_UNITS"))
                      Assert.NotSame(before, f.PB1.Image)
                  End Sub)
    End Sub

    <Fact>
    Public Sub AddLayerPutsTheDataFileOnTheMap()
        UseEditor(Sub(f, ed)
                      Dim before = f.PB1.Image
                      ' The layer is named roads while its data file is streets. The project
                      ' records the file under the layer's name, as #LAY_roads_DATA, and the new
                      ' layer is also added to the main window's list and to modPublic.myLayers.
                      ed.lstShapefiles.SelectedItem = "streets"
                      ed.txtAddLayerLayerName.Text = "roads"
                      Handle(ed, "btnAddLayerAdd_Click")
                      Assert.Equal("DATA streets", f.readGis(Gis, "#LAY_roads_DATA"))
                      Assert.Contains("roads", f.lstLayers.Items.Cast(Of Object)().Select(Function(o) o.ToString()))
                      Assert.Contains("roads", GarvoTo.modPublic.myLayers.Cast(Of Object)().Select(Function(o) o.ToString()))
                      Assert.NotSame(before, f.PB1.Image)
                  End Sub)
    End Sub

    <Fact>
    Public Sub RasterLayersAreListedByGroupAndMoveAmongThemselves()
        ' An 8 by 8 PNG saved in Data lets the editor offer photo.png beside the shapefiles. The
        ' Finally deletes it whether or not the test passes.
        Dim photo = Path.Combine(Application.StartupPath, "Data", "photo.png")
        Using picture As New Drawing.Bitmap(8, 8)
            picture.Save(photo, Drawing.Imaging.ImageFormat.Png)
        End Using
        Try
            UseEditor(Sub(f, ed)
                          ed.lstShapefiles.SelectedItem = "photo.png"
                          ' All three raster layers come from the same picture under different
                          ' names.
                          For Each name In {"PH_a", "PH_b", "PH_c"}
                              ed.txtAddLayerLayerName.Text = name
                              Handle(ed, "btnAddLayerAdd_Click")
                          Next
                          ' PH_b was added after PH_a, yet its block is written before PH_a's in
                          ' the file.
                          Assert.True(LayerBlocks().IndexOf("#CLASS_BEGIN_LAY_PH_b") < LayerBlocks().IndexOf("#CLASS_BEGIN_LAY_PH_a"))
                          ' A raster moves up over another raster.
                          ed.lstLayerOrder.SelectedItem = "PH_b"
                          ' Up only changes the editor's list. Apply writes the new order, after
                          ' which PH_b's block follows PH_a's.
                          Handle(ed, "btnUp_Click")
                          Handle(ed, "btnLayersApply_Click")
                          Assert.True(LayerBlocks().IndexOf("#CLASS_BEGIN_LAY_PH_b") > LayerBlocks().IndexOf("#CLASS_BEGIN_LAY_PH_a"))
                          ' Two rasters in one group are listed once, and the layers after them still are.
                          Dim lines = File.ReadAllLines(Gis)
                          ' FindIndex finds the decrypted key line #LAY_PH_b_GROUP, and +1 points
                          ' at the value line that follows it. Overwriting that line puts PH_b in
                          ' PH_a's group.
                          Dim group = Array.FindIndex(lines, Function(l) GarvoTo.modEncrypt.DeCrypt(l, "skywalker") = "#LAY_PH_b_GROUP") + 1
                          lines(group) = GarvoTo.modEncrypt.Crypt("GROUP 'PH_a'", "skywalker")
                          File.WriteAllLines(Gis, lines)
                          ' Clearing the selection first makes choosing Pleasantville again a real
                          ' change. The main window then reloads the edited project and rebuilds
                          ' its layer list.
                          f.comboOpenMap.SelectedItem = Nothing
                          f.comboOpenMap.SelectedItem = "Pleasantville"
                          Dim listed = f.lstLayers.Items.Cast(Of Object)().Select(Function(o) o.ToString()).ToList()
                          Assert.Equal(1, listed.Where(Function(l) l = "PH_a").Count())
                          Assert.DoesNotContain("PH_b", listed)
                          Assert.Contains("PH_c", listed)
                      End Sub)
        Finally
            File.Delete(photo)
        End Try
    End Sub

    <Fact>
    Public Sub LayerLabelSettingsAreSavedAndDrawn()
        UseEditor(Sub(f, ed)
                      ' The line count is taken before any edit, so the assertion after the save
                      ' can show that existing label lines were rewritten rather than new ones
                      ' added.
                      Dim lines = File.ReadAllLines(Gis).Length
                      ed.comboLayers.SelectedItem = "parcels"
                      ed.comboLyrLabelField.SelectedItem = "ST_NUM"
                      ' The editor offers TopLeft, and the project stores it as POSITION UL.
                      ed.comboLyrLabelPosition.SelectedItem = "TopLeft"
                      ed.comboLyrLabelSize.SelectedItem = 9
                      ' The label colour goes through btnLyrLabelColor_Click and the shadow colour
                      ' through Button1_Click. Each gets a different colour, so the saved lines
                      ' show which handler wrote which.
                      PickColour(ed.ColorDialog1, Drawing.Color.FromArgb(51, 52, 53), Sub() Handle(ed, "btnLyrLabelColor_Click"))
                      PickColour(ed.ColorDialog1, Drawing.Color.FromArgb(61, 62, 63), Sub() Handle(ed, "Button1_Click"))
                      ' Shadow size 2 is stored with the value twice, as SHADOWSIZE 2 2.
                      ed.comboShadowSize.SelectedItem = "2"
                      ed.txtLyrLabelMaxScale.Text = "20000"
                      ' Each scale and buffer text box takes effect only when its own set button's
                      ' handler runs. Button11 stores BUFFER from txtBufferAll, and Button12
                      ' stores MINDISTANCE from txtBufferSame.
                      Handle(ed, "btnLyrLabelSetMaxScale_Click")
                      ed.txtLyrLabelMinScale.Text = "5"
                      Handle(ed, "btnLyrLabelSetMinScale_Click")
                      ed.txtBufferAll.Text = "4"
                      Handle(ed, "Button11_Click")
                      ed.txtBufferSame.Text = "50"
                      Handle(ed, "Button12_Click")
                      ' Both boxes are flipped from whatever they held, so the assertions below
                      ' derive the expected values from the boxes rather than assume them.
                      ed.chkForceLabels.Checked = Not ed.chkForceLabels.Checked
                      ed.chkLaySelect.Checked = Not ed.chkLaySelect.Checked
                      Dim before = f.PB1.Image
                      Handle(ed, "btnLayerSave_Click")
                      ' Reads the value line stored under a key of the parcels layer block, such
                      ' as LABELITEM 'ST_NUM'.
                      Dim value = Function(key As String) f.readGis(Gis, "#LAY_parcels_" & key)
                      Assert.Equal("LABELITEM 'ST_NUM'", value("LABELITEM"))
                      Assert.Equal("POSITION UL", value("LABEL_POSITION"))
                      Assert.Equal("SIZE 9", value("LABEL_SIZE"))
                      Assert.Equal("COLOR 51 52 53", value("LABEL_COLOR"))
                      Assert.Equal("SHADOWCOLOR 61 62 63", value("LABEL_SHADOWCOLOR"))
                      Assert.Equal("SHADOWSIZE 2 2", value("LABEL_SHADOWSIZE"))
                      Assert.Equal("LABELMAXSCALE 20000", value("LABELMAXSCALE"))
                      Assert.Equal("LABELMINSCALE 5", value("LABELMINSCALE"))
                      Assert.Equal("BUFFER 4", value("LABEL_BUFFER"))
                      Assert.Equal("MINDISTANCE 50", value("LABEL_MINDISTANCE"))
                      Assert.Equal("FORCE " & UCase(ed.chkForceLabels.Checked), value("LABEL_FORCE"))
                      ' A TEMPLATE line starting with # goes with chkLaySelect unchecked, and one
                      ' without # goes with the box checked.
                      Assert.Equal(Not ed.chkLaySelect.Checked, value("TEMPLATE").StartsWith("#"))
                      Assert.Equal(lines, File.ReadAllLines(Gis).Length)
                      Assert.NotSame(before, f.PB1.Image)
                      ' Choosing another layer and then parcels again reloads the editor's
                      ' controls from the project. The assertions after it therefore check values
                      ' read back from the file, not values left in the controls.
                      ed.comboLayers.SelectedItem = "streets"
                      ed.comboLayers.SelectedItem = "parcels"
                      Assert.Equal("ST_NUM", ed.comboLyrLabelField.SelectedItem)
                      Assert.Equal("TopLeft", ed.comboLyrLabelPosition.SelectedItem)
                      Assert.Equal(9, ed.comboLyrLabelSize.SelectedItem)
                      ' ToArgb compares only the colour values, since Color equality also looks at
                      ' how the Color was made.
                      Assert.Equal(Drawing.Color.FromArgb(51, 52, 53).ToArgb(), ed.panelLyrLabelColor.BackColor.ToArgb())
                      Assert.Equal("2", ed.comboShadowSize.SelectedItem)
                      Assert.Equal("20000", ed.txtLyrLabelMaxScale.Text)
                      Assert.Equal("4", ed.txtBufferAll.Text)
                      Assert.Equal("50", ed.txtBufferSame.Text)
                  End Sub)
    End Sub

    <Fact>
    Public Sub LayerGeneralSettingsAreSavedAndDrawn()
        UseEditor(Sub(f, ed)
                      ed.comboLayers.SelectedItem = "parcels"
                      ' The stored project starts parcels at transparency 100, max scale 1000000
                      ' and label max scale 100000.
                      Assert.Equal("100", ed.txtLyrTransparency.Text)
                      Assert.Equal("1000000", ed.txtLyrMaxScale.Text)
                      Assert.Equal("100000", ed.txtLyrLabelMaxScale.Text)
                      ' At transparency 100 the parcel fill is drawn in exactly this colour. At 50
                      ' it is blended with what lies under it, so the exact colour disappears from
                      ' the map.
                      Dim parcel = Drawing.Color.FromArgb(255, 250, 220).ToArgb()
                      Assert.Contains(parcel, Colours(f.PB1.Image))
                      ed.txtLyrTransparency.Text = "50"
                      Handle(ed, "btnLyrSetTransparency_Click")
                      ed.txtLyrMaxScale.Text = "50000"
                      Handle(ed, "btnLyrSetMaxScale_Click")
                      ed.txtLyrMinScale.Text = "10"
                      Handle(ed, "btnLyrSetMinScale_Click")
                      Dim before = f.PB1.Image
                      Handle(ed, "btnLayerSave_Click")
                      Assert.Equal("TRANSPARENCY 50", f.readGis(Gis, "#LAY_parcels_TRANSPARENCY"))
                      Assert.Equal("MAXSCALE 50000", f.readGis(Gis, "#LAY_parcels_MAXSCALE"))
                      Assert.Equal("MINSCALE 10", f.readGis(Gis, "#LAY_parcels_MINSCALE"))
                      Assert.NotSame(before, f.PB1.Image)
                      Assert.DoesNotContain(parcel, Colours(f.PB1.Image))
                      ed.comboLayers.SelectedItem = "streets"
                      ed.comboLayers.SelectedItem = "parcels"
                      Assert.Equal("50", ed.txtLyrTransparency.Text)
                      Assert.Equal("50000", ed.txtLyrMaxScale.Text)
                      Assert.Equal("10", ed.txtLyrMinScale.Text)
                      ed.comboLayers.SelectedItem = "streets"
                      ' Turning streets off and saving writes STATUS OFF, and streets is no longer
                      ' among the layers selected in the main window's list.
                      ed.chkLayerOn.Checked = False
                      Handle(ed, "btnLayerSave_Click")
                      Assert.Equal("STATUS OFF", f.readGis(Gis, "#LAY_streets_STATUS"))
                      Assert.DoesNotContain("streets", f.lstLayers.SelectedItems.Cast(Of Object)().Select(Function(o) o.ToString()))
                  End Sub)
    End Sub

    <Fact>
    Public Sub LayersAreMovedUpAndRemoved()
        UseEditor(Sub(f, ed)
                      ' Turns a list's items into strings so that positions can be compared with
                      ' IndexOf.
                      Dim names = Function(items As IEnumerable) items.Cast(Of Object)().Select(Function(o) o.ToString()).ToList()
                      ' No order between the editor's list and the file is assumed. wasBefore
                      ' records whether the second listed layer's block precedes the first's, and
                      ' each move must flip that relation.
                      Dim moved = ed.lstLayerOrder.Items(1).ToString(), above = ed.lstLayerOrder.Items(0).ToString()
                      Dim wasBefore = LayerBlocks().IndexOf("#CLASS_BEGIN_LAY_" & moved) < LayerBlocks().IndexOf("#CLASS_BEGIN_LAY_" & above)
                      ed.lstLayerOrder.SelectedIndex = 1
                      Handle(ed, "btnUp_Click")
                      Handle(ed, "btnLayersApply_Click")
                      Assert.Equal(wasBefore, LayerBlocks().IndexOf("#CLASS_BEGIN_LAY_" & moved) > LayerBlocks().IndexOf("#CLASS_BEGIN_LAY_" & above))
                      ' After Up and Apply, the moved layer is also listed above the other in the
                      ' main window.
                      Assert.True(names(f.lstLayers.Items).IndexOf(moved) < names(f.lstLayers.Items).IndexOf(above))
                      ' The moved layer is now at index 0, so Down moves it back and restores the
                      ' original file order.
                      ed.lstLayerOrder.SelectedIndex = 0
                      Handle(ed, "btnDown_Click")
                      Handle(ed, "btnLayersApply_Click")
                      Assert.Equal(wasBefore, LayerBlocks().IndexOf("#CLASS_BEGIN_LAY_" & moved) < LayerBlocks().IndexOf("#CLASS_BEGIN_LAY_" & above))
                      Assert.True(names(f.lstLayers.Items).IndexOf(moved) > names(f.lstLayers.Items).IndexOf(above))
                      ' Down with no layer chosen moves nothing.
                      ed.lstLayerOrder.SelectedIndex = -1
                      Handle(ed, "btnDown_Click")
                      Assert.Equal(wasBefore, LayerBlocks().IndexOf("#CLASS_BEGIN_LAY_" & moved) < LayerBlocks().IndexOf("#CLASS_BEGIN_LAY_" & above))
                      ' Remove and Apply take streets out of the project, out of the main window's
                      ' list and out of the editor's layer combo, and the map is redrawn.
                      ed.lstLayerOrder.SelectedItem = "streets"
                      Dim before = f.PB1.Image
                      Handle(ed, "btnRemoveLayer_Click")
                      Handle(ed, "btnLayersApply_Click")
                      Assert.DoesNotContain("#CLASS_BEGIN_LAY_streets", LayerBlocks())
                      Assert.DoesNotContain("streets", names(f.lstLayers.Items))
                      Assert.DoesNotContain("streets", names(ed.comboLayers.Items))
                      Assert.NotSame(before, f.PB1.Image)
                  End Sub)
    End Sub

    <Fact>
    Public Sub AnnotationOnlyDrawsTheLabelsWithoutSymbolsAndIsUndone()
        ' The parcel fill colour, drawn while parcels is a polygon layer.
        Dim parcel = Drawing.Color.FromArgb(255, 250, 220).ToArgb()
        ' The legend's "A" is brown text, drawn smoothed: its pixels are brown blended with what lies under it.
        Dim marked = Function(f As GarvoTo.Form1) Colours(f.pbLegend.Image).Select(Function(c) Drawing.Color.FromArgb(c)).Any(Function(c) c.R > c.G + 40 AndAlso Math.Abs(CInt(c.G) - c.B) <= 2)
        UseEditor(Sub(f, ed)
                      ed.comboLayers.SelectedItem = "parcels"
                      Assert.Contains(parcel, Colours(f.PB1.Image))
                      Assert.False(marked(f))
                      ' Checking Annotation disables the layer colour button at once, before
                      ' anything is saved.
                      ed.chkAnnotation.Checked = True
                      Assert.False(ed.btnLyrColor.Enabled)
                      Handle(ed, "btnLayerSave_Click")
                      Assert.Equal("TYPE ANNOTATION", f.readGis(Gis, "#LAY_parcels_TYPE"))
                      Assert.DoesNotContain(parcel, Colours(f.PB1.Image))
                      Assert.True(marked(f))
                  End Sub,
                  Sub(f)
                      ' After the restart, the saved TYPE ANNOTATION is read back. The fill is
                      ' still absent, the legend mark is still present, and the editor shows the
                      ' box checked.
                      Assert.DoesNotContain(parcel, Colours(f.PB1.Image))
                      Assert.True(marked(f))
                      f.btnSettings.PerformClick()
                      Dim ed = Application.OpenForms.OfType(Of GarvoTo.frmMapConfig2)().Single()
                      ed.comboLayers.SelectedItem = "parcels"
                      Assert.True(ed.chkAnnotation.Checked)
                      Assert.False(ed.btnLyrColor.Enabled)
                      ' Unchecking enables the colour button again, and the symbol list offers the
                      ' fill symbol fill-1. Saving writes TYPE POLYGON and brings the parcel fill
                      ' back.
                      ed.chkAnnotation.Checked = False
                      Assert.True(ed.btnLyrColor.Enabled)
                      Assert.Contains("fill-1", ed.comboLyrSymbol.Items.Cast(Of Object)().Select(Function(o) o.ToString()))
                      Handle(ed, "btnLayerSave_Click")
                      Assert.Equal("TYPE POLYGON", f.readGis(Gis, "#LAY_parcels_TYPE"))
                      Assert.Contains(parcel, Colours(f.PB1.Image))
                      Assert.False(marked(f))
                      ed.Close()
                  End Sub)
    End Sub

    <Fact>
    Public Sub LayerJoinAndHyperlinkAreSaved()
        ' The join table is chosen through the file dialog. The stored path is relative to the
        ' project, as ..\Data\Tables\assess.dbf, and every stored join and hyperlink value begins
        ' with #.
        UseEditor(Sub(f, ed)
                      ed.comboLayers.SelectedItem = "streets"
                      PickFile(ed.OpenFileDialog2, Path.Combine(Application.StartupPath, "Data", "Tables", "assess.dbf"), Sub() Handle(ed, "btnOpenTable_Click"))
                      ed.comboLyrJoin.SelectedItem = "GISID"
                      ed.comboTableJoinField.SelectedItem = "PARCELID"
                      ed.comboLyrHyp.SelectedItem = "ST_NAME"
                      Handle(ed, "btnLayerSave_Click")
                      Assert.Equal("#..\Data\Tables\assess.dbf", f.readGis(Gis, "#LAY_streets_JNFL"))
                      Assert.Equal("#GISID", f.readGis(Gis, "#LAY_streets_JNFLD"))
                      Assert.Equal("#PARCELID", f.readGis(Gis, "#LAY_streets_JNFLFLD"))
                      Assert.Equal("#ST_NAME", f.readGis(Gis, "#LAY_streets_HYPFLD"))
                      ed.comboLayers.SelectedItem = "parcels"
                      ed.comboLayers.SelectedItem = "streets"
                      Assert.Equal("GISID", ed.comboLyrJoin.SelectedItem)
                      Assert.Equal("PARCELID", ed.comboTableJoinField.SelectedItem)
                      Assert.Equal("ST_NAME", ed.comboLyrHyp.SelectedItem)
                      ed.comboLayers.SelectedItem = "parcels"
                      ' The hyperlink check runs twice: once in this window, and again after a
                      ' restart, since HyperlinkOpensTheOwner is also passed as restarted.
                      ed.comboLyrHyp.SelectedItem = "OWNER"
                      Handle(ed, "btnLayerSave_Click")
                      HyperlinkOpensTheOwner(f)
                  End Sub, AddressOf HyperlinkOpensTheOwner)
    End Sub

    Private Shared Sub HyperlinkOpensTheOwner(f As GarvoTo.Form1)
        ' With the hyperlink tool on, the third parcel is clicked through SelectionTests. The
        ' form's private m_strHyperText2 field must then hold the OWNER field and that parcel's
        ' owner.
        f.btnToolHyper.PerformClick()
        SelectionTests.ClickParcel(f, 3)
        Assert.Equal("OWNER: CARTER ROBERT", SelectionTests.Field(f, "m_strHyperText2"))
    End Sub

    <Fact>
    Public Sub ZoomListFieldIsSavedAndListedInTheMainWindow()
        UseEditor(Sub(f, ed)
                      ' btnOTB opens the table for the zoom lists, and parcels is joined to it on
                      ' PARCELID on both sides. The second list uses the item *ZONING, whose
                      ' values the test reads from the ZONING column of assess.dbf.
                      PickFile(ed.OpenFileDialog2, Path.Combine(Application.StartupPath, "Data", "Tables", "assess.dbf"), Sub() Handle(ed, "btnOTB_Click"))
                      ed.cboLJF.SelectedItem = "PARCELID"
                      ed.cboTJF.SelectedItem = "PARCELID"
                      ed.C_comboRZfield.SelectedItem = "OWNER"
                      ed.C_comboRZfield2.SelectedItem = "*ZONING"
                      Handle(ed, "btnApplyZooms_Click")
                      Assert.Equal("#*ZONING", f.readGis(Gis, "#BROW_RZ2_FLD"))
                      ' Only row 1's value is checked, and only that it appears somewhere in the
                      ' list. GetItemText compares items as they are displayed.
                      Dim zoning = GarvoTo.modShapeFile.ReadDbfValue(Path.Combine(Application.StartupPath, "Data", "Tables", "assess.dbf"), 1, "ZONING")
                      Assert.Contains(zoning, f.lstZoom4.Items.Cast(Of Object)().Select(Function(o) f.lstZoom4.GetItemText(o)))
                      Assert.Equal("#OWNER", f.readGis(Gis, "#BROW_RZ_FLD"))
                      ' Applying the zooms also records their layer and writes the parcels join to
                      ' assess.dbf.
                      Assert.Equal("#parcels", f.readGis(Gis, "#BROW_RZ_LAY"))
                      Assert.Equal("#..\Data\Tables\assess.dbf", f.readGis(Gis, "#LAY_parcels_JNFL"))
                      Dim owner = GarvoTo.modShapeFile.ReadDbfValue(Path.Combine(Application.StartupPath, "Data", "parcels.dbf"), 1, "OWNER")
                      Assert.Contains(owner, f.lstZoom2.Items.Cast(Of Object)().Select(Function(o) f.lstZoom2.GetItemText(o)))
                  End Sub)
    End Sub

    <Fact>
    Public Sub PasswordIsAskedForSettingsAfterARestart()
        UseEditor(Sub(f, ed)
                      ' Checking the box asks for a password, and secret is typed. The
                      ' set-password handler then replaces it with opensesame.
                      TypeIntoInputBoxes("secret", Sub() ed.C_chkPasswordProtect.Checked = True)
                      TypeIntoInputBoxes("opensesame", Sub() Handle(ed, "C_btnSetPassword_Click"))
                      ' An empty answer keeps the password.
                      TypeIntoInputBoxes("", Sub() Handle(ed, "C_btnSetPassword_Click"))
                      ' The in-memory flag is reset before the window closes, so the second run
                      ' asks for a password only if protection was written to the files.
                      GarvoTo.modPublic.m_strPasswordProtect = "0"
                  End Sub,
                  Sub(f)
                      ' The old password brings Password Incorrect and no editor. The new password
                      ' opens the editor.
                      TypeIntoInputBoxes("secret", Sub() f.btnSettings.PerformClick())
                      Assert.Contains("Password Incorrect", Dialogs.Answered)
                      Assert.Empty(Application.OpenForms.OfType(Of GarvoTo.frmMapConfig2)())
                      TypeIntoInputBoxes("opensesame", Sub() f.btnSettings.PerformClick())
                      Application.OpenForms.OfType(Of GarvoTo.frmMapConfig2)().Single().Close()
                  End Sub)
    End Sub

    <Fact>
    Public Sub KioskAndPrintOptionsTakeEffectAfterARestart()
        UseEditor(Sub(f, ed)
                      ' Kiosk mode, the print price and the print message are written by the
                      ' editor. Button14 stores the price from txtPMBprice, and Button15 stores
                      ' the message from txtPMBmessage.
                      ed.radioKioskOn.Checked = True
                      ' Each check box is set twice so that its handler runs for the final value whatever it was.
                      ed.chkPMBAllowPrinting.Checked = True
                      ed.chkPMBAllowPrinting.Checked = False
                      ed.chkPMBHidePlugins.Checked = False
                      ed.chkPMBHidePlugins.Checked = True
                      ed.chkPMBHideOpenMap.Checked = False
                      ed.chkPMBHideOpenMap.Checked = True
                      ed.txtPMBprice.Text = "0.25"
                      Handle(ed, "Button14_Click")
                      ed.txtPMBmessage.Text = "Please collect your map"
                      Handle(ed, "Button15_Click")
                      ' The globals are overwritten with NONE before the window closes, so the
                      ' values checked after the restart can only come from the saved files.
                      GarvoTo.modPublic.g_PMB_strPrintPrice = "NONE"
                      GarvoTo.modPublic.g_PMB_strPrintMessage = "NONE"
                  End Sub,
                  Sub(f)
                      ' In kiosk mode with these options, Print and the plugins combo are hidden,
                      ' the map chooser is disabled, and Button9 is shown.
                      Assert.True(GarvoTo.modPublic.g_PMB_isKioskMode)
                      Assert.False(f.btnPrint.Visible)
                      Assert.False(f.comboPlugins.Visible)
                      Assert.False(f.comboOpenMap.Enabled)
                      Assert.True(f.Button9.Visible)
                      Assert.Equal("0.25", GarvoTo.modPublic.g_PMB_strPrintPrice)
                      Assert.Equal("Please collect your map", GarvoTo.modPublic.g_PMB_strPrintMessage)
                  End Sub)
    End Sub

    <Fact>
    Public Sub LayerSymbolColoursAreSavedAndDrawn()
        UseEditor(Sub(f, ed)
                      ed.comboLayers.SelectedItem = "streets"
                      ' The symbol, outline and overlay colours are all different, so each saved
                      ' COLOR line shows which handler wrote it.
                      PickColour(ed.ColorDialog1, Drawing.Color.FromArgb(1, 2, 3), Sub() Handle(ed, "btnLyrColor_Click"))
                      PickColour(ed.ColorDialog1, Drawing.Color.FromArgb(4, 5, 6), Sub() Handle(ed, "btnChooseOutlineColor_Click"))
                      ed.comboLyrSymbol.SelectedItem = "dashed"
                      ed.comboSymbolSize.SelectedItem = 5
                      ed.comboOverlaySymbol.SelectedItem = "line1"
                      ed.comboLyrOverlaySize.SelectedItem = "2"
                      PickColour(ed.ColorDialog1, Drawing.Color.FromArgb(7, 8, 9), Sub() Handle(ed, "btnLyrOverlayColor_Click"))
                      Handle(ed, "btnLayerSave_Click")
                      Assert.Equal("COLOR 1 2 3", f.readGis(Gis, "#LAY_streets_COLOR"))
                      Assert.Equal("OUTLINECOLOR 4 5 6", f.readGis(Gis, "#LAY_streets_OUTLINECOLOR"))
                      Assert.Equal("SYMBOL 'dashed'", f.readGis(Gis, "#LAY_streets_SYMBOL"))
                      Assert.Equal("SIZE 5", f.readGis(Gis, "#LAY_streets_SIZE"))
                      Assert.Equal("OVERLAYSYMBOL 'line1'", f.readGis(Gis, "#LAY_streets_OVERLAYSYMBOL"))
                      Assert.Equal("OVERLAYSIZE 2", f.readGis(Gis, "#LAY_streets_OVERLAYSIZE"))
                      Assert.Equal("OVERLAYCOLOR 7 8 9", f.readGis(Gis, "#LAY_streets_OVERLAYCOLOR"))
                      ' The overlay colour must be drawn unblended somewhere on the map.
                      Assert.Contains(Drawing.Color.FromArgb(7, 8, 9).ToArgb(), Colours(f.PB1.Image))
                      ed.comboLayers.SelectedItem = "parcels"
                      ed.comboLayers.SelectedItem = "streets"
                      Assert.Equal(Drawing.Color.FromArgb(1, 2, 3).ToArgb(), ed.panelLyrColor.BackColor.ToArgb())
                      Assert.Equal("dashed", ed.comboLyrSymbol.SelectedItem)
                      ' The symbol size combo holds integers while the overlay size combo holds
                      ' strings. Assert.Equal on objects also compares types, so 5 and "2" are
                      ' written accordingly.
                      Assert.Equal(5, ed.comboSymbolSize.SelectedItem)
                      Assert.Equal("line1", ed.comboOverlaySymbol.SelectedItem)
                      Assert.Equal("2", ed.comboLyrOverlaySize.SelectedItem)
                  End Sub)
    End Sub

    <Fact>
    Public Sub SymbolClassIsAddedColouredAndDeleted()
        UseEditor(Sub(f, ed)
                      ' Decrypts the whole project. The first snapshot lets the end of the test
                      ' show that deleting the class restores the file line for line.
                      Dim plain = Function() File.ReadAllLines(Gis).Select(Function(l) GarvoTo.modEncrypt.DeCrypt(l, "skywalker")).ToList()
                      Dim lines = plain()
                      ed.comboLayers.SelectedItem = "streets"
                      ' btnAddSymbol opens frmSymbols. Choosing ST_NAME lists its values, and Add
                      ' All and Save make one class whose expression joins every value with OR.
                      Handle(ed, "btnAddSymbol_Click")
                      Dim sy = Application.OpenForms.OfType(Of GarvoTo.frmSymbols)().Single()
                      sy.comboField.SelectedItem = "ST_NAME"
                      Dim values = sy.lstValues.Items.Count
                      sy.btnAddAll.PerformClick()
                      sy.btnSave.PerformClick()
                      ' The colour and sizes are set while the new class is the selected entry in
                      ' comboMultiSymbols.
                      PickColour(ed.ColorDialog1, Drawing.Color.FromArgb(71, 72, 73), Sub() Handle(ed, "btnLyrColor_Click"))
                      ed.comboSymbolSize.SelectedItem = 5
                      ed.comboLyrOverlaySize.SelectedItem = "2"
                      ' Switching to ALL FEATURES and back shows that the sizes set for the new
                      ' class stay with it.
                      Dim filter = ed.comboMultiSymbols.SelectedItem
                      ed.comboMultiSymbols.SelectedItem = "ALL FEATURES"
                      ed.comboMultiSymbols.SelectedItem = filter
                      Assert.Equal(5, ed.comboSymbolSize.SelectedItem)
                      Assert.Equal("2", ed.comboLyrOverlaySize.SelectedItem)
                      Dim before = f.PB1.Image
                      Handle(ed, "btnLayerSave_Click")
                      Dim saved = plain()
                      ' Exactly one EXPRESSION line must test ST_NAME. Splitting it on OR gives
                      ' one piece per listed value, so three values give three pieces.
                      ' Substring(11) drops EXPRESSION and its space, leaving the parenthesised
                      ' filter.
                      Dim classes = saved.Where(Function(l) l.StartsWith("EXPRESSION ('[ST_NAME]' = ")).ToList()
                      Assert.Single(classes)
                      Assert.Equal(values, classes(0).Split({" OR "}, StringSplitOptions.None).Length)
                      Assert.Equal("(" & ed.comboMultiSymbols.SelectedItem.ToString() & ")", classes(0).Substring(11))
                      ' Each class's colour follows its own expression: the new class is coloured, ALL FEATURES keeps its colour.
                      Dim colourOf = Function(l As List(Of String), expression As String) l(l.IndexOf("#LAY_streets_COLOR", l.IndexOf(expression, l.IndexOf("#CLASS_BEGIN_LAY_streets"))) + 1)
                      ' colourOf starts at the streets class-begin marker, finds the expression
                      ' line after it, then the next COLOR key after that, and returns the value
                      ' line that follows.
                      Assert.Equal("COLOR 71 72 73", colourOf(saved, classes(0)))
                      Dim valueOf = Function(key As String) saved(saved.IndexOf("#LAY_streets_" & key, saved.IndexOf(classes(0))) + 1)
                      Assert.Equal("SIZE 5", valueOf("SIZE"))
                      Assert.Equal("OVERLAYSIZE 2", valueOf("OVERLAYSIZE"))
                      ' The ALL FEATURES class, whose expression is /./, keeps its colour 200 60
                      ' 40.
                      Assert.Equal("COLOR 200 60 40", colourOf(saved, "EXPRESSION /./"))
                      Assert.NotSame(before, f.PB1.Image)
                      Handle(ed, "btnDeleteSymbol_Click")
                      Handle(ed, "btnLayerSave_Click")
                      Assert.Equal(lines, plain())
                  End Sub)
    End Sub

    <Fact>
    Public Sub TitleHighlightColoursAndFillsAreKeptInTheConfigAcrossARestart()
        ' Distinct opaque colours picked through Button17 to Button20, in that order. After the
        ' restart they are read back as the highlight, selection, buffer and buffer-feature
        ' colours.
        Dim colours = {Drawing.Color.FromArgb(255, 11, 12, 13), Drawing.Color.FromArgb(255, 21, 22, 23), Drawing.Color.FromArgb(255, 31, 32, 33), Drawing.Color.FromArgb(255, 41, 42, 43)}
        UseEditor(Sub(f, ed)
                      ed.C_txtBrowserTitle.Text = "Test Town"
                      ' Button4 applies the title to the main window at once.
                      Handle(ed, "Button4_Click")
                      Assert.Equal("Test Town", f.txtTitle.Text)
                      PickColour(ed.ColorDialog1, colours(0), Sub() Handle(ed, "Button17_Click"))
                      PickColour(ed.ColorDialog1, colours(1), Sub() Handle(ed, "Button18_Click"))
                      PickColour(ed.ColorDialog1, colours(2), Sub() Handle(ed, "Button19_Click"))
                      PickColour(ed.ColorDialog1, colours(3), Sub() Handle(ed, "Button20_Click"))
                      ed.hatchGI.SelectedItem = "DiagonalCross"
                      ed.hatchSEL.SelectedItem = "Cross"
                      ed.hatchB.SelectedItem = "SOLID"
                      ed.hatchBF.SelectedItem = "Horizontal"
                      ' Other settings that rewrite the config keep these lines too.
                      Dim lines = File.ReadAllLines(Cfg).Length
                      ' Flipping an unrelated option and picking the text colour rewrite
                      ' config.cfg. The line count must stay the same, showing the lines written
                      ' above are kept.
                      ed.chkPMBHideExport.Checked = Not ed.chkPMBHideExport.Checked
                      Assert.Equal(lines, File.ReadAllLines(Cfg).Length)
                      PickColour(ed.ColorDialog1, Drawing.Color.Navy, Sub() Handle(ed, "C_btnForTextColor_Click"))
                      Assert.Equal(lines, File.ReadAllLines(Cfg).Length)
                      ' Both globals are overwritten before close. After the restart the fill
                      ' settings, including g_isFILL_Buffer as TRUE, come from config.cfg alone.
                      GarvoTo.modPublic.g_FILL_Selection = "NONE"
                      GarvoTo.modPublic.g_isFILL_Buffer = "FALSE"
                  End Sub,
                  Sub(f)
                      ' The evaluation build shows its own title, so the stored one is read from its line.
                      Assert.Equal("Test Town", GarvoTo.modEncrypt.DeCrypt(File.ReadAllLines(Cfg)(10), "CONFIG_KEY"))
                      Assert.Equal(colours(0), f.panelHL.BackColor)
                      Assert.Equal(colours(1), f.panelSEL.BackColor)
                      Assert.Equal(colours(2).ToArgb(), GarvoTo.modPublic.g_PEN_Buffer.Color.ToArgb())
                      Assert.Equal(colours(3).ToArgb(), GarvoTo.modPublic.g_PEN_BufferFeature.Color.ToArgb())
                      Dim hatch = Function(b As Object) CType(b, Drawing.Drawing2D.HatchBrush)
                      Assert.Equal(Drawing.Drawing2D.HatchStyle.DiagonalCross, hatch(GarvoTo.modPublic.g_Brush_GetInfo).HatchStyle)
                      Assert.Equal(Drawing.Drawing2D.HatchStyle.Cross, hatch(GarvoTo.modPublic.g_Brush_Selection).HatchStyle)
                      ' With hatch SOLID chosen for the buffer, the buffer brush read back is
                      ' still a HatchBrush, and its background colour is the third picked colour.
                      Assert.Equal(colours(2).ToArgb(), hatch(GarvoTo.modPublic.g_Brush_Buffer).BackgroundColor.ToArgb())
                      Assert.Equal("TRUE", GarvoTo.modPublic.g_isFILL_Buffer)
                      Assert.Equal(Drawing.Drawing2D.HatchStyle.Horizontal, hatch(GarvoTo.modPublic.g_Brush_BufferFeature).HatchStyle)
                  End Sub)
    End Sub

    <Fact>
    Public Sub MapsAreCreatedRenamedAndDeleted()
        ' New maps are created in the same folder as the shared project.
        Dim maps = Path.GetDirectoryName(Gis)
        Dim names = Function(f As GarvoTo.Form1) f.comboOpenMap.Items.Cast(Of Object)().Select(Function(o) o.ToString())
        Try
            UseEditor(Sub(f, ed)
                          ' The handler asks for the new map's name in an input box. The map file
                          ' is created and becomes the map open in the main window.
                          TypeIntoInputBoxes("Parks", Sub() Handle(ed, "Button2_Click_1"))
                          Assert.True(File.Exists(Path.Combine(maps, "Parks.gis")))
                          Assert.Equal("Parks", f.comboOpenMap.SelectedItem)
                          ' Making Parks the default map is what makes it open first after the
                          ' restart.
                          ed.C_comboDefaultMap.SelectedItem = "Parks"
                      End Sub,
                      Sub(f)
                          ' The new map is the default map, so it opens at the start.
                          Assert.Equal("Parks", f.comboOpenMap.SelectedItem)
                          f.btnSettings.PerformClick()
                          Dim ed = Application.OpenForms.OfType(Of GarvoTo.frmMapConfig2)().Single()
                          ed.lstMaps.SelectedItem = "Parks"
                          ' Renaming replaces Parks.gis with Gardens.gis, whose NAME line carries
                          ' the new name. The editor's label and the main window's map list
                          ' follow.
                          TypeIntoInputBoxes("Gardens", Sub() Handle(ed, "btnRename_Click"))
                          Assert.False(File.Exists(Path.Combine(maps, "Parks.gis")))
                          Assert.Equal("NAME Gardens", f.readGis(Path.Combine(maps, "Gardens.gis"), "#BEGIN_NAME"))
                          Assert.Equal("Gardens", ed.Label41.Text)
                          Assert.Contains("Gardens", names(f))
                          ' A name that another map holds is refused: both maps stay and no working copy is left.
                          ed.lstMaps.SelectedItem = "Gardens"
                          TypeIntoInputBoxes("Pleasantville", Sub() Handle(ed, "btnRename_Click"))
                          Assert.True(File.Exists(Path.Combine(maps, "Gardens.gis")))
                          Assert.False(File.Exists(Path.Combine(maps, "Gardens_tmp.gis")))
                          ' After the refused rename, the editor still works on Gardens. A unit
                          ' change lands in Gardens.gis, and no Parks file comes back.
                          ed.comboMapUnits.SelectedItem = "METERS"
                          Assert.Equal("UNITS METERS", f.readGis(Path.Combine(maps, "Gardens.gis"), "#BEGIN_UNITS"))
                          Assert.False(File.Exists(Path.Combine(maps, "Parks.gis")))
                          ed.lstMaps.SelectedItem = "Gardens"
                          ' Deleting the map removes its file and list entry and puts the editor's
                          ' labels back to their texts with no map loaded.
                          Handle(ed, "btnDeleteMap_Click")
                          Assert.False(File.Exists(Path.Combine(maps, "Gardens.gis")))
                          Assert.DoesNotContain("Gardens", names(f))
                          Assert.Equal("map not loaded", ed.Label41.Text)
                          Assert.Equal("Message to user after printing is complete:", ed.Label47.Text)
                          Assert.Contains("Pleasantville", names(f))
                          ed.Close()
                      End Sub)
        Finally
            ' Both possible map files are deleted so that later tests find only the shared
            ' project. File.Delete does not throw for a file that is already gone.
            For Each m In {"Parks", "Gardens"}
                File.Delete(Path.Combine(maps, m & ".gis"))
            Next
        End Try
    End Sub

    <Fact>
    Public Sub BackgroundColourIsSavedAndDrawn()
        UseEditor(Sub(f, ed)
                      PickColour(ed.ColorDialog1, Drawing.Color.FromArgb(10, 20, 30), Sub() Handle(ed, "btnBackgroundColor_Click"))
                      Assert.Equal("IMAGECOLOR 10 20 30", f.readGis(Gis, "#BEGIN_BACKCOLOR"))
                      ' The pixel at (1, 1) must show the background colour.
                      Assert.Equal(Drawing.Color.FromArgb(10, 20, 30).ToArgb(), CType(f.PB1.Image, Drawing.Bitmap).GetPixel(1, 1).ToArgb())
                  End Sub)
    End Sub

    <Fact>
    Public Sub CurrentViewIsSavedAsTheFullExtent()
        UseEditor(Sub(f, ed)
                      ' The four extent numbers are passed as one plus-joined string. The view
                      ' that results is read back from the m_EXT_ globals, and it must differ from
                      ' the saved extent first so that the later equality proves the save
                      ' happened.
                      ed.GoBackToExtent("200000+900600+200600+901100")
                      Dim view = GarvoTo.modPublic.m_EXT_xMin & " " & GarvoTo.modPublic.m_EXT_yMin & " " & GarvoTo.modPublic.m_EXT_xMax & " " & GarvoTo.modPublic.m_EXT_yMax
                      Assert.NotEqual("EXTENT " & view, f.readGis(Gis, "#BEGIN_EXTENT"))
                      Dim before = f.PB1.Image
                      Handle(ed, "btnSetExtent_Click")
                      Assert.Equal("EXTENT " & view, f.readGis(Gis, "#BEGIN_EXTENT"))
                      Assert.NotSame(before, f.PB1.Image)
                      ' A precision of 0 rounds both values to whole numbers before comparing.
                      ' After saving, the current xMin and the original-extent xMin must agree to
                      ' the nearest unit.
                      Assert.Equal(GarvoTo.modPublic.m_EXT_xMin, GarvoTo.modPublic.m_ORIG_EXT_xMin, 0)
                  End Sub)
    End Sub

    <Fact>
    Public Sub ScaleBarSettingsAreSavedAndTheMapRedraws()
        UseEditor(Sub(f, ed)
                      Dim before = f.PB1.Image
                      ' Each change is written at once. LINE is stored as STYLE 1, TopRight as
                      ' POSITION UR, and text size 3 as SIZE MEDIUM, and flipping the transparent
                      ' box here gives TRANSPARENT OFF.
                      ed.comboScaleType.SelectedItem = "LINE"
                      ed.comboScaleBarUnits.SelectedItem = "MILES"
                      ed.comboScaleBarLocation.SelectedItem = "TopRight"
                      ed.comboScaleBarIntervals.SelectedItem = "2"
                      ed.comboScalebarTextSize.SelectedItem = "3"
                      ed.chkScaleBarTransparent.Checked = Not ed.chkScaleBarTransparent.Checked
                      Assert.Equal("STYLE 1", f.readGis(Gis, "#INTER_SB_STYLE"))
                      Assert.Equal("UNITS MILES", f.readGis(Gis, "#INTER_SB_UNITS"))
                      Assert.Equal("POSITION UR", f.readGis(Gis, "#INTER_SB_LOCATION"))
                      Assert.Equal("INTERVALS 2", f.readGis(Gis, "#INTER_SB_INTERVALS"))
                      Assert.Equal("SIZE MEDIUM", f.readGis(Gis, "#INTER_SB_LBL_SIZE"))
                      Assert.Equal("TRANSPARENT OFF", f.readGis(Gis, "#INTER_SB_TRANSPARENT"))
                      Assert.NotSame(before, f.PB1.Image)
                      before = f.PB1.Image
                      ' Hiding the scale bar writes STATUS OFF and redraws the map again.
                      ed.chkScaleBarVisible.Checked = False
                      Assert.Equal("STATUS OFF", f.readGis(Gis, "#INTER_SB_STATUS"))
                      Assert.NotSame(before, f.PB1.Image)
                  End Sub)
    End Sub
End Class
