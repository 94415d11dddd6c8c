Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects

Namespace eBOOK.DataLayer

    ''' <summary>
    ''' The book API of the data layers: table names of a book and the writing of its documents.
    ''' BookName is a book key (011 also passes a book's header table). Without a connection string the
    ''' system database is used.
    ''' </summary>
    Public Module Functions

        ''' <summary>
        ''' The header table of the book, "" when the book does not exist.
        ''' </summary>
        Public Function GetHeaderTableName(ByVal BookName As String) As String
            Return GetHeaderTableName(BookName, Nothing)
        End Function

        Public Function GetHeaderTableName(ByVal BookName As String, ByVal ConnString As String) As String
            Dim book As CLS_BookInfo = CLS_MAESTRA.FindBook(BookName, ConnString)
            Return If(book Is Nothing, "", book.HeaderTableName)
        End Function

        ''' <summary>
        ''' The detail (lines) table of the book, "" when the book does not exist.
        ''' </summary>
        Public Function GetDetailTableName(ByVal BookName As String, ByVal ConnString As String) As String
            Dim book As CLS_BookInfo = CLS_MAESTRA.FindBook(BookName, ConnString)
            Return If(book Is Nothing, "", book.DetailTableName)
        End Function

        ''' <summary>
        ''' Stores a new document (header and, when Rows is given, its lines) and returns its number (num_doc).
        ''' </summary>
        Public Function InsertinBook(ByVal BookName As String, ByVal Header As List(Of CLS_FieldValues), ByVal Rows As List(Of List(Of CLS_FieldValues))) As Integer
            Return InsertinBook(BookName, Header, Rows, Nothing)
        End Function

        Public Function InsertinBook(ByVal BookName As String, ByVal Header As List(Of CLS_FieldValues), ByVal Rows As List(Of List(Of CLS_FieldValues)), ByVal ConnString As String) As Integer
            Try
                Return CLS_BookDocumentDAL.Insert(CLS_BookDocumentDAL.GetBook(BookName, ConnString), Header, Rows, ConnString)
            Catch ex As Exception
                Throw New Exception("Functions.InsertinBook: " & ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' Writes the header fields of document Id; when Rows is given they replace the document's lines.
        ''' Returns the header rows changed (0 when there is no such document).
        ''' </summary>
        Public Function UpdateinBook(ByVal BookName As String, ByVal Header As List(Of CLS_FieldValues), ByVal Rows As List(Of List(Of CLS_FieldValues)), ByVal Id As Long) As Integer
            Return UpdateinBook(BookName, Header, Rows, Id, Nothing)
        End Function

        Public Function UpdateinBook(ByVal BookName As String, ByVal Header As List(Of CLS_FieldValues), ByVal Rows As List(Of List(Of CLS_FieldValues)), ByVal Id As Long, ByVal ConnString As String) As Integer
            Try
                Return CLS_BookDocumentDAL.Update(CLS_BookDocumentDAL.GetBook(BookName, ConnString), Header, Rows, Id, ConnString)
            Catch ex As Exception
                Throw New Exception("Functions.UpdateinBook: " & ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' The columns of the book's header table (a table without rows).
        ''' </summary>
        Public Function getTableSchema(ByVal BookName As String) As DataTable
            Dim book As CLS_BookInfo = CLS_BookDocumentDAL.GetBook(BookName, Nothing)
            Return CLS_Db.Table(Nothing, String.Format("SELECT TOP 0 * FROM [{0}]", book.HeaderTableName))
        End Function

    End Module

End Namespace
