Imports System.Xml.Serialization

Namespace EntityObjects.cfdv3_3

    ''' <summary>
    ''' A CFDI version 3.3 (namespace http://www.sat.gob.mx/cfd/3) as XmlSerializer reads and writes it:
    ''' the attributes and nodes the payroll import reads and the issuing writes, each node's attributes in the
    ''' order of the SAT's schema (the original string takes them in document order); an optional number is
    ''' written when its ...Specified is True. The complements are read from the XML itself.
    ''' </summary>
    <XmlRoot("Comprobante", [Namespace]:=Comprobante.Cfdi), XmlType([Namespace]:=Comprobante.Cfdi)>
    Public Class Comprobante
        Friend Const Cfdi As String = "http://www.sat.gob.mx/cfd/3"

        ''' <summary>
        ''' Has a default value, so ToXml writes xsi:schemaLocation unless this is set to Nothing. A
        ''' load replaces it with the file's value, or keeps the default when the file has none.
        ''' </summary>
        <XmlAttribute("schemaLocation", [Namespace]:="http://www.w3.org/2001/XMLSchema-instance")>
        Public Property SchemaLocation As String = Cfdi & " http://www.sat.gob.mx/sitio_internet/cfd/3/cfdv33.xsd"

        ''' <summary>
        ''' Has no default, and a string attribute left as Nothing is not written at all.
        ''' </summary>
        <XmlAttribute> Public Property Version As String
        <XmlAttribute> Public Property Serie As String
        <XmlAttribute> Public Property Folio As String
        ''' <summary>
        ''' Written in the form the value's Kind gives: Unspecified adds no offset, Local appends
        ''' one, Utc ends in Z, and a non-zero fraction of a second is written too.
        ''' </summary>
        <XmlAttribute> Public Property Fecha As Date
        <XmlAttribute> Public Property Sello As String
        <XmlAttribute> Public Property FormaPago As String
        <XmlAttribute> Public Property NoCertificado As String
        <XmlAttribute> Public Property Certificado As String
        <XmlAttribute> Public Property CondicionesDePago As String
        ''' <summary>
        ''' Always written, even when 0, because it has no ...Specified partner.
        ''' </summary>
        <XmlAttribute> Public Property SubTotal As Decimal
        <XmlAttribute> Public Property Descuento As Decimal
        ''' <summary>
        ''' With Descuento at 5 and DescuentoSpecified False, the attribute is left out. On load the
        ''' serializer sets DescuentoSpecified to True only when the attribute was present.
        ''' </summary>
        <XmlIgnore> Public Property DescuentoSpecified As Boolean
        <XmlAttribute> Public Property Moneda As String
        ''' <summary>
        ''' A Decimal here, whereas the 3.2 model keeps the exchange rate as text.
        ''' </summary>
        <XmlAttribute> Public Property TipoCambio As Decimal
        <XmlIgnore> Public Property TipoCambioSpecified As Boolean
        <XmlAttribute> Public Property Total As Decimal
        <XmlAttribute> Public Property TipoDeComprobante As String
        <XmlAttribute> Public Property MetodoPago As String
        <XmlAttribute> Public Property LugarExpedicion As String
        Public Property Emisor As ComprobanteEmisor
        Public Property Receptor As ComprobanteReceptor
        <XmlArrayItem("Concepto")> Public Property Conceptos As List(Of ComprobanteConcepto)
        Public Property Impuestos As ComprobanteImpuestos

        ''' <summary>
        ''' The CFDI of that file.
        ''' </summary>
        Public Shared Function LoadFromFile(ByVal Path As String) As Comprobante
            Return CFDIXml.Load(Of Comprobante)(Path)
        End Function

        ''' <summary>
        ''' The CFDI's XML (UTF-8, with the SAT's namespaces and schema location).
        ''' </summary>
        Public Function ToXml() As String
            ' Without these prefixes the serializer would pick its own, and the output would not
            ' use cfdi: and xsi:.
            Dim names As New XmlSerializerNamespaces
            names.Add("cfdi", Cfdi)
            names.Add("xsi", "http://www.w3.org/2001/XMLSchema-instance")
            ' A StringWriter reports UTF-16, so a declaration written by the XmlWriter would say
            ' so. The writer's declaration is therefore omitted and a UTF-8 one is added in front
            ' instead.
            Using text As New IO.StringWriter(Globalization.CultureInfo.InvariantCulture)
                ' Indent only adds line breaks and spaces between elements.
                Using writer As Xml.XmlWriter = Xml.XmlWriter.Create(text, New Xml.XmlWriterSettings With {.OmitXmlDeclaration = True, .Indent = True})
                    Call New XmlSerializer(GetType(Comprobante)).Serialize(writer, Me, names)
                End Using
                ' The text is read after the inner Using has disposed the writer, which flushes
                ' it; reading it earlier could miss buffered output. The result is a .NET string,
                ' so it must be saved as UTF-8 for the declaration to hold.
                Return "<?xml version=""1.0"" encoding=""UTF-8""?>" & vbCrLf & text.ToString()
            End Using
        End Function
    End Class

    <XmlType([Namespace]:=Comprobante.Cfdi)>
    Public Class ComprobanteEmisor
        <XmlAttribute> Public Property Rfc As String
        <XmlAttribute> Public Property Nombre As String
        <XmlAttribute> Public Property RegimenFiscal As String
    End Class

    <XmlType([Namespace]:=Comprobante.Cfdi)>
    Public Class ComprobanteReceptor
        <XmlAttribute> Public Property Rfc As String
        <XmlAttribute> Public Property Nombre As String
        <XmlAttribute> Public Property UsoCFDI As String
    End Class

    <XmlType([Namespace]:=Comprobante.Cfdi)>
    Public Class ComprobanteConcepto
        <XmlAttribute> Public Property ClaveProdServ As String
        <XmlAttribute> Public Property NoIdentificacion As String
        <XmlAttribute> Public Property Cantidad As Decimal
        <XmlAttribute> Public Property ClaveUnidad As String
        <XmlAttribute> Public Property Unidad As String
        <XmlAttribute> Public Property Descripcion As String
        <XmlAttribute> Public Property ValorUnitario As Decimal
        <XmlAttribute> Public Property Importe As Decimal
        <XmlAttribute> Public Property Descuento As Decimal
        ''' <summary>
        ''' Follows the same rule as the header: this line's Descuento is written only when
        ''' DescuentoSpecified is True.
        ''' </summary>
        <XmlIgnore> Public Property DescuentoSpecified As Boolean
        ''' <summary>
        ''' When left as Nothing, the per-concept Impuestos node is not written.
        ''' </summary>
        Public Property Impuestos As ComprobanteConceptoImpuestos
    End Class

    <XmlType([Namespace]:=Comprobante.Cfdi)>
    Public Class ComprobanteConceptoImpuestos
        ''' <summary>
        ''' A list left as Nothing has its wrapper node omitted, while an empty list that is not
        ''' Nothing still writes an empty Traslados or Retenciones node.
        ''' </summary>
        <XmlArrayItem("Traslado")> Public Property Traslados As List(Of ComprobanteConceptoImpuesto)
        <XmlArrayItem("Retencion")> Public Property Retenciones As List(Of ComprobanteConceptoImpuesto)
    End Class

    ''' <summary>
    ''' A tax of a concept, transferred or withheld.
    ''' </summary>
    <XmlType([Namespace]:=Comprobante.Cfdi)>
    Public Class ComprobanteConceptoImpuesto
        ''' <summary>
        ''' Shared by transferred and withheld taxes. The element name comes from the XmlArrayItem
        ''' of the list the object sits in.
        ''' </summary>
        <XmlAttribute> Public Property Base As Decimal
        <XmlAttribute> Public Property Impuesto As c_Impuesto
        <XmlAttribute> Public Property TipoFactor As String
        ''' <summary>
        ''' Written in invariant format with the Decimal's own scale, so 0.16 gives "0.16" while
        ''' 0.160000 gives "0.160000".
        ''' </summary>
        <XmlAttribute> Public Property TasaOCuota As Decimal
        <XmlAttribute> Public Property Importe As Decimal
    End Class

    <XmlType([Namespace]:=Comprobante.Cfdi)>
    Public Class ComprobanteImpuestos
        ''' <summary>
        ''' Declared before Traslados, so Retenciones is written first.
        ''' </summary>
        <XmlArrayItem("Retencion")> Public Property Retenciones As List(Of ComprobanteImpuestosRetencion)
        <XmlArrayItem("Traslado")> Public Property Traslados As List(Of ComprobanteImpuestosTraslado)
        <XmlAttribute> Public Property TotalImpuestosRetenidos As Decimal
        ''' <summary>
        ''' Both totals follow the ...Specified rule, so a node with only transfers can leave
        ''' TotalImpuestosRetenidos out.
        ''' </summary>
        <XmlIgnore> Public Property TotalImpuestosRetenidosSpecified As Boolean
        <XmlAttribute> Public Property TotalImpuestosTrasladados As Decimal
        <XmlIgnore> Public Property TotalImpuestosTrasladadosSpecified As Boolean
    End Class

    <XmlType([Namespace]:=Comprobante.Cfdi)>
    Public Class ComprobanteImpuestosRetencion
        <XmlAttribute> Public Property Impuesto As c_Impuesto
        <XmlAttribute> Public Property Importe As Decimal
    End Class

    <XmlType([Namespace]:=Comprobante.Cfdi)>
    Public Class ComprobanteImpuestosTraslado
        <XmlAttribute> Public Property Impuesto As c_Impuesto
        <XmlAttribute> Public Property TipoFactor As String
        <XmlAttribute> Public Property TasaOCuota As Decimal
        <XmlAttribute> Public Property Importe As Decimal
    End Class

    ''' <summary>
    ''' The SAT's tax keys: 001 ISR, 002 IVA, 003 IEPS.
    ''' </summary>
    Public Enum c_Impuesto
        ''' <summary>
        ''' XmlEnum makes the XML text 001, 002 or 003 rather than the member names. Any other code
        ''' in a file makes the load throw.
        ''' </summary>
        <XmlEnum("001")> Item001
        <XmlEnum("002")> Item002
        <XmlEnum("003")> Item003
    End Enum

End Namespace
