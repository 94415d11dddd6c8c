Imports System.Windows.Forms
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks
Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.PROCNASA

''' <summary>
''' The book screens of 008 on books declared in code, as the program opens them.
''' </summary>
<Collection("GUI")>
Public Class BookScreensTests

    ''' <summary>
    ''' Declares a fresh lines book, adds the given number of header-only documents, and returns the
    ''' book's id for the screens. It also sets a user in [GLOBAL].gUsuario before any screen opens.
    ''' </summary>
    Private Shared Function NewBook(ByVal key As String, ByVal documents As Integer) As Integer
        BookFrameworkTests.ReadSettings()
        [GLOBAL].gUsuario = New Classes.CLS_USUARIO With {.ID = 1, .Login = "prueba", .Nombre = "Usuario de prueba", .Iniciales = "UP"}
        Dim result As Boolean
        Dim book As CLS_BookStructure = BookFrameworkTests.LinesBook(key)
        Call New CLS_Book().VerifyBookStruct(book, result)
        For i As Integer = 1 To documents
            ' No connection string is passed here. Clave values run "C-1", "C-2", and so on in
            ' insert order, so with documents = 2, document 2 holds "C-2".
            Functions.InsertinBook(key, New List(Of CLS_FieldValues) From {New CLS_FieldValues("Clave", "C-" & i)}, Nothing)
        Next
        ' The id is read from the structure after VerifyBookStruct has run on it.
        Return book.Book.Id
    End Function

    ''' <summary>
    ''' The book editor opened on a document (BookId, DocumentNumber) saves a field edited in its control.
    ''' </summary>
    <Fact>
    Public Sub BookEditorSavesAFieldEditedInItsControl()
        Dim bookId As Integer = NewBook("PRU_Editor", 2)
        ' BookId and DocumentNumber are set in the initializer, before Show is called.
        Using editor As New eBook.xEBC110014 With {.BookId = bookId, .DocumentNumber = 2}
            editor.Show()
            Application.DoEvents()
            ' Find searches nested containers because of the True argument. Single requires
            ' exactly one control named after the field "Clave".
            Dim clave As Control = editor.Controls.Find("Clave", True).Single()
            Assert.Equal("C-2", clave.Text)
            clave.Text = "C-2 cambiada"
            editor.SaveBarButtonItem.PerformClick()
            editor.Close()
        End Using
        Dim header As String = Functions.GetHeaderTableName("PRU_Editor")
        ' NUM_DOC IN (1, 2) ordered by NUM_DOC puts the untouched document first and the edited
        ' one second. This shows Save changed only document 2.
        Dim saved As DataTable = DataAccess.SqlHelper.ExecuteDatatable(String.Format("SELECT Clave FROM {0} WHERE NUM_DOC IN (1, 2) ORDER BY NUM_DOC", header), [GLOBAL].CONFIG.SystemConnectionString)
        Assert.Equal({"C-1", "C-2 cambiada"}, saved.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("Clave"))).ToArray())
    End Sub

    ''' <summary>
    ''' The subset viewer (as 007 opens eBook.Forms.xEBC560012) lists the documents of the subset's book.
    ''' </summary>
    <Fact>
    Public Sub SubsetViewerShowsTheRowsOfItsBook()
        Dim bookId As Integer = NewBook("PRU_Subset", 3)
        ' Code is the key the subset is saved under and fetched by again below. SourceType Book
        ' with SourceId bookId ties the subset to the book just made.
        Dim subset As New CLS_SubsetInfo With {.Code = "SubSet-PRU_Subset", .Title = "Pedidos de prueba", .SourceType = CLS_SubsetInfo.eSubSetSourceType.Book,
                                               .SourceId = bookId, .AllowEdit = True, .MultiSelect = True, .DisplayExcelButton = True}
        Call New CLS_SubSet().Save(subset)
        ' The viewer gets the Id of the saved configuration, looked up by its code, not the object
        ' built above.
        Using viewer As New eBook.Forms.xEBC560012_old(New CLS_SubSet().GetSubSetConfiguration("SubSet-PRU_Subset").Id)
            viewer.AllowEditLayout = False
            viewer.Show()
            Application.DoEvents()
            Dim grid As GridControl = CType(viewer.Controls.Find("SubsetGridControl", True).Single(), GridControl)
            Dim view As GridView = CType(grid.MainView, GridView)
            ' The caption is the subset's Title upper-cased: "Pedidos de prueba" shows as "PEDIDOS
            ' DE PRUEBA".
            Assert.Equal("PEDIDOS DE PRUEBA", viewer.Text)
            Assert.Equal(3, view.RowCount)
            ' The rows must come in insert order, C-1 to C-3, read from the Clave column.
            Assert.Equal({"C-1", "C-2", "C-3"}, Enumerable.Range(0, 3).Select(Function(i) CStr(view.GetRowCellValue(i, "Clave"))).ToArray())
            viewer.Close()
        End Using
    End Sub

End Class
