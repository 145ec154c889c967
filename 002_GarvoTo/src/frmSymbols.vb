' Builds a filter expression over one map layer's attribute table and hands it back to the layer
' editor as a new symbol class. On load the layer's .dbf is found through the open map's .gis file
' and copied to a temp file. It is read through ADO/Jet into a DataTable that feeds both grids and
' the field list. Choosing a field lists that field's distinct values through the Visual FoxPro
' ODBC driver, and the operator radios decide whether one or several values may be picked.
' btnFilter_Click turns the picked or typed values into clause lines in lstQuery and joins them
' into txtFilter, which btnSave_Click passes to callingForm2.AddSymbolClass. The editor form stays
' disabled from load until this dialog closes.
Option Compare Text
Option Strict Off
Option Explicit On

Imports ADODB
Imports System.Data.OleDb
Imports System.Data.Odbc

Public Class frmSymbols
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Layer name read from the editor's layer combo on load; it names the loaded DataTable and is
    ''' passed back with the finished filter.
    ''' </summary>
    Private m_strLayer As String
    ''' <summary>
    ''' Base name of the layer's .dbf, taken from the .gis entry with "DATA " removed.
    ''' </summary>
    Private m_strLayerDATA As String
    ''' <summary>
    ''' Row count of the loaded attribute table, set on load.
    ''' </summary>
    Private m_lngOutCount As Long
    ''' <summary>
    ''' The main form supplies readGis and the open map name used to locate the layer's .gis entry.
    ''' </summary>
    Private callingForm As Form1
    ''' <summary>
    ''' The layer editor supplies the chosen layer and receives the filter; it is disabled while
    ''' this dialog is open.
    ''' </summary>
    Private callingForm2 As frmMapConfig2

    ''' <summary>
    ''' Both forms are dereferenced in Load and later handlers, so neither may be Nothing.
    ''' </summary>
    Public Sub New(ByVal newCallingForm As Form1, ByVal newCallingForm2 As frmMapConfig2)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        callingForm = newCallingForm
        callingForm2 = newCallingForm2

    End Sub

    Private Sub frmSymbols_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Cursor = Cursors.WaitCursor

        m_strLayer = callingForm2.comboLayers.SelectedItem
        callingForm2.Enabled = False
        comboField.Text = ""

        lstValues.DataBindings.Clear()
        lstValues.DataSource = Nothing
        lstValues.Items.Clear()
        Me.txtOwnString.Text = ""

        'Connect to the Query Table

        Dim strFILENAME As String = "hl9d823y.dbf"
        Dim cnADO As ADODB.Connection
        Dim rsADO As ADODB.Recordset
        Dim strSQL, strCONNECT As String
        Dim adp1 As New System.Data.OleDb.OleDbDataAdapter
        Dim dset1 As Data.DataSet
        Dim dtab1 As New System.Data.DataTable(m_strLayer)
        ' Looks up the "#LAY_<layer>_DATA" key in the open map's .gis file; the returned text,
        ' with any "DATA " removed, is used as the .dbf base name, so "DATA roads" leads to
        ' roads.dbf.
        Dim s1 As String = Me.callingForm.readGis(modPublic.g_ProjectPath & Me.callingForm.comboOpenMap.SelectedItem & ".gis", "#LAY_" & m_strLayer & "_DATA")

        s1 = s1.Replace("DATA ", "")
        m_strLayerDATA = s1

        ' File.Copy without overwrite throws if the target exists, so any leftover temp copy is
        ' removed first.
        If (System.IO.File.Exists(modPublic.g_TempPath & strFILENAME)) Then System.IO.File.Delete(modPublic.g_TempPath & strFILENAME)
        System.IO.File.Copy(modPublic.g_DataPath & s1 & ".dbf", modPublic.g_TempPath & strFILENAME)

        'Get Database Information Again
        Dim m_strPath As String = modPublic.g_TempPath
        strCONNECT = "Provider=MSDASQL/SQLServer ODBC;Driver={Microsoft Visual FoxPro Driver};SourceType=DBF;SourceDB=" & m_strPath & ";InternetTimeout=300000;Transact Updates=False"

        strSQL = "SELECT * FROM " & strFILENAME

        cnADO = New ADODB.Connection
        rsADO = New ADODB.Recordset
        ' Jet with dBASE IV extended properties treats the temp folder as the database and each
        ' .dbf in it as a table, which is why the SQL names the file itself.
        cnADO.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & modPublic.g_TempPath & ";Extended Properties=DBASE IV", "", "", -1)
        rsADO.Open(strSQL, cnADO, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly, -1)

        ' Copies the recordset's rows into the in-memory table, so the grids no longer depend on
        ' the file or connection.
        adp1.Fill(dtab1, rsADO)

        'set this column table as the source for the attributes 
        DG_QUERYOUT.DataSource = dtab1
        ' Both grids share one table; btnFilter_Click reads DG_QUERYOUT's DataSource back to learn
        ' a column's data type.
        DG_ALL.DataSource = dtab1

        m_lngOutCount = dtab1.Rows.Count

        'Adds the fields to the combobox
        comboField.Items.Clear()
        Dim i As Integer
        ' Field names come from the recordset, in column order.
        For i = 0 To rsADO.Fields.Count - 1
            comboField.Items.Add(rsADO.Fields(i).Name.ToString())
        Next

        rsADO.Close()
        cnADO.Close()

        ' The temp copy is deleted only after the connection is closed, because the data is
        ' already held in dtab1.
        If (System.IO.File.Exists(modPublic.g_TempPath & strFILENAME)) Then System.IO.File.Delete(modPublic.g_TempPath & strFILENAME)

        Me.Cursor = Nothing

    End Sub

    ''' <summary>
    ''' Lists the distinct values of the chosen field, queried from the original .dbf in the data
    ''' path rather than the temp copy.
    ''' </summary>
    Private Sub comboField_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles comboField.SelectedIndexChanged

        Me.Cursor = Cursors.WaitCursor

        Dim strLayer As String = m_strLayer
        Dim strField As String = comboField.SelectedItem

        Dim strDataSource As String
        Dim cnVFP As String
        Dim cnODBC As System.Data.Odbc.OdbcDataAdapter
        Dim ds As New DataSet()
        Dim strSQL As String
        Dim i, l As Integer

        cnODBC = New OdbcDataAdapter()

        Dim strPath As String = modPublic.g_DataPath

        strDataSource = Me.callingForm.readGis(modPublic.g_ProjectPath & Me.callingForm.comboOpenMap.Text & ".gis", "#LAY_" & Me.callingForm2.comboLayers.SelectedItem & "_DATA")
        strDataSource = Replace(strDataSource, "DATA ", "")

        cnVFP = "Provider=MSDASQL/SQLServer ODBC;Driver={Microsoft Visual FoxPro Driver};SourceType=DBF;SourceDB=" & strPath & ";InternetTimeout=300000;Transact Updates=False"

        ' Field and table names go straight into the SQL; field NAME on table roads gives "select
        ' DISTINCT NAME from roads.dbf".
        strSQL = "select DISTINCT " & strField & " from " & strDataSource & ".dbf"
        cnODBC = New OdbcDataAdapter(strSQL, cnVFP)

        cnODBC.Fill(ds)

        Dim intField1 As Integer = -1
        ' Finds the returned column whose caption matches the field, ignoring case; if several
        ' match, the last one wins.
        For l = 0 To ds.Tables(0).Columns.Count - 1
            If UCase(ds.Tables(0).Columns.Item(l).Caption) = UCase(strField) Then
                intField1 = l
            End If
        Next

        ' When no column matches, the binding is dropped and a single message line is shown
        ' instead of values.
        If intField1 < 0 Then
            Me.lstValues.DataSource = Nothing
            Me.lstValues.Items.Add("Field Not Found")
        Else
            ' Binding the table makes each list item a DataRowView, which btnFilter_Click relies
            ' on when it reads the selections.
            Me.lstValues.DataSource = ds.Tables(0)
            Me.lstValues.DisplayMember = ds.Tables(0).Columns.Item(intField1).ToString
        End If

        cnODBC = Nothing
        ds = Nothing

        ' Binding can leave the first row selected; clearing it keeps a value from being added to
        ' the filter unnoticed.
        lstValues.ClearSelected()

        Me.Cursor = Nothing

    End Sub

    ''' <summary>
    ''' Equals is the only operator that accepts several values at once; MultiSimple toggles each
    ''' item on click.
    ''' </summary>
    Private Sub radioEquals_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radioEquals.CheckedChanged
        lstValues.ClearSelected()
        lstValues.SelectionMode = SelectionMode.MultiSimple

    End Sub

    ''' <summary>
    ''' Contains, greater-than and less-than work on a single value, so the list is limited to one
    ''' selection.
    ''' </summary>
    Private Sub radioContains_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radioContains.CheckedChanged

        lstValues.ClearSelected()
        lstValues.SelectionMode = SelectionMode.One

    End Sub

    Private Sub radioGreater_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radioGreater.CheckedChanged

        lstValues.ClearSelected()
        lstValues.SelectionMode = SelectionMode.One
    End Sub

    Private Sub radioLess_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radioLess.CheckedChanged

        lstValues.ClearSelected()
        lstValues.SelectionMode = SelectionMode.One

    End Sub

    Private Sub btnFilter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFilter.Click

        'Check if they selected a value
        Dim m_lngSelectedCount As Long = lstValues.SelectedItems.Count
        ' A filter needs either at least one selected value or typed text.
        If m_lngSelectedCount < 1 And txtOwnString.Text = "" Then
            MsgBox("Please select values or enter your own")
            Exit Sub
        End If

        Dim sBrowse As Boolean = False
        Dim bIsString As Boolean = False
        Dim MYOPERATOR As String
        Dim MYCONJ As String
        Dim itemCount As Integer = 0

        Dim strLayer As String = m_strLayer
        Dim strField As String = comboField.SelectedItem

        ' A VB array bound is its upper index, so this holds count + 1 slots, one more than the
        ' selections can fill.
        Dim strVALUES(m_lngSelectedCount) As String

        If radioEquals.Checked Then
            MYOPERATOR = "="
        End If
        If radioGreater.Checked Then
            MYOPERATOR = ">"
        End If
        If radioLess.Checked Then
            MYOPERATOR = "<"
        End If
        If radioContains.Checked Then
            MYOPERATOR = "LIKE"
        End If
        If radioNEQ.Checked Then
            MYOPERATOR = "<>"
        End If

        Dim strSub1, strSearchField As String
        Dim j, iCol As Integer
        Dim i As Long


        ' Typed text takes precedence; when it is present, the list selections are ignored.
        If Me.txtOwnString.Text = "" Then
            For j = 0 To m_lngSelectedCount - 1
                Dim mDRV As DataRowView
                mDRV = lstValues.SelectedItems.Item(j)

                Dim intField0 As Integer = 0

                ' The distinct query returns one column, so column 0 of each row view is the
                ' field's value; blank values are skipped.
                strSearchField = mDRV(intField0)

                If strSearchField.Trim(" "c) <> "" Then
                    strVALUES(itemCount) = strSearchField
                    itemCount += 1
                End If
            Next
        Else

            ' A typed value starts out treated as a string and is switched to numeric below if it
            ' parses as a number.
            ReDim strVALUES(1)
            strVALUES(0) = txtOwnString.Text
            itemCount = 1
            bIsString = True
        End If

        If itemCount < 1 Then
            Exit Sub
        End If

        If Me.txtOwnString.Text = "" Then

            Dim myATable As New Data.DataTable
            myATable = Me.DG_QUERYOUT.DataSource ' THIS IS THE FIELD TABLE
            'THIS IS THE FOR LOOP FOR FINDING THE FIELD IN THE DATAGRID
            For iCol = 0 To myATable.Columns.Count - 1
                ' Under Option Compare Text this caption match ignores case; a list value is
                ' quoted only when its column type is String.
                If myATable.Columns(iCol).Caption.ToString = strField Then
                    If myATable.Columns(iCol).DataType.ToString = "System.String" Then
                        bIsString = True
                        Exit For
                    End If
                End If
            Next
            ' ---------------------------------------------------------------------
        End If

        'Check if it is a number
        If Me.txtOwnString.Text <> "" Then
            If IsNumeric(txtOwnString.Text) Then
                bIsString = False
            End If
        End If

        Dim m_lngCounter As Integer = 0

        Dim strCONJ As String
        If radioAND.Checked Then
            strCONJ = "AND"
        Else
            strCONJ = "OR"
        End If

        ' An empty lstQuery means these are the first clauses, so the first line gets no leading
        ' conjunction.
        If lstQuery.Items.Count < 1 Then
            sBrowse = True
        End If

        strField = "[" & strField & "]"

        ' For a string field NAME the field text becomes '[NAME]'; for a number it stays [NAME].
        If bIsString Then strField = "'" & strField & "'"

        'Escape quotes inside string values
        If bIsString Then
            ' Doubles embedded single quotes before the values are wrapped in quotes, so O'Neil
            ' becomes O''Neil.
            For iCol = 0 To itemCount - 1
                If strVALUES(iCol) IsNot Nothing Then strVALUES(iCol) = strVALUES(iCol).Replace("'", "''")
            Next
        End If

        'Mount the query string -- this is the first value
        If Not sBrowse Then
            If bIsString Then
                If MYOPERATOR = "LIKE" Then
                    strSub1 = strCONJ & " " & strField & " " & MYOPERATOR & " '%"
                Else
                    strSub1 = strCONJ & " " & strField & " " & MYOPERATOR & " '"
                End If
            Else
                strSub1 = strCONJ & " " & strField & " " & MYOPERATOR & " "
            End If
        Else
            If bIsString Then
                If MYOPERATOR = "LIKE" Then
                    strSub1 = strField & " " & MYOPERATOR & " '%"
                Else
                    strSub1 = strField & " " & MYOPERATOR & " '"
                End If
            Else
                strSub1 = strField & " " & MYOPERATOR & " "
            End If
        End If

        'Add the intial search string
        If bIsString Then
            ' Contains wraps the value in %, so ROAD becomes '%ROAD%'.
            If MYOPERATOR = "LIKE" Then
                lstQuery.Items.Add(strSub1 & strVALUES(0).Trim(" "c) & "%'")
            Else
                lstQuery.Items.Add(strSub1 & strVALUES(0).Trim(" "c) & "'")
            End If
        Else
            lstQuery.Items.Add(strSub1 & strVALUES(0).Trim(" "c))
        End If

        ' This Loop cycles through the rest of the values
        For i = 1 To itemCount - 1
            If sBrowse Then
                If bIsString Then
                    If MYOPERATOR = "LIKE" Then
                        lstQuery.Items.Add(strCONJ & " " & strSub1 & strVALUES(i).Trim(" "c) & "%'")
                    Else
                        lstQuery.Items.Add(strCONJ & " " & strSub1 & strVALUES(i).Trim(" "c) & "'")
                    End If
                Else
                    lstQuery.Items.Add(strCONJ & " " & strSub1 & strVALUES(i).Trim(" "c))
                End If
            Else
                If bIsString Then
                    If MYOPERATOR = "LIKE" Then
                        lstQuery.Items.Add(strSub1 & strVALUES(i).Trim(" "c) & "%'")
                    Else
                        lstQuery.Items.Add(strSub1 & strVALUES(i).Trim(" "c) & "'")
                    End If
                Else
                    lstQuery.Items.Add(strSub1 & strVALUES(i).Trim(" "c))
                End If
            End If
        Next

        ' Clearing the typed text lets the next click use the list selections again.
        Me.txtOwnString.Text = ""

        ' This loop concatenates the items in the filter string box
        Dim j1 As Integer
        Dim strFilter As String
        ' txtFilter is rebuilt from every lstQuery line on each click, each preceded by a space;
        ' the unset strFilter concatenates as empty.
        For j1 = 0 To lstQuery.Items.Count - 1
            strFilter = strFilter & " " & lstQuery.Items.Item(j1)
        Next

        txtFilter.Clear()
        txtFilter.Text = strFilter

    End Sub

    Private Sub frmSymbols_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        ' Runs however the dialog closes (Cancel, Save or the window button), so the editor is
        ' always enabled again.
        callingForm2.Enabled = True
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Only the text box is cleared; the lines in lstQuery remain and reappear in txtFilter on the
    ''' next filter click.
    ''' </summary>
    Private Sub btnClear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClear.Click

        txtFilter.Clear()

    End Sub

    Private Sub lstValues_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstValues.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Adds every value of the chosen field to the filter: Equals is chosen (it allows several
    ''' values), all values are selected and btnFilter_Click adds them as one group of clauses.
    ''' </summary>
    Private Sub btnAddAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddAll.Click
        radioEquals.Checked = True
        ' Set directly because the CheckedChanged handler does not run when Equals is already
        ' checked, and SetSelected under SelectionMode.One would keep only the last item.
        lstValues.SelectionMode = SelectionMode.MultiSimple
        For i As Integer = 0 To lstValues.Items.Count - 1
            lstValues.SetSelected(i, True)
        Next
        ' If text is still typed in txtOwnString, this call filters on that text and ignores the
        ' selected values.
        btnFilter_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Hands the filter in txtFilter to the editor, which adds it as a new symbol class of the
    ''' chosen layer, and closes the dialog.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click
        If Trim(txtFilter.Text) = "" Then
            MsgBox("Please build a filter first")
            Exit Sub
        End If
        ' Trimming removes the leading space left by the join in btnFilter_Click; closing then
        ' fires Closed, which re-enables the editor.
        callingForm2.AddSymbolClass(m_strLayer, Trim(txtFilter.Text))
        Me.Close()
    End Sub
End Class
