Public Class DataLoaderTests
    <Fact>
    Public Sub InstallCopiesEachSourceFolderIntoTheExistingInstalledFolders()
        ' The build lays DataLoader's Data\<folder>\ beside the test host; Tests.dll.config points
        ' InstallPath at installed\.
        Dim here = Application.StartupPath & "/"
        If Directory.Exists(here & "installed") Then Directory.Delete(here & "installed", True)
        Directory.CreateDirectory(here & "installed/Maps")
        Directory.CreateDirectory(here & "installed/Data/Lookup")

        Dialogs.Answered.Clear()
        Dialogs.AnswerMessageBoxes(Sub() Application.Run(New DataLoader.Form1()))

        Assert.Equal(File.ReadAllBytes(here & "Data/Maps/Pleasantville.gis"), File.ReadAllBytes(here & "installed/Maps/Pleasantville.gis"))
        Assert.True(File.Exists(here & "installed/Data/parcels.dbf"))
        Assert.True(File.Exists(here & "installed/Data/Lookup/OWNER.csv"))
        Assert.False(Directory.Exists(here & "installed/Photos"))
        Assert.Contains(Dialogs.Answered, Function(s) s.Contains("Installation complete"))
    End Sub
End Class
