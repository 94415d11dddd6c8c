Imports System.Data.SqlClient
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer

Namespace DataLayer

    ''' <summary>
    ''' The lists the SAT publishes as text files of fields separated by "|" (certificates, folios),
    ''' each kept in its own table, replaced whole at each load. A line the parser refuses (the
    ''' heading, a blank line) is skipped.
    ''' </summary>
    Friend NotInheritable Class CLS_SatList

        Friend Shared Function Load(ByVal ConnectionString As String, ByVal Table As String, ByVal Columns As String, ByVal Names As String(), ByVal Path As String,
                                    ByVal Parser As Func(Of String(), Object())) As Integer
            Dim count As Integer = 0
            If Not CLS_Sql.TableExists(ConnectionString, Table) Then
                CLS_Sql.Execute(ConnectionString, String.Format("CREATE TABLE [{0}] ({1})", Table, Columns))
            End If
            Dim insert As String = String.Format("INSERT INTO [{0}] ({1}) VALUES ({2})", Table, String.Join(", ", Names.Select(Function(n) "[" & n & "]")),
                                                 String.Join(", ", Names.Select(Function(n) "@" & n)))
            Using cn As New SqlConnection(CLS_Sql.Connection(ConnectionString))
                cn.Open()
                Using tr As SqlTransaction = cn.BeginTransaction()
                    Using cmd As New SqlCommand(String.Format("DELETE FROM [{0}]", Table), cn, tr)
                        cmd.ExecuteNonQuery()
                    End Using
                    For Each line As String In IO.File.ReadLines(Path)
                        Dim values As Object() = Nothing
                        Try
                            values = Parser(line.Trim().Trim("|"c).Split("|"c))
                        Catch ex As Exception
                            values = Nothing
                        End Try
                        If values Is Nothing Then Continue For
                        Using cmd As SqlCommand = CLS_Db.Command(cn, tr, insert, Names.SelectMany(Function(n, i) New Object() {"@" & n, values(i)}).ToArray())
                            cmd.ExecuteNonQuery()
                        End Using
                        count += 1
                    Next
                    tr.Commit()
                End Using
            End Using
            Return count
        End Function

        ''' <summary>
        ''' The rows of a list whose columns have the values given in pairs (column name, value; an empty
        ''' value is no filter); Nothing while the list was never loaded.
        ''' </summary>
        Friend Shared Function Find(ByVal ConnectionString As String, ByVal Table As String, ByVal ParamArray Filters() As String) As DataTable
            If Not CLS_Sql.TableExists(ConnectionString, Table) Then Return Nothing
            Dim conditions As New List(Of String)
            Dim args As New List(Of Object)
            For i As Integer = 0 To Filters.Length - 2 Step 2
                If String.IsNullOrWhiteSpace(Filters(i + 1)) Then Continue For
                conditions.Add(String.Format("[{0}] = @{0}", Filters(i)))
                args.AddRange({"@" & Filters(i), Filters(i + 1).Trim()})
            Next
            Return CLS_Sql.Table(ConnectionString, String.Format("SELECT * FROM [{0}]{1}", Table, If(conditions.Count = 0, "", " WHERE " & String.Join(" AND ", conditions))), args.ToArray())
        End Function

    End Class

End Namespace
