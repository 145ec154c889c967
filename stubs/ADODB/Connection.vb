' Stands in for ADODB.Connection (ADO 2.x) on the Jet 4.0 OLE DB provider: Open keeps the connection
' string, whose Data Source is a folder of tables (see TableQuery); Recordset.Open runs SQL on it.
Public Class Connection
    Private m_connectionString As String

    Public ReadOnly Property ConnectionString() As String
        Get
            Return m_connectionString
        End Get
    End Property

    Public Sub Open(Optional ByVal ConnectionString As String = "", Optional ByVal UserID As String = "", Optional ByVal Password As String = "", Optional ByVal Options As Integer = ConnectOptionEnum.adConnectUnspecified)
        If m_connectionString IsNot Nothing Then Throw New InvalidOperationException("Operation is not allowed when the object is open.")
        Dim dir = TableQuery.Folder(ConnectionString)
        If Not System.IO.Directory.Exists(dir) Then Throw New System.IO.DirectoryNotFoundException("'" & dir & "' is not a valid path.")
        m_connectionString = ConnectionString
    End Sub

    Public ReadOnly Property State() As Integer
        Get
            Return If(m_connectionString Is Nothing, ObjectStateEnum.adStateClosed, ObjectStateEnum.adStateOpen)
        End Get
    End Property

    Public Sub Close()
        If m_connectionString Is Nothing Then Throw New InvalidOperationException("Operation is not allowed when the object is closed.")
        m_connectionString = Nothing
    End Sub
End Class

' The coclass name some callers create (New ADODB.ConnectionClass()).
Public Class ConnectionClass
    Inherits Connection
End Class

Public Enum ConnectOptionEnum
    adConnectUnspecified = -1
End Enum

Public Enum ObjectStateEnum
    adStateClosed = 0
    adStateOpen = 1
End Enum
