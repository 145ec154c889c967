' Stands in for System.Data.OleDb.OleDbDataAdapter, whose members all throw NotImplementedException under
' Mono. Compiled into GarvoTo as source, so this class wins over the framework's one of the same name
' (the other OleDb classes still come from System.Data). Fill copies an ADODB.Recordset (stubs/ADODB).
Namespace Global.System.Data.OleDb

    Public Class OleDbDataAdapter
        Inherits Global.System.ComponentModel.Component

        ' Adds the recordset's rows, from the current one to the end, to dataTable; columns missing from
        ' it are added, named and typed after the recordset's fields. The recordset stays open at EOF.
        Public Function Fill(ByVal dataTable As DataTable, ByVal ADODBRecordSet As Object) As Integer
            Dim rs As ADODB.Recordset = CType(ADODBRecordSet, ADODB.Recordset)
            Dim count As Integer
            For i As Integer = 0 To rs.Fields.Count - 1
                If Not dataTable.Columns.Contains(rs.Fields(i).Name) Then dataTable.Columns.Add(rs.Fields(i).Name, ColumnType(rs.Fields(i).Type))
            Next
            While Not rs.EOF
                Dim row As DataRow = dataTable.NewRow()
                For i As Integer = 0 To rs.Fields.Count - 1
                    row(rs.Fields(i).Name) = rs.Fields(i).Value
                Next
                dataTable.Rows.Add(row)
                rs.MoveNext()
                count += 1
            End While
            Return count
        End Function

        Private Shared Function ColumnType(ByVal type As ADODB.DataTypeEnum) As Type
            Select Case type
                Case ADODB.DataTypeEnum.adInteger : Return GetType(Integer)
                Case ADODB.DataTypeEnum.adDouble : Return GetType(Double)
                Case ADODB.DataTypeEnum.adDate : Return GetType(DateTime)
                Case ADODB.DataTypeEnum.adBoolean : Return GetType(Boolean)
                Case Else : Return GetType(String)
            End Select
        End Function
    End Class

End Namespace
