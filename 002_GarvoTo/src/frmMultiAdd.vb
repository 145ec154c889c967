' Exports the rows of a layer query to a comma-separated or tab-delimited text file, and raises a
' global flag while the form is open. The Load and Closed handlers set and clear
' g_isMultiAddViewer, so other code can tell the viewer is open. On export, Button1_Click opens
' the folder in h_path.Text as dBASE IV tables and runs the SQL in h_query.Text. It fills a
' DataTable for the column captions and writes a header line plus all rows taken from the
' recordset. readGis2 scans a project .gis file line by line through DeCrypt and returns the line
' that follows a matching key line.
Option Compare Text
Option Strict Off
Option Explicit On
''' <summary>
''' Text comparison makes the key match in readGis2 case-insensitive, so "#lay_roads_data" matches
''' "#LAY_ROADS_DATA".
''' </summary>
Public Class frmMultiAdd
	Inherits System.Windows.Forms.Form
	
   
    Private Sub frmAttributes_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'sets the form with atribute table open here
        'you must make the form visible from the command menu
        'not here to allow the layer to be opened before the table

        g_isMultiAddViewer = True

    End Sub

    Private Sub frmAttributes_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed

        ' Paired with the Load handler so the flag is True only while this form is open.
        g_isMultiAddViewer = False

    End Sub

    ''' <summary>
    ''' Returns Nothing when the file is missing or the key is never found, so callers get an empty
    ''' value rather than an error.
    ''' </summary>
    Private Function readGis2(ByVal strGISfile As String, ByVal strKey As String) As String
        Dim strin As String
        Dim fs As System.IO.FileStream
        Dim tss As System.IO.StreamReader
        If Not System.IO.File.Exists(strGISfile) Then
            MsgBox(strGISfile & " not found")
            Exit Function
        End If
        fs = System.IO.File.OpenRead(strGISfile)
        tss = New System.IO.StreamReader(fs)
        'loop safe (leaf found)
        Dim sline As String

        Dim counter As Long
        ' sline starts as Nothing, which compares as an empty string, so the loop always runs at
        ' least once; it ends at the "#END_MAIN" line, at a key match, or at the line limit.
        While sline <> "#END_MAIN"

            strin = tss.ReadLine

            sline = DeCrypt(strin, "skywalker")

            Select Case sline
                Case strKey
                    ' The value sits on the line directly after its key, so one more line is read
                    ' and passed through DeCrypt before returning.
                    strin = tss.ReadLine
                    sline = DeCrypt(strin, "skywalker")
                    readGis2 = sline
                    Exit While
            End Select
            counter = counter + 1
            ' Caps the scan at 500000 lines so a file without "#END_MAIN" or the key cannot keep
            ' the loop running forever.
            If counter > 500000 Then
                MsgBox("500000 line limit reached")
                Exit While
            End If
        End While
        tss.Close()
    End Function

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        'save the map layer to a table
        Dim conn As ADODB.Connection
        Dim rs As ADODB.Recordset
        Dim temp As String
        Dim sql As String
        Dim CString As String
        Dim TheFile As String
        Dim layername As String
        Dim adapter As System.Data.OleDb.OleDbDataAdapter
        Dim dt As DataTable
        Dim stream As System.IO.FileStream
        Dim datapath As String

        ' An empty grid means no layer has been loaded into the viewer, so there is nothing to
        ' query.
        If DG_ATTRIBUTES.DataSource Is Nothing Then
            MsgBox("No records to export")
            Exit Sub
        End If

        SaveFileDialog1.Title = "Export Records To Table"
        SaveFileDialog1.Filter = "Comma Seperated Values (*.csv)|*.csv|Tab Delimited (*.txt)|*.txt"
        SaveFileDialog1.FileName = "table_export"

        If Me.SaveFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then

            rs = New ADODB.Recordset
            TheFile = Me.SaveFileDialog1.FileName
            layername = CStr(h_layer.Text)
            adapter = New System.Data.OleDb.OleDbDataAdapter()
            'added 8-27-2005 to prevent error "Recordset not in Edit or Add mode."
            conn = New ADODB.Connection()
            dt = New DataTable(layername)

            datapath = g_DataPath
            sql = readGis2(g_ProjectPath & h_map.Text & ".gis", "#LAY_" & layername & "_DATA")
            sql = Replace(sql, "DATA ", "")
            CString = "Provider=MSDASQL/SQLServer ODBC;Driver={Microsoft Visual FoxPro Driver};SourceType=DBF;SourceDB=" & datapath & ";InternetTimeout=300000;Transact Updates=False"
            ' The query text comes from the hidden h_query control and replaces the value built
            ' above, so that value does not reach rs.Open.
            sql = h_query.Text

            Try
                ' Jet treats the folder in h_path.Text as a database whose .dbf files are its
                ' tables.
                conn.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & h_path.Text & ";Extended Properties=DBASE IV")

                rs.Open(sql, conn, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
                ' The DataTable receives the recordset's schema, and its column captions supply
                ' the header line.
                adapter.Fill(dt, rs)

                ' FilterIndex is 1-based and follows the Filter string order, so 1 is CSV and 2 is
                ' tab-delimited.
                Select Case SaveFileDialog1.FilterIndex

                    Case 1 'csv

                        ' File.OpenWrite does not truncate an existing file, so the old file is
                        ' deleted first; otherwise leftover bytes from a longer file would remain
                        ' after the new text.
                        If System.IO.File.Exists(TheFile) Then
                            System.IO.File.Delete(TheFile)
                            stream = System.IO.File.OpenWrite(TheFile)
                            Dim savefile As New System.IO.StreamWriter(stream)
                            For iColumns As Int32 = 0 To dt.Columns.Count - 1
                                ' Each caption is followed by a comma, so columns ID and NAME give
                                ' the header "ID,NAME," with a trailing delimiter.
                                temp = temp & dt.Columns(iColumns).Caption.ToString & ","
                            Next
                            savefile.Write(temp)
                            savefile.WriteLine()

                            rs.MoveFirst()
                            ' Count -1 asks for all remaining rows, with commas between fields and
                            ' vbCr between rows; rows (1,A) and (2,B) give "1,A" and "2,B"
                            ' separated by a carriage return.
                            temp = rs.GetString(ADODB.StringFormatEnum.adClipString, -1, ",", vbCr, Nothing)
                            savefile.Write(temp)
                            savefile.WriteLine()

                            savefile.Close()
                        Else
                            stream = System.IO.File.OpenWrite(TheFile)
                            Dim savefile As New System.IO.StreamWriter(stream)
                            For iColumns As Int32 = 0 To dt.Columns.Count - 1
                                temp = temp & dt.Columns(iColumns).Caption.ToString & ","
                            Next
                            savefile.Write(temp)
                            savefile.WriteLine()

                            rs.MoveFirst()
                            temp = rs.GetString(ADODB.StringFormatEnum.adClipString, -1, ",", vbCr, Nothing)
                            savefile.Write(temp)
                            savefile.WriteLine()

                            savefile.Close()
                        End If

                    Case 2 'txt
                        If System.IO.File.Exists(TheFile) Then
                            System.IO.File.Delete(TheFile)
                            stream = System.IO.File.OpenWrite(TheFile)
                            Dim savefile As New System.IO.StreamWriter(stream)
                            For iColumns As Int32 = 0 To dt.Columns.Count - 1
                                ' Chr(9) is the tab character, so this branch differs from the CSV
                                ' branch only in the delimiter.
                                temp = temp & dt.Columns(iColumns).Caption.ToString & Microsoft.VisualBasic.Chr(9)
                            Next
                            savefile.Write(temp)
                            savefile.WriteLine()

                            rs.MoveFirst()
                            temp = rs.GetString(ADODB.StringFormatEnum.adClipString, -1, Microsoft.VisualBasic.Chr(9), vbCr, Nothing)
                            savefile.Write(temp)
                            savefile.WriteLine()

                            savefile.Close()
                        Else
                            stream = System.IO.File.OpenWrite(TheFile)
                            Dim savefile As New System.IO.StreamWriter(stream)
                            For iColumns As Int32 = 0 To dt.Columns.Count - 1
                                temp = temp & dt.Columns(iColumns).Caption.ToString & Microsoft.VisualBasic.Chr(9)
                            Next
                            savefile.Write(temp)
                            savefile.WriteLine()

                            rs.MoveFirst()
                            temp = rs.GetString(ADODB.StringFormatEnum.adClipString, -1, Microsoft.VisualBasic.Chr(9), vbCr, Nothing)
                            savefile.Write(temp)
                            savefile.WriteLine()

                            savefile.Close()
                        End If

                End Select

            Finally
                ' stream is still Nothing if the failure came before any file was opened;
                ' otherwise this closes the file even when writing threw.
                If Not stream Is Nothing Then stream.Close()
                ' The state checks keep Close from being called on objects that never opened or
                ' are already closed.
                If rs.State <> ADODB.ObjectStateEnum.adStateClosed Then rs.Close()
                If conn.State <> ADODB.ObjectStateEnum.adStateClosed Then conn.Close()
            End Try

        Else
            Exit Sub

        End If

    End Sub

End Class
