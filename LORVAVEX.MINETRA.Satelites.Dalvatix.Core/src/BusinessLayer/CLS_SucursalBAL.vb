Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.DataLayer

Namespace BusinessLayer

    ''' <summary>
    ''' The company's branches (book eFact_Sucursales) and their addresses.
    ''' </summary>
    Public Class CLS_SucursalBAL

        Private ReadOnly m_Book As New CLS_DalvatixBook("eFact_Sucursales", "Sucursales", "Nombre", "Calle", "NoExterior", "NoInterior", "Referencia", "Colonia",
                                                        "Localidad", "Municipio", "Estado", "Pais", "CodigoPostal")

        Public Function GetSucursalesBookStructure(ByVal AssemblyName As String) As CLS_BookStructure
            Return m_Book.GetBookStructure(AssemblyName)
        End Function

        ''' <summary>
        ''' The branch with this id (a number or its text); Nothing when there is none.
        ''' </summary>
        Public Function GetSucursal(ByVal Id As Object) As CLS_SurcursalInfo
            If Id Is Nothing OrElse IsDBNull(Id) OrElse Not IsNumeric(Id) Then Return Nothing
            Return m_Book.Find(Of CLS_SurcursalInfo)("NUM_DOC = @Id", "@Id", CInt(Id)).FirstOrDefault()
        End Function

    End Class

End Namespace

''' <summary>
''' The branches under the root name (one class: BusinessLayer.CLS_SucursalBAL).
''' </summary>
Public Class CLS_SucursalBAL
    Inherits BusinessLayer.CLS_SucursalBAL
End Class
