Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates
Imports System.Xml.Linq
Imports <xmlns:cfdi="http://www.sat.gob.mx/cfd/3">
Imports DevExpress.XtraGrid.Views.Grid
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.Tipos
Imports LORVAVEX.MINETRA.Satelites.Dalvatix
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.eFacturasWinForms
Imports LORVAVEX.PROCNASA
Imports OperacionBAL = LORVAVEX.MINETRA.Satelites.Dalvatix.CLS_OperacionBAL

''' <summary>
''' Issuing: the pre-invoices issued from "Pendientes Emitir" (xFEC500110), sealed with a test
''' certificate and stamped by the PAC stand-in (stubs/Pac); the issued vouchers on 007's screens,
''' cancelled and resealed through the PAC; the withholdings stamped and cancelled.
''' </summary>
<Collection("GUI")>
Public Class IssuingTests
    Inherits ScreenTest
    Implements IDisposable

    Private ReadOnly Serie As CLS_SerieInfo
    Private ReadOnly Company As Integer

    Public Sub New()
        Company = Stamping.Ready(Folder)
        Serie = DalvatixTests.NewSerie(Tag, New CLS_Book().GetId("eFact_Operaciones"))
    End Sub

    Public Shadows Sub Dispose() Implements IDisposable.Dispose
        Stamping.Done(Folder, Company)
        MyBase.Dispose()
    End Sub

    ''' <summary>
    ''' B. Pendientes Emitir: the series' three pending pre-invoices ticked and issued; the two with lines
    ''' take the series' next folios, are stamped (their XML carries the UUID and both seals verify), get
    ''' their QR code, keep their lines for the stock exits and mark their pre-invoice issued; the one
    ''' without lines is refused and stays pending.
    ''' </summary>
    <Fact>
    Public Sub TwoPreInvoicesAreIssuedAndOneWithoutLinesIsRefused()
        Dim first As Integer = Stamping.PreInvoice(Serie, "XAXX010101000", Stamping.Line(Tag, 2, 50D))
        Dim second As Integer = Stamping.PreInvoice(Serie, "XEXX010101000", Stamping.Line(Tag, 1, 80D))
        Dim empty As Integer = Stamping.PreInvoice(Serie, "XAXX010101000")
        Click(Main, "rbbtnPendienteEmitir")
        Dim screen As xFEC500110 = Opened(Of xFEC500110)()
        Dim view As GridView = screen.ListadoGridView
        Assert.Equal(3, Tick(view, "FolioSerie", Tag))

        Assert.Equal({"Pregunta: ¿Desea emitir la(s) [3] prefactura(s) seleccionada(s)?", String.Format("Aviso: La prefactura {0} no tiene conceptos.", empty),
                      "Información: Se emitieron 2 factura(s)."}, Click(screen, "bbtnEmitir"))

        Assert.Equal({empty.ToString()}, Rows(view).Where(Function(h) CStr(view.GetRowCellValue(h, "FolioSerie")) = Tag).Select(Function(h) CStr(view.GetRowCellValue(h, "NUM_DOC"))))
        Assert.Equal(9L, New CLS_SerieBAL().GetSeriesBySerie(Tag).NextFolio)
        Dim issued As CLS_ComprobanteInfo() = {7, 8}.Select(Function(f) New CLS_ComprobanteBAL().GetComprobanteBySerieFolio(Tag, f)).ToArray()
        Assert.Equal({"XAXX010101000|116.00", "XEXX010101000|92.80"}, issued.Select(Function(i) String.Format(Globalization.CultureInfo.InvariantCulture, "{0}|{1:0.00}", i.ReceptorRfc, i.Total)))
        For Each info As CLS_ComprobanteInfo In issued
            Assert.Matches("^[0-9A-F-]{36}$", info.UUID)
            Assert.Contains("UUID=""" & info.UUID & """", info.CFDXML)
            Stamping.Verifies(info.CFDXML)
            Assert.Equal(1, CInt(DataAccess.SqlHelper.ExecuteScalar(String.Format("SELECT COUNT(*) FROM eFact_QRCode WHERE ComprobanteBookId = {0} AND ComprobanteId = {1}",
                                                                                   info.ComprobanteBookId, info.Id), [GLOBAL].CONFIG.SystemConnectionString)))
        Next
        Dim operation As CLS_OperacionInfo = New OperacionBAL().GetOperacion(Serie, first)
        Assert.True(operation.IsGenerated)
        Assert.Equal({issued(0).UUID, "7"}, {operation.UUID, operation.FolioNumber.ToString()})
        Dim line As Entity.CLS_gComprobanteDetalleInfo = Assert.Single(New Business.CLS_ComprobanteBAL().GetEntityObjectsDetalle(issued(0).Id, "eFact_S" & Tag & "09"))
        Assert.Equal({"A" & Tag, "2", "50"}, {line.Clave, line.Cantidad.ToString("0"), line.valorUnitario.ToString("0")})
    End Sub

    ''' <summary>
    ''' The pending screens of the customers' menus and of Anticipos are Pendientes Emitir.
    ''' </summary>
    <Fact>
    Public Sub CustomersAndAdvancesPendingMenusOpenPendientesEmitir()
        For Each item As String In {"PendientesEmitirBelsarelBButtonItm", "PendientesEmitirGalbedexBButtonItm", "EstacionamientoGarberexBButtonItm",
                                    "BrisavanRegencyMeridaBButtonItm", "AnticiposPendientesEmitirBButtonItm"}
            Assert.StartsWith("Pendientes Emitir: ", Assert.Single(Click(Main, item)))
        Next
    End Sub

    ''' <summary>
    ''' The issued invoices are pending to send and among the month's issued ones; the one ticked there is
    ''' cancelled through the PAC (which then holds it cancelled) and recorded as cancelled now; cancelling it
    ''' again is refused.
    ''' </summary>
    <Fact>
    Public Sub IssuedInvoicesAreListedAndOneIsCancelledThroughThePac()
        Dim cancelled As CLS_ComprobanteInfo = Stamping.Issued(Serie)
        Stamping.Issued(Serie)
        Click(Main, "PendienteEnvioBarButtonItem")
        Assert.Equal({7, 8}, Folios(Member(Of GridView)(Opened(Of xFEC510010)(), "GridView1")))
        Click(Main, "rbbtnEmitidas")
        Dim screen As xFEC540010 = Opened(Of xFEC540010)()
        Member(Of DevExpress.XtraBars.BarEditItem)(screen, "becmbMes").EditValue = New Globalization.CultureInfo("es-MX").DateTimeFormat.GetMonthName(Today.Month)
        Click(screen, "bbtnConsultar")
        Dim view As GridView = Member(Of GridView)(screen, "GridView1")
        Assert.Equal({7, 8}, Folios(view))

        Tick(view, "UUID", cancelled.UUID)
        Assert.Equal({"Pregunta: ¿Desea cancelar la(s) [1] factura(s) seleccionada(s)?", "Información: Se cancelaron 1 factura(s)."}, Click(screen, "bbtnCancelarFactura"))
        Assert.True(Stored(cancelled).IsCancelled)
        Assert.Equal(Today, Stored(cancelled).CancelledOn.Date)
        Assert.Contains("ya está cancelado", Assert.ThrowsAny(Of Exception)(Sub() Call New CLS_PacBAL().Cancelar(cancelled.UUID)).Message)

        Click(screen, "bbtnConsultar")
        Tick(view, "UUID", cancelled.UUID)
        Dim again As List(Of String) = Click(screen, "bbtnCancelarFactura")
        Assert.Contains(String.Format("Aviso: La factura {0}7 ya está cancelada.", Tag), again)
        Assert.Contains("Información: Se cancelaron 0 factura(s).", again)
    End Sub

    ''' <summary>
    ''' A payment of two issued invoices (MOD_General.PerformPagarFactura), issued from Pendientes Emitir, is
    ''' stamped as a CFDI of type P whose Pagos 1.0 complement names both invoices (UUID, series, folio) with
    ''' the amounts its lines pay; the invoices stay of type I.
    ''' </summary>
    <Fact>
    Public Sub PaymentOfTwoInvoicesIsStampedAsAPaymentVoucher()
        Dim rfc As String = "PAG" & Tag & "A1"
        Functions.InsertinBook("eClient", New List(Of CLS_FieldValues) From {New CLS_FieldValues("RFC", rfc), New CLS_FieldValues("CveCtaContable", "105-01")}, Nothing)
        Dim paid As CLS_ComprobanteInfo() = {1D, 2D}.Select(Function(q) New CLS_ComprobanteBAL().Emitir(Serie, Stamping.PreInvoice(Serie, rfc, Stamping.Line(Tag, q, 50D)))).ToArray()
        Call New CLS_TipoOperacionBAL().VerifyDefaultCFDTypes()
        Dim tipos As New BusinessLayer.CLS_TipoComprobanteBAL
        DalvatixTests.NewSerie("P" & Tag, Serie.BookId, tipos.GetTipoComprobanteByClave("P").Id)
        Assert.Equal({"Mensaje: Pago generado correctamente"}, Answering(Sub() Perform("PerformPagarFactura", "7,8", Tag & "," & Tag)))
        Click(Main, "rbbtnPendienteEmitir")
        Dim screen As xFEC500110 = Opened(Of xFEC500110)()
        Assert.Equal(1, Tick(screen.ListadoGridView, "Rfc", rfc))
        Assert.Contains("Información: Se emitieron 1 factura(s).", Click(screen, "bbtnEmitir"))

        Dim pagos As CLS_SerieInfo = New CLS_SerieBAL().GetSeries().First(Function(s) tipos.GetTipoComprobante(s.OperationType) IsNot Nothing AndAlso
                                                                                     tipos.GetTipoComprobante(s.OperationType).TipoOperacion = TipoOperacion.Pagos)
        Dim payment As CLS_ComprobanteInfo = New CLS_ComprobanteBAL().GetComprobante(PreInvoices(pagos.BookId, rfc).Last().UUID)
        Dim root As XElement = XDocument.Parse(payment.CFDXML).Root
        Assert.Equal({"P", "0", "XXX", "P01", "I"}, {root.@TipoDeComprobante, root.@Total, root.@Moneda, root.<cfdi:Receptor>.@UsoCFDI, XDocument.Parse(paid(0).CFDXML).Root.@TipoDeComprobante})
        Dim pago As XElement = root.Descendants(XName.Get("Pago", "http://www.sat.gob.mx/Pagos")).Single()
        Assert.Equal("174.00", pago.@Monto)
        Assert.Equal(paid.Select(Function(i) String.Join("|", i.UUID, Tag, i.FolioNumber, i.Total.ToString("0.00", Globalization.CultureInfo.InvariantCulture))),
                     pago.Elements().Select(Function(d) String.Join("|", d.@IdDocumento, d.@Serie, d.@Folio, d.@ImpPagado)))
        Stamping.Verifies(payment.CFDXML)
    End Sub

    ''' <summary>
    ''' MOD_General.CancelarPago: a stamped payment is cancelled through the PAC; cancelling it again, or one
    ''' the PAC refuses, tells the user why and records nothing.
    ''' </summary>
    <Fact>
    Public Sub RefusedPaymentCancellationTellsTheReason()
        Dim payment As CLS_ComprobanteInfo = Stamping.Issued(Serie)
        Dim unknown As CLS_ComprobanteInfo = Voucher(20, Today)
        Dim ask As String = "Pregunta: ¿Desea cancelar 1 pago(s)?"
        Assert.Equal({ask}, Answering(Sub() Perform("CancelarPago", payment.Id.ToString(), payment.UUID)))
        Assert.True(Stored(payment).IsCancelled)

        Assert.Equal({ask, String.Format("Aviso: No se pudo cancelar el pago {0}7: La factura {0}7 ya está cancelada.", Tag)},
                     Answering(Sub() Perform("CancelarPago", payment.Id.ToString(), payment.UUID)))
        Assert.Equal({ask, String.Format("Aviso: No se pudo cancelar el pago {0}20: PAC: El UUID {1} no fue timbrado por este PAC.", Tag, unknown.UUID.ToUpperInvariant())},
                     Answering(Sub() Perform("CancelarPago", unknown.Id.ToString(), unknown.UUID)))
        Assert.False(Stored(unknown).IsCancelled)
    End Sub

    ''' <summary>
    ''' B. Resellado: the ticked voucher is sealed again with the certificate now active and stamped again;
    ''' it keeps its number and folio and takes a new UUID, which its pre-invoice records.
    ''' </summary>
    <Fact>
    Public Sub TickedVoucherIsResealedAndStampedAgain()
        Dim info As CLS_ComprobanteInfo = Stamping.Issued(Serie)
        Dim certificate As New TestCertificate(Folder, "EMP010101AAB")
        Call New CLS_CertificadoBAL().LoadCertificate(certificate.CertificateFile, certificate.KeyFile, TestCertificate.Password)
        Click(Main, "ReselloBarButtonItem")
        Dim screen As xFEC660010 = Opened(Of xFEC660010)()
        Assert.Equal(1, Tick(screen.ListadoGridView, "UUID", info.UUID))

        Assert.Equal({"Pregunta: ¿Desea resellar la(s) [1] factura(s) seleccionada(s)?", "Información: Se resellaron 1 factura(s)."}, Click(screen, "bbtnResellar"))

        Dim resealed As CLS_ComprobanteInfo = Stored(info)
        Assert.NotEqual(info.UUID, resealed.UUID)
        Assert.Equal({7, certificate.SerialNumber}, {resealed.FolioNumber, CObj(resealed.CertificateSerialNumber)})
        Stamping.Verifies(resealed.CFDXML)
        Assert.Equal(resealed.UUID, New OperacionBAL().GetOperacion(Serie, resealed.OperationId).UUID)
    End Sub

    ''' <summary>
    ''' A pre-invoice without the customer's RFC is refused, and so is any while the active certificate
    ''' has no key to seal with; both stay pending and no folio is taken.
    ''' </summary>
    <Fact>
    Public Sub PreInvoiceWithoutCustomerRfcOrCertificateKeyIsRefused()
        Dim bal As New CLS_ComprobanteBAL
        Dim noRfc As Integer = Stamping.PreInvoice(Serie, "", Stamping.Line(Tag, 1, 10D))
        Assert.Contains("no tiene el RFC del cliente", Assert.ThrowsAny(Of Exception)(Function() bal.Emitir(Serie, noRfc)).Message)

        Dim pending As Integer = Stamping.PreInvoice(Serie, "XAXX010101000", Stamping.Line(Tag, 1, 10D))
        Functions.InsertinBook("eFact_Certificados", New List(Of CLS_FieldValues) From {New CLS_FieldValues("SerialNumber", Tag), New CLS_FieldValues("ValidFrom", Now),
            New CLS_FieldValues("ValidTo", Today.AddYears(1)), New CLS_FieldValues("IsActive", True)}, Nothing)
        Try
            Assert.Contains("No hay un certificado activo", Assert.ThrowsAny(Of Exception)(Function() bal.Emitir(Serie, pending)).Message)
        Finally
            DataAccess.SqlHelper.ExecuteNonQuery(String.Format("UPDATE {0} SET IsActive = 0 WHERE SerialNumber = '{1}'", Functions.GetHeaderTableName("eFact_Certificados"), Tag), [GLOBAL].CONFIG.SystemConnectionString)
        End Try
        Assert.False(New OperacionBAL().GetOperacion(Serie, pending).IsGenerated)
        Assert.Equal(7L, New CLS_SerieBAL().GetSeriesBySerie(Tag).NextFolio)
    End Sub

    ''' <summary>
    ''' A withholding is stamped (its XML carries the UUID and verifies) and cancelled through the PAC, as
    ''' MOD_General's routines do it; cancelling it again is refused.
    ''' </summary>
    <Fact>
    Public Sub WithholdingIsStampedAndCancelledThroughThePac()
        Dim bal As New CLS_RetencionesBAL
        bal.GetRetencion(0)
        Dim id As Integer = Functions.InsertinBook("eFact_Retenciones", New List(Of CLS_FieldValues) From {New CLS_FieldValues("RfcEmisor", "EMP010101AAA"),
            New CLS_FieldValues("RfcReceptor", "XAXX010101000"), New CLS_FieldValues("FechaExp", Now), New CLS_FieldValues("MontoTotOperacion", 1000),
            New CLS_FieldValues("MontoTotRet", 100)}, Nothing)

        Dim said As String = Assert.Single(Answering(Sub() Perform("timbrarRetencion", id.ToString())))
        Dim stamped As CLS_RetencionesInfo = bal.GetRetencion(id).Retenciones
        Assert.Equal(String.Format("Información: Se timbró la Retencion{0} con el UUID {1}.", id, stamped.UUID), said)
        Assert.Contains("UUID=""" & stamped.UUID & """", stamped.CFDXML)
        Stamping.Verifies(stamped.CFDXML)

        Assert.Equal({String.Format("Información: Se canceló la Retencion{0} (UUID {1}).", id, stamped.UUID)}, Answering(Sub() Perform("CancelarRetencion", id.ToString())))
        Assert.True(bal.GetRetencion(id).Retenciones.IsCancelled)
        Assert.Equal({String.Format("Aviso: No se pudo cancelar la retención: La retención {0} ya está cancelada.", id)}, Answering(Sub() Perform("CancelarRetencion", id.ToString())))
    End Sub

End Class

''' <summary>
''' What the tests of issuing share: the company and a test certificate loaded as the active one,
''' pre-invoices of a series and vouchers issued from them, and the check of a stamped voucher's seals.
''' </summary>
Friend Module Stamping

    ''' <summary>
    ''' The company (one is stored when there is none: its number is given, else 0) and a certificate of its
    ''' own, made in Folder and loaded as the active one.
    ''' </summary>
    Friend Function Ready(ByVal folder As String) As Integer
        Dim made As Boolean
        Dim company As Integer = 0
        Call New CLS_Book().VerifyBookStruct(New CLS_CompaniaBAL().GetCompanyInfobookStructure("eFacturas"), made)
        If New CLS_CompaniaBAL().GetCompaniaInfo() Is Nothing Then
            company = Functions.InsertinBook("eFact_CompanyInfo", New List(Of CLS_FieldValues) From {New CLS_FieldValues("rfc", "EMP010101AAA"), New CLS_FieldValues("razonSocial", "Empresa"),
                New CLS_FieldValues("codigoPostal", "06000")}, Nothing)
        End If
        Dim certificate As New TestCertificate(folder, "EMP010101AAA")
        Call New CLS_CertificadoBAL().LoadCertificate(certificate.CertificateFile, certificate.KeyFile, TestCertificate.Password)
        Return company
    End Function

    ''' <summary>
    ''' The certificates made in Folder are no longer active, and the company Ready stored (the company
    ''' book holds one) is removed.
    ''' </summary>
    Friend Sub Done(ByVal folder As String, ByVal company As Integer)
        TestCertificate.Deactivate(folder)
        DataAccess.SqlHelper.ExecuteNonQuery("DELETE FROM eFact_CompanyInfo WHERE NUM_DOC = " & company, [GLOBAL].CONFIG.SystemConnectionString)
    End Sub

    Friend Function Line(ByVal tag As String, ByVal quantity As Decimal, ByVal price As Decimal) As CLS_OperacionDetalleInfo
        Return New CLS_OperacionDetalleInfo With {.Cantidad = quantity, .ValorUnitario = price, .Descripcion = "Artículo " & tag, .Identificacion = "A" & tag,
                                                  .ClaveProdServ = "01010101", .ClaveUnidad = "H87"}
    End Function

    ''' <summary>
    ''' A pre-invoice of the series for the customer of that RFC (16 % IVA) with the lines and their total; its number.
    ''' </summary>
    Friend Function PreInvoice(ByVal serie As CLS_SerieInfo, ByVal rfc As String, ParamArray lines() As CLS_OperacionDetalleInfo) As Integer
        Dim operation As New CLS_OperacionInfo With {.FechaFactura = Today, .TasaIva = 16, .FormaPago = "01", .MetodoPago = "PUE", .UsoCFDI = "G03",
                                                     .TotalImporte = lines.Sum(Function(l) l.Cantidad * l.ValorUnitario) * 1.16D}
        operation.Receptor.Rfc = rfc
        operation.Receptor.RazonSocial = "Cliente " & serie.Serie
        operation.Receptor.Email = "cliente@example.com"
        operation.Detalle.AddRange(lines)
        Return New OperacionBAL().Save(serie, operation)
    End Function

    ''' <summary>
    ''' A voucher issued from a new pre-invoice of the series (one line of 100).
    ''' </summary>
    Friend Function Issued(ByVal serie As CLS_SerieInfo) As CLS_ComprobanteInfo
        Return New CLS_ComprobanteBAL().Emitir(serie, PreInvoice(serie, "XAXX010101000", Line(serie.Serie, 1, 100D)))
    End Function

    ''' <summary>
    ''' The voucher's seal verifies against the certificate it carries over its original string, and its
    ''' stamp's seal (over the stamp's original string) against the PAC's certificate.
    ''' </summary>
    Friend Sub Verifies(ByVal xml As String)
        Dim root As XElement = XDocument.Parse(xml).Root
        Dim certificate As String = If(root.Attribute("Certificado"), root.Attribute("Cert")).Value
        Assert.True(Signed(certificate, CLS_SelloDigitalBAL.CadenaOriginal(root), root.Attribute("Sello").Value))
        Dim stamp As XElement = root.Descendants().Single(Function(e) e.Name.LocalName = "TimbreFiscalDigital")
        Assert.Equal(root.Attribute("Sello").Value, stamp.Attribute("SelloCFD").Value)
        Dim pac As String = XDocument.Load(IO.Path.Combine(BusinessLayer.CLS_Config99.SettingsDirectory(), "Lorvavex.config.xml")).Root.Element("PacUrl").Value
        Using client As New Net.WebClient
            Assert.True(Signed(client.DownloadString(pac & "certificado"), CLS_SelloDigitalBAL.CadenaOriginal(stamp), stamp.Attribute("SelloSAT").Value))
        End Using
    End Sub

    Private Function Signed(ByVal certificate As String, ByVal original As String, ByVal seal As String) As Boolean
        Dim key As RSA = CType(New X509Certificate2(Convert.FromBase64String(certificate)).PublicKey.Key, RSA)
        Return key.VerifyData(Text.Encoding.UTF8.GetBytes(original), Convert.FromBase64String(seal), HashAlgorithmName.SHA256, RSASignaturePadding.Pkcs1)
    End Function

End Module
