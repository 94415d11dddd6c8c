Imports System.Xml.Serialization

Namespace EntityObjects.cfdv3_3

    ''' <summary>
    ''' A CFDI version 3.3 (namespace http://www.sat.gob.mx/cfd/3) as XmlSerializer reads it: the
    ''' attributes and nodes the payroll import uses; the complements are read from the XML itself.
    ''' </summary>
    <XmlRoot("Comprobante", [Namespace]:=Comprobante.Cfdi), XmlType([Namespace]:=Comprobante.Cfdi)>
    Public Class Comprobante
        Friend Const Cfdi As String = "http://www.sat.gob.mx/cfd/3"

        <XmlAttribute> Public Property Version As String
        <XmlAttribute> Public Property Serie As String
        <XmlAttribute> Public Property Folio As String
        <XmlAttribute> Public Property Fecha As Date
        <XmlAttribute> Public Property Sello As String
        <XmlAttribute> Public Property FormaPago As String
        <XmlAttribute> Public Property NoCertificado As String
        <XmlAttribute> Public Property CondicionesDePago As String
        <XmlAttribute> Public Property SubTotal As Decimal
        <XmlAttribute> Public Property Descuento As Decimal
        <XmlAttribute> Public Property Moneda As String
        <XmlAttribute> Public Property TipoCambio As Decimal
        <XmlAttribute> Public Property Total As Decimal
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
    End Class

    <XmlType([Namespace]:=Comprobante.Cfdi)>
    Public Class ComprobanteEmisor
        <XmlAttribute> Public Property Rfc As String
        <XmlAttribute> Public Property Nombre As String
    End Class

    <XmlType([Namespace]:=Comprobante.Cfdi)>
    Public Class ComprobanteReceptor
        <XmlAttribute> Public Property Rfc As String
        <XmlAttribute> Public Property Nombre As String
    End Class

    <XmlType([Namespace]:=Comprobante.Cfdi)>
    Public Class ComprobanteConcepto
        <XmlAttribute> Public Property NoIdentificacion As String
        <XmlAttribute> Public Property Cantidad As Decimal
        <XmlAttribute> Public Property Unidad As String
        <XmlAttribute> Public Property Descripcion As String
        <XmlAttribute> Public Property ValorUnitario As Decimal
        <XmlAttribute> Public Property Importe As Decimal
    End Class

    <XmlType([Namespace]:=Comprobante.Cfdi)>
    Public Class ComprobanteImpuestos
        <XmlArrayItem("Retencion")> Public Property Retenciones As List(Of ComprobanteImpuestosRetencion)
        <XmlArrayItem("Traslado")> Public Property Traslados As List(Of ComprobanteImpuestosTraslado)
        <XmlAttribute> Public Property TotalImpuestosRetenidos As Decimal
        <XmlAttribute> Public Property TotalImpuestosTrasladados As Decimal
    End Class

    <XmlType([Namespace]:=Comprobante.Cfdi)>
    Public Class ComprobanteImpuestosRetencion
        <XmlAttribute> Public Property Impuesto As c_Impuesto
        <XmlAttribute> Public Property Importe As Decimal
    End Class

    <XmlType([Namespace]:=Comprobante.Cfdi)>
    Public Class ComprobanteImpuestosTraslado
        <XmlAttribute> Public Property Impuesto As c_Impuesto
        <XmlAttribute> Public Property TasaOCuota As Decimal
        <XmlAttribute> Public Property Importe As Decimal
    End Class

    ''' <summary>
    ''' The SAT's tax keys: 001 ISR, 002 IVA, 003 IEPS.
    ''' </summary>
    Public Enum c_Impuesto
        <XmlEnum("001")> Item001
        <XmlEnum("002")> Item002
        <XmlEnum("003")> Item003
    End Enum

End Namespace
