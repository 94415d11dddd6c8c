Imports System.Globalization
Imports System.Xml.Linq
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.DataLayer

Namespace BusinessLayer

    Partial Public Class CLS_ComprobanteBAL

#Region "Import"
        ''' <summary>
        ''' Stores the CFD/CFDI of the XML text (any version: attributes are read whatever their
        ''' case, the UUID and stamping date from its TimbreFiscalDigital) as an issued or a received
        ''' voucher of the branch Sucursal (none when 0); returns its number.
        ''' </summary>
        Public Function ImportCFD(ByVal XmlString As String, ByVal Direction As CLS_ComprobanteInfo.eCFDDirection, Optional ByVal Sucursal As Integer = 0) As Integer
            Try
                Dim root As XElement = XDocument.Parse(XmlString).Root
                Dim emisor As XElement = Child(root, "Emisor"), receptor As XElement = Child(root, "Receptor")
                Dim iva As XElement = root.Descendants().FirstOrDefault(Function(e) e.Name.LocalName = "Traslado" AndAlso Attr(e, "impuesto") = If(Attr(e, "TipoFactor") = "", "IVA", "002"))
                Dim timbre As XElement = root.Descendants().FirstOrDefault(Function(e) e.Name.LocalName = "TimbreFiscalDigital")
                Dim info As New CLS_ComprobanteInfo With {
                    .Version = Attr(root, "version"), .FolioSeries = Attr(root, "serie"), .FolioNumber = CInt(Val(Attr(root, "folio"))),
                    .InvoiceDate = DateTime.Parse(Attr(root, "fecha"), CultureInfo.InvariantCulture), .SubTotal = Number(Attr(root, "subTotal")),
                    .Descuento = Number(Attr(root, "descuento")), .Total = Number(Attr(root, "total")), .Moneda = Attr(root, "Moneda"),
                    .FolioApprovalNumber = CInt(Val(Attr(root, "noAprobacion"))), .CertificateSerialNumber = Attr(root, "noCertificado"),
                    .DigitalSeal = Attr(root, "sello"), .EmisorRFC = Attr(emisor, "rfc"), .EmisorName = Attr(emisor, "nombre"),
                    .ReceptorRfc = Attr(receptor, "rfc"), .ReceptorName = Attr(receptor, "nombre"),
                    .Iva = Number(Attr(Child(root, "Impuestos"), "totalImpuestosTrasladados")), .TasaIVA = Number(Attr(iva, "tasa") & Attr(iva, "TasaOCuota")),
                    .UUID = Attr(timbre, "UUID"), .CFDXML = XmlString, .IdSucursal = Sucursal}
                If Attr(timbre, "FechaTimbrado") <> "" Then info.FechaTimbrado = DateTime.Parse(Attr(timbre, "FechaTimbrado"), CultureInfo.InvariantCulture)
                Dim book As CLS_DalvatixBook = If(Direction = CLS_ComprobanteInfo.eCFDDirection.Recibidas, m_Received, m_Issued)
                info.Id = book.Save(book.Values(info), 0)
                info.ComprobanteBookId = book.Book().Id
                Return info.Id
            Catch ex As Exception
                Throw New Exception("CLS_ComprobanteBAL.ImportCFD: " & ex.Message)
            End Try
        End Function

        Private Shared Function Child(ByVal Parent As XElement, ByVal Name As String) As XElement
            Return Parent.Elements().FirstOrDefault(Function(e) e.Name.LocalName = Name)
        End Function

        ''' <summary>
        ''' The attribute's value whatever the case of its name; "" when the element or the attribute is missing.
        ''' </summary>
        Private Shared Function Attr(ByVal Element As XElement, ByVal Name As String) As String
            If Element Is Nothing Then Return ""
            Dim a As XAttribute = Element.Attributes().FirstOrDefault(Function(x) String.Equals(x.Name.LocalName, Name, StringComparison.OrdinalIgnoreCase))
            Return If(a Is Nothing, "", a.Value)
        End Function

        Private Shared Function Number(ByVal Text As String) As Decimal
            Return If(Text = "", 0D, Decimal.Parse(Text, CultureInfo.InvariantCulture))
        End Function
#End Region

    End Class

End Namespace
