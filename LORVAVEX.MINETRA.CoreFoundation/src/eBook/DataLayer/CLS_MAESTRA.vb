Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects

Namespace eBOOK.DataLayer

    ''' <summary>
    ''' The book registry: dbconf_bloq holds each book (cve_bloq id, des_bloq key, estatus, fol_init,
    ''' fol_act = next document number, id_template) and dbmaestra its header and detail tables.
    ''' Without a ConnectionString it reads the system database.
    ''' </summary>
    Public Class CLS_MAESTRA

        Public Property ConnectionString As String

        Private Const SelectBook As String =
            "SELECT b.cve_bloq, b.des_bloq, b.descripcion, b.id_template, m.tab_enc, m.tab_det FROM dbconf_bloq b INNER JOIN dbmaestra m ON m.cve_bloq = b.cve_bloq "

        ''' <summary>
        ''' The header table of the book with this key, "" when there is no such active book.
        ''' </summary>
        Public Function GetHeaderTableName(ByVal BookName As String) As String
            Dim book As CLS_BookInfo = FindBook(BookName, ConnectionString)
            Return If(book Is Nothing, "", book.HeaderTableName)
        End Function

        Public Function GetHeaderTableName(ByVal BookId As Integer) As String
            Dim book As CLS_BookInfo = FindBook(BookId, ConnectionString)
            Return If(book Is Nothing, "", book.HeaderTableName)
        End Function

        ''' <summary>
        ''' The active book with this key, or (as 011 passes one) the book whose header table has this
        ''' name; Nothing when none.
        ''' </summary>
        Friend Shared Function FindBook(ByVal BookName As String, ByVal ConnString As String) As CLS_BookInfo
            Dim dt As DataTable = CLS_Db.Table(ConnString, SelectBook & "WHERE b.des_bloq = @key AND b.estatus = 'A' AND b.fol_init > 0", "@key", BookName)
            If dt.Rows.Count = 0 Then dt = CLS_Db.Table(ConnString, SelectBook & "WHERE m.tab_enc = @key AND b.estatus = 'A'", "@key", BookName)
            Return ToBook(dt)
        End Function

        Friend Shared Function FindBook(ByVal BookId As Integer, ByVal ConnString As String) As CLS_BookInfo
            Return ToBook(CLS_Db.Table(ConnString, SelectBook & "WHERE b.cve_bloq = @id", "@id", BookId))
        End Function

        Private Shared Function ToBook(ByVal dt As DataTable) As CLS_BookInfo
            If dt.Rows.Count = 0 Then Return Nothing
            Dim r As DataRow = dt.Rows(0)
            Return New CLS_BookInfo With {.Id = CInt(r("cve_bloq")), .Name = CStr(r("des_bloq")), .Description = r("descripcion").ToString(),
                                          .TemplateId = If(IsDBNull(r("id_template")), 0, CInt(r("id_template"))),
                                          .HeaderTableName = CStr(r("tab_enc")), .DetailTableName = r("tab_det").ToString()}
        End Function

    End Class

    ''' <summary>
    ''' The registry's id of a book by its key.
    ''' </summary>
    Public Class CLS_Conf_Bloq

        ''' <summary>
        ''' The id (cve_bloq) of the active book with this key, 0 when there is none.
        ''' </summary>
        Public Function GetBookId(ByVal BookName As String) As Integer
            Dim book As CLS_BookInfo = CLS_MAESTRA.FindBook(BookName, Nothing)
            Return If(book Is Nothing, 0, book.Id)
        End Function

    End Class

End Namespace
