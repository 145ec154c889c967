Imports ADODB

Module modExport

    ''' <summary>
    ''' Joins the names from the 1-based collection with the delimiter, with none after the last,
    ''' optionally dropping one leading asterisk from each. An empty collection returns Nothing,
    ''' because the string is never assigned.
    ''' </summary>
    Public Function BuildTextHeader(ByVal colFieldNames As Collection, ByVal strDelimiter As String, ByVal isRemoveStar As Boolean) As String
        Dim i As Integer
        Dim strFieldName As String
        Dim strTextHeader As String

        For i = 1 To colFieldNames.Count
            strFieldName = CStr(colFieldNames.Item(i))
            If i < colFieldNames.Count Then
                If isRemoveStar = True Then
                    If strFieldName.StartsWith("*") = True Then
                        strFieldName = strFieldName.Remove(0, 1)
                    End If
                End If
                strTextHeader = strTextHeader & strFieldName & strDelimiter
            Else
                If isRemoveStar = True Then
                    If strFieldName.StartsWith("*") = True Then
                        strFieldName = strFieldName.Remove(0, 1)
                    End If
                End If
                strTextHeader = strTextHeader & strFieldName
            End If
        Next i
        Return strTextHeader
    End Function

    ''' <summary>
    ''' Creates or overwrites strFile, then writes the header, a line break and the recordset's
    ''' rows. On error, the writer and stream are closed before the exception is rethrown.
    ''' </summary>
    Public Function FillTextTableFromRecordSet(ByVal strHeader As String, ByVal rsJoinedRows As Recordset, ByVal strFile As String, ByVal strDelimiter As String, ByVal strNullExp As String) As Integer
        Dim fs As System.IO.FileStream = System.IO.File.Create(strFile)
        Dim st As String
        Dim sb As New System.IO.StreamWriter(fs)
        sb.Write(strHeader)
        sb.WriteLine()

        st = ""
        If Not rsJoinedRows Is Nothing Then
            Try
                ' An empty recordset has both BOF and EOF set, so MoveFirst is skipped and the
                ' file holds only the header.
                If Not (rsJoinedRows.BOF And rsJoinedRows.EOF) Then rsJoinedRows.MoveFirst()
                While Not rsJoinedRows.EOF
                    ' GetString returns up to 1000 rows, with fields split by the delimiter, rows
                    ' ended by CR LF and nulls written as strNullExp. It moves the cursor past
                    ' those rows, which ends the loop at EOF.
                    sb.Write(rsJoinedRows.GetString(StringFormatEnum.adClipString, 1000, strDelimiter, vbCrLf, strNullExp))
                End While
            Catch ex As Exception
                sb.Close()
                fs.Close()
                Throw
            End Try
        End If
        sb.Close()
        fs.Close()
        fs = Nothing
    End Function
End Module
