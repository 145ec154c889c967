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
        Assert.Contains(Dialogs.Answered, Function(s) s.Contains("evaluation version"))
    End Sub
End Class
