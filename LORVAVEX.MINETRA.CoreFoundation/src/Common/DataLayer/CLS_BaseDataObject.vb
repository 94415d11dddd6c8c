Imports System.Data.SqlClient

Namespace Common.DataLayer

    ''' <summary>
    ''' Base of the data objects: the connection they work on (the system database when none is set)
    ''' and parameterised commands.
    ''' </summary>
    Public Class CLS_BaseDataObject

        Private m_ConnectionString As String

        Public Property ConnectionString As String
            Get
                Return CLS_Db.Connection(m_ConnectionString)
            End Get
            Set(ByVal value As String)
                m_ConnectionString = value
            End Set
        End Property

        ''' <summary>
        ''' Runs the command with the values as parameters named by paramNames; returns the rows affected.
        ''' </summary>
        Public Function ExecuteNonQuery(ByVal sql As String, ByVal paramNames As String(), ByVal values As Object()) As Integer
            Dim args As New List(Of Object)
            For i As Integer = 0 To If(paramNames Is Nothing, -1, paramNames.Length - 1)
                args.Add(paramNames(i))
                args.Add(values(i))
            Next
            Return CLS_Db.Execute(Me.ConnectionString, sql, args.ToArray())
        End Function

    End Class

    ''' <summary>
    ''' Parameterised SQL for the framework: each call opens its own connection; the arguments go in
    ''' pairs of parameter name and value (Nothing goes as NULL).
    ''' </summary>
    Friend NotInheritable Class CLS_Db

        ''' <summary>
        ''' The given connection string, or the system database's when it is empty.
        ''' </summary>
        Friend Shared Function Connection(ByVal connectionString As String) As String
            If String.IsNullOrEmpty(connectionString) Then Return LORVAVEX.PROCNASA.GLOBAL.CONFIG.SystemConnectionString
            Return connectionString
        End Function

        Friend Shared Function Table(ByVal connectionString As String, ByVal sql As String, ByVal ParamArray args() As Object) As DataTable
            Return Run(connectionString, sql, args, Function(cmd)
                                                        Dim dt As New DataTable
                                                        Using adapter As New SqlDataAdapter(cmd)
                                                            adapter.Fill(dt)
                                                        End Using
                                                        Return dt
                                                    End Function)
        End Function

        Friend Shared Function Scalar(ByVal connectionString As String, ByVal sql As String, ByVal ParamArray args() As Object) As Object
            Return Run(connectionString, sql, args, Function(cmd) cmd.ExecuteScalar())
        End Function

        Friend Shared Function Execute(ByVal connectionString As String, ByVal sql As String, ByVal ParamArray args() As Object) As Integer
            Return Run(connectionString, sql, args, Function(cmd) cmd.ExecuteNonQuery())
        End Function

        ''' <summary>
        ''' A command on an open connection (and its transaction), with the parameters added.
        ''' </summary>
        Friend Shared Function Command(ByVal cn As SqlConnection, ByVal tr As SqlTransaction, ByVal sql As String, ByVal args() As Object) As SqlCommand
            Dim cmd As New SqlCommand(sql, cn, tr)
            For i As Integer = 0 To If(args Is Nothing, -1, args.Length - 2) Step 2
                cmd.Parameters.AddWithValue(CStr(args(i)), If(args(i + 1), DBNull.Value))
            Next
            Return cmd
        End Function

        Private Shared Function Run(Of T)(ByVal connectionString As String, ByVal sql As String, ByVal args() As Object, ByVal work As Func(Of SqlCommand, T)) As T
            Using cn As New SqlConnection(Connection(connectionString))
                cn.Open()
                Using cmd As SqlCommand = Command(cn, Nothing, sql, args)
                    Return work(cmd)
                End Using
            End Using
        End Function

    End Class

End Namespace
