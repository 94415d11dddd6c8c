Imports System.Data.SqlClient
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects

Namespace eBOOK.DataLayer

    ''' <summary>
    ''' Writes the documents of a book. A header row holds the registry's own columns (the first eleven,
    ''' HeaderColumns) and then the template's fields; a detail line holds idDet, num_doc and its fields.
    ''' A new document takes its number from dbconf_bloq.fol_act, which then moves on by one. Values are
    ''' converted to the column's type ("True" into a bit, "12.5" into a number, "" into NULL).
    ''' </summary>
    Friend NotInheritable Class CLS_BookDocumentDAL

        ''' <summary>
        ''' Fields() strips these names, compared case-insensitively, from caller values, so only
        ''' Insert and Update decide them. Insert sets ten of them but never CVE_ENC.
        ''' </summary>
        Friend Shared ReadOnly HeaderColumns As String() = {"CVE_ENC", "CVE_BLOQ", "NUM_DOC", "FHA_ALTA", "FHA_CAMBIO", "USUARIO", "ULTIMOUSR", "ACTUALIZADO", "NUMDOCPADRE", "BLQPADRE", "CONT_ENC"}
        ''' <summary>
        ''' These are stripped from caller line values. InsertLines sets num_doc itself and never
        ''' writes idDet.
        ''' </summary>
        Friend Shared ReadOnly DetailColumns As String() = {"idDet", "num_doc"}

        ''' <summary>
        ''' The book with this key (or header table), or an error naming it.
        ''' </summary>
        Friend Shared Function GetBook(ByVal BookName As String, ByVal ConnString As String) As CLS_BookInfo
            Dim book As CLS_BookInfo = CLS_MAESTRA.FindBook(BookName, ConnString)
            If book Is Nothing Then Throw New Exception(String.Format("No existe el libro {0}.", BookName))
            Return book
        End Function

        ''' <summary>
        ''' The counter step, the header row and every line run in one transaction. A failure
        ''' anywhere rolls all of them back, counter included.
        ''' </summary>
        Friend Shared Function Insert(ByVal book As CLS_BookInfo, ByVal header As IEnumerable(Of CLS_FieldValues), ByVal rows As IEnumerable(Of List(Of CLS_FieldValues)), ByVal ConnString As String) As Integer
            Return InTransaction(ConnString,
                Function(cn, tr)
                    ' The UPDATE comes first so that it locks the counter row until commit. A
                    ' concurrent insert on the same book then waits and cannot read the same
                    ' number.
                    CLS_Db.Command(cn, tr, "UPDATE dbconf_bloq SET fol_act = CAST(CAST(fol_act AS int) + 1 AS varchar(20)) WHERE cve_bloq = @id", {"@id", book.Id}).ExecuteNonQuery()
                    ' This reads the value the counter had before the increment. For example,
                    ' fol_act "41" becomes "42" and the document gets 41.
                    Dim numDoc As Integer = CInt(CLS_Db.Command(cn, tr, "SELECT CAST(fol_act AS int) - 1 FROM dbconf_bloq WHERE cve_bloq = @id", {"@id", book.Id}).ExecuteScalar())
                    Dim user As String = UserName()
                    ' These are the registry values of a new document: creator and last user are
                    ' the same, it is not marked updated, and it has no parent.
                    Dim values As New List(Of CLS_FieldValues) From {
                        New CLS_FieldValues("CVE_BLOQ", book.Id), New CLS_FieldValues("NUM_DOC", numDoc),
                        New CLS_FieldValues("FHA_ALTA", Now), New CLS_FieldValues("FHA_CAMBIO", Now),
                        New CLS_FieldValues("USUARIO", user), New CLS_FieldValues("ULTIMOUSR", user),
                        New CLS_FieldValues("ACTUALIZADO", False), New CLS_FieldValues("NUMDOCPADRE", 0),
                        New CLS_FieldValues("BLQPADRE", 0), New CLS_FieldValues("CONT_ENC", 0)}
                    ' Caller fields follow the registry columns. Any caller field named like a
                    ' registry column is dropped.
                    values.AddRange(Fields(header, HeaderColumns))
                    InsertRow(cn, tr, book.HeaderTableName, values)
                    InsertLines(cn, tr, book, numDoc, rows)
                    Return numDoc
                End Function)
        End Function

        ''' <summary>
        ''' Writes the header fields of document Id; when rows are given they replace its lines.
        ''' Returns the header rows changed.
        ''' </summary>
        Friend Shared Function Update(ByVal book As CLS_BookInfo, ByVal header As IEnumerable(Of CLS_FieldValues), ByVal rows As IEnumerable(Of List(Of CLS_FieldValues)), ByVal Id As Long, ByVal ConnString As String) As Integer
            Return InTransaction(ConnString,
                Function(cn, tr)
                    ' Only the change date and last user are refreshed. The creation columns keep
                    ' their values.
                    Dim values As New List(Of CLS_FieldValues) From {New CLS_FieldValues("FHA_CAMBIO", Now), New CLS_FieldValues("ULTIMOUSR", UserName())}
                    values.AddRange(Fields(header, HeaderColumns))
                    ' The header's column types are read so that each value can be converted
                    ' before it is sent.
                    Dim types As DataTable = Schema(cn, tr, book.HeaderTableName)
                    Dim args As New List(Of Object) From {"@Id", Id}
                    Dim sets As New List(Of String)
                    For Each v As CLS_FieldValues In values
                        ' sets.Count before the Add is the new field's index, so the first field
                        ' gets @p0. The args line reads the same index as Count - 1 after the Add.
                        sets.Add(String.Format("[{0}] = @p{1}", v.FieldName, sets.Count))
                        args.AddRange({"@p" & (sets.Count - 1), ColumnValue(v, types)})
                    Next
                    ' The result is 0 when no document has this NUM_DOC.
                    Dim result As Integer = CLS_Db.Command(cn, tr, String.Format("UPDATE [{0}] SET {1} WHERE NUM_DOC = @Id", book.HeaderTableName, String.Join(", ", sets)), args.ToArray()).ExecuteNonQuery()
                    ' Passing rows, even an empty list, deletes all the old lines. Passing Nothing
                    ' keeps them.
                    If rows IsNot Nothing AndAlso book.DetailTableName <> "" Then
                        CLS_Db.Command(cn, tr, String.Format("DELETE FROM [{0}] WHERE num_doc = @Id", book.DetailTableName), {"@Id", Id}).ExecuteNonQuery()
                        InsertLines(cn, tr, book, CInt(Id), rows)
                    End If
                    Return result
                End Function)
        End Function

        ''' <summary>
        ''' Removes document Id and its lines.
        ''' </summary>
        Friend Shared Sub Delete(ByVal book As CLS_BookInfo, ByVal Id As Integer, ByVal ConnString As String)
            InTransaction(ConnString,
                Function(cn, tr)
                    ' Lines go first, then the header, in one transaction. The header count is not
                    ' returned by this Sub.
                    If book.DetailTableName <> "" Then CLS_Db.Command(cn, tr, String.Format("DELETE FROM [{0}] WHERE num_doc = @Id", book.DetailTableName), {"@Id", Id}).ExecuteNonQuery()
                    Return CLS_Db.Command(cn, tr, String.Format("DELETE FROM [{0}] WHERE NUM_DOC = @Id", book.HeaderTableName), {"@Id", Id}).ExecuteNonQuery()
                End Function)
        End Sub

        ''' <summary>
        ''' The fields of a header row (or line), without the registry's own columns.
        ''' </summary>
        Friend Shared Function FieldsOf(ByVal row As DataRow, ByVal own As String()) As List(Of CLS_FieldValues)
            ' Registry columns are excluded case-insensitively. DBNull values are kept as they
            ' are.
            Return (From c As DataColumn In row.Table.Columns
                    Where Not own.Contains(c.ColumnName, StringComparer.OrdinalIgnoreCase)
                    Select New CLS_FieldValues(c.ColumnName, row(c))).ToList()
        End Function

#Region "Private"
        Private Shared Function Fields(ByVal values As IEnumerable(Of CLS_FieldValues), ByVal own As String()) As IEnumerable(Of CLS_FieldValues)
            ' A Nothing list yields no fields, so callers may omit the header or a line.
            If values Is Nothing Then Return New List(Of CLS_FieldValues)
            Return values.Where(Function(v) Not own.Contains(v.FieldName, StringComparer.OrdinalIgnoreCase))
        End Function

        Private Shared Sub InsertLines(ByVal cn As SqlConnection, ByVal tr As SqlTransaction, ByVal book As CLS_BookInfo, ByVal numDoc As Integer, ByVal rows As IEnumerable(Of List(Of CLS_FieldValues)))
            ' Books without a detail table silently ignore the lines.
            If rows Is Nothing OrElse book.DetailTableName = "" Then Exit Sub
            For Each line As List(Of CLS_FieldValues) In rows
                ' num_doc leads every line and ties it to the document. A caller's own num_doc or
                ' idDet is dropped.
                Dim values As New List(Of CLS_FieldValues) From {New CLS_FieldValues("num_doc", numDoc)}
                values.AddRange(Fields(line, DetailColumns))
                InsertRow(cn, tr, book.DetailTableName, values)
            Next
        End Sub

        Private Shared Sub InsertRow(ByVal cn As SqlConnection, ByVal tr As SqlTransaction, ByVal table As String, ByVal values As List(Of CLS_FieldValues))
            ' The schema is read again for every row inserted, each line included.
            Dim types As DataTable = Schema(cn, tr, table)
            Dim args As New List(Of Object)
            ' Parameters are positional. Value i becomes @pi, matching the i-th column in the SQL
            ' built below.
            For i As Integer = 0 To values.Count - 1
                args.AddRange({"@p" & i, ColumnValue(values(i), types)})
            Next
            ' Column and table names go into the SQL text in brackets. Only the values are
            ' parameters.
            Dim sql As String = String.Format("INSERT INTO [{0}] ({1}) VALUES ({2})", table,
                                              String.Join(", ", values.Select(Function(v) "[" & v.FieldName & "]")),
                                              String.Join(", ", values.Select(Function(v, i) "@p" & i)))
            CLS_Db.Command(cn, tr, sql, args.ToArray()).ExecuteNonQuery()
        End Sub

        ''' <summary>
        ''' The table's columns with their types (no rows).
        ''' </summary>
        Private Shared Function Schema(ByVal cn As SqlConnection, ByVal tr As SqlTransaction, ByVal table As String) As DataTable
            Dim dt As New DataTable
            ' TOP 0 returns the column types without any rows.
            Using adapter As New SqlDataAdapter(CLS_Db.Command(cn, tr, String.Format("SELECT TOP 0 * FROM [{0}]", table), Nothing))
                adapter.Fill(dt)
            End Using
            Return dt
        End Function

        ''' <summary>
        ''' The value as the column's type; an unknown column keeps the value (the database reports it).
        ''' </summary>
        Private Shared Function ColumnValue(ByVal v As CLS_FieldValues, ByVal types As DataTable) As Object
            Dim value As Object = v.Value
            ' Nothing or DBNull is stored as NULL whatever the column type.
            If value Is Nothing OrElse IsDBNull(value) Then Return DBNull.Value
            Dim column As DataColumn = If(types.Columns.Contains(v.FieldName), types.Columns(v.FieldName), Nothing)
            ' A text column, or a column the schema does not know, gets the value as a string. For
            ' example, True becomes "True".
            If column Is Nothing OrElse column.DataType Is GetType(String) Then Return If(TypeOf value Is String, value, CStr(value))
            ' A blank string in a bit, number or date column is stored as NULL.
            If TypeOf value Is String AndAlso CStr(value).Trim() = "" Then Return DBNull.Value
            If column.DataType Is GetType(Boolean) Then
                ' "S", "SI", "Y" and "YES" mean True, and "N" and "NO" mean False, ignoring case
                ' and spaces. Anything else goes through CBool, so "True" also works.
                Select Case CStr(value).Trim().ToUpperInvariant()
                    Case "S", "SI", "Y", "YES" : Return True
                    Case "N", "NO" : Return False
                End Select
                Return CBool(value)
            End If
            ' CDate parses strings with the current culture.
            If column.DataType Is GetType(DateTime) Then Return CDate(value)
            ' Booleans become 1 or 0 before being converted for a numeric column.
            If TypeOf value Is Boolean Then value = If(CBool(value), 1, 0)
            ' The value is converted with the current culture, so "12.5" becomes 12.5 for a
            ' decimal column.
            Return Convert.ChangeType(value, column.DataType)
        End Function

        Private Shared Function UserName() As String
            Dim user As LORVAVEX.PROCNASA.Classes.CLS_USUARIO = LORVAVEX.PROCNASA.GLOBAL.gUsuario
            ' With no logged-in user, an empty name is stored.
            Return If(user Is Nothing, "", user.Login)
        End Function

        ''' <summary>
        ''' The work commits only if it returns normally. An exception leaves the Using block with
        ''' the transaction uncommitted, and disposing it rolls back.
        ''' </summary>
        Private Shared Function InTransaction(Of T)(ByVal ConnString As String, ByVal work As Func(Of SqlConnection, SqlTransaction, T)) As T
            Using cn As New SqlConnection(CLS_Db.Connection(ConnString))
                cn.Open()
                Using tr As SqlTransaction = cn.BeginTransaction()
                    Dim result As T = work(cn, tr)
                    tr.Commit()
                    Return result
                End Using
            End Using
        End Function
#End Region

    End Class

End Namespace
