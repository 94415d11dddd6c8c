Imports System.Data.SqlClient

Namespace DataAccess

    ''' <summary>
    ''' Runs SQL on SQL Server through System.Data.SqlClient. The SQL goes first, then the
    ''' connection string; each call opens and closes its own connection. The overloads that take a
    ''' connection and a transaction use them when given; a connection of Nothing means a new one on
    ''' GLOBAL.CONFIG.SystemConnectionString. Errors reach the caller as SqlException.
    ''' </summary>
    Public Class SqlHelper

#Region "ExecuteDatatable"
        ''' <summary>
        ''' Returns the first result set of the batch (an empty table when it has no rows).
        ''' </summary>
        Public Shared Function ExecuteDatatable(ByVal sql As String, ByVal connectionString As String) As DataTable
            Return Run(sql, connectionString, -1, AddressOf Fill)
        End Function

        Public Shared Function ExecuteDatatable(ByVal sql As String, ByVal connectionString As String, ByVal timeoutSeconds As Integer) As DataTable
            Return Run(sql, connectionString, timeoutSeconds, AddressOf Fill)
        End Function

        Public Shared Function ExecuteDatatable(ByVal sql As String, ByVal connection As SqlConnection, ByVal transaction As SqlTransaction) As DataTable
            Return Run(sql, connection, transaction, AddressOf Fill)
        End Function
#End Region

#Region "ExecuteScalar / ExecuteNonQuery"
        ''' <summary>
        ''' First column of the first row: DBNull when it is NULL, Nothing when there is no row.
        ''' </summary>
        Public Shared Function ExecuteScalar(ByVal sql As String, ByVal connectionString As String) As Object
            Return Run(sql, connectionString, -1, Function(cmd) cmd.ExecuteScalar())
        End Function

        Public Shared Function ExecuteScalar(ByVal sql As String, ByVal connectionString As String, ByVal timeoutSeconds As Integer) As Object
            Return Run(sql, connectionString, timeoutSeconds, Function(cmd) cmd.ExecuteScalar())
        End Function

        ''' <summary>
        ''' Returns the rows affected.
        ''' </summary>
        Public Shared Function ExecuteNonQuery(ByVal sql As String, ByVal connectionString As String) As Integer
            Return Run(sql, connectionString, -1, Function(cmd) cmd.ExecuteNonQuery())
        End Function

        Public Shared Function ExecuteNonQuery(ByVal sql As String, ByVal connection As SqlConnection, ByVal transaction As SqlTransaction) As Integer
            Return Run(sql, connection, transaction, Function(cmd) cmd.ExecuteNonQuery())
        End Function
#End Region

#Region "Stored procedures"
        ''' <summary>
        ''' Runs the stored procedure with each entry of parameters (key "@Name") as a parameter;
        ''' Nothing goes as NULL. timeoutSeconds 0 waits without limit. Returns the rows affected.
        ''' </summary>
        Public Shared Function ExecuteStoredProcedure(ByVal procedureName As String, ByVal parameters As Hashtable, ByVal connectionString As String, ByVal timeoutSeconds As Integer) As Integer
            Return Run(procedureName, connectionString, timeoutSeconds,
                       Function(cmd)
                           cmd.CommandType = CommandType.StoredProcedure
                           If parameters IsNot Nothing Then
                               For Each entry As DictionaryEntry In parameters
                                   cmd.Parameters.AddWithValue(CStr(entry.Key), If(entry.Value, DBNull.Value))
                               Next
                           End If
                           Return cmd.ExecuteNonQuery()
                       End Function)
        End Function

        ''' <summary>
        ''' True when the system database (GLOBAL.CONFIG.SystemConnectionString) holds a stored
        ''' procedure of that name.
        ''' </summary>
        Public Shared Function StoreProcedureExists(ByVal procedureName As String) As Boolean
            Return Run("SELECT COUNT(*) FROM sys.objects WHERE type = 'P' AND name = @name",
                       [GLOBAL].CONFIG.SystemConnectionString, -1,
                       Function(cmd)
                           cmd.Parameters.AddWithValue("@name", procedureName)
                           Return CInt(cmd.ExecuteScalar()) > 0
                       End Function)
        End Function
#End Region

#Region "Private"
        Private Shared Function Fill(ByVal cmd As SqlCommand) As DataTable
            Dim table As New DataTable
            Using adapter As New SqlDataAdapter(cmd)
                adapter.Fill(table)
            End Using
            Return table
        End Function

        Private Shared Function Run(Of T)(ByVal sql As String, ByVal connectionString As String, ByVal timeoutSeconds As Integer, ByVal work As Func(Of SqlCommand, T)) As T
            Using connection As New SqlConnection(connectionString), cmd As New SqlCommand(sql, connection)
                If timeoutSeconds >= 0 Then cmd.CommandTimeout = timeoutSeconds
                connection.Open()
                Return work(cmd)
            End Using
        End Function

        Private Shared Function Run(Of T)(ByVal sql As String, ByVal connection As SqlConnection, ByVal transaction As SqlTransaction, ByVal work As Func(Of SqlCommand, T)) As T
            If connection Is Nothing Then Return Run(sql, [GLOBAL].CONFIG.SystemConnectionString, -1, work)
            If connection.State <> ConnectionState.Open Then connection.Open()
            Using cmd As New SqlCommand(sql, connection, transaction)
                Return work(cmd)
            End Using
        End Function
#End Region

    End Class

End Namespace
