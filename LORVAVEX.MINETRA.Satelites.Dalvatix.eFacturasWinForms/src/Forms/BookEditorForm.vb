Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.BusinessLayer.AssemblyStructures

''' <summary>
''' The book editor (eBook.xEBC110014) on a book of the invoicing screens, named before the screen loads:
''' by its declaration (BookStructure) when this module makes the book, which is then created or completed
''' as the table verification does, else by its key (BookKey) when another module installs it. A settings
''' book (OnlyOneDocument) opens on its document, a new one while it has none.
''' </summary>
Public Class BookEditorForm
    Inherits WinForms.eBook.xEBC110014

#Region " Miembros "

    ''' <summary>
    ''' The module the invoicing books are declared under.
    ''' </summary>
    Protected Shared ReadOnly ModuleName As String = New CLS_eFacturacion().GetAssemblyName()

    Public Property BookKey As String = ""
    Public Property BookStructure As CLS_BookStructure

#End Region

    Public Sub New()
    End Sub

    Public Sub New(ByVal BookKey As String, Optional ByVal OnlyOneDocument As Boolean = False)
        Me.BookKey = BookKey
        Me.OnlyOneDocument = OnlyOneDocument
    End Sub

    ''' <summary>
    ''' Finds the book (and its document) before the editor loads; a book that does not exist is said and
    ''' the screen closes.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        If bStart AndAlso BookId <= 0 Then
            Try
                Dim books As New CLS_Book
                If BookStructure IsNot Nothing Then
                    Dim result As Boolean
                    books.VerifyBookStruct(BookStructure, result)
                    BookKey = BookStructure.Book.Name
                End If
                BookId = books.GetId(BookKey)
                If BookId <= 0 Then
                    bStart = False
                    MessageBox.Show(String.Format("No existe el book {0}", BookKey), "Importante", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    BeginInvoke(New MethodInvoker(AddressOf Close))
                ElseIf OnlyOneDocument AndAlso DocumentNumber <= 0 Then
                    DocumentNumber = New CLS_BookDataset(BookId, "NUM_DOC > 0").HeaderTable.Rows.Cast(Of DataRow)().Select(Function(r) CInt(r("NUM_DOC"))).DefaultIfEmpty(0).Min()
                End If
            Catch ex As Exception
                MessageBox.Show(String.Format("BookEditorForm.OnLoad: {0}", ex.Message))
            End Try
        End If
        MyBase.OnLoad(e)
    End Sub

End Class
