Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects

Namespace DataLayer

    ''' <summary>
    ''' Parameterised SQL of the Dalvatix layers: each call opens its own connection; arguments go in
    ''' pairs of parameter name and value (Nothing goes as NULL). Without a connection string the
    ''' system ("book") database of GLOBAL.CONFIG is used. It hands on to CoreFoundation's CLS_Db.
    ''' </summary>
    Friend NotInheritable Class CLS_Sql

        Friend Shared Function Connection(ByVal ConnectionString As String) As String
            Return CLS_Db.Connection(ConnectionString)
        End Function

        Friend Shared Function Table(ByVal ConnectionString As String, ByVal Sql As String, ByVal ParamArray Args() As Object) As DataTable
            Return CLS_Db.Table(ConnectionString, Sql, Args)
        End Function

        Friend Shared Function Scalar(ByVal ConnectionString As String, ByVal Sql As String, ByVal ParamArray Args() As Object) As Object
            Return CLS_Db.Scalar(ConnectionString, Sql, Args)
        End Function

        Friend Shared Function Execute(ByVal ConnectionString As String, ByVal Sql As String, ByVal ParamArray Args() As Object) As Integer
            Return CLS_Db.Execute(ConnectionString, Sql, Args)
        End Function

        Friend Shared Function TableExists(ByVal ConnectionString As String, ByVal Name As String) As Boolean
            Return CInt(Scalar(ConnectionString, "SELECT COUNT(*) FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_NAME = @t", "@t", Name)) > 0
        End Function

    End Class

    ''' <summary>
    ''' A book of the Dalvatix layers as its business class declares it: key, description, fields
    ''' ("Name[:TYPE][:D]", TYPE TEXTO (default), NUMERO, FECHA, LOGICO or MEMO for long text; D marks
    ''' a line field) and, when the book names them, its tables (else dbENC&lt;id&gt;/dbDET&lt;id&gt;).
    ''' The book is created or completed (CLS_Book.VerifyBookStruct) the first time this process uses
    ''' it on a database; documents are written with Functions.InsertinBook/UpdateinBook. Entities map
    ''' to rows by property name, Id being NUM_DOC.
    ''' </summary>
    Friend Class CLS_DalvatixBook

        Private Shared ReadOnly Verified As New HashSet(Of String)
        Private ReadOnly m_Fields As List(Of String)

        Friend ReadOnly Property Key As String
        Friend ReadOnly Property Description As String
        Friend Property HeaderTableName As String = ""
        Friend Property DetailTableName As String = ""
        Friend Property ConnectionString As String

        Friend Sub New(ByVal Key As String, ByVal Description As String, ByVal ParamArray Fields() As String)
            Me.Key = Key
            Me.Description = Description
            m_Fields = New List(Of String)(Fields)
        End Sub

        ''' <summary>
        ''' The names of the header fields (no line fields).
        ''' </summary>
        Friend ReadOnly Property HeaderFields As IEnumerable(Of String)
            Get
                Return From f In m_Fields Where f.Split(":"c).Length < 3 OrElse f.Split(":"c)(2) <> "D" Select f.Split(":"c)(0)
            End Get
        End Property

        Friend Function GetBookStructure(ByVal AssemblyName As String) As CLS_BookStructure
            Dim template As New CLS_Template With {.Description = Description}
            Dim y As Integer = 5
            For Each spec As String In m_Fields
                Dim parts As String() = spec.Split(":"c)
                Dim kind As String = If(parts.Length > 1 AndAlso parts(1) <> "", parts(1), "TEXTO")
                template.Fields.Add(New CLS_Template_Fields With {.FieldName = parts(0), .Description = parts(0), .FieldType = If(kind = "MEMO", "TEXTO", kind),
                                                                  .Length = If(kind = "MEMO", 8000, 255), .SectionType = If(parts.Length > 2 AndAlso parts(2) = "D", "D"c, "E"c),
                                                                  .Coord_X = 5, .Coord_Y = y, .Width = 300, .TabIndex = y})
                y += 21
            Next
            Return New CLS_BookStructure(AssemblyName, New CLS_BookInfo With {.Name = Key, .Description = Description, .HeaderTableName = HeaderTableName, .DetailTableName = DetailTableName},
                                         Description, template)
        End Function

        Friend Function Exists() As Boolean
            Return BookBal().ChkifBookExists(Key)
        End Function

        Friend Sub Create(ByVal AssemblyName As String)
            BookBal().CreateBook(GetBookStructure(AssemblyName))
            MarkVerified()
        End Sub

        Friend Sub CheckFields(ByVal AssemblyName As String)
            BookBal().CheckFields(GetBookStructure(AssemblyName))
            MarkVerified()
        End Sub

        ''' <summary>
        ''' Creates the book when it is missing, else adds the fields it lacks (CLS_Book.VerifyBookStruct).
        ''' </summary>
        Friend Sub Verify()
            Dim result As Boolean
            BookBal().VerifyBookStruct(GetBookStructure(MOD_Funciones.AssemblyName), result)
            MarkVerified()
        End Sub

        ''' <summary>
        ''' The book, created or completed the first time this process uses it on this database.
        ''' </summary>
        Friend Function Book() As CLS_BookInfo
            Dim cs As String = CLS_Sql.Connection(ConnectionString)
            SyncLock Verified
                If Verified.Add(Key & "|" & cs) Then
                    Dim result As Boolean
                    BookBal().VerifyBookStruct(GetBookStructure(MOD_Funciones.AssemblyName), result)
                End If
            End SyncLock
            Return BookBal().GetBook(Key)
        End Function

        ''' <summary>
        ''' The documents (NUM_DOC &gt; 0) that meet the condition (SQL on the fields, parameters as
        ''' pairs), in document order.
        ''' </summary>
        Friend Function Rows(ByVal Condition As String, ByVal ParamArray Args() As Object) As DataTable
            Dim sql As String = String.Format("SELECT * FROM [{0}] WHERE NUM_DOC > 0", Book().HeaderTableName)
            If Not String.IsNullOrEmpty(Condition) Then sql &= " AND (" & Condition & ")"
            Return CLS_Sql.Table(ConnectionString, sql & " ORDER BY NUM_DOC", Args)
        End Function

        ''' <summary>
        ''' The documents of the books that meet the condition, as Rows gives them, one book after the other,
        ''' each with BookId (its book); Nothing when there is no book.
        ''' </summary>
        Friend Shared Function BooksRows(ByVal ConnectionString As String, ByVal Books As IEnumerable(Of CLS_BookInfo), ByVal Condition As String, ByVal ParamArray Args() As Object) As DataTable
            Dim result As DataTable = Nothing
            For Each book As CLS_BookInfo In Books
                Dim sql As String = String.Format("SELECT *, CVE_BLOQ AS BookId FROM [{0}] WHERE NUM_DOC > 0", book.HeaderTableName)
                If Not String.IsNullOrEmpty(Condition) Then sql &= " AND (" & Condition & ")"
                Dim dt As DataTable = CLS_Sql.Table(ConnectionString, sql & " ORDER BY NUM_DOC", Args)
                If result Is Nothing Then result = dt Else result.Merge(dt, False, MissingSchemaAction.Add)
            Next
            Return result
        End Function

        Friend Function Lines(ByVal NumDoc As Integer) As DataTable
            Return CLS_Sql.Table(ConnectionString, String.Format("SELECT * FROM [{0}] WHERE num_doc = @n ORDER BY idDet", Book().DetailTableName), "@n", NumDoc)
        End Function

        Friend Function Find(Of T As New)(ByVal Condition As String, ByVal ParamArray Args() As Object) As List(Of T)
            Return (From r As DataRow In Rows(Condition, Args).Rows Select ToEntity(Of T)(r)).ToList()
        End Function

        ''' <summary>
        ''' The names of the line fields.
        ''' </summary>
        Friend ReadOnly Property LineFields As IEnumerable(Of String)
            Get
                Return From f In m_Fields Where f.Split(":"c).Length > 2 AndAlso f.Split(":"c)(2) = "D" Select f.Split(":"c)(0)
            End Get
        End Property

        ''' <summary>
        ''' The values of the entity's properties named as the book's header fields.
        ''' </summary>
        Friend Function Values(ByVal Entity As Object) As List(Of CLS_FieldValues)
            Return ValuesOf(Entity, HeaderFields)
        End Function

        ''' <summary>
        ''' The values of the line's properties named as the book's line fields.
        ''' </summary>
        Friend Function LineValues(ByVal Line As Object) As List(Of CLS_FieldValues)
            Return ValuesOf(Line, LineFields)
        End Function

        Private Shared Function ValuesOf(ByVal Entity As Object, ByVal Names As IEnumerable(Of String)) As List(Of CLS_FieldValues)
            Dim result As New List(Of CLS_FieldValues)
            For Each name As String In Names
                Dim p As Reflection.PropertyInfo = Entity.GetType().GetProperty(name, Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance Or Reflection.BindingFlags.IgnoreCase)
                If p Is Nothing OrElse Not p.CanRead Then Continue For
                result.Add(New CLS_FieldValues(name, FieldValue(p.GetValue(Entity, Nothing))))
            Next
            Return result
        End Function

        ''' <summary>
        ''' Stores a document: a new one when Id is 0 or less (its number is returned), else document
        ''' Id. Lines, when given, replace the document's lines.
        ''' </summary>
        Friend Function Save(ByVal Header As List(Of CLS_FieldValues), ByVal Id As Integer, Optional ByVal LineValues As List(Of List(Of CLS_FieldValues)) = Nothing) As Integer
            Book()
            If Id > 0 Then
                Functions.UpdateinBook(Key, Header, LineValues, Id, CLS_Sql.Connection(ConnectionString))
                Return Id
            End If
            Return Functions.InsertinBook(Key, Header, LineValues, CLS_Sql.Connection(ConnectionString))
        End Function

        Friend Sub Delete(ByVal Id As Integer)
            Dim b As CLS_BookInfo = Book()
            If b.DetailTableName <> "" Then CLS_Sql.Execute(ConnectionString, String.Format("DELETE FROM [{0}] WHERE num_doc = @Id", b.DetailTableName), "@Id", Id)
            CLS_Sql.Execute(ConnectionString, String.Format("DELETE FROM [{0}] WHERE NUM_DOC = @Id", b.HeaderTableName), "@Id", Id)
        End Sub

        ''' <summary>
        ''' Empties a registered book (documents and lines) and numbers its documents from 1 again.
        ''' </summary>
        Friend Shared Sub Clear(ByVal Book As CLS_BookInfo, ByVal ConnectionString As String)
            If Book.DetailTableName <> "" AndAlso CLS_Sql.TableExists(ConnectionString, Book.DetailTableName) Then
                CLS_Sql.Execute(ConnectionString, String.Format("DELETE FROM [{0}]", Book.DetailTableName))
            End If
            CLS_Sql.Execute(ConnectionString, String.Format("DELETE FROM [{0}]", Book.HeaderTableName))
            CLS_Sql.Execute(ConnectionString, "UPDATE dbconf_bloq SET fol_act = '1' WHERE cve_bloq = @id", "@id", Book.Id)
        End Sub

        Friend Function BookBal() As CLS_Book
            Return New CLS_Book With {.ConnectionString = CLS_Sql.Connection(ConnectionString)}
        End Function

        Private Sub MarkVerified()
            SyncLock Verified
                Verified.Add(Key & "|" & CLS_Sql.Connection(ConnectionString))
            End SyncLock
        End Sub

        ''' <summary>
        ''' A property value as the book stores it: enums as numbers, an unset date as NULL.
        ''' </summary>
        Friend Shared Function FieldValue(ByVal value As Object) As Object
            If value Is Nothing Then Return Nothing
            If value.GetType().IsEnum Then Return CInt(value)
            If TypeOf value Is Date AndAlso CDate(value) = Date.MinValue Then Return Nothing
            If TypeOf value Is Char Then Return CStr(value)
            Return value
        End Function

        ''' <summary>
        ''' The entity with the row's values in its same-named properties; Id takes NUM_DOC.
        ''' </summary>
        Friend Shared Function ToEntity(Of T As New)(ByVal Row As DataRow) As T
            Dim entity As New T
            Fill(entity, Row)
            Return entity
        End Function

        Friend Shared Sub Fill(ByVal Entity As Object, ByVal Row As DataRow)
            For Each c As DataColumn In Row.Table.Columns
                Dim name As String = If(c.ColumnName.Equals("NUM_DOC", StringComparison.OrdinalIgnoreCase), "Id", c.ColumnName)
                Dim p As Reflection.PropertyInfo = Entity.GetType().GetProperty(name, Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance Or Reflection.BindingFlags.IgnoreCase)
                If p Is Nothing OrElse Not p.CanWrite OrElse IsDBNull(Row(c)) Then Continue For
                Dim value As Object = Row(c)
                Dim target As Type = If(Nullable.GetUnderlyingType(p.PropertyType), p.PropertyType)
                If target.IsEnum Then
                    value = [Enum].ToObject(target, CInt(value))
                ElseIf target Is GetType(Object) Then
                    ' kept as read
                ElseIf target Is GetType(Boolean) AndAlso TypeOf value Is String Then
                    value = CBool(value)
                Else
                    value = Convert.ChangeType(value, target)
                End If
                p.SetValue(Entity, value, Nothing)
            Next
        End Sub

    End Class

End Namespace
