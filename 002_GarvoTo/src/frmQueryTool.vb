Option Compare Text

''' <summary>
''' Query builder form that works on one map layer at a time. Picking a layer loads its attribute
''' table into both grids, and picking a field lists that field's distinct values. Add to Query
''' turns the user's choices into SQL clause lines in lstQuery, and Apply runs those lines as a
''' WHERE clause. The result can be exported, zoomed to, or saved as a .qry file. With Option
''' Compare Text, every = and &lt;&gt; on strings here, such as layer-name matches, ignores case.
''' </summary>
Public Class frmQueryTool

    ''' <summary>
    ''' Leaves callingForm as Nothing. Load and the layer, field, apply, export and zoom handlers
    ''' all read callingForm, so the form needs the constructor that takes a Form1 to work.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        AddHandler btnZoomTo.Click, AddressOf btnZoomTo_Click
        AddHandler btnExportShape.Click, AddressOf btnExportShape_Click

    End Sub

#Region ".Load, form gui"
    Private m_Rnd As New System.Random
    ''' <summary>
    ''' Label2's colour, captured just before a blink starts; Timer1_Tick restores it when the blink
    ''' ends.
    ''' </summary>
    Private m_CurColor As Color
    ''' <summary>
    ''' Toggle for Timer1_Tick: False means the next tick shows the random colour, True means it
    ''' shows the saved one.
    ''' </summary>
    Private m_CurColorInc As Boolean
    ''' <summary>
    ''' Ticks counted in the current blink; it is reset to zero when the blink stops.
    ''' </summary>
    Private m_ColorTimerInc As Integer
    Private m_OneRandColor As Color
    ''' <summary>
    ''' Row count of the last table loaded into DG_QUERYOUT, whether that was the whole layer or a
    ''' query result.
    ''' </summary>
    Private m_lngOutCount As Long
    ''' <summary>
    ''' Last SQL run: SELECT * for a freshly loaded layer, or the full WHERE query after Apply.
    ''' btnExportTable_Click reruns it against m_curPath rather than reading the grid.
    ''' </summary>
    Private m_curSQL As String
    Private m_curPath As String ' the folder whose table m_curSQL reads (Temp, or the join table's own)
    Private m_rs As New ADODB.Recordset
    Private m_cn As New ADODB.Connection
    ''' <summary>
    ''' Shapefile output path with any .shp extension removed, set by btnExportShape_Click.
    ''' </summary>
    Private m_strFile As String
    ''' <summary>
    ''' The main map form. It supplies the layer list, .gis reading, the open map name, feature-id
    ''' lookup, zooming and layer data paths.
    ''' </summary>
    Private callingForm As Form1

    Public Sub New(ByVal newCallingForm As Form1)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        callingForm = newCallingForm

        AddHandler btnZoomTo.Click, AddressOf btnZoomTo_Click
        AddHandler btnExportShape.Click, AddressOf btnExportShape_Click

    End Sub

    ''' <summary>
    ''' Sets the global open flag, which frmQueryTool_Closed clears. It then makes the text areas of
    ''' the three combo boxes read-only, ensures the saved-query folder exists and fills comboLayer.
    ''' </summary>
    Private Sub frmQueryTool_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error GoTo errorHandler

        'turn on global query tool open flag
        g_isQueryToolOpen = True

        'make the various controls read only
        Dim lComboLayer As IntPtr = Me.comboLayer.Handle
        Dim lComboField As IntPtr = Me.comboField.Handle
        Dim lComboPrev As IntPtr = Me.comboPrev.Handle
        Dim hwndEditComboLayer As IntPtr
        Dim hwndEditComboField As IntPtr
        Dim hwndEditComboPrev As IntPtr

        ' A combo box with an editable text area hosts a child window of class EDIT. Sending
        ' EM_SETREADONLY with True to that child stops typing while leaving the drop-down usable.
        ' A zero handle means no such child was found, so nothing is sent.
        hwndEditComboLayer = FindWindowEx(lComboLayer, 0, "EDIT", "")
        If Not hwndEditComboLayer.Equals(IntPtr.Zero) Then
            SendMessage(hwndEditComboLayer, EM_SETREADONLY, True, 0)
        End If

        hwndEditComboField = FindWindowEx(lComboField, 0, "EDIT", "")
        If Not hwndEditComboField.Equals(IntPtr.Zero) Then
            SendMessage(hwndEditComboField, EM_SETREADONLY, True, 0)
        End If

        hwndEditComboPrev = FindWindowEx(lComboPrev, 0, "EDIT", "")
        If Not hwndEditComboPrev.Equals(IntPtr.Zero) Then
            SendMessage(hwndEditComboPrev, EM_SETREADONLY, True, 0)
        End If

        'create the query directory if it does not exist
        Dim queryPath As String = g_PluginPath & "QueryBuilder\Queries\"
        ' Later handlers call Directory.GetFiles on this folder, which throws if the folder is
        ' missing, so it is created up front.
        If Not IO.Directory.Exists(queryPath) Then
            IO.Directory.CreateDirectory(queryPath)
        End If

        '-- add all gis layers except for the raster ones and aerial photos
        Dim i As Integer
        Dim s As String

        comboLayer.Items.Clear()
        ' Raster layers are recognised by g_RasterPrefix and the aerial photo layer by its name,
        ' matched case-insensitively under Option Compare Text; neither is offered for querying.
        For i = 0 To callingForm.lstLayers.Items.Count - 1
            s = callingForm.lstLayers.Items(i)
            If Not s.StartsWith(g_RasterPrefix) AndAlso s <> "AerialPhoto" Then comboLayer.Items.Add(callingForm.lstLayers.Items(i))
        Next
        Exit Sub
