Public Class MapConfigTests
    <Fact>
    Public Sub SettingsOpensTheEditorOnTheOpenMap()
        MainWindow.Use(Sub(f)
                           f.btnSettings.PerformClick()
                           Dim cfg = Application.OpenForms.OfType(Of GarvoTo.frmMapConfig2)().Single()
                           Assert.Equal("Pleasantville", cfg.cboMaps.Text)
                           Assert.Contains("parcels", cfg.comboLayers.Items.Cast(Of Object)().Select(Function(o) o.ToString()))
                           cfg.Close()
                       End Sub)
    End Sub
End Class
