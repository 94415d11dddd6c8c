Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects

Namespace eBook.BusinessLayer

    ''' <summary>
    ''' A book as a part declares it in code: the module (assembly) it belongs to, the book (key,
    ''' description, table names when the part names them) and its template (the fields).
    ''' </summary>
    Public Class CLS_BookStructure

        Public ReadOnly Property AssemblyName As String
        Public ReadOnly Property Book As CLS_BookInfo
        Public ReadOnly Property Description As String
        Public ReadOnly Property Template As CLS_Template

        Public Sub New(ByVal AssemblyName As String, ByVal Book As CLS_BookInfo, ByVal Description As String, ByVal Template As CLS_Template)
            Me.AssemblyName = AssemblyName
            Me.Book = Book
            Me.Description = Description
            Me.Template = Template
        End Sub

    End Class

    ''' <summary>
    ''' The books of the registry: lookup by key or id, and the creation or update of a book from the
    ''' structure a part declares (VerifyBookStruct), so each part's code defines its own tables.
    ''' A header table is named as the part names it, else dbENC&lt;id&gt; (lines: dbDET&lt;id&gt;).
    ''' </summary>
    Public Class CLS_Book

        Public Property ConnectionString As String

        ''' <summary>
        ''' The id of the book with this key, 0 when there is none.
        ''' </summary>
        Public Function GetId(ByVal BookName As String) As Integer
            Dim book As CLS_BookInfo = GetBook(BookName)
            Return If(book Is Nothing, 0, book.Id)
        End Function

        ''' <summary>
        ''' The book with this key, Nothing when there is none.
        ''' </summary>
        Public Function GetBook(ByVal BookName As String) As CLS_BookInfo
            Return CLS_MAESTRA.FindBook(BookName, ConnectionString)
        End Function

        Public Function GetBook(ByVal BookId As Integer) As CLS_BookInfo
            Return CLS_MAESTRA.FindBook(BookId, ConnectionString)
        End Function

        Public Function ChkifBookExists(ByVal BookName As String) As Boolean
            Return GetBook(BookName) IsNot Nothing
        End Function

        ''' <summary>
        ''' True when the book named by Book.Name exists (T names the entity the book holds).
        ''' </summary>
        Public Function ChkifBookExists(Of T)(ByVal Book As CLS_BookInfo) As Boolean
            Return Book IsNot Nothing AndAlso ChkifBookExists(Book.Name)
        End Function

        ''' <summary>
        ''' Creates the book of the structure when it does not exist, else adds the fields (and columns)
        ''' it lacks. Result is True once done; errors are raised.
        ''' </summary>
        Public Sub VerifyBookStruct(ByVal Struct As CLS_BookStructure, ByRef Result As Boolean)
            Try
                Result = False
                If GetBook(Struct.Book.Name) Is Nothing Then CreateBook(Struct) Else CheckFields(Struct)
                Result = True
            Catch ex As Exception
                Throw New Exception("CLS_Book.VerifyBookStruct: " & ex.Message)
            End Try
        End Sub

        ''' <summary>
        ''' Registers the book, stores its template and creates its tables. Returns the new book id and
        ''' fills Struct.Book with the registry's values.
        ''' </summary>
        Public Function CreateBook(ByVal Struct As CLS_BookStructure) As Integer
            Dim book As CLS_BookInfo = Struct.Book
            book.Id = CInt(CLS_Db.Scalar(ConnectionString, "INSERT INTO dbconf_bloq (des_bloq, descripcion, ensamblado, estatus, fol_init, fol_act) VALUES (@key, @des, @asm, 'A', 1, '1'); SELECT CAST(SCOPE_IDENTITY() AS int)",
                                         "@key", book.Name, "@des", If(book.Description <> "", book.Description, Struct.Description), "@asm", Struct.AssemblyName))
            If String.IsNullOrEmpty(book.HeaderTableName) Then book.HeaderTableName = "dbENC" & book.Id
            If String.IsNullOrEmpty(book.DetailTableName) Then book.DetailTableName = "dbDET" & book.Id
            CLS_Db.Execute(ConnectionString, "INSERT INTO dbmaestra (cve_bloq, tab_enc, tab_det) VALUES (@id, @enc, @det)", "@id", book.Id, "@enc", book.HeaderTableName, "@det", book.DetailTableName)
            Dim template As CLS_Template = If(Struct.Template, New CLS_Template)
            book.TemplateId = template.Insert(book.Name, book.Id, 0)
            CLS_Db.Execute(ConnectionString, "UPDATE dbconf_bloq SET id_template = @t WHERE cve_bloq = @id", "@t", book.TemplateId, "@id", book.Id)
            CheckTables(book, template.Fields)
            Return book.Id
        End Function

        ''' <summary>
        ''' Adds to the registered book the template fields it lacks and to its tables the columns they
        ''' lack; fields already there keep their settings.
        ''' </summary>
        Public Sub CheckFields(ByVal Struct As CLS_BookStructure)
            Dim book As CLS_BookInfo = GetBook(Struct.Book.Name)
            Dim stored As CLS_Template_Field_Collection = CLS_Template_Field_Collection.Load(book.TemplateId)
            If Struct.Template IsNot Nothing Then
                For Each field As CLS_Template_Fields In Struct.Template.Fields
                    If stored.GetField(field.FieldName, field.SectionType) Is Nothing Then
                        field.Id = 0
                        field.TemplateId = book.TemplateId
                        field.Save()
                        stored.Add(field)
                    End If
                Next
            End If
            With Struct.Book
                .Id = book.Id : .TemplateId = book.TemplateId : .HeaderTableName = book.HeaderTableName : .DetailTableName = book.DetailTableName
            End With
            CheckTables(book, stored)
        End Sub

        ''' <summary>
        ''' Creates the header and detail tables when missing and adds the field columns they lack.
        ''' </summary>
        Private Sub CheckTables(ByVal book As CLS_BookInfo, ByVal fields As CLS_Template_Field_Collection)
            Dim header As String = "[CVE_ENC] int IDENTITY(1,1) NOT NULL PRIMARY KEY, [CVE_BLOQ] int NULL, [NUM_DOC] int NULL, [FHA_ALTA] datetime NULL, [FHA_CAMBIO] datetime NULL, [USUARIO] nvarchar(50) NULL, [ULTIMOUSR] nvarchar(50) NULL, [ACTUALIZADO] bit NULL, [NUMDOCPADRE] int NULL, [BLQPADRE] int NULL, [CONT_ENC] int NULL"
            CheckTable(book.HeaderTableName, header, CLS_BookDocumentDAL.HeaderColumns, fields.Where(Function(f) Char.ToUpperInvariant(f.SectionType) <> "D"c))
            CheckTable(book.DetailTableName, "[idDet] int IDENTITY(1,1) NOT NULL PRIMARY KEY, [num_doc] int NULL", CLS_BookDocumentDAL.DetailColumns, fields.Where(Function(f) Char.ToUpperInvariant(f.SectionType) = "D"c))
        End Sub

        Private Sub CheckTable(ByVal table As String, ByVal ownColumns As String, ByVal ownNames As String(), ByVal allFields As IEnumerable(Of CLS_Template_Fields))
            Dim fields As IEnumerable(Of CLS_Template_Fields) = allFields.Where(Function(f) Not ownNames.Contains(f.FieldName, StringComparer.OrdinalIgnoreCase)).
                GroupBy(Function(f) f.FieldName.ToUpperInvariant()).Select(Function(g) g.First())
            If Not Common.BusinessLayer.CLS_SQL.TableExists(table, ConnectionString) Then
                Dim columns As New List(Of String) From {ownColumns}
                columns.AddRange(fields.Select(Function(f) String.Format("[{0}] {1} NULL", f.FieldName, f.SqlType())))
                CLS_Db.Execute(ConnectionString, String.Format("CREATE TABLE [{0}] ({1})", table, String.Join(", ", columns)))
                Exit Sub
            End If
            Dim current As DataTable = CLS_Db.Table(ConnectionString, String.Format("SELECT TOP 0 * FROM [{0}]", table))
            For Each f As CLS_Template_Fields In fields
                If Not current.Columns.Contains(f.FieldName) Then
                    CLS_Db.Execute(ConnectionString, String.Format("ALTER TABLE [{0}] ADD [{1}] {2} NULL", table, f.FieldName, f.SqlType()))
                End If
            Next
        End Sub

    End Class

End Namespace
