' Stands in for the System.Data.Odbc classes GarvoTo uses with its Visual FoxPro and dBase ODBC driver
' strings; Linux has neither driver. Compiled into GarvoTo as source, so these classes win over the
' framework's ones of the same names. SourceDB= or DBQ= names the folder whose .dbf files are the
' tables; the SQL runs on the engine of stubs/ADODB (TableQuery), ? marks bound to the parameters' values.
Imports System.Collections.Generic

Namespace Global.System.Data.Odbc

    Public Class OdbcConnection
        Inherits Global.System.ComponentModel.Component

        Public Property ConnectionString As String

        Public Sub New(Optional ByVal connectionString As String = "")
            Me.ConnectionString = connectionString
        End Sub

        Public Sub Open()
            Dim dir As String = ADODB.TableQuery.Folder(ConnectionString)
            If Not IO.Directory.Exists(dir) Then Throw New IO.DirectoryNotFoundException("'" & dir & "' is not a valid path.")
        End Sub

        Public Sub Close()
        End Sub
    End Class

    Public Class OdbcParameter
        Public Property ParameterName As String
        Public Property Value As Object

        Public Sub New(ByVal name As String, ByVal value As Object)
            ParameterName = name
            Me.Value = value
        End Sub
    End Class

    Public Class OdbcCommand
        Inherits Global.System.ComponentModel.Component

        Public Property CommandText As String
        Public Property Connection As OdbcConnection
        Public ReadOnly Property Parameters As New List(Of OdbcParameter)

        Public Sub New(Optional ByVal cmdText As String = "")
            CommandText = cmdText
        End Sub

        Public Function ExecuteReader() As OdbcDataReader
            Return New OdbcDataReader(Run())
        End Function

        Friend Function Run() As DataTable
            Return ADODB.TableQuery.Run(Connection.ConnectionString, CommandText, Parameters.ConvertAll(Function(p) p.Value))
        End Function
    End Class

    ' The result of ExecuteReader; GarvoTo reads only its column names.
    Public Class OdbcDataReader
        Private ReadOnly m_table As DataTable

        Friend Sub New(ByVal table As DataTable)
            m_table = table
        End Sub

        Public ReadOnly Property FieldCount As Integer
            Get
                Return m_table.Columns.Count
            End Get
        End Property

        Public Function GetName(ByVal ordinal As Integer) As String
            Return m_table.Columns(ordinal).ColumnName
        End Function

        Public Sub Close()
        End Sub
    End Class

    Public Class OdbcDataAdapter
        Inherits Global.System.ComponentModel.Component

        Public Property SelectCommand As OdbcCommand

        Public Sub New()
        End Sub

        Public Sub New(ByVal selectCommandText As String, ByVal selectConnectionString As String)
            SelectCommand = New OdbcCommand(selectCommandText) With {.Connection = New OdbcConnection(selectConnectionString)}
        End Sub

        ' Adds the query's result to dataSet as the table "Table", as DbDataAdapter.Fill does.
        Public Function Fill(ByVal dataSet As DataSet) As Integer
            Dim result As DataTable = SelectCommand.Run()
            result.TableName = "Table"
            dataSet.Tables.Add(result)
            Return result.Rows.Count
        End Function
    End Class

End Namespace
