Imports NetTopologySuite.IO.Esri.Dbf
Imports NetTopologySuite.IO.Esri.Dbf.Fields

' GarvoTo's own data access (modDataAccess, modExport) on small .dbf, .csv and .txt tables made here,
' through ADODB and the Jet stand-ins of stubs/.
Public Class DataAccessTests
    ''' <summary>
    ''' Folder of the test host, ending in a forward slash. Every file this class writes or reads
    ''' directly is built on it with forward slashes, while the program's own path globals further
    ''' down are given in backslash form.
    ''' </summary>
    Private ReadOnly here As String = Application.StartupPath & "/"

    ''' <summary>
    ''' xUnit makes a new instance for each test, so every test starts from a rebuilt da tree: the
    ''' same three-row parcels table and empty Temp, Maps and Tables folders. Deleting the old tree
    ''' first also removes any out.txt or schema.ini left by an earlier test.
    ''' </summary>
    Public Sub New()
        If Directory.Exists(here & "da") Then Directory.Delete(here & "da", True)
        For Each d In {"da/Data", "da/Temp", "da/Maps", "da/Tables"}
            Directory.CreateDirectory(here & d)
        Next
        Dim fields As New List(Of DbfField)
        fields.AddCharacterField("Gisid", 10)
        fields.AddCharacterField("owner", 20)
        fields.AddNumericDoubleField("AREA")
        Using w As New DbfWriter(here & "da/Data/parcels.dbf", fields, Text.Encoding.GetEncoding(1252))
            ' The second row leaves AREA empty, so the export test can check that an empty value
            ' is written as the placeholder it passes in.
            For Each r In {New Object() {"A1", "Smith", 2.5}, New Object() {"B2", "Jones", Nothing}, New Object() {"C3", "Smith", 7.0}}
                w.Fields.SetValues(r)
                w.Write()
            Next
        End Using
        ' The program names its folders Windows-style; MONO_IOMAP maps the backslashes.
        GarvoTo.modPublic.g_DataPath = here & "da\Data\"
        GarvoTo.modPublic.g_TempPath = here & "da\Temp\"
        GarvoTo.modPublic.g_ProjectPath = here & "da\Maps\"
    End Sub

    <Fact>
    Public Sub GetFieldNamesListsTheLayerTableFieldsInCapitals()
        ' Each line of the project is written through modEncrypt.Crypt before it is saved. The
        ' block ties the layer Parcels to the DATA table parcels, which is the .dbf made in the
        ' constructor.
        File.WriteAllLines(here & "da/Maps/town.gis", {"#LAY_Parcels_DATA", "DATA parcels", "#END_MAIN"}.Select(Function(s) GarvoTo.modEncrypt.Crypt(s, "skywalker")))

        Dim names As Collection = Nothing
        ' GetFieldNames runs inside AnswerMessageBoxes, so any message box it raises is closed
        ' instead of leaving the test waiting.
        Dialogs.AnswerMessageBoxes(Sub() names = GarvoTo.modDataAccess.GetFieldNames("town", "Parcels"))

        Assert.Equal({"GISID", "OWNER", "AREA"}, names.Cast(Of String)())
    End Sub

    <Fact>
    Public Sub RecordsFromQueryAreExportedAsTextRows()
        ' The path spells PARCELS.dbf and the value list holds 'a1', while the file was written as
        ' parcels.dbf with the value A1. The two rows come back only if both the file and the
        ' values match without regard to case. C3 is not asked for.
        Dim rs = GarvoTo.modDataAccess.GetRecordsFromQuery(here & "da\Data\PARCELS.dbf", "GISID", "'a1', 'B2'")
        GarvoTo.modExport.FillTextTableFromRecordSet("GISID" & vbTab & "OWNER" & vbTab & "AREA", rs, here & "da/out.txt", vbTab, "-")

        ' The header line ends with Environment.NewLine and each data row with vbCrLf. These
        ' differ on Linux, so the expected text spells out both.
        Assert.Equal("GISID" & vbTab & "OWNER" & vbTab & "AREA" & Environment.NewLine &
                     "A1" & vbTab & "Smith" & vbTab & "2.5" & vbCrLf & "B2" & vbTab & "Jones" & vbTab & "-" & vbCrLf,
                     File.ReadAllText(here & "da/out.txt"))
    End Sub

    <Fact>
    Public Sub RecordsFromQueryReadATabTextTableThroughTheSchemaItWrites()
        ' The NAME value Doe, J holds a comma, so the row can only come back whole if tab, not
        ' comma, is taken as the delimiter.
        File.WriteAllText(here & "da/Tables/owners.txt", "ID" & vbTab & "NAME" & vbCrLf & "7" & vbTab & "Doe, J" & vbCrLf & "8" & vbTab & "Roe" & vbCrLf)

        Dim rs = GarvoTo.modDataAccess.GetRecordsFromQuery(here & "da\Tables\owners.txt", "NAME", "'doe, j'")
        rs.MoveFirst()

        Assert.Equal("7|Doe, J" & vbCrLf, rs.GetString(ADODB.StringFormatEnum.adClipString, -1, "|", vbCrLf, ""))
        ' Reading the .txt table leaves a schema.ini in the same folder, with a section for
        ' owners.txt.
        Assert.True(File.ReadAllText(here & "da/Tables/schema.ini").Contains("[owners.txt]"))
    End Sub
End Class
