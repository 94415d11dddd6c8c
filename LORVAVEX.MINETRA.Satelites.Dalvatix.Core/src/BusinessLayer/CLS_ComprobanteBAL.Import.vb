Imports System.Globalization
Imports System.Xml.Linq
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.DataLayer

Namespace BusinessLayer

    Partial Public Class CLS_ComprobanteBAL

#Region "Import"
        ''' <summary>
        ''' Stores the CFD/CFDI of the XML text (ReadCFD) as an issued or a received voucher of the branch
        ''' Sucursal (none when 0); an issued one keeps its lines (KeepLines). Returns its number.
        ''' </summary>
        Public Function ImportCFD(ByVal XmlString As String, ByVal Direction As CLS_ComprobanteInfo.eCFDDirection, Optional ByVal Sucursal As Integer = 0) As Integer
            Try
                Dim info As CLS_ComprobanteInfo = ReadCFD(XmlString)
                info.IdSucursal = Sucursal
                Dim book As CLS_DalvatixBook = If(Direction = CLS_ComprobanteInfo.eCFDDirection.Recibidas, m_Received, m_Issued)
                info.Id = book.Save(book.Values(info), 0)
                info.ComprobanteBookId = book.Book().Id
                If Direction = CLS_ComprobanteInfo.eCFDDirection.Emitidas Then KeepLines(info)
                Return info.Id
            Catch ex As Exception
                Throw New Exception("CLS_ComprobanteBAL.ImportCFD: " & ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' The voucher of the CFD/CFDI's XML text (any version: attributes are read whatever their
        ''' case, the UUID and stamping date from its TimbreFiscalDigital).
        ''' </summary>
        Friend Shared Function ReadCFD(ByVal XmlString As String) As CLS_ComprobanteInfo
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
                .UUID = Attr(timbre, "UUID"), .CFDXML = XmlString}
            If Attr(timbre, "FechaTimbrado") <> "" Then info.FechaTimbrado = DateTime.Parse(Attr(timbre, "FechaTimbrado"), CultureInfo.InvariantCulture)
            Return info
        End Function

        ''' <summary>
        ''' Keeps the lines (Concepto) of the issued voucher where the stock exits read them: book
        ''' eFact_S&lt;series&gt;09, document numbered as the voucher (Codigo, Descripcion, Cantidad,
        ''' ValorUnitario); they replace what that document held.
        ''' </summary>
        Private Sub KeepLines(ByVal Info As CLS_ComprobanteInfo)
            Dim lines As List(Of List(Of CLS_FieldValues)) = (From c In XDocument.Parse(Info.CFDXML).Descendants() Where c.Name.LocalName = "Concepto"
                                                              Select New List(Of CLS_FieldValues) From {New CLS_FieldValues("Codigo", Attr(c, "NoIdentificacion")),
                                                                  New CLS_FieldValues("Descripcion", Attr(c, "Descripcion")), New CLS_FieldValues("Cantidad", Number(Attr(c, "Cantidad"))),
                                                                  New CLS_FieldValues("ValorUnitario", Number(Attr(c, "ValorUnitario")))}).ToList()
            Dim book As New CLS_DalvatixBook("eFact_S" & Info.FolioSeries & "09", "Conceptos emitidos de la serie " & Info.FolioSeries,
                                             "Codigo::D", "Descripcion::D", "Cantidad:NUMERO:D", "ValorUnitario:NUMERO:D") With {.ConnectionString = ConnectionString}
            If book.Rows("NUM_DOC = @Id", "@Id", Info.Id).Rows.Count > 0 Then
                book.Save(New List(Of CLS_FieldValues), Info.Id, lines)
            Else
                ' The book's next document is the voucher's number.
                CLS_Sql.Execute(ConnectionString, "UPDATE dbconf_bloq SET fol_act = @Next WHERE cve_bloq = @Book", "@Next", Info.Id.ToString(), "@Book", book.Book().Id)
                book.Save(New List(Of CLS_FieldValues), 0, lines)
            End If
        End Sub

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
