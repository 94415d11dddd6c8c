''' <summary>
''' A pre-invoice (operation) of a series' operation book: header, receptor, branch, delivery
''' address and lines.
''' </summary>
Public Class CLS_OperacionInfo

    Public Property Id As Integer
    ''' <summary>
    ''' Stored apart from the BookId on CLS_SerieInfo. Nothing in this class copies one into the
    ''' other, so code that changes the series has to keep both in step itself.
    ''' </summary>
    Public Property BookId As Integer
    ''' <summary>
    ''' Unlike the objects below, this has no New, so a fresh operation has Serie = Nothing and
    ''' needs it assigned before any of Serie's fields are read.
    ''' </summary>
    Public Property Serie As CLS_SerieInfo
    ''' <summary>
    ''' TipoComprobante, Receptor, EntregarA and Sucursal start as empty objects, so callers can set
    ''' their fields directly. EntregarA is its own instance, separate from Receptor.
    ''' </summary>
    Public Property TipoComprobante As New CLS_TipoComprobanteInfo
    Public Property Receptor As New CLS_ClienteInfo
    Public Property EntregarA As New CLS_ClienteInfo
    Public Property Sucursal As New CLS_SurcursalInfo
    ''' <summary>
    ''' Starts as an empty list, so lines can be added without creating it first. Nothing here
    ''' derives the header's Subtotal, TotalIva or TotalImporte from these lines.
    ''' </summary>
    Public Property Detalle As New List(Of CLS_OperacionDetalleInfo)

    ''' <summary>
    ''' String members default to "" rather than Nothing, so they can be compared and concatenated
    ''' without null checks.
    ''' </summary>
    Public Property FolioSerie As String = ""
    Public Property FolioNumber As Integer
    ''' <summary>
    ''' Date members hold Date.MinValue until set, so an unset date shows up as that value and not
    ''' as Nothing.
    ''' </summary>
    Public Property FechaFactura As Date
    Public Property InvoiceDate As Date
    Public Property UUID As String = ""
    Public Property FechaTimbrado As Date
    Public Property IsGenerated As Boolean
    ''' <summary>
    ''' A fixed pre-invoice, repeated into new ones (Prefacturas Fijas).
    ''' </summary>
    Public Property Fija As Boolean
    Public Property CondicionesPago As String = ""
    Public Property FormaPago As String = ""
    Public Property MetodoPago As String = ""
    Public Property MotivoDescuento As String = ""
    Public Property Moneda As String = ""
    Public Property NumCtaPago As String = ""
    Public Property NumeroOrden As String = ""
    Public Property NumeroControl As String = ""
    Public Property NumeroRemision As String = ""
    Public Property UsoCFDI As String = ""
    Public Property Pago As String = ""
    ''' <summary>
    ''' Decimal members start at 0 and none is computed from another: setting DescuentoPorciento to
    ''' 10 leaves DescuentoImporte at 0 until code assigns it.
    ''' </summary>
    Public Property Paridad As Decimal
    Public Property Subtotal As Decimal
    Public Property DescuentoImporte As Decimal
    Public Property DescuentoPorciento As Decimal
    Public Property TasaIva As Decimal
    Public Property TotalIva As Decimal
    Public Property TotalImporte As Decimal
    Public Property IsrRetenido As Decimal
    Public Property IvaRetenido As Decimal
    Public Property Observaciones1 As String = ""
    Public Property Observaciones2 As String = ""
    Public Property Observaciones3 As String = ""
    Public Property Observaciones4 As String = ""
    Public Property Observaciones5 As String = ""
    Public Property Observaciones10 As String = ""
    Public Property ExtraNumerico10 As Decimal

End Class

''' <summary>
''' One line of a pre-invoice.
''' </summary>
Public Class CLS_OperacionDetalleInfo
    ''' <summary>
    ''' Each line stores its amounts exactly as given. Nothing here multiplies a Cantidad of 3 by a
    ''' ValorUnitario of 12.5, so Importe stays 0 until it is set to 37.5, and the same holds for
    ''' each percentage and its amount.
    ''' </summary>
    Public Property Cantidad As Decimal
    Public Property ValorUnitario As Decimal
    Public Property Importe As Decimal
    Public Property DescuentoPorciento As Decimal
    Public Property DescuentoImporte As Decimal
    Public Property IvaPorciento As Decimal
    Public Property IvaImporte As Decimal
    Public Property IepsPorcentaje As Decimal
    Public Property IepsImporte As Decimal
    Public Property IVARetPorcentaje As Decimal
    Public Property IVARetImporte As Decimal
    Public Property ISRRetPorcentaje As Decimal
    Public Property ISRRetImporte As Decimal
    Public Property ExtraNumerico1 As Decimal
    Public Property ExtraNumerico2 As Decimal
    Public Property ExtraNumerico3 As Decimal
    Public Property ExtraNumerico4 As Decimal
    Public Property ExtraNumerico5 As Decimal
    Public Property ExtraNumerico6 As Decimal
    Public Property ExtraNumerico7 As Decimal
    Public Property ExtraNumerico8 As Decimal
    Public Property ExtraNumerico9 As Decimal
    Public Property ExtraNumerico10 As Decimal
    ''' <summary>
    ''' Text members default to "", so an unfilled key or observation is an empty string and never
    ''' Nothing.
    ''' </summary>
    Public Property Descripcion As String = ""
    Public Property DescripcionLarga As String = ""
    Public Property Unidades As String = ""
    Public Property Identificacion As String = ""
    Public Property Codigo As String = ""
    Public Property ClaveProdServ As String = ""
    Public Property ClaveUnidad As String = ""
    Public Property CuentaPredial As String = ""
    Public Property Pedimento As String = ""
    Public Property AduanaPedimento As String = ""
    ''' <summary>
    ''' Kept as text, so no date parsing or checking happens on this object.
    ''' </summary>
    Public Property FhaPedimento As String = ""
    Public Property Observaciones As String = ""
    Public Property Observaciones2 As String = ""
    Public Property Observaciones3 As String = ""
    Public Property Observaciones4 As String = ""
    Public Property Observaciones5 As String = ""
    Public Property Observaciones6 As String = ""
    Public Property Observaciones7 As String = ""
    Public Property Observaciones8 As String = ""
    Public Property Observaciones9 As String = ""
    Public Property Observaciones10 As String = ""
    ''' <summary>
    ''' Both flags are False on a new line.
    ''' </summary>
    Public Property ExcluirDelCFD As Boolean
    Public Property ExcluirDeImpresion As Boolean
End Class

''' <summary>
''' A customer (the receptor of an operation, or whom it is delivered to) with its fiscal address.
''' </summary>
Public Class CLS_ClienteInfo
    Public Property Id As Integer
    Public Property ClaveCliente As String = ""
    Public Property Rfc As String = ""
    Public Property RazonSocial As String = ""
    Public Property NombreComercial As String = ""
    Public Property Telefono As String = ""
    Public Property Email As String = ""
    ''' <summary>
    ''' Starts as an empty address object, so the address fields of a new customer can be set at
    ''' once.
    ''' </summary>
    Public Property DomicilioFical As New CLS_DomicilioFiscalInfo
