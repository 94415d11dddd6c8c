Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer

Namespace Common.BusinessLayer

    ''' <summary>
    ''' Questions about the SQL Server the program works with.
    ''' </summary>
    Public Class CLS_SQL

        ''' <summary>
        ''' True when the database of the connection holds a table of that name.
        ''' </summary>
        Public Shared Function TableExists(ByVal Table As String, ByVal ConnString As String) As Boolean
            Return CInt(CLS_Db.Scalar(ConnString, "SELECT COUNT(*) FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_NAME = @t", "@t", Table)) > 0
        End Function

        ''' <summary>
        ''' True when the database server (its host, as in "host,port" or "host\instance") is this machine.
        ''' </summary>
        Public Shared Function MachineIsDatabaseServer(ByVal Server As String, ByVal User As String, ByVal Password As String, ByVal Database As String) As Boolean
            Dim host As String = If(Server, "").Split(","c, "\"c)(0).Trim()
            If host = "" OrElse host = "." OrElse host.Equals("(local)", StringComparison.OrdinalIgnoreCase) OrElse host.Equals("localhost", StringComparison.OrdinalIgnoreCase) OrElse
               host.Equals(Environment.MachineName, StringComparison.OrdinalIgnoreCase) Then Return True
            Try
                Dim local As New HashSet(Of String)(Net.Dns.GetHostAddresses(Net.Dns.GetHostName()).Select(Function(a) a.ToString()))
                Return Net.Dns.GetHostAddresses(host).Any(Function(a) Net.IPAddress.IsLoopback(a) OrElse local.Contains(a.ToString()))
            Catch ex As Exception
                Return False
            End Try
        End Function

    End Class

End Namespace
