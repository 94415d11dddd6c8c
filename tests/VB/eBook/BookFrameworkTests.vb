Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.DefaultBooks
Imports LORVAVEX.PROCNASA
Imports LORVAVEX.PROCNASA.DataAccess

''' <summary>
''' The eBook framework against the SQL Server stand-in: books declared in code, their documents.
''' </summary>
Public Class BookFrameworkTests

    ''' <summary>
    ''' Every test in this file and the screen tests calls this first. It replaces the shared
    ''' [GLOBAL].CONFIG object and loads its values, and the connection string the tests pass to the
    ''' book functions is then read from it.
    ''' </summary>
    Friend Shared Sub ReadSettings()
        [GLOBAL].CONFIG = New BusinessLayer.CLS_Config99("Lorvavex")
        [GLOBAL].CONFIG.Read()
    End Sub

    ''' <summary>
    ''' A book with header and line fields, declared as the parts declare theirs (002's GetBookStructure).
    ''' </summary>
    Friend Shared Function LinesBook(ByVal key As String, ParamArray extraFields() As String) As CLS_BookStructure
        Dim template As New CLS_Template With {.Description = key}
        ' Fields with SectionType "E" are the ones the tests later read from the header table
        ' (Clave, Total, Fecha). Fields with "D" are read from the detail table, one row per line.
        template.Fields.Add(New CLS_Template_Fields With {.FieldName = "Clave", .FieldType = "TEXTO", .Length = 20, .SectionType = "E"c, .Description = "Clave"})
        template.Fields.Add(New CLS_Template_Fields With {.FieldName = "Total", .FieldType = "NUMERO", .SectionType = "E"c, .Description = "Total"})
        template.Fields.Add(New CLS_Template_Fields With {.FieldName = "Fecha", .FieldType = "FECHA", .SectionType = "E"c, .Description = "Fecha"})
        template.Fields.Add(New CLS_Template_Fields With {.FieldName = "Codigo", .FieldType = "TEXTO", .Length = 20, .SectionType = "D"c})
        template.Fields.Add(New CLS_Template_Fields With {.FieldName = "Cantidad", .FieldType = "NUMERO", .SectionType = "D"c})
        ' Each extra name becomes a header text field with no length set. With no extra names the
        ' book has exactly five fields.
        For Each name As String In extraFields
            template.Fields.Add(New CLS_Template_Fields With {.FieldName = name, .FieldType = "TEXTO", .SectionType = "E"c})
        Next
        ' Table names are built from the key, so "PRU_Pedido" gives PRU_PedidoENC for headers and
        ' PRU_PedidoDET for lines. The tests still look them up through GetHeaderTableName and
        ' GetDetailTableName.
        Dim book As New CLS_BookInfo With {.Name = key, .Description = key, .HeaderTableName = key & "ENC", .DetailTableName = key & "DET"}
        Return New CLS_BookStructure("PRUEBAS", book, key, template)
    End Function

    ''' <summary>
    ''' Builds one detail line. The quantity goes in as text through CStr, so 7 becomes "7", and the
    ''' value is tagged as numeric.
    ''' </summary>
    Private Shared Function Line(ByVal codigo As String, ByVal cantidad As Double) As List(Of CLS_FieldValues)
        Return New List(Of CLS_FieldValues) From {New CLS_FieldValues("Codigo", codigo, FieldType.tText), New CLS_FieldValues("Cantidad", CStr(cantidad), FieldType.tNumeric)}
    End Function

    ''' <summary>
    ''' 006's company book bookStruct creates its registry entry and table, and CLS_CompaniaDAO then
    ''' inserts, reads and updates the company through it; declaring the book again adds a new field's column.
    ''' </summary>
    <Fact>
    Public Sub CompanyBookStructureCreatesItsTableAndTheDaoWritesThroughIt()
        ReadSettings()
        Dim result As Boolean
        ' The company book is declared in code for the "PRUEBAS" group. The Boolean passed to
        ' VerifyBookStruct starts False, so the assert below only passes if the call sets it to
        ' True.
        Dim bookStruct As CLS_BookStructure = New CLS_CompaniaBAL().GetCompanyInfobookStructure("PRUEBAS")
        Call New CLS_Book().VerifyBookStruct(bookStruct, result)
        Assert.True(result)
        ' For this book the header table name resolves to the key itself, unlike LinesBook's key &
        ' "ENC".
        Assert.Equal("eFact_CompanyInfo", Functions.GetHeaderTableName("eFact_CompanyInfo", [GLOBAL].CONFIG.SystemConnectionString))

        Dim dao As New CLS_CompaniaDAO
        Dim info As New CLS_CompaniaInfo With {.Rfc = "AAA010101AAA", .RazonSocial = "Empresa de prueba"}
        info.DomicilioFical.Calle = "Reforma"
        ' Insert returns the new id, which must be positive. Update then must report exactly one
        ' row changed.
        info.Id = dao.Insert(info)
        Assert.True(info.Id > 0)
        info.RazonSocial = "Empresa cambiada"
        Assert.Equal(1, dao.Update(info))
        ' The company is read back through the business layer rather than the DAO, so both the
        ' plain field and the nested address field must survive the round trip.
        Dim read As CLS_CompaniaInfo = New CLS_CompaniaBAL().GetCompaniaInfo()
        Assert.Equal("Empresa cambiada", read.RazonSocial)
        Assert.Equal("Reforma", read.DomicilioFical.Calle)

        ' The field is added to the same structure and verified again, and the new column "curp"
        ' must then appear in the company table.
        bookStruct.Template.Fields.Add(New CLS_Template_Fields With {.FieldName = "curp", .FieldType = "TEXTO", .SectionType = "E"c})
        Call New CLS_Book().VerifyBookStruct(bookStruct, result)
        Assert.True(dao.GetCompaniaInfoAsTable().Columns.Contains("curp"))
    End Sub

    ''' <summary>
    ''' A document with lines: InsertinBook numbers documents from the book's folio, UpdateinBook
    ''' rewrites the header (typed values given as text) and replaces the lines.
    ''' </summary>
    <Fact>
    Public Sub DocumentWithLinesIsInsertedReadAndUpdated()
        ReadSettings()
        Dim cs As String = [GLOBAL].CONFIG.SystemConnectionString
        Dim result As Boolean
        ' The result is not checked here; the book only has to be in place for the inserts.
        Call New CLS_Book().VerifyBookStruct(LinesBook("PRU_Pedido"), result)

        ' Clave is given without a type, while Total is tagged TypeNumeric with its number written
        ' as text.
        Dim header As New List(Of CLS_FieldValues) From {New CLS_FieldValues("Clave", "P-1"), New CLS_FieldValues("Total", "10.5", FieldType.TypeNumeric)}
        ' The first document goes in with two lines, and the return value is its document number.
        Dim first As Integer = Functions.InsertinBook("PRU_Pedido", header, New List(Of List(Of CLS_FieldValues)) From {Line("A", 1), Line("B", 2)}, cs)
        ' Nothing is accepted for the lines and gives a header-only document. Its number must be
        ' exactly one above the first, so first = 1 gives second = 2.
        Dim second As Integer = Functions.InsertinBook("PRU_Pedido", header, Nothing, cs)
        Assert.Equal(first + 1, second)

        ' num_doc tagged as PK names the document to rewrite. Fecha is given as Text "2024-03-01"
        ' but must read back as 1 March 2024. Clave is left out and must still read "P-1".
        header = New List(Of CLS_FieldValues) From {New CLS_FieldValues("num_doc", CStr(first), FieldType.PK), New CLS_FieldValues("Total", "99.25", FieldType.AsNumber),
                                                    New CLS_FieldValues("Fecha", "2024-03-01", FieldType.Text)}
        ' UpdateinBook must return 1 for the one document rewritten, and its line list holds only
        ' the single line C.
        Assert.Equal(1, Functions.UpdateinBook("PRU_Pedido", header, New List(Of List(Of CLS_FieldValues)) From {Line("C", 7)}, first, cs))

        Dim enc As DataTable = SqlHelper.ExecuteDatatable(String.Format("SELECT * FROM {0} WHERE num_doc = {1}", Functions.GetHeaderTableName("PRU_Pedido", cs), first), cs)
        Assert.Equal("P-1", enc.Rows(0)("Clave"))
        Assert.Equal(99.25, CDbl(enc.Rows(0)("Total")))
        Assert.Equal(New Date(2024, 3, 1), CDate(enc.Rows(0)("Fecha")))
        Dim det As DataTable = SqlHelper.ExecuteDatatable(String.Format("SELECT * FROM {0} WHERE num_doc = {1}", Functions.GetDetailTableName("PRU_Pedido", cs), first), cs)
        ' Only one detail row may remain for the document, so the old lines A and B were replaced
        ' rather than kept alongside C.
        Assert.Equal(1, det.Rows.Count)
        Assert.Equal("C", det.Rows(0)("Codigo"))
        Assert.Equal(7.0, CDbl(det.Rows(0)("Cantidad")))
    End Sub

End Class
