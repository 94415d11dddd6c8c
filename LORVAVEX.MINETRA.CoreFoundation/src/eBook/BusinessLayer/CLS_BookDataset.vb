Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects

Namespace eBook.BusinessLayer

    ''' <summary>
    ''' The header rows of a book that match a filter (SQL condition on its columns), as a table that
    ''' Update writes back: added rows become new documents (their NUM_DOC is filled in), changed rows
    ''' are rewritten, deleted rows removed with their lines. HeaderTable is Nothing when the book does
    ''' not exist.
    ''' </summary>
    Public Class CLS_BookDataset

        Private ReadOnly m_Book As CLS_BookInfo

        Public Property HeaderTable As DataTable

        Public Sub New(ByVal BookName As String)
            Me.New(BookName, "")
        End Sub

        Public Sub New(ByVal BookName As String, ByVal Filter As String)
            Me.New(CLS_MAESTRA.FindBook(BookName, Nothing), Filter)
        End Sub

        Public Sub New(ByVal BookId As Integer, ByVal Filter As String)
            Me.New(CLS_MAESTRA.FindBook(BookId, Nothing), Filter)
        End Sub

        Private Sub New(ByVal Book As CLS_BookInfo, ByVal Filter As String)
            m_Book = Book
            If Book Is Nothing Then Exit Sub
            Dim sql As String = String.Format("SELECT * FROM [{0}]", Book.HeaderTableName)
            If Not String.IsNullOrWhiteSpace(Filter) Then sql &= " WHERE " & Filter
            HeaderTable = CLS_Db.Table(Nothing, sql & " ORDER BY NUM_DOC")
        End Sub

        Public Sub Update()
            Try
                If HeaderTable Is Nothing Then Exit Sub
                For Each row As DataRow In HeaderTable.Rows.Cast(Of DataRow).ToArray()
                    Select Case row.RowState
                        Case DataRowState.Added
                            row("NUM_DOC") = CLS_BookDocumentDAL.Insert(m_Book, CLS_BookDocumentDAL.FieldsOf(row, CLS_BookDocumentDAL.HeaderColumns), Nothing, Nothing)
                            row("CVE_BLOQ") = m_Book.Id
                        Case DataRowState.Modified
                            CLS_BookDocumentDAL.Update(m_Book, CLS_BookDocumentDAL.FieldsOf(row, CLS_BookDocumentDAL.HeaderColumns), Nothing, CLng(row("NUM_DOC")), Nothing)
                        Case DataRowState.Deleted
                            CLS_BookDocumentDAL.Delete(m_Book, CInt(row("NUM_DOC", DataRowVersion.Original)), Nothing)
                    End Select
                Next
                HeaderTable.AcceptChanges()
            Catch ex As Exception
                Throw New Exception("CLS_BookDataset.Update: " & ex.Message)
            End Try
        End Sub

    End Class

    ''' <summary>
    ''' One document of a book: its header row(s) in dtEnc. SetNumDocto loads a document; a row added to
    ''' an empty dtEnc is a new document, which Save stores (its number then in NUM_DOC and HDRId).
    ''' </summary>
    Public Class CLS_Book_Document

        Private ReadOnly m_Book As CLS_BookInfo
        Private ReadOnly m_ConnectionString As String

        Public Property dtEnc As DataTable
        Public Property HDRId As Integer

        Public Sub New(ByVal Book As CLS_BookInfo)
            Me.New(Book, Nothing)
        End Sub

        Public Sub New(ByVal Book As CLS_BookInfo, ByVal ConnectionString As String)
            m_Book = Book
            m_ConnectionString = ConnectionString
            SetNumDocto(0)
        End Sub

        Public Sub SetNumDocto(ByVal NumDoc As Integer)
            dtEnc = CLS_Db.Table(m_ConnectionString, String.Format("SELECT * FROM [{0}] WHERE NUM_DOC = @n", m_Book.HeaderTableName), "@n", NumDoc)
            HDRId = NumDoc
        End Sub

        Public Sub Save()
            Try
                Dim row As DataRow = dtEnc.Rows(0)
                If row.RowState = DataRowState.Added Then
                    HDRId = CLS_BookDocumentDAL.Insert(m_Book, CLS_BookDocumentDAL.FieldsOf(row, CLS_BookDocumentDAL.HeaderColumns), Nothing, m_ConnectionString)
                    row("NUM_DOC") = HDRId
                    row("CVE_BLOQ") = m_Book.Id
                Else
                    HDRId = CInt(row("NUM_DOC"))
                    CLS_BookDocumentDAL.Update(m_Book, CLS_BookDocumentDAL.FieldsOf(row, CLS_BookDocumentDAL.HeaderColumns), Nothing, HDRId, m_ConnectionString)
                End If
                dtEnc.AcceptChanges()
            Catch ex As Exception
                Throw New Exception("CLS_Book_Document.Save: " & ex.Message)
            End Try
        End Sub

        Public Sub Delete()
            CLS_BookDocumentDAL.Delete(m_Book, HDRId, m_ConnectionString)
            dtEnc.Clear()
        End Sub

    End Class

End Namespace
