Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.InventCore.EntityObjects

Namespace BusinessLayer

    ''' <summary>
    ''' The suppliers of the inventory and purchasing modules: the framework's supplier book (eSupplier)
    ''' with its lookups, its help and bindings, and the book of the suppliers' users.
    ''' </summary>
    Public Class CLS_SupplierBAL
        Inherits CoreFoundation.eBook.BusinessLayer.DefaultBooks.CLS_SupplierBAL

        Private Const BookName As String = "eSupplier"

        ''' <summary>
        ''' The supplier with that RFC, Nothing when there is none.
        ''' </summary>
        Public Function GetSupplierByRFC(ByVal RFC As String) As CLS_SupplierInfo
            Return Find(Function(s) s.RFC = RFC)
        End Function

        ''' <summary>
        ''' The supplier with that folio (its document number), Nothing when there is none.
        ''' </summary>
        Public Function GetSupplier(ByVal Folio As Integer) As CLS_SupplierInfo
            Return Find(Function(s) s.Id = Folio)
        End Function

        ''' <summary>
        ''' The help of the suppliers (RFC, RazonSocial), created when missing.
        ''' </summary>
        Public Function GetSupplierHelpConfiguration() As Integer
            Dim bookInfo As CoreFoundation.eBook.EntityObjects.CLS_BookInfo = New CLS_Book().GetBook(BookName)
            If bookInfo Is Nothing Then Return 0
            Dim helpBAL As New CLS_HELP
            Dim info As New CoreFoundation.eBook.EntityObjects.CLS_TabEstInfo With {.Description = "AYUDA-" & BookName}
            Dim found As List(Of CoreFoundation.eBook.EntityObjects.CLS_TabEstInfo) = helpBAL.FindBy(info)
            If found IsNot Nothing AndAlso found.Count > 0 Then Return found(0).Id
            With info
                .Field1 = "RFC" : .Header1 = "RFC" : .Field2 = "RazonSocial" : .Header2 = "Razón Social"
                .TableName = bookInfo.HeaderTableName
                .Code = "AF4-" & bookInfo.Id.ToString
            End With
            Return helpBAL.Save(info)
        End Function

        Public Sub AyudaSupplier()
            GetSupplierHelpConfiguration()
        End Sub

        ''' <summary>
        ''' The binding of one field of the supplier book, created when missing.
        ''' </summary>
        Public Function GetBinding(ByVal FieldName As String, ByVal FieldDescription As String) As Integer
            Return New SupplierCatalog().GetBinding(FieldName, FieldDescription)
        End Function

        ''' <summary>
        ''' The users of the suppliers (book eSupplierUsers): name, login, password, mail and supplier.
        ''' </summary>
        Public Function GetBookStructureSupplierUsers(ByVal AssemblyName As String) As CLS_BookStructure
            Return CLS_CatalogoBAL.CatalogStructure(AssemblyName, "eSupplierUsers", "Usuarios de Proveedores", "Name", "UserName", "Password", "EMAIL", "SupplierId")
        End Function

        Private Function Find(ByVal Condition As Func(Of CoreFoundation.eBook.EntityObjects.DefaultBooks.CLS_SupplierInfo, Boolean)) As CLS_SupplierInfo
            Dim s As CoreFoundation.eBook.EntityObjects.DefaultBooks.CLS_SupplierInfo = GetSuppliers().FirstOrDefault(Condition)
            If s Is Nothing Then Return Nothing
            Return New CLS_SupplierInfo With {.Id = s.Id, .RFC = s.RFC, .NombreComercial = s.NombreComercial, .RazonSocial = s.RazonSocial}
        End Function

        ''' <summary>
        ''' The supplier book seen as a catalogue, for its bindings.
        ''' </summary>
        Private Class SupplierCatalog
            Inherits CLS_CatalogoBAL
            Public Sub New()
                MyBase.New(BookName, "", "Proveedores")
            End Sub
        End Class

    End Class

End Namespace
