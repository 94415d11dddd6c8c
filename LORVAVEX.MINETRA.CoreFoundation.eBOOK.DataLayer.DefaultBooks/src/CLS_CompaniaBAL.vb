Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks

Namespace Global.LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks

    ''' <summary>
    ''' The company data of the program (book eFact_CompanyInfo) through CLS_CompaniaDAO. It lives in this
    ''' project, next to the DAO it wraps, because the DAO stands on the CoreFoundation project.
    ''' </summary>
    Public Class CLS_CompaniaBAL

        Public Property ConnectionString As String

        ''' <summary>
        ''' The company record, Nothing when there is none.
        ''' </summary>
        Public Function GetCompaniaInfo() As CLS_CompaniaInfo
            Return New eBOOK.DataLayer.DefaultBooks.CLS_CompaniaDAO With {.ConnectionString = ConnectionString}.GetCompaniaInfo()
        End Function

        ''' <summary>
        ''' The book of the company data: one document with the fields CLS_CompaniaDAO reads and writes.
        ''' </summary>
        Public Function GetCompanyInfobookStructure(ByVal AssemblyName As String) As CLS_BookStructure
            Dim book As New CLS_BookInfo With {.Name = eBOOK.DataLayer.DefaultBooks.CLS_CompaniaDAO.m_BookNamePrefix, .Description = "Información de la compañía",
                                               .HeaderTableName = eBOOK.DataLayer.DefaultBooks.CLS_CompaniaDAO.m_BookNamePrefix}
            Dim template As New CLS_Template With {.Description = "Información de la compañía"}
            Dim fields As String(,) = {{"rfc", "RFC", "13"}, {"razonSocial", "Razón social", "255"}, {"calle", "Calle", "100"}, {"noExterior", "No. exterior", "20"},
                                       {"noInterior", "No. interior", "20"}, {"colonia", "Colonia", "100"}, {"localidad", "Localidad", "100"},
                                       {"municipio", "Municipio", "100"}, {"estado", "Estado", "100"}, {"pais", "País", "100"},
                                       {"codigoPostal", "Código postal", "10"}, {"referencia", "Referencia", "255"}, {"telefono", "Teléfono", "50"}}
            For i As Integer = 0 To fields.GetUpperBound(0)
                template.Fields.Add(New CLS_Template_Fields With {.FieldName = fields(i, 0), .Description = fields(i, 1), .FieldType = "TEXTO",
                                                                  .Length = CInt(fields(i, 2)), .SectionType = "E"c, .BaseField = i + 1, .Coord_X = 5,
                                                                  .Coord_Y = 5 + 21 * i, .Width = 300, .TabIndex = 5 * (i + 1), .isMandatory = (i < 2)})
            Next
            Return New CLS_BookStructure(AssemblyName, book, "Book con la información fiscal de la compañía.", template)
        End Function

    End Class

End Namespace
