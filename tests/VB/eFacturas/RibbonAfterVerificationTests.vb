Imports System.Reflection
Imports System.Windows.Forms
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Grid
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks
Imports LORVAVEX.MINETRA.Satelites.Dalvatix
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.eFacturasWinForms
Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.PROCNASA
Imports LORVAVEX.PROCNASA.DataAccess

''' <summary>
''' Items of the main ribbon run as a user does after the table verification: the default and
''' delivery books, the concentrator's settings, new invoices and pre-invoices, the payments' and
''' withholdings' views, several pending invoices at once and the modal screens that dispose
''' themselves.
''' </summary>
<Collection("GUI")>
Public Class RibbonAfterVerificationTests
    Inherits ScreenTest

    Private ReadOnly Operations As Integer = New CLS_Book().GetId("eFact_Operaciones")

    ''' <summary>
    ''' Clicks the main form's item; each window it opens is handed to look (then closed). What look
    ''' throws is thrown once the item's handler has returned.
    ''' </summary>
    Private Function Run(ByVal item As String, Optional ByVal look As Action(Of Form) = Nothing) As List(Of String)
        Return Answering(AddressOf Member(Of BarItem)(Main, item).PerformClick, look:=look)
    End Function

    ''' <summary>
    ''' "Verificación de tablas" with the module the program registers at its start.
    ''' </summary>
    Private Sub VerifyTables()
        Dim application As Object = Activator.CreateInstance(GetType(xFEM100011).Assembly.GetType("LORVAVEX.MINETRA.Satelites.Dalvatix.My.MyApplication"), True)
        application.GetType().GetMethod("SetInitialParamters", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(application, Nothing)
        Assert.Contains("Información: Proceso de verificación terminado correctamente.", Run("ChkVerificationBarButtonItem"))
    End Sub

    Private Shared Function Field(ByVal editor As Form, ByVal name As String) As BaseEdit
        Return CType(editor.Controls.Find(name, True).Single(), BaseEdit)
    End Function

    ''' <summary>
    ''' Picks the series in "Nueva Operación" and accepts.
    ''' </summary>
    Private Shared Sub Choose(ByVal dialog As FC210010, ByVal serie As CLS_SerieInfo)
        dialog.cboSerie.SelectedValue = serie.Id
        dialog.AcceptButton.PerformClick()
    End Sub

    ''' <summary>
    ''' Clientes, Productos and Proveedores open their default books; the delivery offices' book, when
    ''' missing, is said to be so until the table verification makes it.
    ''' </summary>
    <Fact>
    Public Sub TableVerificationMakesTheDefaultAndDeliveryBooks()
        SqlHelper.ExecuteNonQuery("DELETE FROM dbconf_bloq WHERE des_bloq = 'efact_DeliveryInfo'", [GLOBAL].CONFIG.SystemConnectionString)
        Assert.Equal({"Importante: No existe el book de información de entrega."}, Run("DeliveryBarButtonItem"))

        VerifyTables()

        For Each item As String() In {({"rbbtnClientes", "eClient"}), ({"rbbtnProductos", "eProduct"}), ({"SuppliersBarButtonItem", "eSupplier"}),
                                      ({"DeliveryBarButtonItem", "efact_DeliveryInfo"})}
            Dim bookId As Integer = 0
            Run(item(0), Sub(editor) bookId = CType(editor, eBook.xEBC110014).BookId)
            Assert.True(bookId > 0, item(1))
            Assert.Equal(New CLS_Book().GetId(item(1)), bookId)
        Next
    End Sub

    ''' <summary>
    ''' Configuración Concentrador keeps the user typed, not the login of whoever saved it.
    ''' </summary>
    <Fact>
    Public Sub ConcentratorKeepsTheUserTyped()
        Run("ConcentradorBarButtonItem", Sub(editor)
                                             Field(editor, "Url").EditValue = "http://127.0.0.1/concentrador"
                                             Field(editor, "NombreUsuario").EditValue = "usuario" & Tag
                                             CType(editor, eBook.xEBC110014).SaveDocument()
                                         End Sub)
        Dim stored As CLS_ConcentradorInfo = New CLS_ConcentradorBAL().LoadGeneralConfiguracion()
        Assert.Equal("usuario" & Tag, stored.Usuario)
        Dim shown As Object = Nothing
        Run("ConcentradorBarButtonItem", Sub(editor) shown = Field(editor, "NombreUsuario").EditValue)
        Assert.Equal("usuario" & Tag, shown)
    End Sub

    ''' <summary>
    ''' Runs Nueva Factura or Nueva Prefactura on the series, accepting each step; gives the pre-invoice
    ''' that xFEC130110 (or the payment's xFEC590010) made, 0 when none, and the document the book then
    ''' opened on, where rfc is typed and saved.
    ''' </summary>
    Private Function NewDocument(ByVal item As String, ByVal serie As CLS_SerieInfo, ByVal rfc As String) As Integer()
        Dim created As Integer = 0
        Dim shown As Integer = -1
        Run(item, Sub(dialog)
                      If TypeOf dialog Is FC210010 Then
                          Choose(CType(dialog, FC210010), serie)
                      ElseIf TypeOf dialog Is xFEC130110 Then
                          dialog.AcceptButton.PerformClick()
                          created = CType(dialog, xFEC130110).OperationId
                      Else
                          Dim editor As eBook.xEBC110014 = CType(dialog, eBook.xEBC110014)
                          Assert.Equal(serie.BookId, editor.BookId)
                          shown = editor.DocumentNumber
                          Field(editor, "Rfc").EditValue = rfc
                          editor.SaveDocument()
                      End If
                  End Sub)
        Return {created, shown}
    End Function

    ''' <summary>
    ''' Nueva Factura on an ordinary series: the series' operation book opens on a new pre-invoice of the
    ''' series dated today, saved there and pending in Pendientes Emitir under its series; cancelled,
    ''' nothing opens.
    ''' </summary>
    <Fact>
    Public Sub NewInvoiceShowsTheSeriesOperationBook()
        Dim serie As CLS_SerieInfo = DalvatixTests.NewSerie(Tag, Operations)
        Assert.Single(Run("rbbtnNueva", Sub(dialog) dialog.CancelButton.PerformClick()))

        Dim made As Integer() = NewDocument("rbbtnNueva", serie, "NVA" & Tag & "A1")
        Dim saved As CLS_OperacionInfo = Assert.Single(PreInvoices(Operations, "NVA" & Tag & "A1"))
        Assert.Equal({made(1).ToString(), Tag, Today.ToString()}, {saved.Id.ToString(), saved.FolioSerie, saved.FechaFactura.ToString()})
        Dim company As Integer = Stamping.Ready(Folder)
        Try
            Run("rbbtnPendienteEmitir")
            Dim view As GridView = Opened(Of xFEC500110)().ListadoGridView
            Assert.Equal({made(1).ToString()}, Rows(view).Where(Function(h) CStr(view.GetRowCellValue(h, "FolioSerie")) = Tag).Select(Function(h) CStr(view.GetRowCellValue(h, "NUM_DOC"))))
        Finally
            Stamping.Done(Folder, company)
        End Try
    End Sub

    ''' <summary>
    ''' Nueva Factura on a payment series: the payment's pre-invoice is made first, and the book opens on it.
    ''' </summary>
    <Fact>
    Public Sub NewInvoiceOnAPaymentSeriesOpensThePaymentPreInvoice()
        Call New CLS_TipoOperacionBAL().VerifyDefaultCFDTypes()
        Dim serie As CLS_SerieInfo = DalvatixTests.NewSerie(Tag, Operations, New BusinessLayer.CLS_TipoComprobanteBAL().GetTipoComprobanteByClave("P").Id)
        Dim made As Integer() = NewDocument("rbbtnNueva", serie, "PAG" & Tag & "A1")
        Assert.True(made(0) > 0)
        Assert.Equal(made(0), made(1))
    End Sub

    ''' <summary>
    ''' Nueva Prefactura: the pre-invoice made is the one the book opens on, and saving it makes no other;
    ''' cancelled, none is made.
    ''' </summary>
    <Fact>
    Public Sub NewPreInvoiceIsTheDocumentTheBookOpensOn()
        Dim serie As CLS_SerieInfo = DalvatixTests.NewSerie(Tag, Operations)
        Dim made As Integer() = NewDocument("NuevaPrefacturaBButtonItm", serie, "PRE" & Tag & "A1")
        Assert.True(made(0) > 0)
        Assert.Equal(made(0), made(1))
        Assert.Equal(made(0), Assert.Single(PreInvoices(Operations, "PRE" & Tag & "A1")).Id)

        Dim count As Object = SqlHelper.ExecuteScalar("SELECT COUNT(*) FROM " & New CLS_Book().GetBook(Operations).HeaderTableName, [GLOBAL].CONFIG.SystemConnectionString)
        Run("NuevaPrefacturaBButtonItm", Sub(dialog)
                                             If TypeOf dialog Is FC210010 Then Choose(CType(dialog, FC210010), serie) Else dialog.CancelButton.PerformClick()
                                         End Sub)
        Assert.Equal(count, SqlHelper.ExecuteScalar("SELECT COUNT(*) FROM " & New CLS_Book().GetBook(Operations).HeaderTableName, [GLOBAL].CONFIG.SystemConnectionString))
    End Sub

    ''' <summary>
    ''' Pagos Emitidos, Pagos Recibidos, Retenciones Emitidas and Retenciones: missing, the views open
    ''' nothing and Retenciones says so; the table verification makes them over their books, the payments'
    ''' views listing the vouchers of type P only.
    ''' </summary>
    <Fact>
    Public Sub TableVerificationMakesThePaymentsAndWithholdingsViews()
        Dim system As String = [GLOBAL].CONFIG.SystemConnectionString
        SqlHelper.ExecuteNonQuery("DELETE FROM iSubSets WHERE Code IN ('RecepcionPagoSubset', 'RecepcionPagoRecibidosSubset', 'SubSet-RetencionGeneradaView')", system)
        SqlHelper.ExecuteNonQuery("DELETE FROM iIntegradorConfig WHERE Code = 'eIntegradorRetenciones'", system)
        Dim viewers As Integer = Application.OpenForms.OfType(Of eBook.Forms.xEBC560012_old)().Count()
        Run("PagosEmitidasFormButton")
        Assert.Equal(viewers, Application.OpenForms.OfType(Of eBook.Forms.xEBC560012_old)().Count())
        Assert.Equal({": No ha seleccionado ningún registro."}, Run("RetencionesFormButton"))

        VerifyTables()
        Dim invoice As CLS_ComprobanteInfo = Voucher(41, Today)
        Dim payment As CLS_ComprobanteInfo = Voucher(42, Today)
        payment.CFDXML = payment.CFDXML.Replace(" Total=", " TipoDeComprobante=""P"" Total=")
        Call New CLS_ComprobanteBAL().Save(payment)
        Dim received As New Dictionary(Of String, String)
        For Each tipo As String In {"P", "I"}
            received(tipo) = Guid.NewGuid().ToString().ToUpperInvariant()
            Call New CLS_ComprobanteBAL().ImportCFD(String.Format("<cfdi:Comprobante xmlns:cfdi=""http://www.sat.gob.mx/cfd/3"" Version=""3.3"" Fecha=""2020-01-01T10:00:00"" TipoDeComprobante=""{0}""><cfdi:Complemento>" &
                "<tfd:TimbreFiscalDigital xmlns:tfd=""http://www.sat.gob.mx/TimbreFiscalDigital"" UUID=""{1}"" /></cfdi:Complemento></cfdi:Comprobante>", tipo, received(tipo)), CLS_ComprobanteInfo.eCFDDirection.Recibidas)
        Next

        Dim books As New CLS_Book
        Dim shown As New List(Of List(Of String))
        For Each item As String() In {({"PagosEmitidasFormButton", "eFact_Cfds"}), ({"PagosRecibidosFormButton", "eFact_ReceivedCFD"}),
                                      ({"RetencionesEmitidasFormButton", "eFact_Retenciones"})}
            Run(item(0))
            Dim viewer As eBook.Forms.xEBC560012_old = Opened(Of eBook.Forms.xEBC560012_old)()
            Assert.Equal(books.GetId(item(1)), viewer.SubSet.SourceId)
            shown.Add(Column(Member(Of GridView)(viewer, "SubSetGridView"), "UUID"))
            viewer.Close()
        Next
        Assert.Equal({True, False}, {shown(0).Contains(payment.UUID), shown(0).Contains(invoice.UUID)})
        Assert.Equal({True, False}, {shown(1).Contains(received("P")), shown(1).Contains(received("I"))})
        Dim integrador As Integer = 0
        Run("RetencionesFormButton", Sub(screen) integrador = CType(screen, eBook.Forms.xEBC860010).CtrL_SeguimientoEmpresas1.idConfigIntegrador)
        Assert.Equal(books.GetId("eFact_Retenciones"), New CLS_IntegradorConfigBAL().GetEntityObject(integrador).BookId)
    End Sub

    ''' <summary>
    ''' Pendientes por Enviar, Enviar with several invoices ticked: each is mailed and leaves the list,
    ''' the summary counts them all, and the ticks are cleared; with none ticked it asks for one.
    ''' </summary>
    <Fact>
    Public Sub SeveralTickedPendingInvoicesAreAllSent()
        MailServer()
        For Each folio As Integer In {31, 32, 33}
            Voucher(folio, Today, "varios" & Tag & "@example.com")
        Next
        Run("PendienteEnvioBarButtonItem")
        Dim screen As xFEC510010 = Opened(Of xFEC510010)()
        Dim view As GridView = Member(Of GridView)(screen, "GridView1")
        Assert.Equal({": Debe seleccionar al menos una factura para enviar."}, Click(screen, "bbtnEnviar"))
        Assert.Equal(3, Tick(view, "FolioSeries", Tag))

        Dim summary As String = Click(screen, "bbtnEnviar").Last()

        Assert.Contains("Total de Facturas: 3" & vbCrLf & "Total de Facturas Enviadas: 3", summary)
        Assert.Equal(3, Mails("varios" & Tag & "@example.com").Count)
        Assert.Empty(Folios(view))
        Assert.Equal(0, Member(Of Common.GridCheckMarksSelection)(screen, "TempGridCheckMarksSelection").SelectedCount)
    End Sub

    ''' <summary>
    ''' Pendientes por Enviar, Descartar with several invoices ticked: each is marked sent; ticks made
    ''' on a list that is then reloaded are dropped.
    ''' </summary>
    <Fact>
    Public Sub SeveralTickedPendingInvoicesAreAllDiscarded()
        Dim infos As CLS_ComprobanteInfo() = {34, 35, 36}.Select(Function(folio) Voucher(folio, Today)).ToArray()
        Run("PendienteEnvioBarButtonItem")
        Dim screen As xFEC510010 = Opened(Of xFEC510010)()
        Dim view As GridView = Member(Of GridView)(screen, "GridView1")
        Dim selection As Common.GridCheckMarksSelection = Member(Of Common.GridCheckMarksSelection)(screen, "TempGridCheckMarksSelection")
        Tick(view, "FolioSeries", Tag)
        screen.GetType().GetMethod("LoadGridDatasource", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(screen, Nothing)
        Assert.Equal(0, selection.SelectedCount)
        Assert.Equal(3, Tick(view, "FolioSeries", Tag))

        Assert.Contains("Presione el boton para continuar: Estatus de envio actualizado", Click(screen, "bbtnDescartar"))

        Assert.All(infos, Sub(info) Assert.True(Stored(info).IsSent))
        Assert.Empty(Folios(view))
    End Sub

    ''' <summary>
    ''' Screens shown modal whose Salir or Guardar dispose them (Me.Dispose(True)): the dialog ends, the
    ''' screen is disposed and the main form, which the dialog disabled, answers again.
    ''' </summary>
    <Fact>
    Public Sub ModalScreensDisposedByTheirButtonsEndTheirDialog()
        For Each item As String() In {({"ImportArchivosExcelBellaLiaBButtonItm", "bbtnSalir"}), ({"FormatosImpresionBButtonItm", "bbtnGuardar"}),
                                      ({"AcualizacionSellosFoliosSATBButtonItm", "exitBarLargeButtonItem"})}
            Dim screen As Form = Nothing
            Run(item(0), Sub(dialog)
                             screen = dialog
                             Member(Of BarItem)(dialog, item(1)).PerformClick()
                         End Sub)
            Assert.True(screen.IsDisposed, item(0))
            Assert.True(Main.Enabled, item(0))
        Next
    End Sub

End Class
