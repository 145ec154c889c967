' Stands in for ADODB.Recordset (ADO 2.x): Open runs the query at once and keeps the rows in memory, so
' the cursor can go back to the first row (MoveFirst) even after it was read to the end.
Public Class Recordset
    Private m_rows As DataTable
    Private m_position As Integer
    Private ReadOnly m_fields As New Fields(Me)

    ''' <summary>
    ''' Here ActiveConnection must be an open Connection object, whereas ADO also takes a connection
    ''' string there. CursorType, LockType and Options are ignored, and Source always goes to
    ''' TableQuery.Run as SQL text.
    ''' </summary>
    Public Sub Open(ByVal Source As Object, ByVal ActiveConnection As Object, Optional ByVal CursorType As CursorTypeEnum = CursorTypeEnum.adOpenForwardOnly, Optional ByVal LockType As LockTypeEnum = LockTypeEnum.adLockReadOnly, Optional ByVal Options As Integer = -1)
        If m_rows IsNot Nothing Then Throw New InvalidOperationException("Operation is not allowed when the object is open.")
        Dim cn = TryCast(ActiveConnection, Connection)
        If cn Is Nothing OrElse cn.ConnectionString Is Nothing Then Throw New InvalidOperationException("Operation is not allowed when the object is closed.")
        m_rows = TableQuery.Run(cn.ConnectionString, CStr(Source))
        m_position = 0
    End Sub

    Public Sub Close()
        Rows()
        m_rows = Nothing
    End Sub

    Public ReadOnly Property State() As Integer
        Get
            Return If(m_rows Is Nothing, ObjectStateEnum.adStateClosed, ObjectStateEnum.adStateOpen)
        End Get
    End Property

    Public ReadOnly Property EOF() As Boolean
        Get
            Return m_position >= Rows().Rows.Count
        End Get
    End Property

    Public ReadOnly Property BOF() As Boolean
        Get
            Return m_position < 0 OrElse Rows().Rows.Count = 0
        End Get
    End Property

    Public Sub MoveFirst()
        Rows()
        m_position = 0
    End Sub

    Public Sub MoveNext()
        If EOF Then Throw New InvalidOperationException("Either BOF or EOF is True, or the current record has been deleted.")
        m_position += 1
    End Sub

    Public ReadOnly Property Fields() As Fields
        Get
            Return m_fields
        End Get
    End Property

    ' The next NumRows rows (all when -1) from the current one as text: fields joined by
    ' ColumnDelimeter, each row ended by RowDelimeter, Null written as NullExpr. Moves past them.
    Public Function GetString(Optional ByVal StringFormat As StringFormatEnum = StringFormatEnum.adClipString, Optional ByVal NumRows As Integer = -1, Optional ByVal ColumnDelimeter As String = vbTab, Optional ByVal RowDelimeter As String = vbCr, Optional ByVal NullExpr As String = "") As String
        Dim sb As New System.Text.StringBuilder
        Dim count = 0
        While Not EOF AndAlso (NumRows < 0 OrElse count < NumRows)
            For i = 0 To m_rows.Columns.Count - 1
                If i > 0 Then sb.Append(ColumnDelimeter)
                Dim v = m_rows.Rows(m_position)(i)
                sb.Append(If(IsDBNull(v), NullExpr, Convert.ToString(v)))
            Next
            sb.Append(RowDelimeter)
            m_position += 1
            count += 1
        End While
        Return sb.ToString()
    End Function

    Friend Function Rows() As DataTable
        If m_rows Is Nothing Then Throw New InvalidOperationException("Operation is not allowed when the object is closed.")
        Return m_rows
    End Function

    Friend Function Current() As DataRow
        If EOF OrElse BOF Then Throw New InvalidOperationException("Either BOF or EOF is True, or the current record has been deleted.")
        Return m_rows.Rows(m_position)
    End Function
End Class

' The coclass name some callers create (New ADODB.RecordsetClass()).
Public Class RecordsetClass
    Inherits Recordset
End Class

Public Class Fields
    Private ReadOnly m_owner As Recordset

    Friend Sub New(ByVal owner As Recordset)
        m_owner = owner
    End Sub

    Public ReadOnly Property Count() As Integer
        Get
            Return m_owner.Rows().Columns.Count
        End Get
    End Property

    ' A field by position (from 0) or by name (without regard to case).
    Default Public ReadOnly Property Item(ByVal Index As Object) As Field
        Get
            Dim columns = m_owner.Rows().Columns
            Dim column = If(TypeOf Index Is String, columns(CStr(Index)), columns(CInt(Index)))
            If column Is Nothing Then Throw New IndexOutOfRangeException("Item cannot be found in the collection corresponding to the requested name or ordinal.")
            Return New Field(m_owner, column)
        End Get
    End Property
End Class

Public Class Field
    Private ReadOnly m_owner As Recordset
    Private ReadOnly m_column As DataColumn

    Friend Sub New(ByVal owner As Recordset, ByVal column As DataColumn)
        m_owner = owner
        m_column = column
    End Sub

    Public ReadOnly Property Name() As String
        Get
            Return m_column.ColumnName
        End Get
    End Property

    ' The value in the current row; a missing value is DBNull.Value.
    Public ReadOnly Property Value() As Object
        Get
            ' This property is read-only here, whereas ADO's Field.Value can also be assigned to
            ' change the current record.
            Return m_owner.Current()(m_column)
        End Get
    End Property

    Public ReadOnly Property Type() As DataTypeEnum
        Get
            ' Column types other than these four give adVarWChar here, whereas ADO reports their
            ' own codes, such as adSmallInt for a 16-bit column.
            Select Case System.Type.GetTypeCode(m_column.DataType)
                Case TypeCode.Int32 : Return DataTypeEnum.adInteger
                Case TypeCode.Double : Return DataTypeEnum.adDouble
                Case TypeCode.DateTime : Return DataTypeEnum.adDate
                Case TypeCode.Boolean : Return DataTypeEnum.adBoolean
                Case Else : Return DataTypeEnum.adVarWChar
            End Select
        End Get
    End Property
End Class

Public Enum CursorTypeEnum
    adOpenForwardOnly = 0
End Enum

Public Enum LockTypeEnum
    adLockReadOnly = 1
End Enum

Public Enum StringFormatEnum
    adClipString = 2
End Enum

Public Enum DataTypeEnum
    adInteger = 3
    adDouble = 5
    adDate = 7
    adBoolean = 11
    adVarWChar = 202
End Enum
