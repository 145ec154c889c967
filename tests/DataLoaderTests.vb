Public Class DataLoaderTests
    <Fact>
    Public Sub InstallCopiesEachSourceFolderIntoTheExistingInstalledFolders()
        ' The build lays DataLoader's Data\<folder>\ beside the test host; Tests.dll.config points
        ' InstallPath at installed\.
        Dim here = Application.StartupPath & "/"
        If Directory.Exists(here & "installed") Then Directory.Delete(here & "installed", True)
        ' The folders are those the builds lay out: DataLoader's Data\<folder>\ and the installed GarvoTo's.
        For Each d In Directory.GetDirectories(here & "../DataLoader/Data")
            Directory.CreateDirectory(here & "Data/" & Path.GetFileName(d))
        Next
        For Each d In Directory.GetDirectories(here & "../GarvoTo", "*", SearchOption.AllDirectories)
            Directory.CreateDirectory(d.Replace(here & "../GarvoTo", here & "installed"))
        Next
        ' The bundle has no Labels folder; the installed one is skipped and the later folders still come.
        Directory.CreateDirectory(here & "installed/Plugins/AbuttersTool/Labels")

        Dialogs.Answered.Clear()
        Dialogs.AnswerMessageBoxes(Sub() Application.Run(New DataLoader.Form1()))

        Assert.Equal(File.ReadAllBytes(here & "Data/Maps/Pleasantville.gis"), File.ReadAllBytes(here & "installed/Maps/Pleasantville.gis"))
        Assert.True(File.Exists(here & "installed/Data/parcels.dbf"))
        Assert.True(File.Exists(here & "installed/Data/Lookup/OWNER.csv"))
        Assert.True(File.Exists(here & "installed/Photos/photo0.jpg"))
        Assert.Contains(Dialogs.Answered, Function(s) s.Contains("Installation complete"))
    End Sub
End Class
