Namespace EntityObjects

    ''' <summary>
    ''' A general document of the warehouse (an exit of stock, for 007): header and lines.
    ''' </summary>
    Partial Public Class CLS_DocumentoGeneralInfo
        ''' <summary>
        ''' The property names match the field names of GetBookStructure. Numeric fields are Double,
        ''' matching the NUMERO type there.
        ''' </summary>
        Public Property TipodeDocumento As Double
        ''' <summary>
        ''' Text properties start as "" rather than Nothing, so an unset field reads as an empty
        ''' string.
        ''' </summary>
        Public Property ClaveDepartamen As String = ""
        Public Property NombreDepartame As String = ""
        Public Property Estatus As String = ""
        Public Property Factura As String = ""
        ''' <summary>
        ''' Date has no empty value, so an unset FechaDocumento holds the language's default Date.
        ''' </summary>
        Public Property FechaDocumento As Date
        Public Property Observaciones2 As String = ""
        Public Property TipodeIVA As String = ""
        Public Property RFCCliente As String = ""
        Public Property RSCliente As String = ""
        Public Property TotalSubTotal As Double
        Public Property TotalImpuestos As Double
        Public Property IEPS As Double
        Public Property TotalGeneral As Double
        Public Property GranTotal As Double
        ''' <summary>
        ''' The list starts empty, so lines can be added right away without creating it. Each item
        ''' carries the fields GetBookStructure marks with D.
        ''' </summary>
        Public Property Detalle As New List(Of CLS_DocumentoGeneralDETInfo)
    End Class

    ''' <summary>
    ''' A line of a general document.
    ''' </summary>
    Public Class CLS_DocumentoGeneralDETInfo
        ''' <summary>
        ''' Defaults to "" like the header's text properties. The numeric line values below stay 0
        ''' until set.
        ''' </summary>
        Public Property Codigo As String = ""
        Public Property Descripcion As String = ""
        Public Property Cantidad As Double
        Public Property PrecioUnitario As Double
        Public Property SubTotal As Double
        Public Property PorcIVA As Double
        Public Property ValorIVA As Double
        Public Property PorcIEPS As Double
        Public Property ValorIEPS As Double
    End Class

    ''' <summary>
    ''' A department of the warehouse.
    ''' </summary>
    Public Class CLS_DepartamentoInfo
        Public Property Clave As String = ""
        Public Property Descripcion As String = ""
    End Class

End Namespace
