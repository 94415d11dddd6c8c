Namespace EntityObjects

    ''' <summary>
    ''' A supplier of the supplier book (eSupplier) as the inventory and purchasing modules read it.
    ''' </summary>
    Public Class CLS_SupplierInfo
        Inherits CoreFoundation.eBook.EntityObjects.DefaultBooks.CLS_SupplierInfo
    End Class

    ''' <summary>
    ''' The general settings of the inventory module: the document type of a stock issue and the
    ''' module's system date.
    ''' </summary>
    Public Class CLS_ConfigGeneralInfo
        Public Property Id As Integer
        Public Property ID_SC As String = ""
        Public Property fhaSistema As Date
    End Class

    ''' <summary>
    ''' The header fields of a general document that the purchasing module fills on a stock issue.
    ''' </summary>
    Partial Public Class CLS_DocumentoGeneralInfo
        Public Property Descuento As Double
        Public Property Observaciones1 As String = ""
        Public Property RetFlete As Double
        Public Property RetISR As Double
        Public Property RetISRxArren As Double
        Public Property RetIVA As Double
        Public Property RetIVAxArren As Double
        Public Property TipoDescuento As String = ""
        Public Property TotalDescuentos As Double
    End Class

End Namespace
