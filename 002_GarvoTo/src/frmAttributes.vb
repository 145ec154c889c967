' Shows the attribute table of a map layer and zooms the map to a chosen row's feature. On load it
' fills ListBox1 with the calling form's layers, leaving out raster and aerial layers. Picking a
' layer reads that layer's table into DG_ATTRIBUTES: the map's parcel layer shows its join table,
' and other layers show a temporary copy of their own table. The zoom button then asks the calling
' form to turn the current row into feature IDs and zoom to them. m_isJoinedTable carries the
' choice between the two tables from loading to zooming, and g_isAttributeViewerOpen tells other
' code whether this viewer is open.
Option Compare Text
Imports System.Data.OleDB

Public Class frmAttributes

    ''' <summary>
    ''' Cyan highlight pens for the calling form's map; ZoomToFeatures is handed the polygon pen.
    ''' </summary>
    Private m_penSelectPoly As New System.Drawing.Pen(Color.Cyan, 4)
    Private m_penSelectPoint As New System.Drawing.Pen(Color.Cyan, 5)
    Private m_penSelectLine As New System.Drawing.Pen(Color.Cyan, 4)

    ''' <summary>
    ''' Load reads callingForm.lstLayers, so a form built with this constructor has no calling form
    ''' to read from.
    ''' </summary>
    Public Sub New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' btnZoomOut_Click has no Handles clause, so each constructor has to wire it by hand.
        AddHandler btnZoomOut.Click, AddressOf btnZoomOut_Click
    End Sub

    ''' <summary>
    ''' The calling map form supplies the layer list, the readGis lookup, the row-to-feature mapping
    ''' and the zoom.
    ''' </summary>
    Dim callingForm As Form1
    ''' <summary>
    ''' Set each time a layer loads and passed to RowsFeatureIDs, so rows are read as join-table
    ''' rows or as layer rows.
    ''' </summary>
    Dim m_isJoinedTable As Boolean

    Public Sub New(ByVal newCallingForm As Form1)
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        callingForm = newCallingForm
        AddHandler btnZoomOut.Click, AddressOf btnZoomOut_Click
    End Sub
    Private Sub frmAttributes_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Stays True until the Closed handler clears it.
        g_isAttributeViewerOpen = True
        Dim MyIcon As Icon
        ' The icon is optional; without the file the form keeps its default icon.
        If System.IO.File.Exists(g_IconPath & "icon5.ico") Then
            Using srIcon As New System.IO.StreamReader(g_IconPath & "icon5.ico")
                MyIcon = New Icon(srIcon.BaseStream, 16, 16)
            End Using
            Me.Icon = MyIcon
        End If
        ListBox1.Items.Clear()
        For i As Integer = 0 To callingForm.lstLayers.Items.Count - 1
            Dim strTemp As String = callingForm.lstLayers.Items(i)
            If Not strTemp.StartsWith(g_RasterPrefix) AndAlso strTemp <> "AerialPhoto" Then ListBox1.Items.Add(strTemp)
        Next
    End Sub

    Private Sub frmAttributes_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        g_isAttributeViewerOpen = False
    End Sub

    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        ' The Finally block restores the cursor even when loading fails.
        Me.Cursor = Cursors.WaitCursor
        ' The old binding is cleared first, so a failed load leaves the grid empty rather than
        ' showing the previous layer.
        DG_ATTRIBUTES.DataBindings.Clear()
        DG_ATTRIBUTES.DataSource = Nothing
        DG_ATTRIBUTES.Refresh()

        Dim cnl As New ADODB.Connection
        Dim da As New OleDbDataAdapter
        Dim strLayerName As String = ListBox1.SelectedItem
        Dim strPath As String
        Dim strSQL, strTempFileName, strDBFfileName As String
        ' Fixed temporary name for the copy of the layer's table in g_TempPath.
        strDBFfileName = "zx8x25hj.dbf"
        Dim rst As New ADODB.Recordset
        Dim dt As New DataTable(strLayerName)
        Try

            ' The map's .gis file holds the value under the key "#LAY_<layer>_DATA". For example,
            ' "DATA roads" becomes "roads", and g_DataPath & "roads.dbf" is then copied to the
            ' temporary name.
            strTempFileName = callingForm.readGis(g_ProjectPath & callingForm.comboOpenMap.SelectedItem & ".gis", "#LAY_" & ListBox1.SelectedItem & "_DATA")
            strTempFileName = strTempFileName.Replace("DATA ", "")
            If System.IO.File.Exists(g_TempPath & strDBFfileName) Then ' Delete the existing recordset so we don't get an "overwrite" prompt
                System.IO.File.Delete(g_TempPath & strDBFfileName)
            End If
            System.IO.File.Copy(g_DataPath & strTempFileName & ".dbf", g_TempPath & strDBFfileName)
            strPath = g_TempPath

            If strLayerName = m_ParcelLayerName Then ' if the map used a join, then show the joined table instead of the original layer table
                m_isJoinedTable = True
                Dim strJoinFile, strJoinFileName, strJoinFilePath As String
                ' The join file's location is stored under the key "#LAY_<layer>_JNFL" in the
                ' current map's .gis file, and its first character is dropped.
                strJoinFile = callingForm.readGis(g_ProjectPath & g_CurrentMapName & ".gis", "#LAY_" & strLayerName & "_JNFL")
                strJoinFile = strJoinFile.Remove(0, 1)

                ' The relative tables folder is resolved to the user's app data folder when
                ' g_UseUserDir is positive, otherwise to the startup folder.
                If strJoinFile.StartsWith("..\Data\Tables\") Then
                    If g_UseUserDir > 0 Then
                        strJoinFile = strJoinFile.Replace("..\Data\Tables\", Application.UserAppDataPath & "\Data\Tables\")
                    Else
                        strJoinFile = strJoinFile.Replace("..\Data\Tables\", Application.StartupPath & "\Data\Tables\")
                    End If
                End If

                ' For "C:\App\Data\Tables\owners.dbf", the table name is "owners" and the folder
                ' is "C:\App\Data\Tables\".
                strJoinFileName = strJoinFile.Substring(strJoinFile.LastIndexOf("\") + 1, strJoinFile.Length - strJoinFile.LastIndexOf("\") - 1)
                strJoinFileName = strJoinFileName.Replace(".dbf", "")
                strJoinFilePath = strJoinFile.Substring(0, strJoinFile.LastIndexOf("\")) + "\"
                strPath = strJoinFilePath
                strDBFfileName = strJoinFileName
                Dim strConnectionA As String = "Provider=MSDASQL/SQLServer ODBC;Driver={Microsoft Visual FoxPro Driver};SourceType=DBF;SourceDB=" & strPath & ";InternetTimeout=300000;Transact Updates=False" ' set recordset connection string
                strSQL = "SELECT * FROM " & strDBFfileName
                ' With dBASE IV extended properties, Jet treats the folder as the database and
                ' each .dbf file name, without its extension, as a table.
                cnl.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strPath & ";Extended Properties=DBASE IV")
                rst.Open(strSQL, cnl, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
                ' This OleDbDataAdapter.Fill overload copies the ADO recordset's rows into dt.
                da.Fill(dt, rst)
                DG_ATTRIBUTES.DataSource = dt
                lblCount.Text = dt.Rows.Count & " total features"
                rst.Close()
                cnl.Close()
            Else ' show the layer attributes
                m_isJoinedTable = False
                Dim strConnectionB As String = "Provider=MSDASQL/SQLServer ODBC;Driver={Microsoft Visual FoxPro Driver};SourceType=DBF;SourceDB=" & strPath & ";InternetTimeout=300000;Transact Updates=False" ' set recordset connection string
                strSQL = "SELECT * FROM " & strDBFfileName
                cnl.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strPath & ";Extended Properties=DBASE IV")
                rst.Open(strSQL, cnl, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
                da.Fill(dt, rst)
                DG_ATTRIBUTES.DataSource = dt
                lblCount.Text = dt.Rows.Count & " total features"
                rst.Close()
                cnl.Close()
                ' Only this branch removes the temporary copy; the join branch never reads it.
                If System.IO.File.Exists(g_TempPath & strDBFfileName) Then
                    System.IO.File.Delete(g_TempPath & strDBFfileName)
                End If
            End If
            ' Zoom becomes available only after a table has loaded without error.
            btnZoomOut.Enabled = True
        Finally
                ' There is no Catch, so errors still reach the caller, but an open recordset or
                ' connection is closed first.
                If rst.State <> ADODB.ObjectStateEnum.adStateClosed Then rst.Close()
                If cnl.State <> ADODB.ObjectStateEnum.adStateClosed Then cnl.Close()
                Me.Cursor = Nothing
        End Try
    End Sub


    ''' <summary>
    ''' Reads the .gis file line by line, decrypting each line, until a line equals strKey. It
    ''' returns the decrypted line after it, or Nothing if the file is missing or the key is never
    ''' found.
    ''' </summary>
    Private Function readGis2(ByVal strGISfile As String, ByVal strKey As String) As String
        Dim fs As System.IO.FileStream
        Dim sr As System.IO.StreamReader
        Dim linedeCrypted, linedeCryptedb As String
        Dim line As String
        Dim returnValue As String
        Dim counter As Long

        If System.IO.File.Exists(strGISfile) = False Then
            MsgBox(strGISfile & " not found")
        Else


            fs = System.IO.File.OpenRead(strGISfile)
            sr = New System.IO.StreamReader(fs)

            ' The test uses the line decrypted on the previous pass; on the first pass the
            ' variable is Nothing, which VB compares as an empty string.
            While (linedeCryptedb <> "#END_MAIN")
                linedeCrypted = sr.ReadLine
                linedeCryptedb = DeCrypt(linedeCrypted, "skywalker")
                Select Case linedeCryptedb
                    Case strKey
                        linedeCrypted = sr.ReadLine
                        linedeCryptedb = DeCrypt(linedeCrypted, "skywalker")
                        returnValue = linedeCryptedb
                        Exit While
                End Select
                counter += 1
                ' Stops the scan when a file never yields the end marker.
                If counter > 500000 Then
                    MsgBox("500000 line limit reached")
                    Exit While
                End If
            End While
            sr.Close()
        End If
        Return returnValue

    End Function

    ''' <summary>
    ''' Zooms the map to the feature of the row chosen in DG_ATTRIBUTES and marks it.
    ''' </summary>
    Private Sub btnZoomOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim tbl As DataTable = DG_ATTRIBUTES.DataSource
        ' CurrentRowIndex is -1 when no row is current, and it must fall inside the view that the
        ' grid displays.
        If tbl Is Nothing OrElse DG_ATTRIBUTES.CurrentRowIndex < 0 OrElse DG_ATTRIBUTES.CurrentRowIndex >= tbl.DefaultView.Count Then
            MsgBox("Please select a row first")
            Exit Sub
        End If
        ' The row is taken through DefaultView, so a sorted grid still maps to the row the user
        ' sees.
        Dim ids() As Integer = callingForm.RowsFeatureIDs(ListBox1.SelectedItem, tbl, _
            New DataRow() {tbl.DefaultView(DG_ATTRIBUTES.CurrentRowIndex).Row}, m_isJoinedTable)
        callingForm.ZoomToFeatures(ListBox1.SelectedItem, ids, m_penSelectPoly)
    End Sub

    Private Sub DG_ATTRIBUTES_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles DG_ATTRIBUTES.Navigate

    End Sub

End Class
