Imports System.Windows.Forms
Imports System.Xml.Linq
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Dalvatix
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.BusinessLayer
Imports LORVAVEX.PROCNASA
Imports NPOI.SS.UserModel

''' <summary>
''' 007's screens that bring data in or write files: the Excel imports into pre-invoices (xFEC640010,
''' xFEC640011, xFEC640013), the series' activation file (xFEC400010) and the Alphamicros interface
''' (xFEC600010), reached from the main form as the program reaches them.
''' </summary>
<Collection("GUI")>
Public Class ImportScreensTests
    Inherits ScreenTest

    ''' <summary>
    ''' An Excel 97-2003 workbook in the test's folder: a title row, then the rows (Nothing leaves a cell
    ''' blank). The import screens read the title row as the columns' names, the blank ones as ColumnN.
    ''' </summary>
    Private Function Workbook(ByVal name As String, ByVal title As String, ParamArray rows()() As Object) As String
        Dim book As New NPOI.HSSF.UserModel.HSSFWorkbook()
        Dim sheet As ISheet = book.CreateSheet("Hoja1")
        sheet.CreateRow(0).CreateCell(0).SetCellValue(title)
        For r As Integer = 0 To rows.Length - 1
            Dim row As IRow = sheet.CreateRow(r + 1)
            For c As Integer = 0 To rows(r).Length - 1
                If TypeOf rows(r)(c) Is String Then row.CreateCell(c).SetCellValue(CStr(rows(r)(c)))
                If rows(r)(c) IsNot Nothing AndAlso IsNumeric(rows(r)(c)) AndAlso Not TypeOf rows(r)(c) Is String Then row.CreateCell(c).SetCellValue(CDbl(rows(r)(c)))
            Next
        Next
        Dim file As String = IO.Path.Combine(Folder, name)
        Using stream As New IO.FileStream(file, IO.FileMode.Create)
            book.Write(stream)
        End Using
        Return file
    End Function

    ''' <summary>
    ''' Clicks the button of the screen's file box, as the user does to pick the file.
    ''' </summary>
    Private Shared Sub PickFile(ByVal screen As Form)
        Dim box As DevExpress.XtraEditors.ButtonEdit = Descendants(screen).OfType(Of DevExpress.XtraEditors.ButtonEdit)().First()
        Descendants(box).OfType(Of Button)().First().PerformClick()
    End Sub

    ''' <summary>
    ''' Activation file: the series of a request file (.lf) written as the series' activation answer.
    ''' </summary>
    <Fact>
    Public Sub ActivationFileIsWrittenFromTheRequestFile()
        Dim request As String = IO.Path.Combine(Folder, "solicitud.lf")
        IO.File.WriteAllText(request, "<Folios><Rfc>AAA010101AAA</Rfc><Serie>" & Tag & "</Serie><NoAprobacion>12345</NoAprobacion><AnoAprobacion>2011</AnoAprobacion>" &
                                      "<FolioInicial>1</FolioInicial><FolioSiguiente>1</FolioSiguiente><FolioFinal>500</FolioFinal></Folios>")
        Perform("PerformFoliosActivationFileClick", Main)
        Dim screen As xFEC400010 = Opened(Of xFEC400010)()
        Dim nextPage As Button = Descendants(screen).OfType(Of Button)().First(Function(b) b.Name = "NextButton")
        nextPage.PerformClick()
        Member(Of DevExpress.XtraEditors.RadioGroup)(screen, "RadioGroup1").SelectedIndex = 0
        nextPage.PerformClick()
        Answering(AddressOf Descendants(Member(Of Control)(screen, "btneFile")).OfType(Of Button)().First().PerformClick, {request})
        nextPage.PerformClick()

        Dim output As DevExpress.XtraEditors.ButtonEdit = Member(Of DevExpress.XtraEditors.ButtonEdit)(screen, "btneFileOutput")
        Assert.Equal(String.Format("AAA010101AAA_{0}_1_500_response.lf", Tag), output.Text)
        output.Text = IO.Path.Combine(Folder, output.Text)
        Assert.Equal({": Archivo de activacion generado"}, Answering(AddressOf Member(Of Button)(screen, "btnGenerar").PerformClick))

        Dim answer As XElement = XElement.Load(output.Text)
        Assert.Equal({"AAA010101AAA", Tag, "12345", "2011", "1", "1", "500"}, answer.Elements().Take(7).Select(Function(e) e.Value))
        Assert.Same(Member(Of Object)(screen, "wpFinalizar"), Member(Of DevExpress.XtraWizard.WizardControl)(screen, "WizardControl1").SelectedPage)
    End Sub

    ''' <summary>
    ''' Activation file from data typed on the manual page, whose numbers keep only their leading digits.
    ''' </summary>
    <Fact>
    Public Sub ActivationFileIsWrittenFromTypedData()
        Perform("PerformFoliosActivationFileClick", Main)
        Dim screen As xFEC400010 = Opened(Of xFEC400010)()
        Dim nextPage As Button = Descendants(screen).OfType(Of Button)().First(Function(b) b.Name = "NextButton")
        nextPage.PerformClick()
        Member(Of DevExpress.XtraEditors.RadioGroup)(screen, "RadioGroup1").SelectedIndex = 1
        nextPage.PerformClick()
        Assert.Same(Member(Of Object)(screen, "wpManual"), Member(Of DevExpress.XtraWizard.WizardControl)(screen, "WizardControl1").SelectedPage)
        For Each box In {("txtRfc", "BBB020202BBB"), ("txtSerie", Tag), ("txtNoAprobacion", "777"), ("txtAnioAprobacion", "2012A"), ("txtFolioInicio", "10"), ("txtFolioFin", "")}
            Member(Of Control)(screen, box.Item1).Text = box.Item2
        Next
        nextPage.PerformClick()

        Dim output As DevExpress.XtraEditors.ButtonEdit = Member(Of DevExpress.XtraEditors.ButtonEdit)(screen, "btneFileOutput")
        output.Text = IO.Path.Combine(Folder, output.Text)
        Answering(AddressOf Member(Of Button)(screen, "btnGenerar").PerformClick)
        Assert.Equal(IO.Path.Combine(Folder, String.Format("BBB020202BBB_{0}_10_0_response.lf", Tag)), output.Text)
        Assert.Equal({"BBB020202BBB", Tag, "777", "2012", "10"}, XElement.Load(output.Text).Elements().Take(5).Select(Function(e) e.Value))
    End Sub

    ''' <summary>
    ''' Alphamicros interface: starting it logs the start of the invoicing subprocess and disables the button.
    ''' </summary>
    <Fact>
    Public Sub AlphamicrosInterfaceLogsItsStart()
        Dim log As DataView = Nothing
        Dim enabled As Boolean = True
        Answering(AddressOf Member(Of BarItem)(Main, "InterfaseAlphamicrosBButtonItm").PerformClick,
                  look:=Sub(screen)
                            Dim start As BarItem = Member(Of BarItem)(screen, "bbtnIniciar")
                            start.PerformClick()
                            enabled = start.Enabled
                            log = CType(Member(Of GridControl)(screen, "GridControl1").DataSource, DataView)
                        End Sub)
        Assert.Equal("Iniciando subproceso de Facturación.", Assert.Single(log.Cast(Of DataRowView)())("Proceso"))
        Assert.False(enabled)
    End Sub

    ''' <summary>
    ''' Import of one pre-invoice from Excel (xFEC640010): the first row of the sheet picked in the file box
    ''' becomes a pre-invoice of the default operation book, with its seven line slots; the file dialog
    ''' cancelled afterwards reads and saves nothing.
    ''' </summary>
    <Fact>
    Public Sub ExcelRowBecomesAPreInvoice()
        Dim rfc As String = "PRE" & Tag & "A1"
        Dim row(34) As Object
        row(0) = rfc
        row(34) = "Cliente " & Tag
        row(3) = 2 : row(12) = "Consultoría" : row(25) = 150
        row(4) = 1 : row(13) = "Soporte" : row(26) = 80
        Dim file As String = Workbook("prefactura.xls", "Prefactura", row)
        Dim shown As Integer = 0

        Answering(AddressOf Member(Of BarItem)(Main, "ImportacionPrefacturasExcelBButtonItm").PerformClick, {file, Nothing},
                  look:=Sub(screen)
                            PickFile(screen)
                            shown = CType(Member(Of GridControl)(screen, "FileToIImporGridControl").DataSource, DataTable).Rows.Count
                            PickFile(screen)
                        End Sub)

        Assert.Equal(1, shown)
        Dim saved As CLS_OperacionInfo = Assert.Single(PreInvoices(New CLS_Book().GetId("eFact_Operaciones"), rfc))
        Assert.Equal("Cliente " & Tag, saved.Receptor.NombreComercial)
        Assert.Equal(7, saved.Detalle.Count)
        Assert.Equal({"Consultoría", "Soporte"}, saved.Detalle.Take(2).Select(Function(d) d.Descripcion))
        Assert.Equal({2D, 1D}, saved.Detalle.Take(2).Select(Function(d) d.Cantidad))
        Assert.Equal(150D, saved.Detalle(0).ValorUnitario)
    End Sub

    ''' <summary>
    ''' Import of the "Comercial Ejemplo" layout (xFEC640011): the sheet's rows shown, then each saved as a
    ''' pre-invoice of series 1 with the lines whose quantity is set.
    ''' </summary>
    <Fact>
    Public Sub ExcelLayoutRowsAreShownAndSavedAsPreInvoicesOfSeriesOne()
        Dim serie As CLS_SerieInfo = SeriesOne()
        Dim rfc As String = "COM" & Tag & "B2"
        Dim rows As New List(Of Object())
        For folio As Integer = 1 To 2
            Dim row(61) As Object
            row(48) = rfc : row(34) = "Comercial " & Tag : row(21) = folio : row(22) = "c" & Tag & "@example.com"
            row(23) = 116 * folio : row(32) = 16 * folio : row(51) = 100 * folio : row(20) = "Reforma" : row(2) = "06600"
            row(3) = folio : row(12) = "Anuncio" : row(41) = 100 : row(25) = 100 * folio : row(60) = "EFECTIVO" : row(61) = ""
            rows.Add(row)
        Next
        Dim file As String = Workbook("comercial.xls", "Ventas", rows.ToArray())
        Dim shown As List(Of String) = Nothing

        Dim said As List(Of String) = Answering(AddressOf Member(Of BarItem)(Main, "ImportArchivoExcelMiveViaBButtonItm").PerformClick, {file},
            look:=Sub(screen)
                      Member(Of BarItem)(screen, "bbtnImportar").PerformClick()
                      shown = Column(Member(Of GridView)(screen, "GridView1"), "Total")
                      Member(Of BarItem)(screen, "bbtnGuardar").PerformClick()
                  End Sub)

        Assert.Equal({"116", "232"}, shown)
        Assert.Contains("Presione el botón para continuar: Informacion se guardo de forma correcta.", said)
        Dim saved As List(Of CLS_OperacionInfo) = PreInvoices(serie.BookId, rfc)
        Assert.Equal({"1", "2"}, saved.Select(Function(o) o.NumeroControl))
        Assert.Equal({1, 1}, saved.Select(Function(o) o.Detalle.Count))
        Assert.Equal(2D, saved(1).Detalle(0).Cantidad)
        Assert.Equal("Reforma", saved(0).Receptor.DomicilioFical.Calle)
        Assert.Equal(232D, saved(1).TotalImporte)
        Assert.Equal("EFECTIVO", saved(0).MetodoPago)
    End Sub

    ''' <summary>
    ''' "Comercial Ejemplo": the sheets of two imports are both saved.
    ''' </summary>
    <Fact>
    Public Sub ExcelLayoutSheetsOfTwoImportsAreBothSaved()
        Dim serie As CLS_SerieInfo = SeriesOne()
        Dim rfc As String = "COS" & Tag & "F6"
        Dim files As New List(Of String)
        For folio As Integer = 1 To 2
            Dim row(61) As Object
            row(48) = rfc : row(21) = folio : row(23) = 116 : row(32) = 16 : row(51) = 100 : row(3) = 1 : row(41) = 100 : row(25) = 100 : row(61) = ""
            files.Add(Workbook("comercial" & folio & ".xls", "Ventas", row))
        Next

        ImportTwoFilesAndSave("ImportArchivoExcelMiveViaBButtonItm", files.ToArray())

        Assert.Equal({"1", "2"}, PreInvoices(serie.BookId, rfc).Select(Function(o) o.NumeroControl))
    End Sub

    ''' <summary>
    ''' A "Comercial Ejemplo" sheet that is shown but lacks the layout's last columns is not saved, and
    ''' the screen says only why.
    ''' </summary>
    <Fact>
    Public Sub ExcelLayoutSheetThatCannotBeSavedIsNotReportedSaved()
        Dim row(51) As Object
        row(48) = "COR" & Tag & "E5" : row(21) = 1 : row(23) = 116 : row(32) = 16 : row(51) = 100
        Dim file As String = Workbook("corta.xls", "Ventas", row)

        Dim said As List(Of String) = Answering(AddressOf Member(Of BarItem)(Main, "ImportArchivoExcelMiveViaBButtonItm").PerformClick, {file},
            look:=Sub(screen)
                      Member(Of BarItem)(screen, "bbtnImportar").PerformClick()
                      Member(Of BarItem)(screen, "bbtnGuardar").PerformClick()
                  End Sub)

        Assert.Equal({": SaveDataToPrefacturaMinetra : Cannot find column 60."}, said.Skip(1))
    End Sub

    ''' <summary>
    ''' A line of the interface sheet: folio, series, branch, customer number and RFC, header amounts and
    ''' the line's quantity, description and amount.
    ''' </summary>
    Private Function InterfaceLine(ByVal folio As Object, ByVal branch As Integer, ByVal number As Object, ByVal rfc As String, ByVal quantity As Integer, ByVal description As String) As Object()
        Return {folio, Tag, branch, Nothing, Nothing, Nothing, number, rfc, Nothing, 1, 100, 0, 16, 16, 116, quantity, "PZA", "P" & quantity, description, 50, 50 * quantity}
    End Function

    ''' <summary>
    ''' Import of invoices from the interface sheet (xFEC640013): the rows checked against the customers'
    ''' catalogue and shown, then saved as one unpaid pre-invoice per folio in the series' book; the rows
    ''' of a sheet refused before are not saved, and a sheet imported after saving is saved too (its
    ''' folio as text, a blank description).
    ''' </summary>
    <Fact>
    Public Sub InterfaceSheetIsCheckedAndSavedAsOnePreInvoicePerFolio()
        DalvatixTests.NewSerie(Tag, New CLS_Book().GetId("eFact_Operaciones"))
        Dim rfc As String = "INT" & Tag & "C3"
        Dim number As Integer = Customer(rfc)
        Dim sucursal As Integer = Branch()
        Dim file As String = Workbook("interfase.xls", "Facturas",
                                      InterfaceLine(1, sucursal, number, rfc, 1, "Uno"), InterfaceLine(1, sucursal, number, rfc, 2, "Dos"),
                                      InterfaceLine(2, sucursal, number, rfc, 3, "Tres"), {Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "Totales"})
        Click(Main, "ImportBarButtonItem")
        Dim screen As xFEC640013 = Opened(Of xFEC640013)()
        Click(screen, "ImportBarButtonItem", Workbook("rechazado.xls", "Facturas", InterfaceLine(9, sucursal, number + 1000, rfc, 1, "Nueve")))

        Click(screen, "ImportBarButtonItem", file)
        Assert.Equal({"Interfase " & Tag, "Interfase " & Tag, "Interfase " & Tag}, Column(Member(Of GridView)(screen, "GridView1"), "Name"))
        Assert.True(Member(Of BarItem)(screen, "SaveBarButtonItem").Enabled)
        Assert.Equal({"Presione el botón para continuar: Información grabada correctamente como Pre-Facturas."}, Click(screen, "SaveBarButtonItem"))

        Dim serie As CLS_SerieInfo = New CLS_SerieBAL().GetSeriesBySerie(Tag)
        Dim saved As List(Of CLS_OperacionInfo) = PreInvoices(serie.BookId, rfc)
        Assert.Equal({"Uno", "Dos"}, saved(0).Detalle.Select(Function(d) d.Descripcion))
        Assert.Equal({"Tres"}, saved(1).Detalle.Select(Function(d) d.Descripcion))
        Assert.Equal(116D, saved(1).TotalImporte)
        Assert.Equal(sucursal, saved(0).Sucursal.Id)
        Dim header As String = New CLS_Book().GetBook(serie.BookId).HeaderTableName
        Assert.False(CBool(DataAccess.SqlHelper.ExecuteScalar(String.Format("SELECT IsPaid FROM {0} WHERE NUM_DOC = {1}", header, saved(0).Id), [GLOBAL].CONFIG.SystemConnectionString)))
        Assert.False(Member(Of BarItem)(screen, "SaveBarButtonItem").Enabled)

        Click(screen, "ImportBarButtonItem", Workbook("otra.xls", "Facturas", InterfaceLine("03", sucursal, number, rfc, 4, Nothing)))
        Assert.Equal({"Presione el botón para continuar: Información grabada correctamente como Pre-Facturas."}, Click(screen, "SaveBarButtonItem"))
        Assert.Equal({"SIN DESCRIPCION"}, PreInvoices(serie.BookId, rfc)(2).Detalle.Select(Function(d) d.Descripcion))
    End Sub

    ''' <summary>
    ''' The interface sheet's rules: a customer missing from the catalogue or whose number does not match
    ''' its RFC stops the check with Save off; a branch or a series that does not exist stops the saving,
    ''' and saving again once the series exists stores the folio saved before it once.
    ''' </summary>
    <Fact>
    Public Sub InterfaceSheetWithUnknownCustomerOrBranchIsRefused()
        Dim bookId As Integer = DalvatixTests.NewSerie(Tag, New CLS_Book().GetId("eFact_Operaciones")).BookId
        Dim rfc As String = "REF" & Tag & "D4"
        Dim number As Integer = Customer(rfc)
        Dim sucursal As Integer = Branch()
        Click(Main, "ImportBarButtonItem")
        Dim screen As xFEC640013 = Opened(Of xFEC640013)()

        Dim unknown As String = Workbook("desconocido.xls", "Facturas", InterfaceLine(1, sucursal, number, "NOEXISTE" & Tag, 1, "Uno"))
        Assert.Equal({": Renglón: (1) Mensaje: RFC del Cliente(NOEXISTE" & Tag & ") no existe en el Catálogo de Clientes, favor de verificar."}, Click(screen, "ImportBarButtonItem", unknown))
        Assert.False(Member(Of BarItem)(screen, "SaveBarButtonItem").Enabled)
        Dim mismatch As String = Workbook("otro.xls", "Facturas", InterfaceLine(1, sucursal, number + 1000, rfc, 1, "Uno"))
        Assert.Contains("no concuerdan con la información del Catálogo de Clientes", Assert.Single(Click(screen, "ImportBarButtonItem", mismatch)))
        Assert.False(Member(Of BarItem)(screen, "SaveBarButtonItem").Enabled)

        Dim noBranch As String = Workbook("sucursal.xls", "Facturas", InterfaceLine(1, sucursal + 1000, number, rfc, 1, "Uno"))
        Click(Main, "ImportBarButtonItem")
        screen = Opened(Of xFEC640013)()
        Click(screen, "ImportBarButtonItem", noBranch)
        Dim said As List(Of String) = Click(screen, "SaveBarButtonItem")
        Assert.Equal(String.Format(": Sucursal ( {0} ) no existe en F@cturak, se interrumpió el Proceso.", sucursal + 1000), said(0))
        Assert.Empty(PreInvoices(New CLS_SerieBAL().GetSeriesBySerie(Tag).BookId, rfc))

        Dim other As Object() = InterfaceLine(2, sucursal, number, rfc, 2, "Dos")
        other(1) = "Z" & Tag
        Click(screen, "ImportBarButtonItem", Workbook("serie.xls", "Facturas", InterfaceLine(1, sucursal, number, rfc, 1, "Uno"), other))
        Assert.Equal(String.Format(": Serie ( Z{0} ) no existe en F@cturak, se interrumpió el Proceso.", Tag), Click(screen, "SaveBarButtonItem")(0))
        DalvatixTests.NewSerie("Z" & Tag, bookId)
        Click(screen, "SaveBarButtonItem")
        Assert.Equal({"Uno", "Dos"}, PreInvoices(bookId, rfc).Select(Function(o) o.Detalle(0).Descripcion))
    End Sub

End Class
