Namespace eBook.BusinessLayer.DefaultBooks

    Partial Public Class CLS_SupplierBAL

        ''' <summary>
        ''' The supplier book as a module declares it (the inventory and purchasing modules list it among
        ''' their books).
        ''' </summary>
        Public Function GetBookStructure(ByVal AssemblyName As String) As CLS_BookStructure
            Return m_Book.GetBookStructure(AssemblyName)
        End Function

    End Class

End Namespace
