Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects

Namespace eBook.DataAccessObjects.InternalBooks

    ''' <summary>
    ''' A book the framework keeps for itself (subsets, e-mail templates, signature cycles...). It is
    ''' declared here like any part's book and created on first use (VerifyBookStruct). Its header
    ''' table is named by its key; entities map to its rows by property name (Id = NUM_DOC).
    ''' Fields are given as "Name[:TYPE][:D]": TYPE TEXTO (default), NUMERO, FECHA, LOGICO or MEMO
    ''' (long text); D marks a line field.
    ''' </summary>
    Friend Class CLS_InternalBook

        Private Shared ReadOnly Verified As New HashSet(Of String)
        Private ReadOnly m_Fields As String()

        Friend ReadOnly Property Key As String
        Friend ReadOnly Property Description As String
        Friend Property ConnectionString As String

        Friend Sub New(ByVal Key As String, ByVal Description As String, ByVal ParamArray Fields() As String)
            Me.Key = Key
            Me.Description = Description
            m_Fields = Fields
        End Sub

        Friend Function GetBookStructure(ByVal AssemblyName As String) As CLS_BookStructure
            Dim template As New CLS_Template With {.Description = Description}
            Dim y As Integer = 5
            For Each spec As String In m_Fields
                Dim parts As String() = spec.Split(":"c)
                Dim kind As String = If(parts.Length > 1, parts(1), "TEXTO")
                template.Fields.Add(New CLS_Template_Fields With {.FieldName = parts(0), .Description = parts(0), .FieldType = If(kind = "MEMO", "TEXTO", kind),
                                                                  .Length = If(kind = "MEMO", 8000, 255), .SectionType = If(parts.Length > 2, "D"c, "E"c),
                                                                  .Coord_X = 5, .Coord_Y = y, .Width = 300, .TabIndex = y})
                y += 21
            Next
            Return New CLS_BookStructure(AssemblyName, New CLS_BookInfo With {.Name = Key, .Description = Description, .HeaderTableName = Key, .DetailTableName = Key & "DET"},
                                         Description, template)
        End Function

        ''' <summary>
        ''' The book, created or completed the first time this process uses it on this database.
        ''' </summary>
        Friend Function Book() As CLS_BookInfo
            Dim cs As String = CLS_Db.Connection(ConnectionString)
            SyncLock Verified
                If Verified.Add(Key & "|" & cs) Then
                    Dim result As Boolean
                    Call New CLS_Book With {.ConnectionString = cs}.VerifyBookStruct(GetBookStructure("CoreFoundation"), result)
                End If
            End SyncLock
            Return CLS_MAESTRA.FindBook(Key, cs)
        End Function

        ''' <summary>
        ''' The documents (NUM_DOC > 0) that meet the condition (SQL on the fields, parameters as pairs).
        ''' </summary>
        Friend Function Rows(ByVal Condition As String, ByVal ParamArray Args() As Object) As DataTable
            Dim sql As String = String.Format("SELECT * FROM [{0}] WHERE NUM_DOC > 0", Book().HeaderTableName)
            If Not String.IsNullOrEmpty(Condition) Then sql &= " AND (" & Condition & ")"
            Return CLS_Db.Table(ConnectionString, sql & " ORDER BY NUM_DOC", Args)
        End Function

        Friend Function Lines(ByVal NumDoc As Integer) As DataTable
            Return CLS_Db.Table(ConnectionString, String.Format("SELECT * FROM [{0}] WHERE num_doc = @n ORDER BY idDet", Book().DetailTableName), "@n", NumDoc)
        End Function

        Friend Function Find(Of T As New)(ByVal Condition As String, ByVal ParamArray Args() As Object) As List(Of T)
            Return (From r As DataRow In Rows(Condition, Args).Rows Select ToEntity(Of T)(r)).ToList()
        End Function

        ''' <summary>
        ''' Stores the entity's header fields (same-named properties): a new document when Id is 0 or
        ''' less, else document Id. Lines, when given, replace the document's lines. Returns the number.
        ''' </summary>
        Friend Function Save(ByVal Entity As Object, ByVal Id As Integer, Optional ByVal LineValues As List(Of List(Of CLS_FieldValues)) = Nothing) As Integer
            Dim values As New List(Of CLS_FieldValues)
            For Each spec As String In m_Fields.Where(Function(s) s.Split(":"c).Length < 3)
                Dim name As String = spec.Split(":"c)(0)
                Dim p As Reflection.PropertyInfo = Entity.GetType().GetProperty(name, Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance Or Reflection.BindingFlags.IgnoreCase)
                If p Is Nothing Then Continue For
                Dim value As Object = p.GetValue(Entity, Nothing)
                If value IsNot Nothing AndAlso value.GetType().IsEnum Then value = CInt(value)
                If TypeOf value Is Char Then value = CStr(value)
                values.Add(New CLS_FieldValues(name, value))
            Next
            Dim book As CLS_BookInfo = Me.Book()
            If Id > 0 Then
                CLS_BookDocumentDAL.Update(book, values, LineValues, Id, ConnectionString)
                Return Id
            End If
            Return CLS_BookDocumentDAL.Insert(book, values, LineValues, ConnectionString)
        End Function

        Friend Sub Delete(ByVal Id As Integer)
            CLS_BookDocumentDAL.Delete(Book(), Id, ConnectionString)
        End Sub

        ''' <summary>
        ''' The entity with the row's values in its same-named properties; Id takes NUM_DOC.
        ''' </summary>
        Friend Shared Function ToEntity(Of T As New)(ByVal Row As DataRow) As T
            Dim entity As New T
            For Each c As DataColumn In Row.Table.Columns
                Dim name As String = If(c.ColumnName.Equals("NUM_DOC", StringComparison.OrdinalIgnoreCase), "Id", c.ColumnName)
                Dim p As Reflection.PropertyInfo = GetType(T).GetProperty(name, Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance Or Reflection.BindingFlags.IgnoreCase)
                If p Is Nothing OrElse Not p.CanWrite OrElse IsDBNull(Row(c)) Then Continue For
                Dim value As Object = Row(c)
                If p.PropertyType.IsEnum Then
                    value = [Enum].ToObject(p.PropertyType, CInt(value))
                ElseIf p.PropertyType Is GetType(Char) Then
                    value = CStr(value)(0)
                Else
                    value = Convert.ChangeType(value, p.PropertyType)
                End If
                p.SetValue(entity, value, Nothing)
            Next
            Return entity
        End Function

    End Class

End Namespace
