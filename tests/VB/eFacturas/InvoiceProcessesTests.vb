Imports System.Windows.Forms
Imports System.Xml.Serialization
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid.Views.Grid
Imports LORVAVEX.MINETRA.CoreFoundation.CHK_NET.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Dalvatix
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.InventCore.BusinessLayer
Imports LORVAVEX.PROCNASA
Imports LORVAVEX.PROCNASA.BusinessLayer

''' <summary>
''' 007's processes on the issued invoices: the day's invoices turned into the warehouse's stock exits
''' (xFEC760010, its shortages listed by XFEC770010), sending an invoice with its addenda to the
''' customer (xFEP110010) and rebuilding pre-invoices from the invoices' XML (xFEP140010).
''' </summary>
<Collection("GUI")>
Public Class InvoiceProcessesTests
    Inherits ScreenTest
    Implements IDisposable

    Private ReadOnly Culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture

    Public Sub New()
        ' As the program sets it at start (MyApplication_Startup): the month names are Spanish.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("es-MX")
        DalvatixTests.NewSerie(Tag, New CLS_Book().GetId("eFact_Operaciones"))
    End Sub

    Public Shadows Sub Dispose() Implements IDisposable.Dispose
        Threading.Thread.CurrentThread.CurrentCulture = Culture
        IO.File.Delete(IO.Path.Combine(CLS_Config99.SettingsDirectory(), "Projects.xml"))
        MyBase.Dispose()
    End Sub

    ''' <summary>
    ''' The warehouse of this test's series: a project of the saved project list (Projects.xml) on this
    ''' run's system database, holding the articles with that stock each (16 % IVA), the department and
    ''' the book of general documents; the warehouse configuration maps the series to it. Gives the
    ''' warehouse's connection string.
    ''' </summary>
    Private Function Warehouse(ByVal stock As Integer, ParamArray articles() As String) As String
        Dim project As New CLS_ProjectInfo With {.Id = 700, .ProjectName = "Almacen", .Server = [GLOBAL].CONFIG.Server, .DbSystem = [GLOBAL].CONFIG.DbSystem,
                                                 .Username = [GLOBAL].CONFIG.Username, .Password = [GLOBAL].CONFIG.Password}
        Using writer As New IO.StreamWriter(IO.Path.Combine(CLS_Config99.SettingsDirectory(), "Projects.xml"))
            Call New XmlSerializer(GetType(List(Of CLS_ProjectInfo))).Serialize(writer, New List(Of CLS_ProjectInfo) From {project})
        End Using
        Dim connection As String = New LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer.CLS_Project().GetConnectionStringsObject(project).CONN_STRING_BOOK
        Dim books As New CLS_Book With {.ConnectionString = connection}
        Dim made As Boolean
        books.VerifyBookStruct(New DefaultBooks.CLS_ProductBAL().GetBookStructure("eFacturas"), made)
        books.VerifyBookStruct(New CLS_DocumentoGeneralBAL().GetBookStructure("InventCore"), made)
        ' The warehouse's department catalogue, as the inventory module keeps it (with its seed row).
        Dim departments As New CLS_DepartamentoBAL
        books.VerifyBookStruct(departments.GetBookStructure("InventCore"), made)
        departments.InsertaRegistrosDefault()
        Functions.InsertinBook(CLS_DepartamentoBAL.BookName, New List(Of CLS_FieldValues) From {New CLS_FieldValues("Clave", "V" & Tag), New CLS_FieldValues("Descripcion", "Ventas " & Tag)}, Nothing, connection)
        For Each article As String In articles
            Functions.InsertinBook("eProduct", New List(Of CLS_FieldValues) From {New CLS_FieldValues("Clave", article), New CLS_FieldValues("Descripcion", "Artículo " & Tag),
                New CLS_FieldValues("Exis_TeorU", stock), New CLS_FieldValues("Impuesto", 16), New CLS_FieldValues("IEPS", 0)}, Nothing, connection)
        Next
        Call New CLS_AlmacenaBAL().GetAlmacenInfo("1 = 0")
        Functions.InsertinBook("eFact_Almacen", New List(Of CLS_FieldValues) From {New CLS_FieldValues("SerieFactura", Tag), New CLS_FieldValues("IDAlmacen", "700"),
            New CLS_FieldValues("Departamento", "V" & Tag), New CLS_FieldValues("Documento", "7")}, Nothing)
        Return connection
    End Function

    ''' <summary>
    ''' An invoice of today of the series, stored as the CFD import stores an issued one, whose lines take
    ''' the quantities of the articles at 50 (lines: article, quantity, article, quantity...).
    ''' </summary>
    Private Sub InvoiceOf(ByVal serie As String, ByVal folio As Integer, ParamArray lines() As Object)
        Dim concepts As String = String.Concat(Enumerable.Range(0, lines.Length \ 2).Select(Function(i) String.Format("<cfdi:Concepto NoIdentificacion=""{0}"" " &
            "Cantidad=""{1}"" Descripcion=""Artículo {2}"" ValorUnitario=""50"" />", lines(2 * i), lines(2 * i + 1), serie)))
        Call New CLS_ComprobanteBAL().ImportCFD(String.Format("<cfdi:Comprobante xmlns:cfdi=""http://www.sat.gob.mx/cfd/3"" Version=""3.3"" Serie=""{0}"" Folio=""{1}"" " &
            "Fecha=""{2:yyyy-MM-ddTHH:mm:ss}""><cfdi:Receptor Rfc=""XAXX010101000"" Nombre=""Cliente {0}"" /><cfdi:Conceptos>{3}</cfdi:Conceptos></cfdi:Comprobante>",
            serie, folio, Now, concepts), CLS_ComprobanteInfo.eCFDDirection.Emitidas)
    End Sub

    ''' <summary>
    ''' The general documents of the warehouse for this test's invoices, by folio.
    ''' </summary>
    Private Function Exits(ByVal connection As String) As DataTable
        Return DataAccess.SqlHelper.ExecuteDatatable(String.Format("SELECT * FROM {0} WHERE NUM_DOC > 0 AND Observaciones2 LIKE '{1}%' ORDER BY Observaciones2",
                                                                   Functions.GetHeaderTableName(CLS_DocumentoGeneralBAL.BookName, connection), Tag), connection)
    End Function

    ''' <summary>
    ''' The lines of a general document of the warehouse.
    ''' </summary>
    Private Shared Function Lines(ByVal connection As String, ByVal document As DataRow) As DataRowCollection
        Return DataAccess.SqlHelper.ExecuteDatatable(String.Format("SELECT * FROM {0} WHERE num_doc = {1} ORDER BY idDet", Functions.GetDetailTableName(CLS_DocumentoGeneralBAL.BookName, connection), document("NUM_DOC")), connection).Rows
    End Function

    ''' <summary>
    ''' The day's invoices queried on the stock-exit screen (H. Salida de Inventarios).
    ''' </summary>
    Private Function Queried() As xFEC760010
        Click(Main, "rbbtnSalidaInventarios")
        Dim screen As xFEC760010 = Opened(Of xFEC760010)()
        Click(screen, "bbtnConsultar")
        Return screen
    End Function

    ''' <summary>
    ''' The warehouse holding the stock of the article and two invoices of today taking 2 and 3 of it,
    ''' queried on the stock-exit screen.
    ''' </summary>
    Private Function TodaysInvoices(ByVal article As String, ByVal stock As Integer, ByRef connection As String) As xFEC760010
        connection = Warehouse(stock, article)
        InvoiceOf(Tag, 1, article, 2)
        InvoiceOf(Tag, 2, article, 3)
        Return Queried()
    End Function

    ''' <summary>
    ''' Stock exits (H. Salida de Inventarios): the day's ticked invoices become general documents of
    ''' their warehouse, one per invoice with its article, price and taxes; once made, those invoices
    ''' leave the list.
    ''' </summary>
    <Fact>
    Public Sub TickedInvoicesOfTheDayBecomeStockExits()
        Dim article As String = "P" & Tag
        Dim connection As String = Nothing
        Dim screen As xFEC760010 = TodaysInvoices(article, 6, connection)
        Dim view As GridView = Member(Of GridView)(screen, "GridView1")
        Assert.Equal({1, 2}, Folios(view))

        Assert.Equal(2, Tick(view, "FolioSeries", Tag))
        Dim said As List(Of String) = Click(screen, "btnSalidasInventario")

        Assert.Matches("Documento\(s\) Generado\(s\) Correctamente\.\s+Folios del \d+ hasta \d+", Assert.Single(said))
        Assert.Empty(Folios(view))
        Dim documents As DataTable = Exits(connection)
        Assert.Equal({Tag & "1", Tag & "2"}, documents.Rows.Cast(Of DataRow)().Select(Function(r) r("Observaciones2").ToString()))
        Dim second As DataRow = documents.Rows(1)
        Assert.Equal({"7", "V" & Tag, "Ventas " & Tag, "XAXX010101000", "150", "24", "174"},
                     {CInt(second("TipodeDocumento")).ToString(), second("ClaveDepartamen").ToString(), second("NombreDepartame").ToString(), second("RFCCliente").ToString(),
                      CDbl(second("TotalSubTotal")).ToString(), CDbl(second("TotalImpuestos")).ToString(), CDbl(second("GranTotal")).ToString()})
        Dim line As DataRow = Lines(connection, second)(0)
        Assert.Equal({article, "3", "50"}, {line("Codigo").ToString(), CDbl(line("Cantidad")).ToString(), CDbl(line("PrecioUnitario")).ToString()})
    End Sub

    ''' <summary>
    ''' An article short of stock for the ticked invoices together: no document is made, and the flag
    ''' lists the shortage (article, stock, quantity, invoice).
    ''' </summary>
    <Fact>
    Public Sub ShortageOfStockMakesNoExitAndIsListed()
        Dim article As String = "Q" & Tag
        Dim connection As String = Nothing
        Dim screen As xFEC760010 = TodaysInvoices(article, 4, connection)
        Tick(Member(Of GridView)(screen, "GridView1"), "FolioSeries", Tag)

        Assert.Equal({": Imposible Generar Documento(s)"}, Click(screen, "btnSalidasInventario").Select(Function(m) m.Substring(m.IndexOf(":"c))))
        Assert.Empty(Exits(connection).Rows)
        Dim listed As String() = Nothing
        Answering(AddressOf Member(Of BarItem)(screen, "btnBandera").PerformClick,
                  look:=Sub(dialog) listed = Member(Of ListView)(dialog, "lstDetalles").Items.Cast(Of ListViewItem)().Select(Function(i) String.Join("|", i.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Select(Function(s) s.Text))).ToArray())
        Assert.Equal({String.Format("{0} - Artículo {1}|4|3|{1}2", article, Tag)}, listed)
    End Sub

    ''' <summary>
    ''' An invoice of two lines becomes one exit holding both lines; the other invoice, its own.
    ''' </summary>
    <Fact>
    Public Sub InvoiceOfTwoLinesBecomesOneExitWithBoth()
        Dim article As String = "L" & Tag, other As String = "M" & Tag
        Dim connection As String = Warehouse(6, article, other)
        InvoiceOf(Tag, 1, article, 2, other, 1)
        InvoiceOf(Tag, 2, article, 3)
        Dim screen As xFEC760010 = Queried()
        Tick(Member(Of GridView)(screen, "GridView1"), "FolioSeries", Tag)

        Assert.Matches("Correctamente\.\s+Folios del \d+ hasta \d+", Assert.Single(Click(screen, "btnSalidasInventario")))
        Dim documents As DataTable = Exits(connection)
        Assert.Equal({Tag & "1", Tag & "2"}, documents.Rows.Cast(Of DataRow)().Select(Function(r) r("Observaciones2").ToString()))
        Assert.Equal({article & " 2", other & " 1"}, Lines(connection, documents.Rows(0)).Cast(Of DataRow)().Select(Function(l) l("Codigo").ToString() & " " & CDbl(l("Cantidad")).ToString()))
        Assert.Equal({150D, 24D}, {CDbl(documents.Rows(0)("TotalSubTotal")), CDbl(documents.Rows(0)("TotalImpuestos"))})
    End Sub

    ''' <summary>
    ''' A stock check that fails (an article of the invoice kept without its IEPS): the error is shown
    ''' and no exit is made, not even of the lines checked before it.
    ''' </summary>
    <Fact>
    Public Sub FailedStockCheckMakesNoExit()
        Dim article As String = "C" & Tag, other As String = "D" & Tag
        Dim connection As String = Warehouse(6, article)
        Functions.InsertinBook("eProduct", New List(Of CLS_FieldValues) From {New CLS_FieldValues("Clave", other), New CLS_FieldValues("Descripcion", "Sin IEPS " & Tag),
            New CLS_FieldValues("Exis_TeorU", 6), New CLS_FieldValues("Impuesto", 16)}, Nothing, connection)
        InvoiceOf(Tag, 1, article, 2, other, 1)
        Dim screen As xFEC760010 = Queried()
        Dim view As GridView = Member(Of GridView)(screen, "GridView1")
        Tick(view, "FolioSeries", Tag)

        Dim said As List(Of String) = Click(screen, "btnSalidasInventario")
        Assert.Equal(": Imposible Generar Documento(s)", said.Last().Substring(said.Last().IndexOf(":"c)))
        Assert.Equal(2, said.Count)
        Assert.Empty(Exits(connection).Rows)
        Assert.Equal({1}, Folios(view))
    End Sub

    ''' <summary>
    ''' An exit that cannot be saved (the department of its series missing from the warehouse): the
    ''' error is shown and the invoice saved before it leaves the list; once the department is there,
    ''' the invoice left makes its exit, and the one saved none again.
    ''' </summary>
    <Fact>
    Public Sub FailedSaveIsShownAndTheInvoiceLeftIsSavedAfter()
        Dim article As String = "F" & Tag, serie As String = Tag & "Z"
        Dim connection As String = Warehouse(6, article)
        Functions.InsertinBook("eFact_Almacen", New List(Of CLS_FieldValues) From {New CLS_FieldValues("SerieFactura", serie), New CLS_FieldValues("IDAlmacen", "700"),
            New CLS_FieldValues("Departamento", "N" & Tag), New CLS_FieldValues("Documento", "7")}, Nothing)
        InvoiceOf(Tag, 1, article, 2)
        InvoiceOf(serie, 1, article, 1)
        Dim screen As xFEC760010 = Queried()
        Dim view As GridView = Member(Of GridView)(screen, "GridView1")
        Tick(view, "FolioSeries", Tag)
        Tick(view, "FolioSeries", serie)

        Dim said As String = Assert.Single(Click(screen, "btnSalidasInventario"))
        Assert.DoesNotContain("Generado", said)
        Assert.Equal({Tag & "1"}, Exits(connection).Rows.Cast(Of DataRow)().Select(Function(r) r("Observaciones2").ToString()))
        Assert.Empty(Folios(view))

        Functions.InsertinBook(CLS_DepartamentoBAL.BookName, New List(Of CLS_FieldValues) From {New CLS_FieldValues("Clave", "N" & Tag), New CLS_FieldValues("Descripcion", "Norte " & Tag)}, Nothing, connection)
        Assert.Equal(1, Tick(view, "FolioSeries", serie))
        Assert.Matches("Correctamente\.\s+Folio \d+", Assert.Single(Click(screen, "btnSalidasInventario")))
        Assert.Equal({Tag & "1", serie & "1"}, Exits(connection).Rows.Cast(Of DataRow)().Select(Function(r) r("Observaciones2").ToString()))
    End Sub

    ''' <summary>
    ''' Opens the screen of the menu item and queries the invoices of May 2014 (year and month as the
    ''' user picks them).
    ''' </summary>
    Private Function MayOf2014(ByVal screen As Form) As GridView
        Member(Of BarEditItem)(screen, "YearBarEditItem").EditValue = 2014
        Member(Of BarEditItem)(screen, "MonthBarEditItem").EditValue = "mayo"
        Member(Of BarItem)(screen, "SearchBarButtonItem").PerformClick()
        Return Descendants(screen).OfType(Of DevExpress.XtraGrid.GridControl)().Single().MainView
    End Function

    ''' <summary>
    ''' An invoice of May 2014 for a customer of its own RFC, with the addenda type given (none when "").
    ''' </summary>
    Private Function CustomerInvoice(ByVal folio As Integer, ByVal addenda As String) As CLS_ComprobanteInfo
        Dim info As CLS_ComprobanteInfo = Voucher(folio, New Date(2014, 5, 10, 9, 0, 0), email:="cliente" & Tag & "@example.com")
        info.ReceptorRfc = "ADD" & Tag & folio
        Call New CLS_ComprobanteBAL().Save(info)
        If addenda <> "" Then
            Functions.InsertinBook("eFact_AddendaType", New List(Of CLS_FieldValues) From {New CLS_FieldValues("Rfc", info.ReceptorRfc), New CLS_FieldValues("AddendaTypeCode", addenda)}, Nothing)
        End If
        Return info
    End Function

    ''' <summary>
    ''' Sending to the customer (A. Enviar CFD a Cliente): the month's invoices listed, the focused one
    ''' previewed, then mailed with its XML because its customer has an addenda type; it is then sent,
    ''' and sending it again asks first.
    ''' </summary>
    <Fact>
    Public Sub InvoiceIsPreviewedAndSentToItsAddendaCustomer()
        MailServer()
        Dim info As CLS_ComprobanteInfo = CustomerInvoice(21, "WALMART")
        Click(Main, "SendCFD2CustomerBarButtonItem")
        Dim screen As xFEP110010 = Opened(Of xFEP110010)()
        Dim view As GridView = MayOf2014(screen)
        Assert.Equal({21}, Folios(view))
        view.FocusedRowHandle = Rows(view).First(Function(h) CStr(view.GetRowCellValue(h, "FolioSeries")) = Tag)

        Assert.Contains(Click(screen, "PrintPreviewBarLargeButtonItem"), Function(m) m.Contains("FolioNumber | 21") AndAlso m.Contains("ReceptorRfc | " & info.ReceptorRfc))
        Assert.Empty(Click(screen, "Send2CustomerBarLargeButtonItem"))

        Dim mail As String = Assert.Single(Mails("cliente" & Tag & "@example.com"))
        Assert.Contains(Tag & "21.xml", mail)
        Assert.True(Stored(info).IsSent)
        ' Sent again: the user is asked first (answered Yes here), then it is mailed once more.
        Assert.Equal({"Pregunta: El comprobante ya fue enviado previamente. ¿Desea continuar de todas formas?"}, Click(screen, "Send2CustomerBarLargeButtonItem"))
        Assert.Equal(2, Mails("cliente" & Tag & "@example.com").Count)
    End Sub

    ''' <summary>
    ''' What is not sent: an invoice whose customer has no addenda type, and a cancelled one.
    ''' </summary>
    <Fact>
    Public Sub InvoiceWithoutAddendaOrCancelledIsNotSent()
        MailServer()
        CustomerInvoice(22, "")
        Dim cancelled As CLS_ComprobanteInfo = CustomerInvoice(23, "WALMART")
        cancelled.IsCancelled = True
        Call New CLS_ComprobanteBAL().Save(cancelled)
        Click(Main, "SendCFD2CustomerBarButtonItem")
        Dim screen As xFEP110010 = Opened(Of xFEP110010)()
        Dim view As GridView = MayOf2014(screen)

        view.FocusedRowHandle = Rows(view).First(Function(h) CStr(view.GetRowCellValue(h, "FolioSeries")) = Tag AndAlso CInt(view.GetRowCellValue(h, "FolioNumber")) = 22)
        Assert.Equal({": El CFD no puede enviarse debido a que el cliente no está configurado para addenda o el tipo de addenda no es certificada."}, Click(screen, "Send2CustomerBarLargeButtonItem"))
        view.FocusedRowHandle = Rows(view).First(Function(h) CStr(view.GetRowCellValue(h, "FolioSeries")) = Tag AndAlso CInt(view.GetRowCellValue(h, "FolioNumber")) = 23)
        Assert.Equal({": No puede enviar ese comprobante debido a que está cancelado."}, Click(screen, "Send2CustomerBarLargeButtonItem"))
        Assert.Empty(Mails("cliente" & Tag & "@example.com"))
    End Sub

    ''' <summary>
    ''' Opens D. Reconstruir Prefactura, queries May 2014, ticks this test's invoices when asked and
    ''' rebuilds; gives what the screen said.
    ''' </summary>
    Private Function Rebuild(ByVal ticked As Boolean) As List(Of String)
        Dim failure As String = ""
        Dim said As List(Of String) = Answering(AddressOf Member(Of BarItem)(Main, "ReconstruirPrefacturaBarButtonItem").PerformClick,
            look:=Sub(screen)
                    Try
                      Dim view As GridView = MayOf2014(screen)
                      If ticked Then Tick(view, "FolioSeries", Tag)
                      Member(Of BarItem)(screen, "ReconstruirBarLargeButtonItem").PerformClick()
                    Catch ex As Exception
                      failure = ex.ToString()
                    End Try
                  End Sub)
        Assert.True(failure = "", failure)
        Return said
    End Function

    ''' <summary>
    ''' Rebuilding pre-invoices (D. Reconstruir Prefactura): the ticked invoice's concepts (its XML,
    ''' addenda and complement aside) set the unit value of its pre-invoice's lines of the same code.
    ''' </summary>
    <Fact>
    Public Sub PreInvoiceLinesTakeTheInvoicesUnitValues()
        Dim serie As CLS_SerieInfo = New CLS_SerieBAL().GetSeriesBySerie(Tag)
        Dim op As New CLS_OperacionInfo With {.FechaFactura = New Date(2014, 5, 10)}
        op.Detalle.Add(New CLS_OperacionDetalleInfo With {.Identificacion = "A1", .Cantidad = 2, .ValorUnitario = 10, .Importe = 20, .Descripcion = "Uno"})
        op.Detalle.Add(New CLS_OperacionDetalleInfo With {.Identificacion = "B2", .Cantidad = 3, .ValorUnitario = 20, .Importe = 60, .Descripcion = "Dos"})
        Dim operation As Integer = New LORVAVEX.MINETRA.Satelites.Dalvatix.CLS_OperacionBAL().Save(serie, op)
        Dim info As CLS_ComprobanteInfo = Voucher(31, New Date(2014, 5, 11, 9, 0, 0))
        info.OperationId = operation
        info.OperationBookId = serie.BookId
        info.CFDXML = "<cfdi:Comprobante xmlns:cfdi=""http://www.sat.gob.mx/cfd/3"" serie=""" & Tag & """ folio=""31""><cfdi:Conceptos>" &
            "<cfdi:Concepto cantidad=""2"" noIdentificacion=""A1"" descripcion=""Uno"" valorUnitario=""15"" importe=""30"" />" &
            "<cfdi:Concepto cantidad=""3"" noIdentificacion=""B2"" descripcion=""Dos"" valorUnitario=""25.5"" importe=""76.5"" />" &
            "</cfdi:Conceptos><cfdi:Complemento><tfd:TimbreFiscalDigital xmlns:tfd=""http://www.sat.gob.mx/TimbreFiscalDigital"" UUID=""" & info.UUID & """ /></cfdi:Complemento>" &
            "<cfdi:Addenda><requestForPayment /></cfdi:Addenda></cfdi:Comprobante>"
        Call New CLS_ComprobanteBAL().Save(info)
        Dim said As List(Of String) = Rebuild(True)

        Assert.Contains("Reconstruidos: Pre-facturas Reconstruidas: 2", said)
        Dim rebuilt As CLS_OperacionInfo = New LORVAVEX.MINETRA.Satelites.Dalvatix.CLS_OperacionBAL().GetOperacion(serie, operation)
        Assert.Equal({15D, 25.5D}, rebuilt.Detalle.Select(Function(d) d.ValorUnitario))
        Assert.Equal({30D, 76.5D}, rebuilt.Detalle.Select(Function(d) d.Importe))
    End Sub

    ''' <summary>
    ''' Two invoices rebuilt together, the second's concept without a code: its pre-invoice's line keeps
    ''' its unit value, and takes nothing under the first invoice's code.
    ''' </summary>
    <Fact>
    Public Sub ConceptWithoutCodeTakesNoneFromTheInvoiceBefore()
        Dim serie As CLS_SerieInfo = New CLS_SerieBAL().GetSeriesBySerie(Tag)
        Dim operations As New List(Of Integer)
        For Each folio As Integer In {31, 32}
            Dim op As New CLS_OperacionInfo With {.FechaFactura = New Date(2014, 5, 10)}
            op.Detalle.Add(New CLS_OperacionDetalleInfo With {.Identificacion = "A1", .Cantidad = 2, .ValorUnitario = 10, .Importe = 20, .Descripcion = "Uno"})
            operations.Add(New LORVAVEX.MINETRA.Satelites.Dalvatix.CLS_OperacionBAL().Save(serie, op))
            Dim info As CLS_ComprobanteInfo = Voucher(folio, New Date(2014, 5, 11, 9, 0, 0))
            info.OperationId = operations.Last()
            info.OperationBookId = serie.BookId
            info.CFDXML = "<cfdi:Comprobante xmlns:cfdi=""http://www.sat.gob.mx/cfd/3""><cfdi:Conceptos><cfdi:Concepto cantidad=""2"" " & If(folio = 31, "noIdentificacion=""A1"" ", "") &
                "descripcion=""Uno"" valorUnitario=""" & folio & """ importe=""" & 2 * folio & """ /></cfdi:Conceptos></cfdi:Comprobante>"
            Call New CLS_ComprobanteBAL().Save(info)
        Next

        Assert.Contains("Reconstruidos: Pre-facturas Reconstruidas: 1", Rebuild(True))
        Assert.Equal({31D, 10D}, operations.Select(Function(id) New LORVAVEX.MINETRA.Satelites.Dalvatix.CLS_OperacionBAL().GetOperacion(serie, id).Detalle.Single().ValorUnitario))
    End Sub

    ''' <summary>
    ''' Rebuilding with no invoice ticked: the user is told, and nothing is rebuilt.
    ''' </summary>
    <Fact>
    Public Sub RebuildingWithNoInvoiceTickedSaysSo()
        Dim said As List(Of String) = Rebuild(False)
        Assert.Contains(": No se ha seleccionado ninguna Factura para Reconstruir.", said)
        Assert.Contains("Reconstruidos: Pre-facturas Reconstruidas: 0", said)
    End Sub

    ''' <summary>
    ''' Stock exits with no invoice ticked: no document is made.
    ''' </summary>
    <Fact>
    Public Sub StockExitsWithNoInvoiceTickedMakeNoDocument()
        Dim connection As String = Nothing
        Dim screen As xFEC760010 = TodaysInvoices("R" & Tag, 6, connection)
        Assert.Equal({": No se generó ningun documento"}, Click(screen, "btnSalidasInventario").Select(Function(m) m.Substring(m.IndexOf(":"c))))
        Assert.Empty(Exits(connection).Rows)
    End Sub

End Class
