Imports LORVAVEX.MINETRA.Satelites.ReciboNETCore.EntityLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.DataLayer
Namespace BusinessLayer

    ''' <summary>
    ''' The payroll types (book eTipoNomina: Name, Description; CLS_TipoNominaInfo).
    ''' </summary>
    Public Class CLS_TipoNominaBAL

        Private Shared ReadOnly Book As New CLS_DalvatixBook("eTipoNomina", "Tipos de nómina", CLS_TipoNominaInfo.CLS_DataBaseFieldName.Name,
                                                             CLS_TipoNominaInfo.CLS_DataBaseFieldName.Description) With {.HeaderTableName = "eTipoNomina", .DetailTableName = "eTipoNominaDET"}

        Public Function GetBookStructure(ByVal AssemblyName As String) As CLS_BookStructure
            Return Book.GetBookStructure(AssemblyName)
        End Function

        ''' <summary>
        ''' Adds the ordinary (O) and extraordinary (E) payrolls when the book holds no type.
        ''' </summary>
        Public Shared Sub InsertDefaultValues()
            If Book.Rows("").Rows.Count > 0 Then Exit Sub
            Book.Save(Book.Values(New CLS_TipoNominaInfo With {.Name = "O", .Description = "Nómina ordinaria"}), 0)
            Book.Save(Book.Values(New CLS_TipoNominaInfo With {.Name = "E", .Description = "Nómina extraordinaria"}), 0)
        End Sub

    End Class

End Namespace