End Class

''' <summary>
''' A fiscal address.
''' </summary>
Public Class CLS_DomicilioFiscalInfo
    Public Property Calle As String = ""
    Public Property noExterior As String = ""
    Public Property noInterior As String = ""
    Public Property Referencia As String = ""
    Public Property Colonia As String = ""
    Public Property Localidad As String = ""
    Public Property Municipio As String = ""
    Public Property Estado As String = ""
    Public Property Pais As String = ""
    Public Property CodigoPostal As String = ""
End Class

''' <summary>
''' A branch of the company (book eFact_Sucursales), where vouchers are issued.
''' </summary>
Public Class CLS_SurcursalInfo
    ''' <summary>
    ''' Carries its address inline instead of in a CLS_DomicilioFiscalInfo, spelling NoExterior and
    ''' NoInterior with capitals where the address class has noExterior and noInterior. Moving an
    ''' address between the two therefore means copying it field by field.
    ''' </summary>
    Public Property Id As Integer
    Public Property Nombre As String = ""
    Public Property Calle As String = ""
    Public Property NoExterior As String = ""
    Public Property NoInterior As String = ""
    Public Property Referencia As String = ""
    Public Property Colonia As String = ""
    Public Property Localidad As String = ""
    Public Property Municipio As String = ""
    Public Property Estado As String = ""
    Public Property Pais As String = ""
    Public Property CodigoPostal As String = ""
End Class
