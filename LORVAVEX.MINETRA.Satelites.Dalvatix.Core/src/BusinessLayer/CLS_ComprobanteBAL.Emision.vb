Imports System.Globalization
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.Tipos
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks
Imports CFDI = LORVAVEX.MINETRA.Satelites.Dalvatix.EntityObjects.cfdv3_3

Namespace BusinessLayer

    Partial Public Class CLS_ComprobanteBAL

#Region "Emisión"
        ''' <summary>
        ''' Issues pre-invoice OperationId of the series: its CFDI 3.3 (the company as issuer, the customer
        ''' as receptor, the series and its next folio, the lines not excluded from the CFD with their IVA
        ''' and withholdings), sealed with the active certificate and stamped by the PAC, is stored as
        ''' issued with its lines and QR code; the pre-invoice is marked issued and the series moves to its
        ''' next folio. A series whose voucher type is a payment issues a payment instead (NuevoPago). A
        ''' pre-invoice already issued, without lines or without the customer's RFC is refused, as is any
        ''' when there is no active certificate. Returns the voucher.
        ''' </summary>
        Public Function Emitir(ByVal Serie As CLS_SerieInfo, ByVal OperationId As Integer) As CLS_ComprobanteInfo
            Dim operaciones As New CLS_OperacionBAL With {.ConnectionString = ConnectionString}
            Dim op As CLS_OperacionInfo = operaciones.GetOperacion(Serie, OperationId)
            If op Is Nothing Then Throw New Exception(String.Format("No existe la prefactura {0} de la serie {1}.", OperationId, Serie.Serie))
            If op.IsGenerated Then Throw New Exception(String.Format("La prefactura {0} ya fue emitida.", OperationId))
            Dim lineas As List(Of CLS_OperacionDetalleInfo) = op.Detalle.Where(Function(l) Not l.ExcluirDelCFD).ToList()
            If lineas.Count = 0 Then Throw New Exception(String.Format("La prefactura {0} no tiene conceptos.", OperationId))
            If op.Receptor.Rfc.Trim() = "" Then Throw New Exception(String.Format("La prefactura {0} no tiene el RFC del cliente.", OperationId))
            Dim certificado As CLS_CertificadoInfo = CLS_SelloDigitalBAL.CertificadoVigente()
            Dim compania As CLS_CompaniaInfo = New CLS_CompaniaBAL With {.ConnectionString = ConnectionString}.GetCompaniaInfo()
            If compania Is Nothing OrElse compania.Rfc.Trim() = "" Then Throw New Exception("Faltan los datos fiscales de la compañía (RFC).")
            Dim folio As Long = If(Serie.NextFolio > 0, Serie.NextFolio, Serie.FirstFolio)

            Dim comprobante As CFDI.Comprobante = NuevoCFDI(op, lineas, Serie.Serie, folio, compania, certificado)
            Dim tipo As CLS_TipoComprobanteInfo = New CLS_TipoComprobanteBAL With {.ConnectionString = ConnectionString}.GetTipoComprobante(Serie.OperationType)
            Dim documento As XDocument = If(tipo IsNot Nothing AndAlso tipo.TipoOperacion = TipoOperacion.Pagos, NuevoPago(comprobante, op, lineas), XDocument.Parse(comprobante.ToXml()))
            Dim info As CLS_ComprobanteInfo = SellarYTimbrar(documento, certificado)
            info.OperationId = op.Id
            info.OperationBookId = op.BookId
            info.SerieId = Serie.Id
            info.OperationType = Serie.OperationType
            info.FolioApprovalNumber = Serie.ApprovalNumber
            info.Email = op.Receptor.Email
            info.NoControl = op.NumeroControl
            Save(info)
            KeepLines(info)
            Call New CLS_QRCodeBAL().BuildAndInsertQRCode(info)
            operaciones.MarcarEmitida(op.BookId, op.Id, info)
            Call New CLS_SerieBAL With {.ConnectionString = ConnectionString}.SetNextFolioTo(Serie, folio + 1)
            Return info
        End Function

        ''' <summary>
        ''' Seals again, with the active certificate and the date of now, the issued CFDI 3.3 voucher (its
        ''' former stamp taken off) and has the PAC stamp it again: the voucher keeps its number and takes
        ''' the new seal, stamp, XML and QR code; its pre-invoice takes the new UUID.
        ''' </summary>
        Public Sub Resellar(ByVal Info As CLS_ComprobanteInfo)
            If Info.IsCancelled Then Throw New Exception(String.Format("La factura {0}{1} está cancelada.", Info.FolioSeries, Info.FolioNumber))
            Dim documento As XDocument = XDocument.Parse(Info.CFDXML)
            Dim root As XElement = documento.Root
            If root.Name.NamespaceName <> CFDI.Comprobante.Cfdi OrElse CStr(root.Attribute("Version")) <> "3.3" Then
                Throw New Exception(String.Format("La factura {0}{1} no es un CFDI 3.3.", Info.FolioSeries, Info.FolioNumber))
            End If
            Dim certificado As CLS_CertificadoInfo = CLS_SelloDigitalBAL.CertificadoVigente()
            documento.Descendants().Where(Function(e) e.Name.LocalName = "TimbreFiscalDigital").Remove()
            root.Elements(root.Name.Namespace + "Complemento").Where(Function(c) Not c.HasElements).Remove()
            root.SetAttributeValue("Fecha", Ahora().ToString("yyyy-MM-ddTHH:mm:ss", CultureInfo.InvariantCulture))
            root.SetAttributeValue("NoCertificado", certificado.SerialNumber)
            root.SetAttributeValue("Certificado", CLS_SelloDigitalBAL.CertificadoBase64(certificado))
            Dim sellado As CLS_ComprobanteInfo = SellarYTimbrar(documento, certificado)
            Info.InvoiceDate = sellado.InvoiceDate
            Info.UUID = sellado.UUID
            Info.FechaTimbrado = sellado.FechaTimbrado
            Info.DigitalSeal = sellado.DigitalSeal
            Info.CertificateSerialNumber = sellado.CertificateSerialNumber
            Info.OriginalString = sellado.OriginalString
            Info.CFDXML = sellado.CFDXML
            Save(Info)
            Call New CLS_QRCodeBAL().BuildAndInsertQRCode(Info)
            If Info.OperationId > 0 Then Call New CLS_OperacionBAL With {.ConnectionString = ConnectionString}.MarcarEmitida(Info.OperationBookId, Info.OperationId, Info)
        End Sub

        ''' <summary>
        ''' The voucher of the document sealed with the certificate (CLS_SelloDigitalBAL.Sellar) and stamped
        ''' by the PAC: its XML as stamped and its original string.
        ''' </summary>
        Private Shared Function SellarYTimbrar(ByVal Documento As XDocument, ByVal Certificado As CLS_CertificadoInfo) As CLS_ComprobanteInfo
            Dim cadena As String = CLS_SelloDigitalBAL.Sellar(Documento.Root, Certificado)
            Dim info As CLS_ComprobanteInfo = ReadCFD(New CLS_PacBAL().Timbrar(Documento.Root.ToString()))
            info.OriginalString = cadena
            Return info
        End Function

        ''' <summary>
        ''' The date and time of now to the second, as a voucher carries it.
        ''' </summary>
        Private Shared Function Ahora() As Date
            Dim now As Date = Date.Now
            Return New Date(now.Year, now.Month, now.Day, now.Hour, now.Minute, now.Second, DateTimeKind.Unspecified)
        End Function

        ''' <summary>
        ''' The CFDI 3.3 (type I, not yet sealed) of the pre-invoice's lines: each line's amount (its
        ''' Importe, else Cantidad × ValorUnitario) less its discount bears the line's IVA rate (else the
        ''' pre-invoice's, in percent) and its IVA and ISR withheld; the taxes are summed by rate and kind.
        ''' </summary>
        Private Shared Function NuevoCFDI(ByVal Op As CLS_OperacionInfo, ByVal Lineas As List(Of CLS_OperacionDetalleInfo), ByVal Serie As String, ByVal Folio As Long,
                                          ByVal Compania As CLS_CompaniaInfo, ByVal Certificado As CLS_CertificadoInfo) As CFDI.Comprobante
            Dim moneda As String = If(Op.Moneda.Trim() = "", "MXN", Op.Moneda.Trim())
            Dim comprobante As New CFDI.Comprobante With {.Version = "3.3", .Serie = Serie, .Folio = Folio.ToString(), .Fecha = Ahora(), .FormaPago = Opcional(Op.FormaPago),
                .NoCertificado = Certificado.SerialNumber, .Certificado = CLS_SelloDigitalBAL.CertificadoBase64(Certificado), .CondicionesDePago = Opcional(Op.CondicionesPago),
                .Moneda = moneda, .TipoCambio = Op.Paridad, .TipoCambioSpecified = moneda <> "MXN" AndAlso Op.Paridad > 0, .TipoDeComprobante = "I",
                .MetodoPago = Opcional(Op.MetodoPago), .LugarExpedicion = Opcional(If(Op.Sucursal.CodigoPostal <> "", Op.Sucursal.CodigoPostal, Compania.DomicilioFical.CodigoPostal)),
                .Emisor = New CFDI.ComprobanteEmisor With {.Rfc = Compania.Rfc.Trim(), .Nombre = Opcional(Compania.RazonSocial)},
                .Receptor = New CFDI.ComprobanteReceptor With {.Rfc = Op.Receptor.Rfc.Trim(), .Nombre = Opcional(Op.Receptor.RazonSocial), .UsoCFDI = Opcional(Op.UsoCFDI)},
                .Conceptos = New List(Of CFDI.ComprobanteConcepto)}
            For Each l As CLS_OperacionDetalleInfo In Lineas
                Dim importe As Decimal = Monto(If(l.Importe <> 0, l.Importe, l.Cantidad * l.ValorUnitario))
                Dim descuento As Decimal = Monto(l.DescuentoImporte)
                Dim base As Decimal = importe - descuento
                Dim impuestos As New CFDI.ComprobanteConceptoImpuestos With {.Traslados = New List(Of CFDI.ComprobanteConceptoImpuesto) From {
                    Impuesto(base, CFDI.c_Impuesto.Item002, If(l.IvaPorciento <> 0, l.IvaPorciento, Op.TasaIva), Nothing)}}
                If l.IVARetImporte <> 0 OrElse l.ISRRetImporte <> 0 Then impuestos.Retenciones = New List(Of CFDI.ComprobanteConceptoImpuesto)
                If l.IVARetImporte <> 0 Then impuestos.Retenciones.Add(Impuesto(base, CFDI.c_Impuesto.Item002, l.IVARetPorcentaje, l.IVARetImporte))
                If l.ISRRetImporte <> 0 Then impuestos.Retenciones.Add(Impuesto(base, CFDI.c_Impuesto.Item001, l.ISRRetPorcentaje, l.ISRRetImporte))
                comprobante.Conceptos.Add(New CFDI.ComprobanteConcepto With {.ClaveProdServ = Opcional(l.ClaveProdServ), .NoIdentificacion = Opcional(If(l.Identificacion <> "", l.Identificacion, l.Codigo)),
                    .Cantidad = l.Cantidad, .ClaveUnidad = Opcional(l.ClaveUnidad), .Unidad = Opcional(l.Unidades), .Descripcion = l.Descripcion, .ValorUnitario = Monto(l.ValorUnitario),
                    .Importe = importe, .Descuento = descuento, .DescuentoSpecified = descuento <> 0, .Impuestos = impuestos})
            Next
            Dim traslados As List(Of CFDI.ComprobanteConceptoImpuesto) = comprobante.Conceptos.SelectMany(Function(c) c.Impuestos.Traslados).ToList()
            Dim retenciones As List(Of CFDI.ComprobanteConceptoImpuesto) = comprobante.Conceptos.Where(Function(c) c.Impuestos.Retenciones IsNot Nothing).SelectMany(Function(c) c.Impuestos.Retenciones).ToList()
            comprobante.Impuestos = New CFDI.ComprobanteImpuestos With {
                .Traslados = (From t In traslados Group t By Tasa = t.TasaOCuota Into g = Group
                              Select New CFDI.ComprobanteImpuestosTraslado With {.Impuesto = CFDI.c_Impuesto.Item002, .TipoFactor = "Tasa", .TasaOCuota = Tasa, .Importe = g.Sum(Function(x) x.Importe)}).ToList(),
                .TotalImpuestosTrasladados = traslados.Sum(Function(t) t.Importe), .TotalImpuestosTrasladadosSpecified = True,
                .TotalImpuestosRetenidos = retenciones.Sum(Function(r) r.Importe), .TotalImpuestosRetenidosSpecified = retenciones.Count > 0}
            If retenciones.Count > 0 Then
                comprobante.Impuestos.Retenciones = (From r In retenciones Group r By Clave = r.Impuesto Into g = Group
                                              Select New CFDI.ComprobanteImpuestosRetencion With {.Impuesto = Clave, .Importe = g.Sum(Function(x) x.Importe)}).ToList()
            End If
            comprobante.SubTotal = comprobante.Conceptos.Sum(Function(c) c.Importe)
            comprobante.Descuento = comprobante.Conceptos.Sum(Function(c) c.Descuento)
            comprobante.DescuentoSpecified = comprobante.Descuento <> 0
            comprobante.Total = comprobante.SubTotal - comprobante.Descuento + comprobante.Impuestos.TotalImpuestosTrasladados - comprobante.Impuestos.TotalImpuestosRetenidos
            Return comprobante
        End Function

        ''' <summary>
        ''' The CFDI 3.3 payment (type P, not yet sealed) of a payment's pre-invoice, made of the voucher
        ''' NuevoCFDI made of it (issuer, receptor with use P01, series, folio, date, certificate): amounts
        ''' of 0 in currency XXX, the one concept "Pago" and no taxes; its complement Pagos 1.0 holds one
        ''' payment (the pre-invoice's date, payment form and currency; the sum of the lines) and, per
        ''' line, the issued invoice it pays, named by the UUID the line's Identificacion holds: its UUID
        ''' (IdDocumento), series, folio, currency and payment method, its total as the balance before and
        ''' the line's amount as paid. A line that names no issued invoice is refused.
        ''' </summary>
        Private Function NuevoPago(ByVal Comprobante As CFDI.Comprobante, ByVal Op As CLS_OperacionInfo, ByVal Lineas As List(Of CLS_OperacionDetalleInfo)) As XDocument
            Dim pagos As XNamespace = "http://www.sat.gob.mx/Pagos"
            Dim pago As XElement = Nodo(pagos + "Pago", "FechaPago", Op.FechaFactura.ToString("yyyy-MM-ddTHH:mm:ss", CultureInfo.InvariantCulture), "FormaDePagoP", Opcional(Op.FormaPago),
                                        "MonedaP", Comprobante.Moneda, "Monto", 0D)
            Dim total As Decimal = 0D
            For Each l As CLS_OperacionDetalleInfo In Lineas
                Dim factura As CLS_ComprobanteInfo = If(l.Identificacion.Trim() = "", Nothing, GetComprobante(l.Identificacion.Trim()))
                If factura Is Nothing Then Throw New Exception(String.Format("El concepto ""{0}"" del pago {1} no nombra el UUID de una factura emitida.", l.Descripcion, Op.Id))
                Dim pagado As Decimal = Monto(If(l.Importe <> 0, l.Importe, l.Cantidad * l.ValorUnitario))
                pago.Add(Nodo(pagos + "DoctoRelacionado", "IdDocumento", factura.UUID, "Serie", Opcional(factura.FolioSeries), "Folio", factura.FolioNumber,
                              "MonedaDR", If(factura.Moneda = "", "MXN", factura.Moneda), "MetodoDePagoDR", If(Opcional(Attr(XDocument.Parse(factura.CFDXML).Root, "MetodoPago")), "PPD"),
                              "NumParcialidad", 1, "ImpSaldoAnt", Monto(factura.Total), "ImpPagado", pagado, "ImpSaldoInsoluto", Monto(factura.Total) - pagado))
                total += pagado
            Next
            pago.SetAttributeValue("Monto", total)
            With Comprobante
                .SchemaLocation &= " " & pagos.NamespaceName & " http://www.sat.gob.mx/sitio_internet/cfd/Pagos/Pagos10.xsd"
                .TipoDeComprobante = "P" : .Moneda = "XXX" : .SubTotal = 0 : .Total = 0 : .Impuestos = Nothing : .Receptor.UsoCFDI = "P01"
                .FormaPago = Nothing : .MetodoPago = Nothing : .CondicionesDePago = Nothing : .TipoCambioSpecified = False : .DescuentoSpecified = False
                .Conceptos = New List(Of CFDI.ComprobanteConcepto) From {New CFDI.ComprobanteConcepto With {.ClaveProdServ = "84111506", .Cantidad = 1, .ClaveUnidad = "ACT", .Descripcion = "Pago"}}
            End With
            Dim documento As XDocument = XDocument.Parse(Comprobante.ToXml())
            documento.Root.Add(New XElement(documento.Root.Name.Namespace + "Complemento",
                                            New XElement(pagos + "Pagos", New XAttribute(XNamespace.Xmlns + "pago10", pagos), New XAttribute("Version", "1.0"), pago)))
            Return documento
        End Function

        ''' <summary>
        ''' An element with the attributes of the pairs (name, value); a value Nothing is left out.
        ''' </summary>
        Private Shared Function Nodo(ByVal Name As XName, ByVal ParamArray Pares() As Object) As XElement
            Dim element As New XElement(Name)
            For i As Integer = 0 To Pares.Length - 2 Step 2
                element.SetAttributeValue(CStr(Pares(i)), Pares(i + 1))
            Next
            Return element
        End Function

        ''' <summary>
        ''' A tax of a line on Base at Porciento (percent, as the pre-invoices keep the rates); its
        ''' amount is Importe when given, else Base at that rate.
        ''' </summary>
        Private Shared Function Impuesto(ByVal Base As Decimal, ByVal Clave As CFDI.c_Impuesto, ByVal Porciento As Decimal, ByVal Importe As Decimal?) As CFDI.ComprobanteConceptoImpuesto
            Dim tasa As Decimal = Monto(Porciento / 100D, 6)
            Return New CFDI.ComprobanteConceptoImpuesto With {.Base = Base, .Impuesto = Clave, .TipoFactor = "Tasa", .TasaOCuota = tasa, .Importe = Monto(If(Importe, Base * tasa))}
        End Function

        ''' <summary>
        ''' The amount rounded to the decimals, written with all of them (2: "116.00").
        ''' </summary>
        Private Shared Function Monto(ByVal Value As Decimal, Optional ByVal Decimales As Integer = 2) As Decimal
            Return Decimal.Parse(Decimal.Round(Value, Decimales, MidpointRounding.AwayFromZero).ToString("F" & Decimales, CultureInfo.InvariantCulture), CultureInfo.InvariantCulture)
        End Function

        ''' <summary>
        ''' The text, Nothing (the attribute left out) when it is empty.
        ''' </summary>
        Private Shared Function Opcional(ByVal Text As String) As String
            Return If(String.IsNullOrWhiteSpace(Text), Nothing, Text.Trim())
        End Function
#End Region

    End Class

End Namespace
