Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Dalvatix
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.BusinessLayer
Imports LORVAVEX.PROCNASA
Imports NPOI.SS.UserModel

''' <summary>
''' The customers' Excel sheets that 007 turns into pre-invoices: one invoice a row (xFEC650010
''' "Contoso Media", xFEC650011 "Cliente Ejemplo") and the interface sheets grouped by folio
''' (xFEC750013 [EXL_TMP], xFEC780010 [EXL_2018]), each opened from its menu item.
''' </summary>
<Collection("GUI")>
Public Class PreInvoiceSheetsTests
    Inherits ScreenTest

    ''' <summary>
    ''' An Excel 97-2003 sheet of Width columns: a title in the first row (the screens read the other
    ''' cells of that row as the columns' names, ColumnN), then one row per dictionary of column and
    ''' value (numbers as numbers).
    ''' </summary>
    Private Function Sheet(ByVal name As String, ByVal width As Integer, ByVal ParamArray rows() As Dictionary(Of Integer, Object)) As String
        Dim book As New NPOI.HSSF.UserModel.HSSFWorkbook()
        Dim page As ISheet = book.CreateSheet("Hoja1")
        page.CreateRow(0).CreateCell(0).SetCellValue("Facturas " & Tag)
        For r As Integer = 0 To rows.Length - 1
            Dim row As IRow = page.CreateRow(r + 1)
            row.CreateCell(width - 1)
            For Each cell As KeyValuePair(Of Integer, Object) In rows(r)
                If TypeOf cell.Value Is String Then row.CreateCell(cell.Key).SetCellValue(CStr(cell.Value)) Else row.CreateCell(cell.Key).SetCellValue(CDbl(cell.Value))
            Next
        Next
        Dim file As String = IO.Path.Combine(Folder, name)
        Using stream As New IO.FileStream(file, IO.FileMode.Create)
            book.Write(stream)
        End Using
        Return file
    End Function

    ''' <summary>
    ''' Opens the menu item's sheet screen, imports the file into its grid and saves it; gives the
    ''' grid's column and what the screen said.
    ''' </summary>
    Private Function ImportAndSave(ByVal item As String, ByVal file As String, ByVal field As String, ByRef shown As List(Of String)) As List(Of String)
        Dim grid As List(Of String) = Nothing
        Dim said As List(Of String) = Answering(AddressOf Member(Of BarItem)(Main, item).PerformClick, {file},
            look:=Sub(screen)
                      Member(Of BarItem)(screen, "bbtnImportar").PerformClick()
                      grid = Column(Member(Of GridView)(screen, "GridView1"), field)
                      Member(Of BarItem)(screen, "bbtnGuardar").PerformClick()
                  End Sub)
        shown = grid
        Return said
    End Function

    ''' <summary>
    ''' Contoso Media (eFacturasWatcher): each row shown, then saved as a pre-invoice of series 1 with
    ''' the lines whose amount is set.
    ''' </summary>
    <Fact>
    Public Sub ContosoSheetRowsAreSavedAsPreInvoicesOfSeriesOne()
        Dim serie As CLS_SerieInfo = SeriesOne()
        Dim rfc As String = "CON" & Tag & "A1"
        Dim rows As New List(Of Dictionary(Of Integer, Object))
        For folio As Integer = 1 To 2
            rows.Add(New Dictionary(Of Integer, Object) From {{2, "Coyoacán"}, {3, "Centro"}, {4, "c" & Tag & "@example.com"}, {5, "Anuncio"}, {6, "Spot"},
                     {11, "Reforma"}, {12, "CDMX"}, {13, folio}, {14, 116 * folio}, {16, 16 * folio}, {17, 100}, {18, If(folio = 1, 0, 100)},
                     {24, "Contoso " & Tag}, {25, "Obs " & folio}, {26, rfc}, {28, 100 * folio}})
        Next
        Dim shown As List(Of String) = Nothing

        Dim said As List(Of String) = ImportAndSave("eFacturasWatcherBarButtonItem", Sheet("contoso.xls", 29, rows.ToArray()), "Rfc", shown)

        Assert.Equal({rfc, rfc}, shown)
        Assert.Contains("Presione el botón para continuar: Informacion se guardo de forma correcta.", said)
        Dim ops As List(Of CLS_OperacionInfo) = PreInvoices(serie.BookId, rfc)
        Assert.Equal({"1", "2"}, ops.Select(Function(o) o.NumeroControl))
        Assert.Equal({1, 2}, ops.Select(Function(o) o.Detalle.Count))
        Assert.Equal({"Anuncio", "Spot"}, ops(1).Detalle.Select(Function(d) d.Descripcion))
        Assert.Equal(232D, ops(1).TotalImporte)
        Assert.Equal("Contoso " & Tag, ops(0).Receptor.RazonSocial)
        Assert.Equal("Reforma", ops(0).Receptor.DomicilioFical.Calle)
        Assert.Equal("Obs 2", ops(1).Observaciones3)
    End Sub

    ''' <summary>
    ''' Contoso Media: the sheets of two imports are both saved; two imports, the first with a blank
    ''' subtotal, are not reported saved.
    ''' </summary>
    <Fact>
    Public Sub ContosoSheetsOfTwoImportsAreSavedAndAFailedSaveIsNotReportedSaved()
        Dim serie As CLS_SerieInfo = SeriesOne()
        Dim rfc As String = "COD" & Tag & "F6"
        Dim rows As New List(Of Dictionary(Of Integer, Object))
        For folio As Integer = 1 To 4
            rows.Add(New Dictionary(Of Integer, Object) From {{5, "Anuncio"}, {13, folio}, {14, 116}, {16, 16}, {17, 100}, {24, "Contoso " & Tag}, {26, rfc}, {28, 100}})
        Next
        rows(2).Remove(28)
        Dim twice As Action(Of Windows.Forms.Form) = Sub(screen)
                                                          Member(Of BarItem)(screen, "bbtnImportar").PerformClick()
                                                          Member(Of BarItem)(screen, "bbtnImportar").PerformClick()
                                                          Member(Of BarItem)(screen, "bbtnGuardar").PerformClick()
                                                      End Sub

        Dim said As List(Of String) = Answering(AddressOf Member(Of BarItem)(Main, "eFacturasWatcherBarButtonItem").PerformClick, {Sheet("uno.xls", 29, rows(0)), Sheet("dos.xls", 29, rows(1))}, look:=twice)
        Assert.Contains("Presione el botón para continuar: Informacion se guardo de forma correcta.", said)
        Assert.Equal({"1", "2"}, PreInvoices(serie.BookId, rfc).Select(Function(o) o.NumeroControl))

        said = Answering(AddressOf Member(Of BarItem)(Main, "eFacturasWatcherBarButtonItem").PerformClick, {Sheet("blanco.xls", 29, rows(2)), Sheet("cuatro.xls", 29, rows(3))}, look:=twice)
        Assert.True(said.Any(Function(m) m.StartsWith(": SaveDataToPrefacturaMinetra : ")), String.Join(" | ", said))
        Assert.DoesNotContain("Presione el botón para continuar: Informacion se guardo de forma correcta.", said)
    End Sub

    ''' <summary>
    ''' Cliente Ejemplo: each row shown, then saved as a pre-invoice of series 1 with those of its five
    ''' line slots whose unit value is set.
    ''' </summary>
    <Fact>
    Public Sub ClienteEjemploSheetRowsAreSavedAsPreInvoicesOfSeriesOne()
        Dim serie As CLS_SerieInfo = SeriesOne()
        Dim rfc As String = "EJE" & Tag & "B2"
        Dim row As New Dictionary(Of Integer, Object) From {{2, 3}, {3, 1}, {7, "Tlalpan"}, {9, "e" & Tag & "@example.com"}, {10, "1234"}, {11, "Licencia"}, {12, "Soporte"},
            {17, "Insurgentes"}, {19, 7}, {20, "TRANSFERENCIA"}, {21, 174}, {23, 40}, {24, 30}, {28, 24}, {29, "PZA"}, {35, "PUE"}, {37, "Ejemplo " & Tag},
            {39, rfc}, {41, 150}, {42, 120}, {43, 30}}
        Dim shown As List(Of String) = Nothing

        ImportAndSave("ImportArchivosExcelBellaLiaBButtonItm", Sheet("ejemplo.xls", 47, row), "Total", shown)

        Assert.Equal({"174"}, shown)
        Dim op As CLS_OperacionInfo = Assert.Single(PreInvoices(serie.BookId, rfc))
        Assert.Equal("7", op.NumeroControl)
        Assert.Equal("1234", op.NumCtaPago)
        Assert.Equal({3D, 1D}, op.Detalle.Select(Function(d) d.Cantidad))
        Assert.Equal({"PZA", "NO APICA"}, op.Detalle.Select(Function(d) d.Unidades))
        Assert.Equal({120D, 30D}, op.Detalle.Select(Function(d) d.Importe))
        Assert.Equal(150D, op.Subtotal)
    End Sub

    ''' <summary>
    ''' Cliente Ejemplo: the sheets of two imports are both saved.
    ''' </summary>
    <Fact>
    Public Sub ClienteEjemploSheetsOfTwoImportsAreBothSaved()
        Dim serie As CLS_SerieInfo = SeriesOne()
        Dim rfc As String = "EJF" & Tag & "G7"
        Dim files As New List(Of String)
        For folio As Integer = 1 To 2
            files.Add(Sheet("ejemplo" & folio & ".xls", 47, New Dictionary(Of Integer, Object) From {{2, 1}, {19, folio}, {21, 116}, {23, 100}, {28, 16}, {39, rfc}, {41, 100}, {42, 100}}))
        Next

        ImportTwoFilesAndSave("ImportArchivosExcelBellaLiaBButtonItm", files.ToArray())

        Assert.Equal({"1", "2"}, PreInvoices(serie.BookId, rfc).Select(Function(o) o.NumeroControl))
    End Sub

    ''' <summary>
    ''' A line of an interface sheet: folio, series (this test's), branch, customer number and RFC, the
    ''' invoice's amounts (subtotal 100, IVA 16 %, total 116) and the line's quantity, code, text, unit
    ''' value 50 and amount; More adds cells.
    ''' </summary>
    Private Function Line(ByVal folio As Integer, ByVal branch As Integer, ByVal number As Integer, ByVal rfc As String, ByVal quantity As Integer, ByVal code As String,
                          Optional ByVal more As Dictionary(Of Integer, Object) = Nothing) As Dictionary(Of Integer, Object)
        Dim cells As New Dictionary(Of Integer, Object) From {{0, folio}, {1, Tag}, {2, branch}, {6, number}, {7, rfc}, {10, 100}, {11, 0}, {12, 16}, {13, 16}, {14, 116},
            {15, quantity}, {16, "PZA"}, {17, code}, {18, "Producto " & code}, {19, 50}, {20, 50 * quantity}}
        For Each cell In If(more, New Dictionary(Of Integer, Object))
            cells(cell.Key) = cell.Value
        Next
        Return cells
    End Function

    ''' <summary>
    ''' [EXL_TMP]: the lines of two imports checked against the customers and shown, then both saved
    ''' as one unpaid pre-invoice per folio in the series' book, with the optional columns 21 to 24; a
    ''' sheet imported after saving is saved too.
    ''' </summary>
    <Fact>
    Public Sub InterfaceTmpSheetIsSavedAsOneUnpaidPreInvoicePerFolio()
        Dim serie As CLS_SerieInfo = DalvatixTests.NewSerie(Tag, New CLS_Book().GetId("eFact_Operaciones"))
        Dim rfc As String = "TMP" & Tag & "C3"
        Dim number As Integer = Customer(rfc)
        Dim sucursal As Integer = Branch()
        Dim extra As New Dictionary(Of Integer, Object) From {{21, "PAGO 1"}, {22, "CTRL-" & Tag}, {23, "Obs5"}, {24, "Obs10"}}
        Dim files As String() = {Sheet("tmp.xls", 25, Line(1, sucursal, number, rfc, 1, "A"), Line(1, sucursal, number, rfc, 2, "B")), Sheet("tmp2.xls", 25, Line(2, sucursal, number, rfc, 3, "C", extra)), Sheet("tmp3.xls", 25, Line(3, sucursal, number, rfc, 4, "D"))}
        Dim shown As List(Of String) = Nothing
        Dim enabled As Boolean

        Dim said As List(Of String) = Answering(AddressOf Member(Of BarItem)(Main, "ImportacionFacturasExcelInterfaseTMPBButtonItm").PerformClick, files,
            look:=Sub(screen)
                      Member(Of BarItem)(screen, "ImportBarButtonItem").PerformClick()
                      Member(Of BarItem)(screen, "ImportBarButtonItem").PerformClick()
                      shown = Column(Member(Of GridView)(screen, "GridView1"), "Descripcion")
                      Member(Of BarItem)(screen, "SaveBarButtonItem").PerformClick()
                      enabled = Member(Of BarItem)(screen, "SaveBarButtonItem").Enabled
                      Member(Of BarItem)(screen, "ImportBarButtonItem").PerformClick()
                      Member(Of BarItem)(screen, "SaveBarButtonItem").PerformClick()
                  End Sub)

        Assert.Equal({"Producto A", "Producto B", "Producto C"}, shown.OrderBy(Function(d) d))
        Assert.Contains("Presione el botón para continuar: Información grabada correctamente como Pre-Facturas.", said)
        Assert.False(enabled)
        Dim ops As List(Of CLS_OperacionInfo) = PreInvoices(serie.BookId, rfc)
        Assert.Equal({"A", "B"}, ops(0).Detalle.Select(Function(d) d.Identificacion))
        Assert.Equal({3D}, ops(1).Detalle.Select(Function(d) d.Cantidad))
        Assert.Equal(sucursal, ops(0).Sucursal.Id)
        Assert.Equal({"", "CTRL-" & Tag, ""}, ops.Select(Function(o) o.NumeroControl))
        Assert.Equal({"Obs10", CStr(number)}, {ops(1).Observaciones10, ops(1).ExtraNumerico10.ToString()})
        Assert.Equal("D", ops(2).Detalle.Single().Identificacion)
        Dim header As String = New CLS_Book().GetBook(serie.BookId).HeaderTableName
        Assert.False(CBool(DataAccess.SqlHelper.ExecuteScalar(String.Format("SELECT IsPaid FROM {0} WHERE NUM_DOC = {1}", header, ops(1).Id), [GLOBAL].CONFIG.SystemConnectionString)))
    End Sub

    ''' <summary>
    ''' [EXL_TMP]'s refusals: a folio of a series that does not exist stops the saving, and saving again
    ''' once the series exists stores the folio saved before it once; a file that is no workbook closes
    ''' the screen with its message.
    ''' </summary>
    <Fact>
    Public Sub InterfaceTmpSheetWithUnknownSeriesOrNoWorkbookIsRefused()
        Dim rfc As String = "TMX" & Tag & "D4"
        Dim sucursal As Integer = Branch()
        Dim number As Integer = Customer(rfc)
        Dim bookId As Integer = DalvatixTests.NewSerie("K" & Tag, New CLS_Book().GetId("eFact_Operaciones")).BookId
        Dim file As String = Sheet("tmp.xls", 21, Line(1, sucursal, number, rfc, 1, "A", New Dictionary(Of Integer, Object) From {{1, "K" & Tag}}), Line(2, sucursal, number, rfc, 1, "B"))
        Dim broken As String = IO.Path.Combine(Folder, "roto.xls")
        IO.File.WriteAllText(broken, "no es un libro")
        Dim closed As Boolean

        Dim said As List(Of String) = Answering(AddressOf Member(Of BarItem)(Main, "ImportacionFacturasExcelInterfaseTMPBButtonItm").PerformClick, {file, broken},
            look:=Sub(screen)
                      Member(Of BarItem)(screen, "ImportBarButtonItem").PerformClick()
                      Member(Of BarItem)(screen, "SaveBarButtonItem").PerformClick()
                      DalvatixTests.NewSerie(Tag, bookId)
                      Member(Of BarItem)(screen, "SaveBarButtonItem").PerformClick()
                      Member(Of BarItem)(screen, "ImportBarButtonItem").PerformClick()
                      closed = Not screen.Visible
                  End Sub)

        Assert.Contains(String.Format(": Serie ( {0} ) no existe en F@cturak, se interrumpió el Proceso.", Tag), said)
        Assert.Equal({"A", "B"}, PreInvoices(bookId, rfc).Select(Function(o) o.Detalle(0).Identificacion))
        Assert.True(said.Any(Function(m) m.StartsWith(": ReadFileData: ")), String.Join(" | ", said))
        Assert.True(closed)
    End Sub

    ''' <summary>
    ''' [EXL_2018]: each folio saved as a pre-invoice with the CFDI 3.3 defaults (use G03, method PPD,
    ''' form 99), its lines' 16 % IVA and the SAT keys of the product catalogue (eProduct) by code.
    ''' </summary>
    <Fact>
    Public Sub Interface2018SheetIsSavedWithTheProductsSatKeys()
        Dim serie As CLS_SerieInfo = DalvatixTests.NewSerie(Tag, New CLS_Book().GetId("eFact_Operaciones"))
        Dim rfc As String = "EXL" & Tag & "E5"
        Dim code As String = "K" & Tag
        Dim made As Boolean
        Call New CLS_Book().VerifyBookStruct(New DefaultBooks.CLS_ProductBAL().GetBookStructure("eFacturas"), made)
        Functions.InsertinBook("eProduct", New List(Of CLS_FieldValues) From {New CLS_FieldValues("Clave", code), New CLS_FieldValues("ClaveProdServ", "43232400"),
            New CLS_FieldValues("ClaveUnidad", "H87"), New CLS_FieldValues("DescripcionSAT", "Software"), New CLS_FieldValues("UnidadSAT", "Pieza")}, Nothing)
        Dim file As String = Sheet("2018.xls", 22, Line(5, Branch(), Customer(rfc), rfc, 2, code, New Dictionary(Of Integer, Object) From {{21, "CP-1"}}))

        Answering(AddressOf Member(Of BarItem)(Main, "ImportacionFacturasExcelInterfase2018BButtonItm").PerformClick, {file},
            look:=Sub(screen)
                      Member(Of BarItem)(screen, "ImportBarButtonItem").PerformClick()
                      Member(Of BarItem)(screen, "SaveBarButtonItem").PerformClick()
                  End Sub)

        Dim op As CLS_OperacionInfo = Assert.Single(PreInvoices(serie.BookId, rfc))
        Assert.Equal({"G03", "PPD", "99"}, {op.UsoCFDI, op.MetodoPago, op.FormaPago})
        Dim detail As CLS_OperacionDetalleInfo = Assert.Single(op.Detalle)
        Assert.Equal({"43232400", "H87", "Software", "Pieza", "CP-1"}, {detail.ClaveProdServ, detail.ClaveUnidad, detail.DescripcionLarga, detail.Observaciones, detail.CuentaPredial})
        Assert.Equal({50D, 100D, 16D}, {detail.ExtraNumerico1, detail.ExtraNumerico2, detail.ExtraNumerico3})
    End Sub

    ''' <summary>
    ''' [EXL_2018]: the sheets of two imports are both saved, not the sheet refused before them; a sheet
    ''' imported after saving (its folio as text, a blank description) is saved too, its folio once when
    ''' the next folio's series, missing, stops the saving and the saving is done again once it exists.
    ''' </summary>
    <Fact>
    Public Sub Interface2018SheetsOfTwoImportsAreSavedButNotARefusedOne()
        Dim serie As CLS_SerieInfo = DalvatixTests.NewSerie(Tag, New CLS_Book().GetId("eFact_Operaciones"))
        Dim rfc As String = "EXM" & Tag & "F6"
        Dim number As Integer = Customer(rfc)
        Dim sucursal As Integer = Branch()
        Dim made As Boolean
        Call New CLS_Book().VerifyBookStruct(New DefaultBooks.CLS_ProductBAL().GetBookStructure("eFacturas"), made)
        Dim later As Dictionary(Of Integer, Object) = Line(3, sucursal, number, rfc, 3, "C", New Dictionary(Of Integer, Object) From {{0, "03"}})
        later.Remove(18)
        Dim files As String() = {Sheet("mal.xls", 22, Line(8, sucursal, number, rfc, 1, "X"), Line(9, sucursal, number + 1000, rfc, 1, "Y")),
            Sheet("uno.xls", 22, Line(1, sucursal, number, rfc, 1, "A")), Sheet("dos.xls", 22, Line(2, sucursal, number, rfc, 2, "B")), Sheet("tres.xls", 22, later, Line(4, sucursal, number, rfc, 4, "D", New Dictionary(Of Integer, Object) From {{1, "Z" & Tag}}))}

        Answering(AddressOf Member(Of BarItem)(Main, "ImportacionFacturasExcelInterfase2018BButtonItm").PerformClick, files,
            look:=Sub(screen)
                      For Each item As String In {"ImportBarButtonItem", "ImportBarButtonItem", "ImportBarButtonItem", "SaveBarButtonItem", "ImportBarButtonItem", "SaveBarButtonItem"}
                          Member(Of BarItem)(screen, item).PerformClick()
                      Next
                      DalvatixTests.NewSerie("Z" & Tag, serie.BookId)
                      Member(Of BarItem)(screen, "SaveBarButtonItem").PerformClick()
                  End Sub)

        Dim ops As List(Of CLS_OperacionInfo) = PreInvoices(serie.BookId, rfc)
        Assert.Equal({"A", "B", "C", "D"}, ops.Select(Function(o) o.Detalle(0).Identificacion))
        Assert.Equal("SIN DESCRIPCION", ops(2).Detalle(0).Descripcion)
    End Sub

End Class
