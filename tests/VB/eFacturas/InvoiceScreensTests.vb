Imports System.Windows.Forms
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Dalvatix
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.BusinessLayer
Imports LORVAVEX.PROCNASA
Imports OperacionBAL = LORVAVEX.MINETRA.Satelites.Dalvatix.CLS_OperacionBAL

''' <summary>
''' The issued invoices' screens of 007: pending to send (xFEC510010), issued (xFEC540010,
''' xFEC540110), cancelled (xFEC550010) and the SAT's monthly file (xFEC560010), opened from the
''' ribbon and used on vouchers the test saves.
''' </summary>
<Collection("GUI")>
Public Class InvoiceScreensTests
    Inherits ScreenTest

    Public Sub New()
        ' The menus of these screens need a series configured (ValidaSeries).
        DalvatixTests.NewSerie(Tag, New CLS_Book().GetId("eFact_Operaciones"))
    End Sub

    ''' <summary>
    ''' The SAT's monthly file: the month's vouchers queried (the file needs the query first), then written
    ''' to the file the user names: those issued in the month (state 1) and those cancelled in it (state 0);
    ''' another month needs its own query.
    ''' </summary>
    <Fact>
    Public Sub SatFileListsTheMonthsVouchersAndWritesThem()
        ' The company (its RFC names the file); one made here is removed after, as the company book holds one.
        Dim company As Integer = 0
        If New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks.CLS_CompaniaBAL().GetCompaniaInfo() Is Nothing Then
            company = Functions.InsertinBook("eFact_CompanyInfo", New List(Of CLS_FieldValues) From {New CLS_FieldValues("rfc", "EMP010101AAA"), New CLS_FieldValues("razonSocial", "Empresa")}, Nothing)
        End If
        Try
            Voucher(1, New Date(2013, 2, 5, 9, 0, 0))
            Dim cancel As Action(Of Integer, Date, Date) = Sub(folio, issued, cancelledOn)
                                                               Dim cancelled As CLS_ComprobanteInfo = Voucher(folio, issued)
                                                               cancelled.IsCancelled = True
                                                               cancelled.CancelledOn = cancelledOn
                                                               Call New CLS_ComprobanteBAL().Save(cancelled)
                                                           End Sub
            ' Issued and cancelled in February; issued in January, cancelled in February; issued in February, cancelled in March.
            cancel(2, New Date(2013, 2, 6, 9, 0, 0), New Date(2013, 2, 20))
            cancel(4, New Date(2013, 1, 30), New Date(2013, 2, 1))
            cancel(5, New Date(2013, 2, 27), New Date(2013, 3, 2))
            Voucher(3, New Date(2013, 3, 1))
            Click(Main, "rbbtnSatFile")
            Dim screen As xFEC560010 = Opened(Of xFEC560010)()
            Member(Of DevExpress.XtraBars.BarEditItem)(screen, "benumAnio").EditValue = 2013
            Member(Of DevExpress.XtraBars.BarEditItem)(screen, "becmbMes").EditValue = "febrero"
            Assert.Equal({": Seleccione un mes a consultar."}, Click(screen, "bbtnGenerarArchivo"))

            Click(screen, "bbtnConsultar")
            Dim view As GridView = Member(Of GridView)(screen, "GridView1")
            Assert.Equal({1, 2, 2, 4, 5}, Folios(view))

            Dim file As String = IO.Path.Combine(Folder, "sat.txt")
            Click(screen, "bbtnGenerarArchivo", file)
            Dim lines As String() = IO.File.ReadAllLines(file).Where(Function(l) l.Contains("|" & Tag & "|")).ToArray()
            Assert.Equal(String.Format("|XAXX010101000|{0}|1|4321|05/02/2013 09:00:00|116.00|16.00|1|I||||", Tag), lines(0))
            Assert.Equal({"1 1", "2 1", "5 1", "2 0", "4 0"}, lines.Select(Function(l) l.Split("|"c)(3) & " " & l.Split("|"c)(8)))

            ' Another month chosen but not queried: no file of February's vouchers under its name.
            Member(Of DevExpress.XtraBars.BarEditItem)(screen, "becmbMes").EditValue = "marzo"
            Dim march As String = IO.Path.Combine(Folder, "marzo.txt")
            Assert.Equal({": Seleccione un mes a consultar."}, Click(screen, "bbtnGenerarArchivo", march))
            Assert.False(IO.File.Exists(march))
        Finally
            If company > 0 Then DataAccess.SqlHelper.ExecuteNonQuery("DELETE FROM eFact_CompanyInfo WHERE NUM_DOC = " & company, [GLOBAL].CONFIG.SystemConnectionString)
        End Try
    End Sub

    ''' <summary>
    ''' Pending to send, the three views of a ticked invoice: its printed representation, its XML and its
    ''' AMECE addenda checked.
    ''' </summary>
    <Fact>
    Public Sub PendingInvoiceIsPreviewedShownAsXmlAndItsAddendaChecked()
        Voucher(12, Today, addenda:="<requestForPayment type=""SimpleInvoiceType"" contentVersion=""1.3.1"" documentStructureVersion=""AMC7.1"" documentStatus=""ORIGINAL""><requestForPaymentIdentification /></requestForPayment>")
        Click(Main, "PendienteEnvioBarButtonItem")
        Dim screen As xFEC510010 = Opened(Of xFEC510010)()
        Dim view As GridView = Member(Of GridView)(screen, "GridView1")

        Tick(view, "FolioSeries", Tag)
        Dim preview As String = Assert.Single(Click(screen, "bbtnPreview"))
        Assert.StartsWith("Comprobante " & Tag & "12:", preview)
        Assert.Contains("ReceptorRfc | XAXX010101000", preview)
        Tick(view, "FolioSeries", Tag)
        Dim xml As String = Assert.Single(Click(screen, "ViewXMLBarLargeButtonItem"))
        Assert.StartsWith("XML del comprobante " & Tag & "12:", xml)
        Assert.Contains("requestForPayment", xml)
        Tick(view, "FolioSeries", Tag)
        Assert.Equal({"Información: Addenda agregada correctamente."}, Click(screen, "AddendaBarLargeButtonItem"))
    End Sub

    ''' <summary>
    ''' Pending to send, "Descartar": the ticked invoice is recorded as sent, with the address of its row,
    ''' and no mail goes.
    ''' </summary>
    <Fact>
    Public Sub DiscardedPendingInvoiceIsMarkedSentWithoutMail()
        Dim info As CLS_ComprobanteInfo = Voucher(13, Today, "nadie" & Tag & "@example.com")
        Click(Main, "PendienteEnvioBarButtonItem")
        Dim screen As xFEC510010 = Opened(Of xFEC510010)()
        Dim view As GridView = Member(Of GridView)(screen, "GridView1")
        ' The user clicks the row, then ticks it.
        view.FocusedRowHandle = Rows(view).Single(Function(h) view.GetRowCellValue(h, "FolioSeries").ToString() = Tag)
        Tick(view, "FolioSeries", Tag)

        Assert.Contains("Presione el boton para continuar: Estatus de envio actualizado", Click(screen, "bbtnDescartar"))

        Dim marked As CLS_ComprobanteInfo = Stored(info)
        Assert.True(marked.IsSent)
        Assert.Equal("nadie" & Tag & "@example.com", marked.Email)
        Assert.Empty(Mails("nadie" & Tag & "@example.com"))
        Assert.Empty(Folios(view))
    End Sub

    ''' <summary>
    ''' Pending to send: an invoice without an address is not sent, and the summary names it and why; one
    ''' whose customer has an addenda type goes through the special customers' sending.
    ''' </summary>
    <Fact>
    Public Sub PendingInvoiceWithoutAddressIsReportedAndSpecialCustomerOneIsSent()
        MailServer()
        Voucher(14, Today, "")
        Dim special As CLS_ComprobanteInfo = Voucher(15, Today, "especial" & Tag & "@example.com")
        Dim rfc As String = "ESP" & Tag & "A1"
        special.ReceptorRfc = rfc
        Call New CLS_ComprobanteBAL().Save(special)
        Assert.Equal("", New CLS_AddendaTypeBAL().GetAddendaTypeCode(special))
        Functions.InsertinBook("eFact_AddendaType", New List(Of CLS_FieldValues) From {New CLS_FieldValues("Rfc", rfc), New CLS_FieldValues("AddendaTypeCode", "AMECE")}, Nothing)
        Click(Main, "PendienteEnvioBarButtonItem")
        Dim screen As xFEC510010 = Opened(Of xFEC510010)()
        Dim view As GridView = Member(Of GridView)(screen, "GridView1")
        Tick(view, "FolioSeries", Tag)

        Dim summary As String = Click(screen, "bbtnEnviar").Last()

        Assert.Contains("Total de Facturas Enviadas: 1", summary)
        Assert.Contains("Total de Facturas NO Enviadas: 1", summary)
        Assert.Contains(String.Format("La factura {0}14 no pudo ser enviada: ", Tag), summary)
        Assert.Contains("no tiene correo electrónico", summary)
        Assert.Single(Mails("especial" & Tag & "@example.com"))
        Assert.Equal({14}, Folios(view))
    End Sub

    ''' <summary>
    ''' Pending to send: the ticked invoice is mailed, with its XML, to the address typed in its row,
    ''' and leaves the list.
    ''' </summary>
    <Fact>
    Public Sub PendingInvoiceIsMailedToTheTypedAddress()
        MailServer()
        Dim info As CLS_ComprobanteInfo = Voucher(11, Today)
        Click(Main, "PendienteEnvioBarButtonItem")
        Dim screen As xFEC510010 = Opened(Of xFEC510010)()
        Dim view As GridView = Member(Of GridView)(screen, "GridView1")
        Dim row As Integer = Rows(view).Single(Function(h) view.GetRowCellValue(h, "FolioSeries").ToString() = Tag)
        view.FocusedRowHandle = row
        view.SetRowCellValue(row, "Email", "otro" & Tag & "@example.com")
        Tick(view, "FolioSeries", Tag)

        Dim said As List(Of String) = Click(screen, "bbtnEnviar")

        Assert.Contains(said, Function(s) s.Contains("Total de Facturas Enviadas: 1"))
        Dim mail As String = Assert.Single(Mails("otro" & Tag & "@example.com"))
        Assert.Contains(Tag & "11.xml", mail)
        Assert.True(Stored(info).IsSent)
        Assert.Empty(Folios(view))
    End Sub

    ''' <summary>
    ''' Issued invoices, opened from the ribbon and queried for a month.
    ''' </summary>
    Private Function Issued(ByVal year As Integer, ByVal month As String) As xFEC540010
        Click(Main, "rbbtnEmitidas")
        Dim screen As xFEC540010 = Opened(Of xFEC540010)()
        Member(Of DevExpress.XtraBars.BarEditItem)(screen, "benumAnio").EditValue = year
        Member(Of DevExpress.XtraBars.BarEditItem)(screen, "becmbMes").EditValue = month
        Click(screen, "bbtnConsultar")
        Return screen
    End Function

    ''' <summary>
    ''' Issued invoices: the month's vouchers, cancelled ones included; a year before 2009 or a month
    ''' that is not one is refused.
    ''' </summary>
    <Fact>
    Public Sub IssuedInvoicesListTheMonthsVouchers()
        Voucher(21, New Date(2014, 4, 30, 23, 0, 0))
        Dim cancelled As CLS_ComprobanteInfo = Voucher(22, New Date(2014, 4, 1))
        cancelled.IsCancelled = True
        Call New CLS_ComprobanteBAL().Save(cancelled)
        Voucher(23, New Date(2014, 5, 1))

        Dim screen As xFEC540010 = Issued(2014, "abril")

        Assert.Equal({21, 22}, Folios(Member(Of GridView)(screen, "GridView1")))
        Assert.Equal("Facturas Emitidas [abril]", screen.Text)
        Member(Of DevExpress.XtraBars.BarEditItem)(screen, "benumAnio").EditValue = 2008
        Assert.Equal({"Aviso: Especifique un año valido dentro del rango [2009-2050]"}, Click(screen, "bbtnConsultar"))
        Member(Of DevExpress.XtraBars.BarEditItem)(screen, "benumAnio").EditValue = 2014
        Member(Of DevExpress.XtraBars.BarEditItem)(screen, "becmbMes").EditValue = "abrill"
        Assert.Equal({"Aviso: Especifique un mes dentro del rango [enero-diciembre]"}, Click(screen, "bbtnConsultar"))
    End Sub

    ''' <summary>
    ''' Issued invoices: each ticked invoice previewed, the first one's XML shown.
    ''' </summary>
    <Fact>
    Public Sub IssuedInvoicesArePreviewedAndShownAsXml()
        Voucher(31, New Date(2015, 1, 10))
        Voucher(32, New Date(2015, 1, 11))
        Dim screen As xFEC540010 = Issued(2015, "enero")
        Dim view As GridView = Member(Of GridView)(screen, "GridView1")

        Tick(view, "FolioSeries", Tag)
        Dim previews As List(Of String) = Click(screen, "bbtnVistaPrevia")
        Assert.Equal(2, previews.Count)
        Assert.StartsWith("Comprobante " & Tag & "31:", previews(0))
        Assert.Contains("FolioNumber | 32", previews(1))
        ' The ticks stay after an action.
        Assert.Contains("Folio=""31""", Assert.Single(Click(screen, "bbtnCfdXml")))
    End Sub

    ''' <summary>
    ''' Issued invoices: the ticked invoice is mailed again to the address of its row.
    ''' </summary>
    <Fact>
    Public Sub IssuedInvoiceIsMailedAgain()
        MailServer()
        Dim info As CLS_ComprobanteInfo = Voucher(41, New Date(2015, 2, 1), "reenvio" & Tag & "@example.com")
        info.IsSent = True
        Call New CLS_ComprobanteBAL().Save(info)
        Dim screen As xFEC540010 = Issued(2015, "febrero")
        Tick(Member(Of GridView)(screen, "GridView1"), "FolioSeries", Tag)

        Assert.Equal({"Información: Se enviaron 1 factura(s)."}, Click(screen, "bbtnEnviar"))
        Assert.Contains(Tag & "41.xml", Assert.Single(Mails("reenvio" & Tag & "@example.com")))
    End Sub

    ''' <summary>
    ''' Issued invoices: the addenda of the ticked invoices is checked; the one without addenda is named.
    ''' </summary>
    <Fact>
    Public Sub IssuedInvoicesAddendaIsChecked()
        Voucher(61, New Date(2015, 4, 1), addenda:="<requestForPayment type=""SimpleInvoiceType"" contentVersion=""1.3.1"" documentStructureVersion=""AMC7.1"" documentStatus=""ORIGINAL""><requestForPaymentIdentification /></requestForPayment>")
        Voucher(62, New Date(2015, 4, 2))
        Dim screen As xFEC540010 = Issued(2015, "abril")
        Tick(Member(Of GridView)(screen, "GridView1"), "FolioSeries", Tag)

        Assert.Equal({String.Format("Aviso: La factura {0}62 no tiene addenda.", Tag)}, Click(screen, "AddendaBarLargeButtonItem"))
    End Sub

    ''' <summary>
    ''' Issued invoices: the grid to an Excel workbook, and the ticked invoices' XML and PDF files to the
    ''' folder the user picks.
    ''' </summary>
    <Fact>
    Public Sub IssuedInvoicesAreExportedToExcelXmlAndPdf()
        Voucher(71, New Date(2015, 5, 1))
        Voucher(72, New Date(2015, 5, 2))
        Dim screen As xFEC540010 = Issued(2015, "mayo")
        Dim view As GridView = Member(Of GridView)(screen, "GridView1")
        Dim before As DateTime = Now.AddSeconds(-1)

        Click(screen, "bbtnExportarExcel")
        Dim workbook As String = IO.Directory.GetFiles(IO.Path.GetTempPath(), "GridControl1_*.xlsx").Where(Function(f) IO.File.GetLastWriteTime(f) >= before).Single()
        Dim sheet As DataTable = BusinessLayer.CLS_Excel.GetExcelData(workbook).Tables(0)
        Assert.Equal(2, sheet.Rows.Cast(Of DataRow)().Count(Function(r) r.ItemArray.Contains(Tag)))
        IO.File.Delete(workbook)

        Tick(view, "FolioSeries", Tag)
        Assert.Contains(String.Format("Información: Se exportaron 2 archivo(s) a {0}.", Folder), Click(screen, "ExportarXMLBarLargeButtonItem"))
        Assert.Contains("Folio=""72""", IO.File.ReadAllText(IO.Path.Combine(Folder, Tag & "72.xml")))
        Assert.Contains(String.Format("Información: Se exportaron 2 archivo(s) a {0}.", Folder), Click(screen, "BarLargeButtonItemExportarPDF"))
        Assert.StartsWith("%PDF", IO.File.ReadAllText(IO.Path.Combine(Folder, Tag & "71.pdf")))
    End Sub

    ''' <summary>
    ''' Issued invoices with "Pagar Factura" (the customer's menu): the ticked invoice is recorded paid;
    ''' a cancelled one is not.
    ''' </summary>
    <Fact>
    Public Sub IssuedInvoiceIsPaidUnlessCancelled()
        Dim info As CLS_ComprobanteInfo = Voucher(81, New Date(2015, 6, 1))
        Dim cancelled As CLS_ComprobanteInfo = Voucher(82, New Date(2015, 6, 2))
        cancelled.IsCancelled = True
        Call New CLS_ComprobanteBAL().Save(cancelled)
        Dim said As New List(Of String)

        said = Answering(AddressOf Member(Of DevExpress.XtraBars.BarItem)(Main, "FacturasEmitidasSelneliaBButtonItm").PerformClick,
            look:=Sub(form)
                      Dim screen As xFEC540110 = CType(form, xFEC540110)
                      Member(Of DevExpress.XtraBars.BarEditItem)(screen, "benumAnio").EditValue = 2015
                      Member(Of DevExpress.XtraBars.BarEditItem)(screen, "becmbMes").EditValue = "junio"
                      Member(Of DevExpress.XtraBars.BarItem)(screen, "bbtnConsultar").PerformClick()
                      Tick(Member(Of GridView)(screen, "GridView1"), "FolioSeries", Tag)
                      Member(Of DevExpress.XtraBars.BarItem)(screen, "bbtnPagarFactura").PerformClick()
                  End Sub)

        Assert.Contains(String.Format(": El Comprobante, Serie: {0} Folio: 82 está Cancelado.", Tag), said)
        Assert.Contains("Presione el boton para continuar: Comprobantes Pagados correctamente", said)
        Assert.True(Stored(info).IsPaid)
        Assert.False(Stored(cancelled).IsPaid)
    End Sub

    ''' <summary>
    ''' Cancelled invoices: only the cancelled ones are listed, and the pre-invoice of the ticked one is
    ''' copied into a new one of its book.
    ''' </summary>
    <Fact>
    Public Sub CancelledInvoicesAreListedAndTheirPreInvoiceCopied()
        Dim serie As CLS_SerieInfo = New CLS_SerieBAL().GetSeriesBySerie(Tag)
        Dim op As New CLS_OperacionInfo With {.FechaFactura = New Date(2015, 7, 1), .Subtotal = 50D, .TotalImporte = 58D}
        op.Receptor.Rfc = "XAXX010101000"
        op.Detalle.Add(New CLS_OperacionDetalleInfo With {.Cantidad = 2, .ValorUnitario = 25, .Importe = 50, .Descripcion = "Servicio " & Tag})
        Dim operation As Integer = New OperacionBAL().Save(serie, op)
        Dim info As CLS_ComprobanteInfo = Voucher(91, New Date(2015, 7, 1))
        info.IsCancelled = True
        info.OperationId = operation
        info.OperationBookId = serie.BookId
        Call New CLS_ComprobanteBAL().Save(info)
        Voucher(92, New Date(2015, 7, 1))

        Click(Main, "rbbtnCanceladas")
        Dim screen As xFEC550010 = Opened(Of xFEC550010)()
        Dim view As GridView = Member(Of GridView)(screen, "GridView1")
        Assert.Equal({91}, Folios(view))
        Tick(view, "FolioSeries", Tag)
        Dim said As String = Assert.Single(Click(screen, "CopyOperationBarLargeButtonItem"))

        Dim copy As Integer = CInt(said.Split(":"c).Last().Trim().TrimEnd("."c))
        Assert.True(copy > operation)
        Dim copied As CLS_OperacionInfo = New OperacionBAL().GetOperacion(serie, copy)
        Assert.Equal("Servicio " & Tag, Assert.Single(copied.Detalle).Descripcion)
        Assert.Equal(58D, copied.TotalImporte)
        Assert.Equal(Today, copied.FechaFactura.Date)
    End Sub

End Class
