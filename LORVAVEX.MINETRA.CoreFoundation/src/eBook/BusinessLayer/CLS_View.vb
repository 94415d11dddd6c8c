Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer

Namespace eBook.BusinessLayer

    ''' <summary>
    ''' A view over a book: a template of its own (named by its description) with the fields shown.
    ''' </summary>
    Public Class CLS_View
        Inherits CLS_Template

        Public Property BookId As Integer
        Public Property ParentTemplate As Integer

        Public Sub New()
        End Sub

        Public Sub New(ByVal ViewId As Integer)
            Id = ViewId
            Dim dt As DataTable = CLS_Db.Table(Nothing, "SELECT BookId, ParentTemplate FROM dbtemplates WHERE Id = @Id", "@Id", ViewId)
            If dt.Rows.Count > 0 Then
                BookId = CInt(dt.Rows(0)("BookId"))
                ParentTemplate = CInt(dt.Rows(0)("ParentTemplate"))
            End If
        End Sub

        ''' <summary>
        ''' Stores the view as a new template; returns its id.
        ''' </summary>
        Public Function Save() As Integer
            Return Insert(Description, BookId, ParentTemplate)
        End Function

    End Class

End Namespace
