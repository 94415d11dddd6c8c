Imports System.Windows.Forms
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Grid
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Dalvatix
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.eFacturasWinForms
Imports LORVAVEX.PROCNASA

''' <summary>
''' 004's lists of vouchers and pre-invoices as the main form opens them (xFrmListado and its
''' screens): received vouchers, credits, the invoice manager, CFDI Dalvatix, vouchers by client, the
''' CFDI log, related documents, the concentrator, the connectors, fixed pre-invoices and the notary
''' complement; and the CFD and Excel import variants.
''' </summary>
<Collection("GUI")>
Public Class VoucherListsTests
    Inherits ScreenTest

    ''' <summary>
    ''' Set once per test instance, because xUnit builds the class anew for each test. The invoice
    ''' manager test issues its invoices under this series, and the fixed pre-invoice test saves its
    ''' operations under it and reads them back through Serie.BookId.
    ''' </summary>
    Private ReadOnly Serie As CLS_SerieInfo

    ''' <summary>
    ''' Runs before every test. The series is keyed by Tag, so the vouchers and rows of one test can
    ''' be told apart from those left by others.
    ''' </summary>
    Public Sub New()
        ' The CFDI menus need a series configured (ValidaSeries).
        Serie = DalvatixTests.NewSerie(Tag, New CLS_Book().GetId("eFact_Operaciones"))
    End Sub

    ''' <summary>
    ''' The list's button of that name.
    ''' </summary>
    Private Shared Function Item(ByVal screen As xFrmListado, ByVal name As String) As BarItem
        ' Looks the button up in the ribbon's own item collection rather than through Member.
        ' Single throws when no item, or more than one item, has that name, so a misspelt name
        ' fails the test at once.
        Return screen.RibbonControl.Items.Single(Function(i) i.Name = name)
    End Function

    ''' <summary>
    ''' Checks the row of this test's voucher of that folio.
    ''' </summary>
    Private Sub TickFolio(ByVal screen As xFrmListado, ByVal folio As Integer)
        ' Ticks exactly one row. The filter on FolioSeries = Tag keeps out vouchers of other tests
        ' that share the list.
        Dim view As GridView = Grid(screen)
        ' Single throws if the grid has no row, or two rows, for this series and folio. Setting
        ' CheckMarkSelection to True is the same way the import grid is ticked further down.
        view.SetRowCellValue(Rows(view).Single(Function(h) view.GetRowCellValue(h, "FolioSeries").ToString() = Tag AndAlso CInt(view.GetRowCellValue(h, "FolioNumber")) = folio), "CheckMarkSelection", True)
    End Sub

    ''' <summary>
    ''' Reads the list's grid view straight from the screen; the lambdas below use it to read folios
    ''' and tick rows.
    ''' </summary>
    Private Shared Function Grid(ByVal screen As xFrmListado) As GridView
        Return screen.ListadoGridView
    End Function

    ''' <summary>
    ''' A received CFDI of this test's series, dated today, imported as the CFD import stores it.
    ''' </summary>
    Private Function Received(ByVal folio As Integer) As CLS_ComprobanteInfo
        ' A fresh upper-case GUID per call keeps each imported voucher distinct, and it is the key
        ' used below to read the voucher back.
        Dim uuid As String = Guid.NewGuid().ToString().ToUpperInvariant()
        ' The placeholders are filled as {0} = Tag as Serie, {1} = folio, {2} = today as
        ' yyyy-MM-dd and {3} = the UUID. For example, folio 2 gives Serie equal to Tag and
        ' Folio="2". The issuer RFC PRO010101AAA is the text later searched for in the exported
        ' XML.
        Call New CLS_ComprobanteBAL().ImportCFD(String.Format("<cfdi:Comprobante xmlns:cfdi=""http://www.sat.gob.mx/cfd/3"" Version=""3.3"" Serie=""{0}"" Folio=""{1}"" Fecha=""{2:yyyy-MM-dd}T10:00:00"" SubTotal=""100"" Total=""116"">" &
            "<cfdi:Emisor Rfc=""PRO010101AAA"" Nombre=""Proveedor"" /><cfdi:Receptor Rfc=""EMP010101AAA"" Nombre=""Empresa"" /><cfdi:Complemento>" &
            "<tfd:TimbreFiscalDigital xmlns:tfd=""http://www.sat.gob.mx/TimbreFiscalDigital"" UUID=""{3}"" /></cfdi:Complemento></cfdi:Comprobante>", Tag, folio, Today, uuid),
            CLS_ComprobanteInfo.eCFDDirection.Recibidas)
        ' Reloads the stored record by its UUID, so the caller gets what the import saved and not
        ' the XML it was built from.
        Return New CLS_ComprobanteBAL().GetComprobante(uuid)
    End Function

    ''' <summary>
    ''' The five received-invoice items open the received vouchers; the checked ones are written as XML to the
    ''' folder picked, and with none checked the user is told to check one.
    ''' </summary>
    <Fact>
    Public Sub ReceivedInvoiceItemsListTheReceivedVouchers()
        ' Two received vouchers, folios 1 and 2. Folio 3 is created through Voucher and must not
        ' appear in any received list, as the assert inside the loop checks.
        Received(1)
        Received(2)
        Voucher(3, Today)
        ' Each of the five menu items must open the same received-vouchers screen type and list
        ' only folios 1 and 2.
        For Each item As String In {"ReceivedInvoicesBarButtonItem", "FacturasRecibidasBButtonItm", "FacturasRecibidas2BButtonItm", "FacturasRecibidas3BButtonItm", "FacturasRecibidas4BButtonItm"}
            ' Reset on every pass, so a screen that never runs the lambda fails the assert instead
            ' of reusing the previous item's folios.
            Dim folios As List(Of Integer) = Nothing
            Use(Of xFrmListado)(item, Sub(screen)
                           Assert.IsType(Of xFEC630013)(screen)
                           ' Me. is needed because VB names ignore case: the local folios would
                           ' otherwise hide the Folios method.
                           folios = Me.Folios(Grid(screen))
                       End Sub)
            Assert.Equal({1, 2}, folios)
        Next
        ' The first export runs with nothing ticked. Then every row of this series is ticked and
        ' the export runs again, so the two messages arrive in that order.
        Dim said As List(Of String) = Use(Of xFrmListado)("FacturasRecibidasBButtonItm", Sub(screen)
                                                                              Item(screen, "ExportarXmlBarButtonItem").PerformClick()
                                                                              Tick(Grid(screen), "FolioSeries", Tag)
                                                                              Item(screen, "ExportarXmlBarButtonItem").PerformClick()
                                                                          End Sub)
        ' The count of 2 matches the two received vouchers of this series that were ticked.
        Assert.Equal({"Aviso: Debe seleccionar al menos una factura.", "Información: Se exportaron 2 archivo(s) a " & Folder & "."}, said)
        ' Files are named series plus folio: with Tag "ab", folio 2 is written to ab2.xml.
        Assert.Contains("PRO010101AAA", IO.File.ReadAllText(IO.Path.Combine(Folder, Tag & "2.xml")))
    End Sub

    ''' <summary>
    ''' The invoice manager cancels the checked invoice (stamped, so the PAC cancels it); cancelling it again
    ''' is refused.
    ''' </summary>
    <Fact>
    Public Sub InvoiceManagerCancelsTheCheckedInvoice()
        ' Ready returns a company id that must go back to Done. The Finally below makes sure that
        ' happens even when an assert fails.
        Dim company As Integer = Stamping.Ready(Folder)
        Try
            ' Two invoices are issued under the test's series. The list is expected to show folios
            ' 7 and 8, and the first of them is the one cancelled.
            Dim first As CLS_ComprobanteInfo = Stamping.Issued(Serie)
            Stamping.Issued(Serie)
            Dim said As List(Of String) = Use(Of xFrmListado)("ManagerBarButtonItem", Sub(screen)
                                                                           Assert.Equal({7, 8}, Folios(Grid(screen)))
                                                                           ' The same row is ticked and cancelled twice. The
                                                                           ' first pass cancels folio 7; the second must be
                                                                           ' refused with the already-cancelled message.
                                                                           For i As Integer = 1 To 2
                                                                               TickFolio(screen, 7)
                                                                               Item(screen, "CancelarBarButtonItem").PerformClick()
                                                                           Next
                                                                       End Sub)
            ' Stored re-reads the voucher, so the flag reflects what the cancellation saved.
            Assert.True(Stored(first).IsCancelled)
            Assert.Contains(said, Function(s) s.EndsWith(String.Format("La factura {0}7 ya está cancelada.", Tag)))
        Finally
            ' Releases what Ready set up, whatever the test's outcome.
            Stamping.Done(Folder, company)
        End Try
    End Sub

    ''' <summary>
    ''' The credits list the invoices neither paid nor cancelled; "Pagar Factura" marks the checked one
    ''' paid, and the list drops it; with none checked the user is told to check one.
    ''' </summary>
    <Fact>
    Public Sub CreditsListTheUnpaidInvoicesAndPayThem()
        ' Four vouchers: 1 and 2 are unpaid, 3 is paid through PagaComprobante, and 4 is saved as
        ' cancelled. Only 1 and 2 should reach the credits list.
        Dim first As CLS_ComprobanteInfo = Voucher(1, Today)
        Voucher(2, Today)
        Call New CLS_ComprobanteBAL().PagaComprobante(Voucher(3, Today))
        Dim cancelled As CLS_ComprobanteInfo = Voucher(4, Today)
        cancelled.IsCancelled = True
        Call New CLS_ComprobanteBAL().Save(cancelled)
        ' Holds two snapshots of the listed folios, one taken before the payment and one after it.
        Dim listed As New List(Of Integer())
        Dim said As List(Of String) = Use(Of xFrmListado)("FacturasCreditosBButtonItm", Sub(screen)
                                                                             listed.Add(Folios(Grid(screen)).ToArray())
                                                                             ' With no row ticked, this click only produces the
                                                                             ' warning.
                                                                             Item(screen, "PagarFacturaBarButtonItem").PerformClick()
                                                                             TickFolio(screen, 1)
                                                                             Item(screen, "PagarFacturaBarButtonItem").PerformClick()
                                                                             ' Taken after paying folio 1, so the list must now
                                                                             ' hold just folio 2.
                                                                             listed.Add(Folios(Grid(screen)).ToArray())
                                                                         End Sub)
        ' Before: {1, 2}; after: {2}. The paid invoice leaves the list on the same screen.
        Assert.Equal({New Integer() {1, 2}, New Integer() {2}}, listed)
        Assert.True(Stored(first).IsPaid)
        Assert.Equal({"Aviso: Debe seleccionar al menos una factura.", "Información: Se pagaron 1 factura(s)."}, said)
    End Sub

    ''' <summary>
    ''' CFDI Dalvatix lists the stamped invoices (with a UUID); vouchers by client those of the RFC given,
    ''' and without an RFC it asks for one.
    ''' </summary>
    <Fact>
    Public Sub StampedAndClientVouchersAreListed()
        ' Voucher 1 keeps its UUID. Voucher 2 loses it and gets a receptor RFC of its own, for
        ' example "OTR" & Tag & "A1".
        Voucher(1, Today)
        Dim other As CLS_ComprobanteInfo = Voucher(2, Today)
        other.UUID = ""
        other.ReceptorRfc = "OTR" & Tag & "A1"
        Call New CLS_ComprobanteBAL().Save(other)
        Dim folios As List(Of Integer) = Nothing
        ' CFDI Dalvatix shows only the stamped voucher, folio 1.
        Use(Of xFrmListado)("CFDIDalvatixBarButtonItem", Sub(screen) folios = Me.Folios(Grid(screen)))
        Assert.Equal({1}, folios)
        ' The per-client menu is driven by name through Perform, with the other voucher's RFC as
        ' the argument, so only folio 2 must be listed.
        Use(Of xFrmListado)(Sub() Perform("PerformMenuComprobantesEmitidosByClientClick", Nothing, other.ReceptorRfc), Sub(screen) folios = Me.Folios(Grid(screen)))
        Assert.Equal({2}, folios)
        ' An empty RFC still opens xFEC570010, but it records the warning asking for an RFC.
        Dim said As List(Of String) = Use(Of xFrmListado)(Sub() Perform("PerformMenuProdByClientClick", Nothing, ""), Sub(screen) Assert.IsType(Of xFEC570010)(screen))
        Assert.Equal({"Aviso: xFEC570010: Indique el RFC del cliente."}, said)
    End Sub

    ''' <summary>
    ''' The CFDI log: an event per issue, cancellation and receipt of the period, newest first; the related
    ''' documents: the voucher that names another in its CfdiRelacionados, with the one it names.
    ''' </summary>
    <Fact>
    Public Sub LogAndRelatedDocumentsListTheirVouchers()
        ' The hours give the log an order: voucher 1 issued at 08:00, voucher 2 at 09:00, and
        ' voucher 2 cancelled at 10:00.
        Dim first As CLS_ComprobanteInfo = Voucher(1, Today.AddHours(8))
        Dim second As CLS_ComprobanteInfo = Voucher(2, Today.AddHours(9))
        second.IsCancelled = True
        second.CancelledOn = Today.AddHours(10)
        ' The second voucher's XML names the first voucher's UUID in CfdiRelacionados with
        ' TipoRelacion 04. That link is what the related-documents screen must report.
        second.CFDXML = String.Format("<cfdi:Comprobante xmlns:cfdi=""http://www.sat.gob.mx/cfd/3""><cfdi:CfdiRelacionados TipoRelacion=""04""><cfdi:CfdiRelacionado UUID=""{0}"" /></cfdi:CfdiRelacionados></cfdi:Comprobante>", first.UUID)
        Call New CLS_ComprobanteBAL().Save(second)
        Dim events As List(Of String) = Nothing
        Use(Of xFrmListado)(Sub() Perform("PerformBitacoraCFDI"), Sub(screen)
                                                       Dim view As GridView = Grid(screen)
                                                       ' Each event of this series becomes text plus folio,
                                                       ' for example "Emitido1" or "Cancelado2".
                                                       events = Rows(view).Where(Function(h) view.GetRowCellValue(h, "FolioSeries").ToString() = Tag).
                                                           Select(Function(h) view.GetRowCellValue(h, "Evento").ToString() & view.GetRowCellValue(h, "FolioNumber").ToString()).ToList()
                                                   End Sub)
        ' Newest first: the cancellation at 10:00, then the issue at 09:00, then the issue at
        ' 08:00.
        Assert.Equal({"Cancelado2", "Emitido2", "Emitido1"}, events)
        Dim related As String() = Nothing
        Use(Of xFrmListado)(Sub() Perform("PerformMenuDocRelacionClick", Nothing, Nothing), Sub(screen)
                                                                                 Dim view As GridView = Grid(screen)
                                                                                 ' Single requires exactly one row of this series:
                                                                                 ' the voucher that names another one.
                                                                                 Dim h As Integer = Rows(view).Single(Function(r) view.GetRowCellValue(r, "FolioSeries").ToString() = Tag)
                                                                                 related = {"FolioNumber", "TipoRelacion", "SerieRelacionado", "FolioRelacionado"}.Select(Function(c) view.GetRowCellValue(h, c).ToString()).ToArray()
                                                                             End Sub)
        ' Reads as folio 2, relation 04, related series Tag and related folio 1.
        Assert.Equal({"2", "04", Tag, "1"}, related)
    End Sub

    ''' <summary>
    ''' Sending to the concentrator: with its settings inactive the checked invoice goes to the folder picked;
    ''' active, to the address they name; each one sent leaves the list.
    ''' </summary>
    <Fact>
    Public Sub ConcentratorSendsTheCheckedInvoicesAsItsSettingsSay()
        Dim result As Boolean
        ' Makes sure the concentrator book exists before its settings are read or written. The
        ' result flag is not checked.
        Call New CLS_Book().VerifyBookStruct(CLS_ConcentradorBAL.GetBookStructure("eFacturas"), result)
        ' The existing settings are kept so the Finally block can put them back. document is their
        ' id, or 0 when there are none yet.
        Dim settings As CLS_ConcentradorInfo = New CLS_ConcentradorBAL().LoadGeneralConfiguracion()
        Dim document As Integer = If(settings Is Nothing, 0, settings.Id)
        Dim address As String = IO.Path.Combine(Folder, "concentrador")
        IO.Directory.CreateDirectory(address)
        ' Writes the folder's file URI and the Activo flag. It updates the known record, or
        ' inserts one and keeps its id so the next call updates instead of inserting again.
        Dim configure As Action(Of Boolean) = Sub(active)
                                                  Dim values As New List(Of CLS_FieldValues) From {New CLS_FieldValues("Url", New Uri(address).AbsoluteUri), New CLS_FieldValues("Activo", active)}
                                                  If document > 0 Then Functions.UpdateinBook("ConcentradorCfg", values, Nothing, document) Else document = Functions.InsertinBook("ConcentradorCfg", values, Nothing)
                                              End Sub
        Try
            Dim first As CLS_ComprobanteInfo = Voucher(1, Today)
            Dim second As CLS_ComprobanteInfo = Voucher(2, Today)
            Dim listed As New List(Of Integer())
            ' Folio 1 is sent with the settings inactive and folio 2 with them active, since folio
            ' = 2 is False and then True.
            For Each folio As Integer In {1, 2}
                configure(folio = 2)
                Use(Of xFrmListado)("EnvioConcentradorBarButtonItem", Sub(screen)
                                                           listed.Add(Folios(Grid(screen)).ToArray())
                                                           TickFolio(screen, folio)
                                                           Item(screen, "EnviarBarButtonItem").PerformClick()
                                                       End Sub)
            Next
            ' The second opening no longer lists folio 1, because it was already sent.
            Assert.Equal({New Integer() {1, 2}, New Integer() {2}}, listed)
            ' Inactive settings: the file lands in the folder picked, named Tag & "1.xml".
            Assert.True(IO.File.Exists(IO.Path.Combine(Folder, Tag & "1.xml")))
            ' Active settings: the file goes to the configured folder, and its content is exactly
            ' the voucher's CFDXML.
            Assert.Equal(second.CFDXML, IO.File.ReadAllText(IO.Path.Combine(address, Tag & "2.xml")))
            Assert.True(Stored(first).EnviadoConcentrador AndAlso Stored(second).EnviadoConcentrador)
        Finally
            ' With no settings before the test, every row of the settings table is deleted.
            ' Otherwise the saved Url and Activo are written back to the same record.
            If settings Is Nothing Then
                DataAccess.SqlHelper.ExecuteNonQuery("DELETE FROM " & New CLS_Book().GetBook("ConcentradorCfg").HeaderTableName, [GLOBAL].CONFIG.SystemConnectionString)
            Else
                Functions.UpdateinBook("ConcentradorCfg", New List(Of CLS_FieldValues) From {New CLS_FieldValues("Url", settings.Url), New CLS_FieldValues("Activo", settings.Activo)}, Nothing, document)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The connectors list the vouchers of their source (ValidaNet: received; Dalvatix: issued; ReciboNet:
    ''' issued payroll receipts) and write the checked ones to the folder picked.
    ''' </summary>
    <Fact>
    Public Sub ConnectorsListTheirSourceAndWriteTheCheckedVouchers()
        ' Folio 1 is received, 2 is issued, and 3 is issued and then registered in the eRecibos
        ' book as a payroll receipt.
        Received(1)
        Voucher(2, Today)
        Dim receipt As CLS_ComprobanteInfo = Voucher(3, Today)
        Dim result As Boolean
        ' Ensures the ReciboNET book structure exists before a row is inserted into eRecibos.
        Call New CLS_Book().VerifyBookStruct(New LORVAVEX.MINETRA.Satelites.ReciboNETCore.BusinessLayer.CLS_ReciboBAL().GetBookStructure("ReciboNET"), result)
        Functions.InsertinBook("eRecibos", New List(Of CLS_FieldValues) From {New CLS_FieldValues("ComprobanteId", receipt.Id), New CLS_FieldValues("ComprobanteBookId", receipt.ComprobanteBookId)}, Nothing)
        ' Each connector must show its caption and the folios of its own source. For example, the
        ' Dalvatix connector lists both issued vouchers, 2 and 3, while the ReciboNet one lists
        ' only 3.
        For Each source In {New With {.Item = "ConectorValidaNetSAPEvnerenBButtonItm", .Caption = "Conector ValidaNet-SAP(Evneren)", .Folios = {1}},
                            New With {.Item = "ConectorValidaNetAlbedorBButtonItm", .Caption = "Conector ValidaNet-Albedor", .Folios = {1}},
                            New With {.Item = "ConectorDalvatixAlbedorBButtonItm", .Caption = "Conector Dalvatix-Albedor", .Folios = {2, 3}},
                            New With {.Item = "ConectorReciboNetAlbedorBButtonItm", .Caption = "Conector ReciboNet-Albedor", .Folios = {3}},
                            New With {.Item = "ConectorValidaNetDorvovikBButtonItm", .Caption = "Conector ValidaNet-Dorvovik", .Folios = {1}}}
            Dim caption As String = Nothing
            Dim folios As List(Of Integer) = Nothing
            Use(Of xFrmListado)(source.Item, Sub(screen)
                                  caption = screen.Text
                                  folios = Me.Folios(Grid(screen))
                              End Sub)
            Assert.Equal(source.Caption, caption)
            Assert.Equal(source.Folios, folios)
        Next
        ' Ticks every row of this series in the Dalvatix connector, which are folios 2 and 3, so
        ' two files are exported.
        Dim said As List(Of String) = Use(Of xFrmListado)("ConectorDalvatixAlbedorBButtonItm", Sub(screen)
                                                                                    Tick(Grid(screen), "FolioSeries", Tag)
                                                                                    Item(screen, "EnviarBarButtonItem").PerformClick()
                                                                                End Sub)
        Assert.Equal({"Información: Se exportaron 2 archivo(s) a " & Folder & "."}, said)
        Assert.True(IO.File.Exists(IO.Path.Combine(Folder, Tag & "3.xml")))
    End Sub

    ''' <summary>
    ''' Fixed pre-invoices: those marked fixed are listed, and the checked ones repeated into new pre-invoices
    ''' (not fixed, dated today, with their lines); with none checked the user is told to check one.
    ''' </summary>
    <Fact>
    Public Sub FixedPreInvoicesAreRepeatedIntoNewOnes()
        ' An RFC unique to the test keeps these operations apart in the grid and in the later
        ' lookup.
        Dim rfc As String = "FIJ" & Tag & "A1"
        ' Three operations are saved, two fixed and one not, all dated 2020-01-01 with a single
        ' detail line.
        For Each fixed As Boolean In {True, True, False}
            Dim op As New CLS_OperacionInfo With {.Fija = fixed, .FechaFactura = New Date(2020, 1, 1), .TotalImporte = 116D, .Receptor = New CLS_ClienteInfo With {.Rfc = rfc, .RazonSocial = "Renta " & Tag}}
            op.Detalle.Add(New CLS_OperacionDetalleInfo With {.Cantidad = 1, .Descripcion = "Renta mensual", .ValorUnitario = 100D, .Importe = 100D})
            Call New LORVAVEX.MINETRA.Satelites.Dalvatix.CLS_OperacionBAL().Save(Serie, op)
        Next
        ' Receives the count Tick returns. The assert below expects 2, so only the two fixed
        ' operations are on the list.
        Dim listed As Integer = 0
        Dim said As List(Of String) = Use(Of xFrmListado)("PrefacturasFijasBarButtonItem", Sub(screen)
                                                                                ' With no row ticked, this click produces only the
                                                                                ' warning.
                                                                                Item(screen, "GenerarBarButtonItem").PerformClick()
                                                                                listed = Tick(Grid(screen), "Rfc", rfc)
                                                                                Item(screen, "GenerarBarButtonItem").PerformClick()
                                                                            End Sub)
        Assert.Equal(2, listed)
        Assert.Equal("Aviso: Debe seleccionar al menos una factura.", said(0))
        ' 5 = the three originals plus two copies. The test treats the last two entries as the
        ' copies named in the message.
        Dim saved As List(Of CLS_OperacionInfo) = PreInvoices(Serie.BookId, rfc)
        Assert.Equal(5, saved.Count)
        Assert.Equal(String.Format("Información: Se crearon las prefacturas: {0}, {1}.", saved(3).Id, saved(4).Id), said(1))
        For Each copy As CLS_OperacionInfo In saved.Skip(3)
            ' Each copy is compared as text: not fixed, dated today, and carrying the original's
            ' single line.
            Assert.Equal({False.ToString(), Today.ToString(), "Renta mensual"}, {copy.Fija.ToString(), copy.FechaFactura.ToString(), copy.Detalle.Single().Descripcion})
        Next
    End Sub

    ''' <summary>
    ''' The notary complement of the checked invoice is captured in its book, joined to the invoice; with
    ''' none checked the user is told to check one.
    ''' </summary>
    <Fact>
    Public Sub NotaryComplementIsCapturedJoinedToTheInvoice()
        ' Two invoices are created, but only folio 2 is ticked, so the complement must be joined
        ' to that one alone.
        Voucher(1, Today)
        Dim second As CLS_ComprobanteInfo = Voucher(2, Today)
        ' The second lambda handles the complement editor that opens after the second click.
        Dim said As List(Of String) = Use(Of xFrmListado)("BarButtonItem1", Sub(screen)
                                                                 Item(screen, "ComplementoBarButtonItem").PerformClick()
                                                                 TickFolio(screen, 2)
                                                                 Item(screen, "ComplementoBarButtonItem").PerformClick()
                                                             End Sub,
                                           Sub(editor)
                                               ' The editor's fields are found by name inside its
                                               ' FieldsPanel and filled through BaseEdit.EditValue.
                                               Dim fields As Panel = CType(editor, LORVAVEX.MINETRA.WinForms.eBook.xEBC110014).FieldsPanel
                                               CType(fields.Controls("NumInstrumentoNotarial"), BaseEdit).EditValue = 4321
                                               CType(fields.Controls("NombreAdquiriente"), BaseEdit).EditValue = "Adquiriente " & Tag
                                               Member(Of BarItem)(editor, "SaveBarButtonItem").PerformClick()
                                           End Sub)
        ' Only the warning is recorded; saving the complement adds no message.
        Assert.Equal({"Aviso: Debe seleccionar al menos una factura."}, said)
        ' Reads the complement book's table by the voucher's id and book id. Single requires
        ' exactly one row joined to the second invoice.
        Dim complement As DataRow = DataAccess.SqlHelper.ExecuteDatatable(String.Format("SELECT * FROM {0} WHERE ComprobanteId = {1} AND ComprobanteBookId = {2}",
            New CLS_Book().GetBook("eFact_ComplementoNotario").HeaderTableName, second.Id, second.ComprobanteBookId), [GLOBAL].CONFIG.SystemConnectionString).Rows.Cast(Of DataRow)().Single()
        ' The stored row carries the invoice's UUID and the two values typed in the editor.
        Assert.Equal({second.UUID, "4321", "Adquiriente " & Tag}, {complement("UUID").ToString(), CInt(complement("NumInstrumentoNotarial")).ToString(), complement("NombreAdquiriente").ToString()})
    End Sub

    ''' <summary>
    ''' The CFD import variants open the CFD import: the branch's one stores the vouchers it imports with the
    ''' branch; the customer's one imports received vouchers. The Excel import to pre-invoices opens the
    ''' pre-invoice import.
    ''' </summary>
    <Fact>
    Public Sub ImportVariantsOpenTheImportTheyRepeat()
        ' The voucher file uses Serie Tag, folio 5 and a fresh UUID, so it can be read back after
        ' the import.
        Dim branch As Integer = Me.Branch()
        Dim uuid As String = Guid.NewGuid().ToString().ToUpperInvariant()
        Dim file As String = IO.Path.Combine(Folder, "recibido.xml")
        IO.File.WriteAllText(file, String.Format("<cfdi:Comprobante xmlns:cfdi=""http://www.sat.gob.mx/cfd/3"" Version=""3.3"" Serie=""{0}"" Folio=""5"" Fecha=""2024-03-05T10:00:00"" Total=""116"">" &
            "<cfdi:Complemento><tfd:TimbreFiscalDigital xmlns:tfd=""http://www.sat.gob.mx/TimbreFiscalDigital"" UUID=""{1}"" /></cfdi:Complemento></cfdi:Comprobante>", Tag, uuid))
        ' The branch's variant is called by name with the received direction, False and the
        ' branch. The screen is then driven through file, validate, tick the first row and save.
        Answering(Sub() Perform("PerformImportCfd2", Nothing, CLS_ComprobanteInfo.eCFDDirection.Recibidas, False, branch), {file},
                  look:=Sub(screen)
                            Member(Of BarItem)(screen, "bbtnFile").PerformClick()
                            Member(Of BarItem)(screen, "bbtnValidate").PerformClick()
                            Member(Of GridView)(screen, "GridView1").SetRowCellValue(0, "CheckMarkSelection", True)
                            Member(Of BarItem)(screen, "bbtnSave").PerformClick()
                        End Sub)
        Dim imported As CLS_ComprobanteInfo = New CLS_ComprobanteBAL().GetComprobante(uuid)
        ' The import must store the voucher in the received-CFD book and tag it with the branch.
        Assert.Equal({New CLS_Book().GetId("eFact_ReceivedCFD"), branch}, {imported.ComprobanteBookId, imported.IdSucursal})

        ' Collects the screens in the order they open: the CFD import first, then the Excel
        ' import.
        Dim opened As New List(Of Form)
        Answering(Sub() Perform("PerformImportCfdII", Nothing, "1"), look:=AddressOf opened.Add)
        Answering(AddressOf Member(Of BarItem)(Main, "ImportacionExcelPrefacturasBButtonItm").PerformClick, look:=AddressOf opened.Add)
        ' The customer's variant must open the CFD import set to received vouchers.
        Assert.Equal(CLS_ComprobanteInfo.eCFDDirection.Recibidas, Assert.IsType(Of xFEC610010)(opened(0)).CFDDirection)
        Assert.IsType(Of xFEC640010)(opened(1))
    End Sub

End Class
