Option Compare Text

Imports System.IO

''' <summary>
''' Abutters Tool (comboPlugins). For the parcels found around the buffered selection it writes the
''' owners' mailing addresses, with the eight fields chosen in frmAbuttersConfig, to
''' Plugins\AbuttersTool\Labels\Labels.txt for labels. Plugins\AbuttersTool\config holds four lines
''' (source, offset, layer, density); this tool reads only the layer.
''' </summary>
Public Class frmAbuttersTool

    Private callingForm As Form1

    Public Sub New(ByVal newCallingForm As Form1)
        MyBase.New()
        InitializeComponent()
        callingForm = newCallingForm
    End Sub

    Private Sub frmAbuttersTool_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        g_isAbuttersToolOpen = True
        Dim strDir As String = g_PluginPath & "AbuttersTool\"
        Dim strConfig() As String
        Dim i As Integer

        lblMap.Text = g_CurrentMapName
        For i = 0 To callingForm.lstLayers.Items.Count - 1
            comboLayers.Items.Add(callingForm.lstLayers.Items(i))
        Next
        ' The config dialogs read "config" back before rewriting it and fail when it is missing.
        If Not File.Exists(strDir & "config") Then
            Directory.CreateDirectory(strDir)
            File.WriteAllText(strDir & "config", vbCrLf & vbCrLf & m_ParcelLayerName & vbCrLf & vbCrLf)
        End If
        strConfig = File.ReadAllLines(strDir & "config")
        If strConfig.Length > 2 AndAlso comboLayers.Items.Contains(strConfig(2)) Then
            comboLayers.SelectedItem = strConfig(2)
        Else
            comboLayers.SelectedItem = m_ParcelLayerName
        End If
        ShowFields()
    End Sub

    Private Sub frmAbuttersTool_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        g_isAbuttersToolOpen = False
    End Sub

    ''' <summary>
    ''' Lists the saved address fields. Until the "fields" file exists the tool is unconfigured:
    ''' the group boxes stay disabled and btnConfig is red.
    ''' </summary>
    Private Sub ShowFields()
        Dim strNames() As String = {"Name 1", "Name 2", "Number", "Street", "Address Line 2", "City", "State", "Zip"}
        Dim strFile As String = g_PluginPath & "AbuttersTool\fields"
        Dim isConfigured As Boolean = File.Exists(strFile)
        Dim strFields() As String
        Dim i As Integer

        lstFields.Items.Clear()
        If isConfigured Then
            strFields = File.ReadAllLines(strFile)
            For i = 0 To Math.Min(strNames.Length, strFields.Length) - 1
                lstFields.Items.Add(strNames(i) & ": " & strFields(i))
            Next
        End If
        GroupBox1.Enabled = isConfigured
        GroupBox2.Enabled = isConfigured
        GroupBox3.Enabled = isConfigured
        If isConfigured Then btnConfig.ForeColor = Color.Black Else btnConfig.ForeColor = Color.Red
    End Sub

    Private Sub btnConfig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConfig.Click
        Dim frm As New frmAbuttersConfig(Me)
        AddHandler frm.Closed, AddressOf ConfigClosed
        frm.Show()
    End Sub

    Private Sub ConfigClosed(ByVal sender As Object, ByVal e As System.EventArgs)
        ShowFields()
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Writes one tab-delimited line per owner address. The parcels are those of the last buffer
    ''' search (g_BUFFER_IDs, 1-based record numbers of the layer table) without the buffered
    ''' parcels themselves (g_BUFFERED_IDs). An address shared by several parcels is written once.
    ''' </summary>
    Private Sub btnLabels_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLabels.Click
        On Error GoTo LocalErr
        Dim strLayer As String = CStr(comboLayers.SelectedItem)
        Dim strGis As String = g_ProjectPath & lblMap.Text & ".gis"
        Dim strOut As String = g_PluginPath & "AbuttersTool\Labels\Labels.txt"
        Dim strFields() As String
        Dim strTable, strLine As String
        Dim colLines As New ArrayList
        Dim cnADO As ADODB.Connection
        Dim rs As ADODB.Recordset
        Dim sw As StreamWriter
        Dim intRow, i As Integer

        If Not g_HaveBuffer Or g_BUFFER_IDs Is Nothing Then
            MsgBox("Please buffer and select the parcels around the selection first.")
            Exit Sub
        End If
        Me.Cursor = Cursors.WaitCursor
        strFields = File.ReadAllLines(g_PluginPath & "AbuttersTool\fields")

        ' The layer table is read as modDataAccess.GetFieldNames reads it: a copy in Temp.
        strTable = callingForm.readGis(strGis, "#LAY_" & strLayer & "_DATA").Replace("DATA ", "")
        File.Copy(g_DataPath & strTable & ".dbf", g_TempPath & "abutters.dbf", True)
        cnADO = New ADODB.Connection
        rs = New ADODB.Recordset
        cnADO.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & g_TempPath & ";Extended Properties=DBASE IV", "", "", ADODB.ConnectOptionEnum.adConnectUnspecified)
        rs.Open("SELECT * FROM abutters.dbf", cnADO, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
        Do While Not rs.EOF
            intRow = intRow + 1
            If Array.IndexOf(g_BUFFER_IDs, intRow) > -1 And (g_BUFFERED_IDs Is Nothing OrElse Array.IndexOf(g_BUFFERED_IDs, intRow) < 0) Then
                strLine = FieldValue(rs, strGis, strLayer, strFields(0))
                For i = 1 To 7
                    strLine = strLine & vbTab & FieldValue(rs, strGis, strLayer, strFields(i))
                Next
                If Not colLines.Contains(strLine) Then colLines.Add(strLine)
            End If
            rs.MoveNext()
        Loop
        rs.Close()
        cnADO.Close()
        File.Delete(g_TempPath & "abutters.dbf")

        Directory.CreateDirectory(g_PluginPath & "AbuttersTool\Labels\")
        sw = New StreamWriter(strOut, False)
        sw.WriteLine("Name 1" & vbTab & "Name 2" & vbTab & "Number" & vbTab & "Street" & vbTab & "Address Line 2" & vbTab & "City" & vbTab & "State" & vbTab & "Zip")
        For i = 0 To colLines.Count - 1
            sw.WriteLine(colLines(i))
        Next
        sw.Close()
        Me.Cursor = Nothing
        MsgBox(colLines.Count & " mailing addresses written to:" & vbCrLf & strOut)
        Exit Sub
LocalErr:
        Me.Cursor = Nothing
        MsgBox("Error writing the abutters labels: " & Err.Description)
    End Sub

    ''' <summary>
    ''' One configured field of the current row: a layer field, "*NAME" from the first join table or
    ''' "**NAME" from the second (the #LAY_layer_JNFLD/JNFL/JNFLFLD keys, with a "2" for the
    ''' second). "NONE" gives an empty value.
    ''' </summary>
    Private Function FieldValue(ByVal rs As ADODB.Recordset, ByVal strGis As String, ByVal strLayer As String, ByVal strField As String) As String
        Dim strJoin As String = ""
        Dim strFile As String
        If strField = "NONE" Or strField = "" Then Return ""
        If Not strField.StartsWith("*") Then Return RowValue(rs, strField)
        If strField.StartsWith("**") Then strJoin = "2"
        strFile = callingForm.readGis(strGis, "#LAY_" & strLayer & "_JNFL" & strJoin).Remove(0, 1).Replace("..\Data\Tables\", g_DataPath & "Tables\")
        Return Trim(GetJoinedValue(lblMap.Text, strLayer, strFile, callingForm.readGis(strGis, "#LAY_" & strLayer & "_JNFLFLD" & strJoin).Remove(0, 1), _
            RowValue(rs, callingForm.readGis(strGis, "#LAY_" & strLayer & "_JNFLD" & strJoin).Remove(0, 1)), strField.TrimStart("*"c)))
    End Function

    Private Function RowValue(ByVal rs As ADODB.Recordset, ByVal strField As String) As String
        Dim i As Integer
        For i = 0 To rs.Fields.Count - 1
            If rs.Fields(i).Name = strField Then Return Trim("" & rs.Fields(i).Value)
        Next
        Return ""
    End Function

End Class
