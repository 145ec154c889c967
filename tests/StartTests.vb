''' <summary>
''' Checks the first start of the sample install: the main window comes up in evaluation mode with
''' the default map drawn and its layer and parcel lists filled. It also checks that a map whose
''' layer file is missing is refused while another map still opens. Each test works inside
''' MainWindow.Use, then reads the message texts recorded in Dialogs.Answered.
''' </summary>
Public Class StartTests
    <Fact>
    Public Sub StartOpensTheDefaultMapInEvaluationMode()
        MainWindow.Use(Sub(f)
                           Assert.Contains("Evaluation", f.Text)
                           Assert.Equal("Pleasantville", f.comboOpenMap.Text)
                           Assert.NotNull(f.PB1.Image)
                           Assert.Contains("parcels", f.lstLayers.Items.Cast(Of Object)().Select(Function(o) o.ToString()))
                           Assert.True(f.lstZoom2.Items.Count > 0)
                       End Sub)
        ' The evaluation notice is a message box, so its text is looked for among the recorded
        ' answers once Use has returned.
        Assert.Contains(Dialogs.Answered, Function(s) s.Contains("evaluation version"))
    End Sub

    <Fact>
    Public Sub AMapWithAMissingLayerFileIsRefusedAndAnotherMapStillOpens()
        Dim maps = Path.Combine(Application.StartupPath, "Maps")
        Dim streets = Path.Combine(Application.StartupPath, "Data", "streets.shp")
        ' Copy.gis uses the same layer files as the sample map, so moving streets.shp away breaks
        ' only this map for the moment; the third argument overwrites a copy left by an earlier
        ' run.
        File.Copy(Path.Combine(maps, "Pleasantville.gis"), Path.Combine(maps, "Copy.gis"), True)
        Try
            MainWindow.Use(Sub(f)
                               ' The layer file is away only while Copy is chosen, and the inner
                               ' Finally brings it back even if choosing throws, so the switch
                               ' below and later tests find it.
                               File.Move(streets, streets & ".away")
                               Try
                                   f.comboOpenMap.SelectedItem = "Copy"
                               Finally
                                   File.Move(streets & ".away", streets)
                               End Try
                               f.comboOpenMap.SelectedItem = "Pleasantville"
                               Assert.Equal("Pleasantville", GarvoTo.modPublic.g_CurrentMapName)
                               Assert.Contains("parcels", f.lstLayers.Items.Cast(Of Object)().Select(Function(o) o.ToString()))
                           End Sub)
        Finally
            File.Delete(Path.Combine(maps, "Copy.gis"))
        End Try
        Assert.Contains(Dialogs.Answered, Function(s) s.Contains("A layer is missing"))
    End Sub
End Class
