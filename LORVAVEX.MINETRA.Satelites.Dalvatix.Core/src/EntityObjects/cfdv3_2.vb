Imports System.Xml.Serialization

Namespace EntityObjects.cfdv3_2

    ''' <summary>
    ''' A CFDI version 3.2 (namespace http://www.sat.gob.mx/cfd/3) as XmlSerializer reads it: the
    ''' attributes and nodes the payroll import uses; the complements are read from the XML itself.
    ''' </summary>
    <XmlRoot("Comprobante", [Namespace]:=Comprobante.Cfdi), XmlType([Namespace]:=Comprobante.Cfdi)>
    Public Class Comprobante
        ''' <summary>
        ''' Every type in this namespace binds to this URI through its XmlType or XmlRoot. The 3.3
        ''' model uses the same URI, so each of the two classes accepts the other's root element.
        ''' </summary>
        Friend Const Cfdi As String = "http://www.sat.gob.mx/cfd/3"

        ''' <summary>
        ''' Attributes carry no namespace and are matched by exact case. A 3.3 file read with this
        ''' class therefore leaves version, serie and the rest as Nothing or 0, because 3.3 spells
        ''' them Version, Serie and so on; such unknown attributes are skipped without an error.
        ''' </summary>
        <XmlAttribute> Public Property version As String
        <XmlAttribute> Public Property serie As String
        <XmlAttribute> Public Property folio As String
        ''' <summary>
        ''' Parsed as an xs:dateTime, so text that is not a valid one makes Deserialize throw.
        ''' </summary>
        <XmlAttribute> Public Property fecha As Date
        <XmlAttribute> Public Property sello As String
        <XmlAttribute> Public Property formaDePago As String
        <XmlAttribute> Public Property noCertificado As String
        <XmlAttribute> Public Property condicionesDePago As String
        ''' <summary>
        ''' An absent numeric attribute reads as 0, so a missing descuento cannot be told apart from
        ''' a zero one.
        ''' </summary>
        <XmlAttribute> Public Property subTotal As Decimal
        <XmlAttribute> Public Property descuento As Decimal
        <XmlAttribute> Public Property motivoDescuento As String
        ''' <summary>
        ''' Kept as text, unlike the Decimal amounts, so an odd exchange rate does not stop the
        ''' load.
        ''' </summary>
        <XmlAttribute> Public Property TipoCambio As String
        <XmlAttribute> Public Property Moneda As String
        <XmlAttribute> Public Property total As Decimal
        <XmlAttribute> Public Property metodoDePago As String
        ''' <summary>
        ''' A child node that is absent leaves its property as Nothing.
        ''' </summary>
        Public Property Emisor As ComprobanteEmisor
        Public Property Receptor As ComprobanteReceptor
        ''' <summary>
        ''' Read from a Conceptos node that holds Concepto children. Without that node the list
        ''' stays Nothing, so check it before looping over it.
        ''' </summary>
        <XmlArrayItem("Concepto")> Public Property Conceptos As List(Of ComprobanteConcepto)
        Public Property Impuestos As ComprobanteImpuestos

        ''' <summary>
        ''' The CFDI of that file.
        ''' </summary>
        Public Shared Function LoadFromFile(ByVal Path As String) As Comprobante
            ' Errors from opening the file, or from a root that is not Comprobante in the CFDI
            ' namespace, reach the caller unchanged.
            Return CFDIXml.Load(Of Comprobante)(Path)
        End Function
    End Class

    <XmlType([Namespace]:=Comprobante.Cfdi)>
    Public Class ComprobanteEmisor
        <XmlAttribute> Public Property rfc As String
        <XmlAttribute> Public Property nombre As String
        ''' <summary>
        ''' One address type serves the issuer's fiscal address, its issued-at address and the
        ''' receptor's address.
        ''' </summary>
        Public Property DomicilioFiscal As t_Ubicacion
        Public Property ExpedidoEn As t_Ubicacion
    End Class

    <XmlType([Namespace]:=Comprobante.Cfdi)>
    Public Class ComprobanteReceptor
        <XmlAttribute> Public Property rfc As String
        <XmlAttribute> Public Property nombre As String
        Public Property Domicilio As t_Ubicacion
    End Class

    <XmlType([Namespace]:=Comprobante.Cfdi)>
    Public Class t_Ubicacion
        <XmlAttribute> Public Property calle As String
        <XmlAttribute> Public Property noExterior As String
        <XmlAttribute> Public Property noInterior As String
        <XmlAttribute> Public Property colonia As String
        <XmlAttribute> Public Property localidad As String
        <XmlAttribute> Public Property referencia As String
        <XmlAttribute> Public Property municipio As String
        <XmlAttribute> Public Property estado As String
        <XmlAttribute> Public Property pais As String
        <XmlAttribute> Public Property codigoPostal As String
    End Class

    <XmlType([Namespace]:=Comprobante.Cfdi)>
    Public Class ComprobanteConcepto
        <XmlAttribute> Public Property cantidad As Decimal
        <XmlAttribute> Public Property unidad As String
        <XmlAttribute> Public Property noIdentificacion As String
        <XmlAttribute> Public Property descripcion As String
        <XmlAttribute> Public Property valorUnitario As Decimal
        <XmlAttribute> Public Property importe As Decimal
    End Class

    <XmlType([Namespace]:=Comprobante.Cfdi)>
    Public Class ComprobanteImpuestos
        <XmlArrayItem("Retencion")> Public Property Retenciones As List(Of ComprobanteImpuestosRetencion)
        <XmlArrayItem("Traslado")> Public Property Traslados As List(Of ComprobanteImpuestosTraslado)
        <XmlAttribute> Public Property totalImpuestosRetenidos As Decimal
        <XmlAttribute> Public Property totalImpuestosTrasladados As Decimal
    End Class

    <XmlType([Namespace]:=Comprobante.Cfdi)>
    Public Class ComprobanteImpuestosRetencion
        ''' <summary>
        ''' Only the texts ISR and IVA are accepted here, and any other value makes the whole load
        ''' throw. A Traslado's impuesto, below, is plain text and takes anything.
        ''' </summary>
        <XmlAttribute> Public Property impuesto As ComprobanteImpuestosRetencionImpuesto
        <XmlAttribute> Public Property importe As Decimal
    End Class

    Public Enum ComprobanteImpuestosRetencionImpuesto
        ISR
        IVA
    End Enum

    <XmlType([Namespace]:=Comprobante.Cfdi)>
    Public Class ComprobanteImpuestosTraslado
        <XmlAttribute> Public Property impuesto As String
        <XmlAttribute> Public Property tasa As Decimal
        <XmlAttribute> Public Property importe As Decimal
    End Class

End Namespace

Namespace EntityObjects

    ''' <summary>
    ''' Declared Friend, so only this assembly and the assemblies named in its InternalsVisibleTo
    ''' attributes can reach it.
    ''' </summary>
    Friend Module CFDIXml

        ''' <summary>
        ''' The CFDI model T read from that file by XmlSerializer.
        ''' </summary>
        Friend Function Load(Of T)(ByVal Path As String) As T
            ' FileMode.Open throws when the file does not exist, and the Using closes the stream
            ' even when deserialization throws.
            Using stream As New IO.FileStream(Path, IO.FileMode.Open, IO.FileAccess.Read)
                ' The serializer takes the expected root from T's XmlRoot and the result is cast
                ' back to T, so the same helper serves both CFDI versions.
                Return CType(New XmlSerializer(GetType(T)).Deserialize(stream), T)
            End Using
        End Function

    End Module

End Namespace
