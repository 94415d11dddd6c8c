Imports System.Data.SqlClient

Namespace DataAccess

    ''' <summary>
    ''' One connection with one open transaction: commands run inside it until CommitTransaction or
    ''' RollBackTransaction. RollBackTransaction after the end of the transaction does nothing, and
    ''' Dispose may be called more than once; a transaction neither committed nor rolled back is
    ''' rolled back by Dispose.
    ''' </summary>
    Public Class CLS_SqlCommandWithTransaction
        Implements IDisposable

        Private _connection As SqlConnection
        Private _transaction As SqlTransaction

        Public Sub New(ByVal connectionString As String)
            _connection = New SqlConnection(connectionString)
            _connection.Open()
            _transaction = _connection.BeginTransaction()
        End Sub

        Public Function ExecuteNonQuery(ByVal sql As String) As Integer
            Using cmd As New SqlCommand(sql, _connection, _transaction)
                Return cmd.ExecuteNonQuery()
            End Using
        End Function

        Public Sub CommitTransaction()
            _transaction.Commit()
            _transaction = Nothing
        End Sub

        Public Sub RollBackTransaction()
            If _transaction Is Nothing Then Exit Sub
            _transaction.Rollback()
            _transaction = Nothing
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            If _connection Is Nothing Then Exit Sub
            If _transaction IsNot Nothing Then RollBackTransaction()
            _connection.Dispose()
            _connection = Nothing
        End Sub

    End Class

End Namespace
