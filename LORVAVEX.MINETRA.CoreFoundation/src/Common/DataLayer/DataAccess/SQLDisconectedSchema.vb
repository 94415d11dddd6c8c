Namespace Common.DataLayer.DataAccess.SQL

    ''' <summary>
    ''' Schema statements (views, procedures, triggers) run as one batch without a result set.
    ''' </summary>
    Public Class SQLDisconectedSchema

        ''' <summary>
        ''' Runs with a command timeout of 30 seconds.
        ''' </summary>
        Public Shared Function ExecuteNonQuery(ByVal Sql As String, ByVal ConnString As String) As Integer
            Return ExecuteNonQuery(Sql, ConnString, 30)
        End Function

        Public Shared Function ExecuteNonQuery(ByVal Sql As String, ByVal ConnString As String, ByVal TimeoutSeconds As Integer) As Integer
            ' CLS_Db.Connection swaps an empty ConnString for the system database's connection
            ' string. Using closes the connection on return or on error.
            Using cn As New System.Data.SqlClient.SqlConnection(CLS_Db.Connection(ConnString)),
                  cmd As New System.Data.SqlClient.SqlCommand(Sql, cn) With {.CommandTimeout = TimeoutSeconds}
                cn.Open()
                ' Returns the count that ExecuteNonQuery reports for the batch.
                Return cmd.ExecuteNonQuery()
            End Using
        End Function

    End Class

End Namespace
