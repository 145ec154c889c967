Public Class DataLoaderTests
    <Fact>
    Public Sub InstallCopiesEachSourceFolderIntoTheExistingInstalledFolders()
        Dim here = Application.StartupPath & "/"
        For Each d In {"Data", "installed"}
            If Directory.Exists(here & d) Then Directory.Delete(here & d, True)
        Next
        For Each d In {"Data/Maps", "Data/Data", "Data/Lookup", "Data/Photos"}
            Directory.CreateDirectory(here & d)
        Next
        File.WriteAllText(here & "Data/Maps/town.gis", "map")
        File.WriteAllText(here & "Data/Data/parcels.dbf", "dbf")
        File.WriteAllText(here & "Data/Lookup/OWNER.csv", "owner")
        File.WriteAllText(here & "Data/Photos/photo1.jpg", "photo")
        Directory.CreateDirectory(here & "installed/Maps")
        Directory.CreateDirectory(here & "installed/Data/Lookup")

        Dialogs.Answered.Clear()
        Dialogs.AnswerMessageBoxes(Sub() Application.Run(New DataLoader.Form1()))

        Assert.Equal("map", File.ReadAllText(here & "installed/Maps/town.gis"))
        Assert.Equal("dbf", File.ReadAllText(here & "installed/Data/parcels.dbf"))
        Assert.Equal("owner", File.ReadAllText(here & "installed/Data/Lookup/OWNER.csv"))
        Assert.False(Directory.Exists(here & "installed/Photos"))
        Assert.Contains(Dialogs.Answered, Function(s) s.Contains("Installation complete"))
    End Sub
End Class
