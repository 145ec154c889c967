Option Compare Text
Option Strict Off
Option Explicit On
''' <summary>
''' Finds feature IDs (1-based record numbers) by location in a shapefile or by value in a layer's
''' table, whose rows are in record order.
''' </summary>
Module modSelectionQueries

    ''' <summary>
    ''' IDs of the features whose record box meets the rectangle (points: lie in it).
    ''' </summary>
    Public Function GetIDsInEnvelope(ByVal shpPath As String, ByVal xMin As Double, ByVal xMax As Double, ByVal yMin As Double, ByVal yMax As Double) As Integer()
        Dim colRecords As ArrayList = ReadShapeRecords(shpPath)
        Dim colIDs As New ArrayList
        Dim i As Integer
        For i = 0 To colRecords.Count - 1
            Dim bytRecord() As Byte = colRecords(i)
            Dim isPoint As Boolean = (BitConverter.ToInt32(bytRecord, 0) Mod 10 = 1)
            If bytRecord.Length >= 36 Or (isPoint And bytRecord.Length >= 20) Then
                If BitConverter.ToDouble(bytRecord, 4) <= xMax And BitConverter.ToDouble(bytRecord, IIf(isPoint, 4, 20)) >= xMin _
                   And BitConverter.ToDouble(bytRecord, 12) <= yMax And BitConverter.ToDouble(bytRecord, IIf(isPoint, 12, 28)) >= yMin Then
                    colIDs.Add(i + 1)
                End If
            End If
        Next
        Return colIDs.ToArray(GetType(Integer))
    End Function

    ''' <summary>
    ''' Indexes of the rows whose column strColumn, trimmed, equals strValue, or contains it when
    ''' isPartial (Option Compare Text: case is ignored).
    ''' </summary>
    Public Function FindRowsByValue(ByVal tbl As DataTable, ByVal strColumn As String, ByVal strValue As String, ByVal isPartial As Boolean) As Integer()
        Dim colRows As New ArrayList
        Dim i As Integer
        If Not tbl.Columns.Contains(strColumn) Then Return New Integer() {}
        For i = 0 To tbl.Rows.Count - 1
            Dim strCell As String = Trim(CStr(IIf(IsDBNull(tbl.Rows(i)(strColumn)), "", tbl.Rows(i)(strColumn))))
            If strCell = strValue Or (isPartial AndAlso strValue <> "" AndAlso InStr(strCell, strValue) > 0) Then colRows.Add(i)
        Next
        Return colRows.ToArray(GetType(Integer))
    End Function

    ''' <summary>
    ''' For each row, the index in tblAll of the row holding the same values (the row's own index
    ''' when it belongs to tblAll), or -1.
    ''' </summary>
    Public Function FindRowIndexes(ByVal tblAll As DataTable, ByVal rows() As DataRow) As Integer()
        Dim htIndex As New Hashtable
        Dim intIndexes(rows.Length - 1) As Integer
        Dim i As Integer
        For i = tblAll.Rows.Count - 1 To 0 Step -1
            htIndex(RowKey(tblAll.Rows(i))) = i
        Next
        For i = 0 To rows.Length - 1
            If rows(i).Table Is tblAll Then
                intIndexes(i) = tblAll.Rows.IndexOf(rows(i))
            ElseIf htIndex.ContainsKey(RowKey(rows(i))) Then
                intIndexes(i) = htIndex(RowKey(rows(i)))
            Else
                intIndexes(i) = -1
            End If
        Next
        Return intIndexes
    End Function

    Private Function RowKey(ByVal row As DataRow) As String
        Dim strKey As String = ""
        Dim objValue As Object
        For Each objValue In row.ItemArray
            strKey = strKey & Convert.ToString(objValue) & Chr(1)
        Next
        Return strKey
    End Function

End Module