' Any failure above, including a missing callingForm, ends here. The open flag stays set and
' comboLayer may be only partly filled.
errorHandler:
        MsgBox("An error occured while loading the form.")
    End Sub

    ''' <summary>
    ''' True while the selected layer is the parcel layer, which is read from its join table.
    ''' comboLayer_SelectedIndexChanged sets it, and the zoom and shapefile handlers pass it to
    ''' RowsFeatureIDs.
    ''' </summary>
    Private m_isJoinedTable As Boolean
    ''' <summary>
    ''' Loads the chosen layer's full attribute table. The parcel layer is read in place from the
    ''' join table named in the map file; every other layer's data .dbf is first copied into
    ''' g_TempPath under a fixed name. The resulting DataTable feeds both grids and the field list.
    ''' The SQL and folder recorded here are what btnExportTable_Click reruns until Apply replaces
    ''' them.
    ''' </summary>
    Private Sub comboLayer_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comboLayer.SelectedIndexChanged
        On Error GoTo errorHandler

        Dim i As Integer
        Dim rs As ADODB.Recordset
        Dim cn As ADODB.Connection
        Dim strDataSetName As String
        Dim againDBPath As String
        Dim dbfName As String
        Dim strSQL As String
        Dim dsOled As System.Data.OleDb.OleDbDataAdapter
        Dim tableImport As DataTable
        Dim table As String
        Dim joinString As String
        Dim joinDBF As String
        Dim joinDBFpath As String

        Me.Cursor = Cursors.WaitCursor

        'clear out the any old query elements
        Label3.Text = ""
        comboField.Text = ""
        ' The DataSource must be cleared before Items.Clear, because a ListBox refuses changes to
        ' Items while it is data-bound.
        lstValues.DataBindings.Clear()
        lstValues.DataSource = Nothing
        lstQuery.Items.Clear()
        lstValues.Items.Clear()
        txtOwnString.Text = ""

        Dim layer As String
        layer = comboLayer.SelectedItem

        '---check if this is a join table, if so grab the fields from the dbf, 
        '   not the gis (since the gis don't have the joined fields in them)
        againDBPath = g_TempPath
        ' Name of the temp copy used for ordinary layers; it stays in effect unless the parcel
        ' branch below replaces it with the join table's name.
        dbfName = "siuy72yi.dbf"
        comboField.Items.Clear()
        dsOled = New System.Data.OleDb.OleDbDataAdapter
        tableImport = New DataTable(comboLayer.SelectedItem)
        ' Under Option Compare Text this match ignores case.
        If layer = m_ParcelLayerName Then

            Dim joinedFields As Collection
            ' comboField is cleared and refilled from the opened recordset's columns further down,
            ' so the list the user finally sees comes from the table itself.
            joinedFields = GetJoinedFieldNames(g_CurrentMapName, layer)
            Dim g As Integer
            For g = 1 To joinedFields.Count
                comboField.Items.Add(joinedFields(g))
            Next g
            joinedFields = Nothing

            ' The _JNFL entry of the map's .gis file gives the join table path; its first
            ' character is dropped before the path is used.
            joinString = callingForm.readGis(g_ProjectPath & g_CurrentMapName & ".gis", "#LAY_" & comboLayer.SelectedItem & "_JNFL")
            joinString = joinString.Remove(0, 1)

            ' A path relative to the tables folder is made absolute. It goes under the user's
            ' application data folder when g_UseUserDir is above zero, and under the program's
            ' start folder otherwise. g_UseUserDir must convert with CDbl, or the error handler
            ' runs.
            If joinString.StartsWith("..\Data\Tables\") Then
                If CDbl(g_UseUserDir) > 0 Then
                    joinString = joinString.Replace("..\Data\Tables\", Application.UserAppDataPath & "\Data\Tables\")
                Else
                    joinString = joinString.Replace("..\Data\Tables\", Application.StartupPath & "\Data\Tables\")
                End If
            End If

            ' Splits the path at its last backslash. For "C:\App\Data\Tables\owners.dbf" the last
            ' backslash is at index 18, so the file part is Substring(19, 10) = "owners.dbf",
            ' which becomes "owners". The folder becomes "C:\App\Data\Tables\".
            joinDBF = joinString.Substring(joinString.LastIndexOf("\") + 1, joinString.Length - joinString.LastIndexOf("\") - 1)
            joinDBF = joinDBF.Replace(".dbf", "")
            joinDBFpath = joinString.Substring(0, joinString.LastIndexOf("\")) & "\"

            ' The connection below opens this folder and reads the join table directly, without a
            ' temp copy.
            againDBPath = joinDBFpath
            dbfName = joinDBF
            m_isJoinedTable = True

        Else

            Dim joinAddedFieldNames As Collection
            joinAddedFieldNames = GetFieldNames(g_CurrentMapName, layer)
            Dim k As Integer
            For k = 1 To joinAddedFieldNames.Count
                comboField.Items.Add(joinAddedFieldNames(k))
            Next k
            joinAddedFieldNames = Nothing

            'get the datafile associated with this table
            table = callingForm.readGis(g_ProjectPath & callingForm.comboOpenMap.SelectedItem & ".gis", "#LAY_" & comboLayer.SelectedItem & "_DATA")
            ' Removing "DATA " from the _DATA entry leaves the base name of the layer's .dbf file
            ' in g_DataPath.
            table = table.Replace("DATA ", "")

            'copy the data file to the temp directory so we don't lock up the orginal
            '(this is because access lets you open but not delete a file already opened for input..)
            If IO.File.Exists(g_TempPath & dbfName) Then IO.File.Delete(g_TempPath & dbfName)
            ' File.Copy without the overwrite flag throws when the target exists, which is why any
            ' earlier copy is deleted first.
            IO.File.Copy(g_DataPath & table & ".dbf", g_TempPath & dbfName)
            m_isJoinedTable = False

        End If

        '---set up datasets from which to pull from
        strDataSetName = "Provider=MSDASQL/SQLServer ODBC;Driver={Microsoft Visual FoxPro Driver};SourceType=DBF;SourceDB=" & _
                                            againDBPath & _
                                            ";InternetTimeout=300000" & _
                                            ";Transact Updates=False"
        ' This SQL and againDBPath are recorded below so that an export reads the same table from
        ' the same folder the grids show; btnApplyQuery_Click overwrites both.
        strSQL = "SELECT * FROM " & dbfName

        '--- save current query for processing in exporting
        m_curSQL = strSQL
        m_curPath = againDBPath

        '---open connection/recordset to be filled, then fill, then bind ---
        cn = New ADODB.Connection
        rs = New ADODB.Recordset
        ' The Jet dBASE IV provider treats the folder as the database and each .dbf in it as a
        ' table, so the file name in strSQL serves as the table name.
        cn.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & _
                        againDBPath & _
                        ";Extended Properties=DBASE IV", _
                        "", "", -1)
        ' A forward-only, read-only cursor is enough here because Fill reads the rows just once.
        rs.Open(strSQL, cn, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly, -1)

        '--- fill/bind olddb adapter---
        dsOled.Fill(tableImport, rs)
        ' Fill copied the recordset's rows into tableImport, and both grids show this same table.
        ' DG_QUERYOUT is replaced by query results later, while DG_ALL keeps the full layer for
        ' the feature-id lookups in zoom and shapefile export.
        DG_QUERYOUT.DataSource = tableImport
        DG_ALL.DataSource = tableImport
        m_lngOutCount = tableImport.Rows.Count
        Label3.Text = tableImport.Rows.Count & " total features"

        ' Rebuilt from the recordset so the field names offered match the columns the SQL reads;
        ' this replaces the names added in either branch above.
        comboField.Items.Clear()
        For i = 0 To rs.Fields.Count - 1
            comboField.Items.Add(rs.Fields(i).Name.ToString)
        Next
        rs.Close()
        cn.Close()

        ' Enables the query controls, including all of those btnNewQuery_Click disables; nothing
        ' can be built until a layer has loaded.
        comboField.Enabled = True
        radNotEqual.Enabled = True
        radioEquals.Enabled = True
        radioGreater.Enabled = True
        radioContains.Enabled = True
        radioLess.Enabled = True
        lstValues.Enabled = True
        txtOwnString.Enabled = True
        btnAddToQuery.Enabled = True
        btnNewQuery.Enabled = True
        btnApplyQuery.Enabled = True
        btnExportTable.Enabled = True
        btnExportShape.Enabled = True
        btnNewQuery.Enabled = True
        btnZoomTo.Enabled = True
        Label2.Text = "All features in layer: " & comboLayer.SelectedItem

        '---give update status a "blink" for effect
        m_OneRandColor = callingForm.RandomRGBColor()
        m_CurColor = Label2.ForeColor
        Timer1.Enabled = True

        '--- populate the Previous combobox with stuff
        'add all previous queries based on current layer
        Dim s As String
        Dim files() As String
        Dim fileWithExtension As String

        Dim queryPath As String = g_PluginPath & "QueryBuilder\Queries\"
        ' Rebuilds the saved-query list for this layer. Only the first line of each .qry file is
        ' read, and it must equal the layer name, ignoring case, for the file to be listed.
        files = IO.Directory.GetFiles(queryPath, "*.qry")
        comboPrev.Items.Clear()
        comboPrev.Text = ""

        For lngIndex As Long = 0 To files.GetLength(0) - 1
            'the first line of a query file is the layer it was built on,
            ' list the file name WITHOUT extension if it matches the current layer

            If IO.File.Exists(files(lngIndex)) Then
                Dim fs1 As IO.FileStream = IO.File.OpenRead(files(lngIndex))
                Dim sr1 As IO.StreamReader = New IO.StreamReader(fs1)

                ' An empty file fails Peek and is skipped. Otherwise Exit While stops after one
                ' line, whether or not that line matched.
                While sr1.Peek > -1
                    s = sr1.ReadLine

                    If s = comboLayer.SelectedItem Then
                        fileWithExtension = files(lngIndex)
                        fileWithExtension = IO.Path.GetFileName(fileWithExtension) ' Mono returns "folder\/name"
                        ' "parcels.qry" becomes "parcels", the name that
                        ' comboPrev_SelectedIndexChanged turns back into a path by adding ".qry".
                        fileWithExtension = fileWithExtension.Replace(".qry", "")

                        comboPrev.Items.Add(fileWithExtension)
                    End If
                    Exit While
                End While

                sr1.Close()
                fs1.Close()
                fs1 = Nothing
            End If
        Next

        Me.Cursor = Nothing

        Exit Sub
' Any failure, such as a missing file or a bad path in the .gis entries, lands here. The controls
' cleared at the start stay cleared.
errorHandler:
        Me.Cursor = Nothing
        MsgBox("There was an error gathering fields for the selected layer.")
    End Sub

    ''' <summary>
    ''' Clears the flag set in Load.
    ''' </summary>
    Private Sub frmQueryTool_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        g_isQueryToolOpen = False
    End Sub

#End Region

#Region ".SelectChanged, populating controls needed for query (i.e field names)"
    ''' <summary>
    ''' Lists the distinct values of the chosen field in lstValues. Unlike
    ''' comboLayer_SelectedIndexChanged, it reads ordinary layers straight from g_DataPath with the
    ''' Visual FoxPro ODBC driver rather than from the temp copy. The parcel layer again comes from
    ''' its join table.
    ''' </summary>
    Private Sub comboField_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comboField.SelectedIndexChanged
        On Error GoTo errorhandler

        Me.Cursor = Cursors.WaitCursor

        Dim strLayerName As String
        Dim againDBPath As String
        Dim dbfName As String
        Dim dbfField As String
        Dim dbfArea As String
        Dim joinString As String
        Dim joinDBFpath As String
        Dim strDataSetName As String
        Dim strSearchCriteria As String
        Dim i As Integer
        Dim daOdbc As Odbc.OdbcDataAdapter
        Dim ds As System.Data.DataSet

        strLayerName = comboLayer.SelectedItem
        dbfField = comboField.SelectedItem
        daOdbc = New Odbc.OdbcDataAdapter
        ds = New System.Data.DataSet

        'get the data to search by
        againDBPath = g_DataPath

        If strLayerName = m_ParcelLayerName Then
            'gets the joined data base file
            joinString = callingForm.readGis(g_ProjectPath & g_CurrentMapName & ".gis", "#LAY_" & comboLayer.SelectedItem & "_JNFL")
            joinString = joinString.Remove(0, 1)

            If joinString.StartsWith("..\Data\Tables\") Then
                If CDbl(g_UseUserDir) > 0 Then
                    joinString = joinString.Replace("..\Data\Tables\", Application.UserAppDataPath & "\Data\Tables\")
                Else
                    joinString = joinString.Replace("..\Data\Tables\", Application.StartupPath & "\Data\Tables\")
                End If
            End If

            dbfArea = joinString.Substring(joinString.LastIndexOf("\") + 1, joinString.Length - joinString.LastIndexOf("\") - 1)
            dbfArea = dbfArea.Replace(".dbf", "")
            joinDBFpath = joinString.Substring(0, joinString.LastIndexOf("\")) & "\"

            ' A leading "*" on a join field name is removed before the name goes into SQL;
            ' btnAddToQuery_Click strips it the same way.
            If dbfField.StartsWith("*") Then dbfField = dbfField.Remove(0, 1)

            againDBPath = joinDBFpath
            dbfName = dbfArea
        Else
            'gets the data base file
            dbfName = callingForm.readGis(g_ProjectPath & callingForm.comboOpenMap.Text & ".gis", "#LAY_" & comboLayer.SelectedItem & "_DATA")
            dbfName = Replace(dbfName, "DATA ", "")
        End If

        '---set up datasets from which to pull from

        strDataSetName = "Provider=MSDASQL/SQLServer ODBC;Driver={Microsoft Visual FoxPro Driver};SourceType=DBF;SourceDB=" & _
                    againDBPath & _
                    ";InternetTimeout=300000" & _
                    ";Transact Updates=False"
        ' For field OWNER and table "parcels" this gives "select DISTINCT OWNER from parcels.dbf".
        ' The join branch removed ".dbf" from the name, so it is added back here in both cases.
        strSearchCriteria = "select DISTINCT " & dbfField & " from " & dbfName & ".dbf"

        'fills daOdbc (data from the dataset againDBPath) with the sql query strCriteria and then fills ds (returns result to ds)
        daOdbc = New System.Data.Odbc.OdbcDataAdapter(strSearchCriteria, strDataSetName)
        ' The adapter was built from the SQL text and the connection string, so it opens and
        ' closes its own connection during Fill.
        daOdbc.Fill(ds)

        'bind result to lst control (remember both field and display member names to be first coln)
        i = 0

        ' Binding to the first column means each list item is a DataRowView whose item 0 is the
        ' value; btnAddToQuery_Click reads it that way.
        lstValues.DataSource = ds.Tables(0)
        lstValues.DisplayMember = ds.Tables(0).Columns(i).ToString
        daOdbc = Nothing
        ds = Nothing
        ' Clears any selection the binding made, so Add to Query sees only the values the user
        ' picks.
        lstValues.ClearSelected()

        Me.Cursor = Nothing

        Exit Sub
errorhandler:

        Me.Cursor = Nothing

        daOdbc = Nothing
        ds = Nothing
        MsgBox("There was an error gathering values from the selected field.")
        Exit Sub
    End Sub
#End Region

#Region ".Click, invokes query forming/execution"
    ''' <summary>
    ''' Returns the form to its starting state. It clears all bindings and lists, refills comboLayer
    ''' from the main form's layer list, and disables the query controls until
    ''' comboLayer_SelectedIndexChanged enables them again. m_curSQL and m_curPath keep their
    ''' values, but btnExportTable_Click refuses to run while DG_QUERYOUT has no DataSource.
    ''' </summary>
    Private Sub btnNewQuery_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNewQuery.Click
        Dim i As Integer

        Label3.Text = ""
        DG_QUERYOUT.DataBindings.Clear()
        DG_QUERYOUT.DataSource = Nothing
        DG_ALL.DataBindings.Clear()
        DG_ALL.DataSource = Nothing
        lstValues.DataBindings.Clear()
        lstValues.DataSource = Nothing
        lstValues.Items.Clear()
        txtOwnString.Text = ""
        lstQuery.Items.Clear()
        comboLayer.Items.Clear()
        comboLayer.Text = ""
        comboField.Items.Clear()
        comboField.Text = ""
        Label2.Text = "Features in Selection"

        For i = 0 To callingForm.lstLayers.Items.Count - 1
            comboLayer.Items.Add(callingForm.lstLayers.Items(i))
        Next
        comboField.Enabled = False
        radioEquals.Enabled = False
        radioGreater.Enabled = False
        radioContains.Enabled = False
        radioLess.Enabled = False
        lstValues.Enabled = False
        txtOwnString.Enabled = False
        btnAddToQuery.Enabled = False
        btnNewQuery.Enabled = False
        btnApplyQuery.Enabled = False
        btnExportTable.Enabled = False
        btnExportShape.Enabled = False
        btnNewQuery.Enabled = False
        btnZoomTo.Enabled = False

    End Sub

    ''' <summary>
    ''' Turns the selected list values, or the typed text, into clause lines appended to lstQuery.
    ''' Each line is one comparison on the chosen field. Every line after the first starts with AND
    ''' or OR, so btnApplyQuery_Click can simply join them with spaces after WHERE.
    ''' </summary>
    Private Sub btnAddToQuery_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddToQuery.Click
        On Error GoTo errorhandler

        Dim dsrSQL As System.Data.DataRowView
        Dim lngSelCount As Long
        Dim lngSelIndex As Long
        Dim i As Integer
        Dim k As Integer
        Dim blnIsText As Boolean
        Dim blnIsAppend As Boolean
        Dim strAndOrBuilder As String
        Dim strEQ As String
        Dim intFirst As Integer
        Dim selectArray() As String

        ' With no selected values and no typed text there is nothing to add.
        lngSelCount = lstValues.SelectedItems.Count

        '--- basic error checking
        If lngSelCount < 1 And txtOwnString.Text = "" Then
            MsgBox("Please select values or enter your own")
            Exit Sub
        End If

        'get the selected layer and field
        Dim layer As String
        Dim field As String
        layer = comboLayer.SelectedItem
        field = comboField.SelectedItem
        ' Join field names may carry a leading "*" that is not part of the column name.
        If field.StartsWith("*") Then field = field.Remove(0, 1)

        '--- build the select statement
        Dim strSectionSQL As String
        'Redim SectionSQLs for new query
        ReDim selectArray(lngSelCount)

        '---build up equalities
        If radioEquals.Checked Then strEQ = "="
        ' The checked radio button picks the operator. Contains becomes LIKE, and its value is
        ' wrapped in % on both sides below.
        If radioGreater.Checked Then strEQ = ">"
        If radioLess.Checked Then strEQ = "<"
        If radioContains.Checked Then strEQ = "LIKE"
        If radNotEqual.Checked Then strEQ = "<>"

        '--- build equality with actual values
        If txtOwnString.Text = "" Then
            'when no user input
            'loop through the selected items
            For i = 0 To lngSelCount - 1
                ' selectArray was given upper bound lngSelCount, which leaves room for every
                ' selected value. intFirst counts only the non-blank values, so after the loop
                ' selectArray(0) to selectArray(intFirst - 1) hold the values to use.
                dsrSQL = lstValues.SelectedItems(i)
                k = 0

                ' Item 0 is the single column bound in comboField_SelectedIndexChanged. Single
                ' quotes are doubled, so a value such as O'Neil is written as 'O''Neil' inside the
                ' SQL string literal.
                Dim tmpStr As String = dsrSQL(k)
                If tmpStr.Trim(" ") <> "" Then
                    selectArray(intFirst) = tmpStr.Replace("'", "''")
                    intFirst += 1
                End If
            Next
        Else
            ' Typed text replaces any list selection and counts as one value. It starts out
            ' treated as text, and the IsNumeric test below makes it numeric when it parses as a
            ' number.
            ReDim selectArray(1)
            selectArray(0) = txtOwnString.Text.Replace("'", "''")
            intFirst = 1

            'text searches should be > than < and not less than or greater than
            blnIsText = True

        End If

        ' Every selected value was blank, so no clause is added.
        If intFirst < 1 Then Exit Sub

        '--- if text values are selected, check that they are
        ' If so, customize the equality
        If txtOwnString.Text = "" Then
            ' For list values, the field's type decides quoting. The column with the same caption
            ' in DG_QUERYOUT's table is checked, and only a System.String column gets quotes. When
            ' DG_QUERYOUT holds no table, this loop fails and the error handler reports it.
            Dim dt As New DataTable

            'check to see if the currently selected field is text or number
            dt = DG_QUERYOUT.DataSource
            Dim col As Integer
            For col = 0 To dt.Columns.Count - 1
                If dt.Columns(col).Caption.ToString = field AndAlso dt.Columns(col).DataType.ToString = "System.String" Then
                    blnIsText = True
                    Exit For
                End If
            Next col

        End If
        'if you press add to query without selecting an item from lstValues and there is something typed into
        'txtOwnString then use numeric OR text condition below. Make sure that if txtOwnString is "" then it
        'calls the numeric condition too
        If txtOwnString.Text <> "" Then
            ' Typing 5 gives an unquoted numeric comparison, while Main St stays quoted.
            If IsNumeric(txtOwnString.Text) Then
                blnIsText = False
            End If
        End If

        k = 0

        ' The connector is used on every line after the very first one in lstQuery.
        If radioAND.Checked Then
            strAndOrBuilder = "AND"
        Else
            strAndOrBuilder = "OR"
        End If

        'if there is nothing in lstQuery yet then this is the first part of the query
        If lstQuery.Items.Count < 1 Then blnIsAppend = True

        'for first item in lstvalues
        If blnIsAppend Then
            ' Builds the part of the line before the value. When lstQuery is empty, the prefix
            ' starts with the field; otherwise it already starts with the connector, e.g. "OR
            ' OWNER = '".
            If blnIsText Then
                If strEQ = "LIKE" Then
                    strSectionSQL = field & " " & strEQ & " " & "'%"
                Else
                    strSectionSQL = field & " " & strEQ & " " & "'"
                End If
            Else
                strSectionSQL = field & " " & strEQ & " "
            End If
        Else
            If blnIsText Then
                If strEQ = "LIKE" Then
                    strSectionSQL = strAndOrBuilder & " " & field & " " & strEQ & " " & "'%"
                Else
                    strSectionSQL = strAndOrBuilder & " " & field & " " & strEQ & " " & "'"
                End If

            Else
                strSectionSQL = strAndOrBuilder & " " & field & " " & strEQ & " "
            End If
        End If

        'finish string then add to listbox
        If blnIsText Then
            ' The first value closes the prefix. With an empty list, Equals, OR and the text
            ' values Smith and Jones on OWNER, the lines become "OWNER = 'Smith'" and then "OR
            ' OWNER = 'Jones'". Contains on Smi gives "OWNER LIKE '%Smi%'", and a numeric Greater
            ' on 5 gives "ACRES > 5".
            If strEQ = "LIKE" Then
                lstQuery.Items.Add(strSectionSQL & selectArray(0).Trim(" ") & "%'")
            Else
                lstQuery.Items.Add(strSectionSQL & selectArray(0).Trim(" ") & "'")
            End If
        Else
            lstQuery.Items.Add(strSectionSQL & selectArray(0).Trim(" "))
        End If

        'traverse through remaining values if need be
        For lngSelIndex = 1 To intFirst - 1
            If blnIsAppend Then
                If blnIsText Then
                    If strEQ = "LIKE" Then
                        lstQuery.Items.Add(strAndOrBuilder & " " & strSectionSQL & selectArray(lngSelIndex).Trim(" ") & "%'")
                    Else
                        lstQuery.Items.Add(strAndOrBuilder & " " & strSectionSQL & selectArray(lngSelIndex).Trim(" ") & "'")
                    End If
                Else
                    lstQuery.Items.Add(strAndOrBuilder & " " & strSectionSQL & selectArray(lngSelIndex).Trim(" "))
                End If
            Else
                If blnIsText Then
                    If strEQ = "LIKE" Then
                        lstQuery.Items.Add(strSectionSQL & selectArray(lngSelIndex).Trim(" ") & "%'")
                    Else
                        lstQuery.Items.Add(strSectionSQL & selectArray(lngSelIndex).Trim(" ") & "'")
                    End If
                Else
                    lstQuery.Items.Add(strSectionSQL & selectArray(lngSelIndex).Trim(" "))
                End If
            End If
        Next lngSelIndex

        ' Clearing the text box makes the next Add use list selections again.
        txtOwnString.Text = ""

        Exit Sub
errorhandler:
        MsgBox("There was an error building the query string.")
    End Sub

    ''' <summary>
    ''' Greater, Less and Contains compare against one value, so the list allows only a single
    ''' selection. Old selections are cleared first so none carry over.
    ''' </summary>
    Private Sub radioGreater_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radioGreater.CheckedChanged
        lstValues.ClearSelected()
        lstValues.SelectionMode = SelectionMode.One
    End Sub

    Private Sub radioLess_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radioLess.CheckedChanged
        lstValues.ClearSelected()
        lstValues.SelectionMode = SelectionMode.One
    End Sub

    Private Sub radioContains_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radioContains.CheckedChanged
        lstValues.ClearSelected()
        lstValues.SelectionMode = SelectionMode.One
    End Sub

    ''' <summary>
    ''' Equals allows several values, each becoming its own clause joined by the connector;
    ''' MultiSimple toggles an item on each click.
    ''' </summary>
    Private Sub radioEquals_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radioEquals.CheckedChanged
        lstValues.ClearSelected()
        lstValues.SelectionMode = SelectionMode.MultiSimple
    End Sub

    ''' <summary>
    ''' Runs the clauses in lstQuery as a WHERE query on the current layer and shows the matches in
    ''' DG_QUERYOUT, leaving DG_ALL with the full table. Ordinary layers are copied again to
    ''' g_TempPath under a second fixed name, and the parcel layer is read from its join table in
    ''' place.
    ''' </summary>
    Private Sub btnApplyQuery_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApplyQuery.Click
        On Error GoTo errorhandler

        Dim i As Long
        Dim strLayerName As String
        Dim strDataSetName As String
        Dim strSQL As String
        Dim rs As ADODB.Recordset
        Dim cn As ADODB.Connection
        Dim againDBPath As String
        Dim dbfName As String
        Dim dbfArea As String
        Dim dsOled As System.Data.OleDb.OleDbDataAdapter
        Dim tblImport As DataTable


        'basic error checking
        If lstQuery.Items.Count < 1 Then
            MsgBox("Please build a query first")
            Exit Sub
        End If

        ' The old result is removed first, so after a failure DG_QUERYOUT stays empty and the
        ' table export asks for a new query.
        DG_QUERYOUT.DataBindings.Clear()
        DG_QUERYOUT.DataSource = Nothing
        DG_QUERYOUT.Refresh()

        strLayerName = comboLayer.SelectedItem

        '--- "saving" data to avoid crashing (same threat as seen in selectbyequality)

        dbfName = "zy7z34gi.dbf"
        cn = New ADODB.Connection
        rs = New ADODB.Recordset
        dsOled = New System.Data.OleDb.OleDbDataAdapter
        tblImport = New DataTable(strLayerName)
        againDBPath = g_TempPath

        ' The parcel branch replaces the temp name and folder with the join table's. The other
        ' branch copies the layer's .dbf to the temp name set above, deleting any earlier copy
        ' first because File.Copy will not overwrite.
        If strLayerName = m_ParcelLayerName Then
            Dim joinString As String
            Dim joinDBF As String
            Dim joinDBFpath As String

            joinString = callingForm.readGis(g_ProjectPath & g_CurrentMapName & ".gis", "#LAY_" & comboLayer.SelectedItem & "_JNFL")
            joinString = joinString.Remove(0, 1)

            If joinString.StartsWith("..\Data\Tables\") Then
                If CDbl(g_UseUserDir) > 0 Then
                    joinString = joinString.Replace("..\Data\Tables\", Application.UserAppDataPath & "\Data\Tables\")
                Else
                    joinString = joinString.Replace("..\Data\Tables\", Application.StartupPath & "\Data\Tables\")
                End If
            End If

            joinDBF = joinString.Substring(joinString.LastIndexOf("\") + 1, joinString.Length - joinString.LastIndexOf("\") - 1)
            joinDBF = joinDBF.Replace(".dbf", "")
            joinDBFpath = joinString.Substring(0, joinString.LastIndexOf("\")) & "\"

            againDBPath = joinDBFpath
            dbfName = joinDBF
        Else
            'get the datafile associated with this table
            dbfArea = callingForm.readGis(g_ProjectPath & callingForm.comboOpenMap.SelectedItem & ".gis", "#LAY_" & comboLayer.SelectedItem & "_DATA")
            dbfArea = dbfArea.Replace("DATA ", "")

            'copy the data file to the temp directory so we don't lock up the orginal
            '(this is because access lets you open but not delete a file already opened for input..)
            If IO.File.Exists(g_TempPath & dbfName) Then IO.File.Delete(g_TempPath & dbfName)
            IO.File.Copy(g_DataPath & dbfArea & ".dbf", g_TempPath & dbfName)
        End If

        'get the data to search by
        strDataSetName = "Provider=MSDASQL/SQLServer ODBC;Driver={Microsoft Visual FoxPro Driver};SourceType=DBF;SourceDB=" & _
                                againDBPath & _
                                ";InternetTimeout=300000" & _
                                ";Transact Updates=False"

        'build the query up
        strSQL = "SELECT * FROM " & dbfName & " where"
        ' Clause lines are joined with single spaces after WHERE. Lines "OWNER = 'Smith'" and "OR
        ' OWNER = 'Jones'" give an SQL ending in "where OWNER = 'Smith' OR OWNER = 'Jones'". No
        ' parentheses are added, so mixed AND and OR follow the usual SQL precedence.
        strSQL = strSQL & " " & lstQuery.Items(0)
        For i = 1 To lstQuery.Items.Count - 1
            strSQL = strSQL & " " & lstQuery.Items(i)
        Next

        '--- save current query for processing in exporting its data
        m_curSQL = strSQL
        ' Stored next to the SQL, so btnExportTable_Click reruns this exact query against the same
        ' folder.
        m_curPath = againDBPath

        '--- open connection, retrieve recordset and fill/bind data adapter
        cn.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & againDBPath & _
                        ";Extended Properties=DBASE IV", _
                        "", "", -1)

        ' Same open and fill pattern as comboLayer_SelectedIndexChanged; only DG_QUERYOUT is
        ' rebound.
        rs.Open(strSQL, cn, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly, -1)
        dsOled.Fill(tblImport, rs)
        DG_QUERYOUT.DataSource = tblImport
        m_lngOutCount = tblImport.Rows.Count
        Label3.Text = "...found " & tblImport.Rows.Count & " features"

        rs.Close()
        cn.Close()

        Label2.Text = "Selected features in layer: " & comboLayer.SelectedItem

        '---give update status a "blink" for effect
        m_OneRandColor = callingForm.RandomRGBColor()
        m_CurColor = Label2.ForeColor
        Timer1.Enabled = True

        Exit Sub
errorhandler:
        MsgBox("There was an error executing the query.")
    End Sub

    ''' <summary>
    ''' Each tick swaps Label2 between the random colour and the saved one. Odd ticks show the
    ''' random colour and even ticks the saved one. On the eighth tick the count passes 7, the saved
    ''' colour is set, the timer stops and the counter resets. Eight toggles leave m_CurColorInc
    ''' False, so the next blink again starts with the random colour.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        m_ColorTimerInc += 1

        If m_CurColorInc = True Then
            Label2.ForeColor = m_CurColor
            m_CurColorInc = False
        Else
            Label2.ForeColor = m_OneRandColor
            m_CurColorInc = True
        End If

        If m_ColorTimerInc > 7 Then
            Label2.ForeColor = m_CurColor
            Timer1.Enabled = False
            m_ColorTimerInc = 0
        End If

    End Sub

    ''' <summary>
    ''' Writes the rows of the last query to a comma- or tab-separated file. It reruns m_curSQL
    ''' against m_curPath instead of reading the grid, so the file follows the last layer load or
    ''' Apply.
    ''' </summary>
    Private Sub btnExportTable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExportTable.Click
        On Error GoTo errorhandler

        Dim rs As ADODB.Recordset
        Dim cn As ADODB.Connection
        Dim strTextLine As String
        Dim i As Integer

        Dim strFileName As String
        Dim strLayerName As String
        Dim againDBPath As String
        Dim dbfName As String
        Dim strDataSetName As String

        Dim dsOled As System.Data.OleDb.OleDbDataAdapter
        Dim tblImport As DataTable

        'basic error checking
        If DG_QUERYOUT.DataSource Is Nothing Then
            ' DG_QUERYOUT has no source before a layer is loaded, after btnNewQuery_Click, after a
            ' failed Apply and after a saved query is loaded.
            MsgBox("Please apply a query before exporting records")
            Exit Sub
        End If


        '---choose directory to save file to FIRST
        SaveFileDialog1.Title = "Export Selected Records To Table"
        SaveFileDialog1.Filter = "Comma Seperated Values (*.csv)|*.csv|Tab Delimited (*.txt)|*.txt"
        SaveFileDialog1.FileName = "table_export"

        ' Cancelling the dialog skips everything; only the cursor is reset.
        Dim r As DialogResult = SaveFileDialog1.ShowDialog()
        If r = DialogResult.OK Then

            Me.Cursor = Cursors.WaitCursor

            rs = New ADODB.Recordset
            strFileName = SaveFileDialog1.FileName

            strLayerName = comboLayer.SelectedItem
            dsOled = New System.Data.OleDb.OleDbDataAdapter
            cn = New ADODB.Connection
            tblImport = New DataTable(strLayerName)


            'get the data to search by
            againDBPath = g_DataPath
            'gets the data base file
            dbfName = callingForm.readGis(g_ProjectPath & callingForm.comboOpenMap.Text & ".gis", _
                                    "#LAY_" & strLayerName & "_DATA")
            dbfName = Replace(dbfName, "DATA ", "")

            '---set up datasets from which to pull from
            strDataSetName = "Provider=MSDASQL/SQLServer ODBC;Driver={Microsoft Visual FoxPro Driver};SourceType=DBF;SourceDB=" & _
                        againDBPath & _
                        ";InternetTimeout=300000" & _
                        ";Transact Updates=False"

            '---retrieve recordset from our tmp dbf and do stuff
            Dim strSQL As String = m_curSQL

            ' m_curPath, not againDBPath, is the folder opened, so a join table is read from its
            ' own folder and other layers from their temp copy.
            cn.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & _
                           m_curPath & _
                            ";Extended Properties=DBASE IV", _
                            "", "", -1)
            rs.Open(strSQL, cn, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly, -1)

            ' fill / bind data adapter
            dsOled.Fill(tblImport, rs)

            ' FilterIndex is 1-based and follows the order of the Filter string: 1 for .csv, 2 for
            ' .txt.
            Select Case SaveFileDialog1.FilterIndex

                Case 1
                    '-----COMMA-----
                    'Check if the file already exists. We can overwrite if the user
                    'verifies the file they want to overwrite (alter the filter so
                    'they can type the filename).
                    If IO.File.Exists(strFileName) Then
                        ' The file is deleted first because OpenWrite does not truncate an
                        ' existing file; a shorter export written over a longer one would
                        ' otherwise keep the old bytes at the end.
                        IO.File.Delete(strFileName)
                        Dim fs As IO.FileStream = IO.File.OpenWrite(strFileName)
                        Dim sw As New IO.StreamWriter(fs)
                        ' The header lists each column caption followed by the separator, so the
                        ' header line ends with a trailing comma.
                        For i = 0 To tblImport.Columns.Count - 1
                            strTextLine = strTextLine & tblImport.Columns(i).Caption.ToString & ","
                        Next
                        sw.Write(strTextLine)
                        sw.WriteLine()
                        rs.MoveFirst()
                        ' GetString in clip format returns all remaining rows (-1) as one string,
                        ' with "," between fields and a carriage return between rows. Nothing is
                        ' passed as the text to use for null values.
                        strTextLine = rs.GetString(ADODB.StringFormatEnum.adClipString, -1, ",", vbCr, Nothing)
                        sw.Write(strTextLine)
                        sw.WriteLine()
                        sw.Close()
                    Else
                        Dim fs As IO.FileStream = IO.File.OpenWrite(strFileName)
                        Dim sw As New IO.StreamWriter(fs)
                        For i = 0 To tblImport.Columns.Count - 1
                            strTextLine = strTextLine & tblImport.Columns(i).Caption.ToString & ","
                        Next
                        sw.Write(strTextLine)
                        sw.WriteLine()
                        rs.MoveFirst()
                        strTextLine = rs.GetString(ADODB.StringFormatEnum.adClipString, -1, ",", vbCr, Nothing)
                        sw.Write(strTextLine)
                        sw.WriteLine()
                        sw.Close()
                    End If

                Case 2
                    '-----TAB------       
                    'Check if the file already exists. We can overwrite if the user
                    'verifies the file they want to overwrite (alter the filter so
                    'they can type the filename).
                    If IO.File.Exists(strFileName) Then
                        IO.File.Delete(strFileName)
                        Dim fs As IO.FileStream = IO.File.OpenWrite(strFileName)
                        Dim sw As New IO.StreamWriter(fs)
                        ' Same as the comma case, but with tab separators and CR LF between rows.
                        For i = 0 To tblImport.Columns.Count - 1
                            strTextLine = strTextLine & tblImport.Columns(i).Caption.ToString & vbTab
                        Next
                        sw.Write(strTextLine)
                        sw.WriteLine()
                        rs.MoveFirst()
                        strTextLine = rs.GetString(ADODB.StringFormatEnum.adClipString, -1, vbTab, vbCrLf, Nothing)
                        sw.Write(strTextLine)
                        sw.WriteLine()
                        sw.Close()
                    Else
                        Dim fs As IO.FileStream = IO.File.OpenWrite(strFileName)
                        Dim sw As New IO.StreamWriter(fs)
                        For i = 0 To tblImport.Columns.Count - 1
                            strTextLine = strTextLine & tblImport.Columns(i).Caption.ToString & vbTab
                        Next
                        sw.Write(strTextLine)
                        sw.WriteLine()
                        rs.MoveFirst()
                        strTextLine = rs.GetString(ADODB.StringFormatEnum.adClipString, -1, vbTab, vbCrLf, Nothing)
                        sw.Write(strTextLine)
                        sw.WriteLine()
                        sw.Close()
                    End If

            End Select

            ' Both were opened inside this branch, so they are closed only when a file was chosen.
            rs.Close()
            cn.Close()

        End If

        Me.Cursor = Nothing

        Exit Sub
errorhandler:

        Me.Cursor = Nothing

        MsgBox("There was an error exporting the table.")
        Return
    End Sub

#End Region

#Region ".Save/Drop Previous Queries"
    Private Sub SaveFileDialog1_FileOk(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles SaveFileDialog1.FileOk

    End Sub

    ''' <summary>
    ''' After a Yes/No confirmation, deletes every .qry file in the folder, whatever layer it was
    ''' saved for, then empties comboPrev.
    ''' </summary>
    Private Sub btnClearPrev_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClearPrev.Click
        'delete all saved queries from the folder
        On Error GoTo errorhandler

        If (MsgBox("Are you sure you want to delete all saved queries?", MsgBoxStyle.YesNo) = MsgBoxResult.No) Then
            Exit Sub
        End If

        Dim file() As String
        Dim fileName As String
        Dim queryPath As String = g_PluginPath & "QueryBuilder\Queries\"
        file = IO.Directory.GetFiles(queryPath, "*.qry")

        For lngIndex As Long = 0 To file.GetLength(0) - 1
            fileName = file(lngIndex)
            If IO.File.Exists(fileName) Then IO.File.Delete(fileName)
        Next

        comboPrev.Items.Clear()
        comboPrev.Text = ""

        Exit Sub
errorhandler:
        MsgBox("There was an error clearing the saved query list.")
        Exit Sub

    End Sub

    ''' <summary>
    ''' Loads a saved query's clause lines into lstQuery. The file's first line is the layer name
    ''' written by Button1_Click, and it is dropped after reading. comboLayer is not changed, so the
    ''' clauses run against whichever layer is currently selected.
    ''' </summary>
    Private Sub comboPrev_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comboPrev.SelectedIndexChanged
        'based on the combo box, "populate" the page with what the user 
        'had typed in / selected for the search
        Dim fs1 As IO.FileStream
        Dim sr1 As IO.StreamReader
        Dim strLine As String
        Dim queryPath As String = g_PluginPath & "QueryBuilder\Queries\"
        Dim layerName As String

        layerName = queryPath & Me.comboPrev.SelectedItem & ".qry"

        If Not IO.File.Exists(layerName) Then
            MsgBox("Can't find query file")
            Exit Sub
        End If

        fs1 = IO.File.OpenRead(layerName)
        sr1 = New IO.StreamReader(fs1)

        'start reading it line by line
        lstQuery.Items.Clear()

        While sr1.Peek > -1
            strLine = sr1.ReadLine
            lstQuery.Items.Add(strLine)
        End While

        'the first line is the layer we started with
        lstQuery.Items.RemoveAt(0)
        sr1.Close()
        fs1.Close()
        fs1 = Nothing

        'erase prev populated dg
        DG_QUERYOUT.DataBindings.Clear()
        ' The old result no longer matches the loaded clauses, so it is cleared; Apply must run
        ' again before the table export works.
        DG_QUERYOUT.DataSource = Nothing
        DG_QUERYOUT.Refresh()

    End Sub

    ''' <summary>
    ''' Saves lstQuery to a named .qry file: the layer name on the first line, then one clause per
    ''' line. This is the format comboLayer_SelectedIndexChanged and comboPrev_SelectedIndexChanged
    ''' read back.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        On Error GoTo errorhandler

        'basic error checking
        If lstQuery.Items.Count < 1 Then
            MsgBox("Please build a query first")
            Exit Sub
        End If

        Dim fs1 As IO.FileStream
        Dim sr1 As IO.StreamWriter
        Dim newLayerName As String
        Dim i As Integer
        Dim queryPath As String
        Dim fullLayerName As String
        Dim searchQuery As String

        'get name
        newLayerName = InputBox("Enter a name for the query:")

        'basic error checking / conditional logic
        If BadChar(newLayerName) Then
            MsgBox("Invalid character in filename")
            Exit Sub
        End If

        queryPath = g_PluginPath & "QueryBuilder\Queries\"
        fullLayerName = queryPath & newLayerName & ".qry"

        ' An existing query file is replaced only after the user agrees; answering No leaves it
        ' untouched.
        If IO.File.Exists(fullLayerName) Then
            If (MsgBox("Query name already exists.  Overwite?", MsgBoxStyle.YesNo) = MsgBoxResult.No) Then
                Exit Sub
            Else
                IO.File.Delete(fullLayerName)
            End If
        End If

        '---create and open stream to start writing to the file, 
        '   starting with the one layer then each new line
        '   will be appended as a new select by equality
        IO.File.Create(fullLayerName).Close()
        ' The file was just created empty and closed, so OpenWrite starts writing into an empty
        ' file.
        fs1 = IO.File.OpenWrite(fullLayerName)
        sr1 = New IO.StreamWriter(fs1)

        'write first line as 1st layer, and then let each query be on a newline
        sr1.Write(comboLayer.SelectedItem)
        sr1.WriteLine()

        For i = 0 To lstQuery.Items.Count - 1
            searchQuery = lstQuery.Items(i)
            sr1.Write(searchQuery)
            sr1.WriteLine()
        Next

        sr1.Close()
        fs1.Close()
        fs1 = Nothing
        comboPrev.Items.Add(newLayerName)

        Exit Sub
errorhandler:
        ' Streams are closed before the partial file is deleted, since a file still held open
        ' cannot be deleted.
        If Not sr1 Is Nothing Then sr1.Close()
        If Not fs1 Is Nothing Then fs1.Close()
        fs1 = Nothing

        MsgBox("There was an error saving the query.")

        If IO.File.Exists(fullLayerName) Then IO.File.Delete(fullLayerName)

    End Sub

#End Region

#Region ".Other control events"

    Private Sub txtOwnString_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtOwnString.TextChanged

    End Sub

    ''' <summary>
    ''' Picking a value in the list clears the typed text, so the two inputs never both apply.
    ''' m_isAltering makes this handler skip the deselection that txtOwnString_MouseDown performs.
    ''' </summary>
    Private Sub lstValues_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstValues.SelectedIndexChanged
        If m_isAltering = True Then Exit Sub
        m_isAltering2 = True
        txtOwnString.Text = ""
        m_isAltering2 = False
    End Sub

    ''' <summary>
    ''' Guard flags for the two handlers that keep list selection and typed text exclusive.
    ''' m_isAltering is set while MouseDown clears the list, and m_isAltering2 while a list change
    ''' clears the text.
    ''' </summary>
    Private m_isAltering As Boolean
    Private m_isAltering2 As Boolean
    ''' <summary>
    ''' Clicking into the text box clears the list selection. The SelectedIndexChanged this raises
    ''' returns early because m_isAltering is set, so the text box is not cleared in turn.
    ''' </summary>
    Private Sub txtOwnString_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtOwnString.MouseDown
        If m_isAltering2 Then Exit Sub
        m_isAltering = True
        lstValues.SelectedItem = Nothing
        lstValues.SelectedItem = Nothing
        m_isAltering = False
    End Sub

    Private Sub DG_QUERYOUT_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles DG_QUERYOUT.Navigate

    End Sub

#End Region

#Region " zoom to and export the query's features"
    ''' <summary>
    ''' Zooms the map to the feature of the row chosen in DG_QUERYOUT and outlines it.
    ''' </summary>
    Private Sub btnZoomTo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' CurrentRowIndex counts rows as the grid shows them, so the row is taken from
        ' DefaultView, which follows any sort, rather than from Rows.
        Dim tblOut As DataTable = DG_QUERYOUT.DataSource
        If tblOut Is Nothing OrElse DG_QUERYOUT.CurrentRowIndex < 0 OrElse DG_QUERYOUT.CurrentRowIndex >= tblOut.DefaultView.Count Then
            MsgBox("Please select a row first")
            Exit Sub
        End If
        ' The chosen row, the full layer table from DG_ALL and m_isJoinedTable go to
        ' RowsFeatureIDs to get the feature ids; the polygon pen is used for the outline.
        Dim ids() As Integer = callingForm.RowsFeatureIDs(comboLayer.SelectedItem, DG_ALL.DataSource, _
            New DataRow() {tblOut.DefaultView(DG_QUERYOUT.CurrentRowIndex).Row}, m_isJoinedTable)
        callingForm.ZoomToFeatures(comboLayer.SelectedItem, ids, m_penSelectPoly)
    End Sub

    ''' <summary>
    ''' Writes the features of the current query result as a new shapefile (.shp, .shx, .dbf, .prj).
    ''' </summary>
    Private Sub btnExportShape_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Exports every row of the current result; with no table loaded it returns without a
        ' message.
        Dim tblOut As DataTable = DG_QUERYOUT.DataSource
        If tblOut Is Nothing Then Exit Sub
        ' Rows.Count - 1 as the upper bound gives exactly one slot per row, and CopyTo fills them
        ' in table order.
        Dim rows(tblOut.Rows.Count - 1) As DataRow
        tblOut.Rows.CopyTo(rows, 0)
        Dim ids() As Integer = callingForm.RowsFeatureIDs(comboLayer.SelectedItem, DG_ALL.DataSource, rows, m_isJoinedTable)
        ' When no feature ids come back there is nothing to write, so the user is told before any
        ' dialog is shown.
        If ids.Length = 0 Then
            MsgBox("There are no features to export")
            Exit Sub
        End If
        SaveFileDialog2.Filter = "Shapefile (*.shp)|*.shp"
        If SaveFileDialog2.ShowDialog() <> DialogResult.OK Then Exit Sub
        m_strFile = SaveFileDialog2.FileName
        ' The extension is removed case-insensitively, so "C:\out\lots.SHP" becomes "C:\out\lots".
        ' WriteShapeSubset gets this base path, and the message adds ".shp" back.
        If m_strFile.ToLower.EndsWith(".shp") Then m_strFile = m_strFile.Substring(0, m_strFile.Length - 4)
        ' Unlike the rest of the form, this handler uses Try/Catch; any failure shows the same
        ' single message.
        Try
            WriteShapeSubset(callingForm.LayerDataPath(comboLayer.SelectedItem), ids, m_strFile)
            MsgBox(ids.Length & " features exported to " & m_strFile & ".shp")
        Catch ex As Exception
            MsgBox("There was an error exporting the shapefile.")
        End Try
    End Sub

#End Region

#Region " windows api's"
    ''' <summary>
    ''' ANSI user32 entry points, used only by Load to find the EDIT child of each combo box and set
    ''' it read-only.
    ''' </summary>
    Private Declare Function FindWindowEx Lib "user32.dll" Alias "FindWindowExA" (ByVal hWnd1 As IntPtr, ByVal hWnd2 As Integer, ByVal lpsz1 As String, ByVal lpsz2 As String) As IntPtr
    Private Declare Function SendMessage Lib "user32.dll" Alias "SendMessageA" (ByVal hwnd As IntPtr, ByVal wMsg As Integer, ByVal wParam As Boolean, ByVal lParam As Integer) As Integer

    ''' <summary>
    ''' Edit-control message that sets or clears the read-only style; a wParam of True sets it.
    ''' </summary>
    Private Const EM_SETREADONLY As Integer = &HCF '207
#End Region

    ''' <summary>
    ''' Cyan selection pens; btnZoomTo_Click passes m_penSelectPoly to ZoomToFeatures.
    ''' </summary>
    Private m_penSelectPoly As New Pen(Color.Cyan, 4), _
            m_penSelectPoint As New Pen(Color.Cyan, 5), _
            m_penSelectLine As New Pen(Color.Cyan, 4)

End Class
