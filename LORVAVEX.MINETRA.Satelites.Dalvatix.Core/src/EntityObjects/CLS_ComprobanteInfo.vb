''' <summary>
''' A CFD/CFDI voucher: an issued one (books eFact_Cfds*) or a received one (book eFact_ReceivedCFD).
''' Id is its document number in the book ComprobanteBookId.
''' </summary>
Public Class CLS_ComprobanteInfo

    ''' <summary>
    ''' Whether a voucher was issued by the company or received by it (combo index = value).
    ''' </summary>
    Public Enum eCFDDirection
        Emitidas = 0
        Recibidas = 1
    End Enum

    Public Property Id As Integer
    Public Property ComprobanteBookId As Integer
    Public Property NoControl As String = ""
    Public Property FolioSeries As String = ""
    Public Property FolioNumber As Integer
    Public Property FolioApprovalNumber As Integer
    Public Property Version As String = ""
    Public Property InvoiceDate As Date
    Public Property EmisorRFC As String = ""
    Public Property EmisorName As String = ""
    Public Property ReceptorRfc As String = ""
    Public Property ReceptorName As String = ""
    Public Property SubTotal As Decimal
    Public Property Descuento As Decimal
    Public Property TasaIVA As Decimal
    Public Property Iva As Decimal
    Public Property Total As Decimal
    Public Property Moneda As String = ""
    Public Property Email As String = ""
    Public Property IsSent As Boolean
    Public Property IsCancelled As Boolean
    Public Property CancelledOn As Date
    Public Property IsPaid As Boolean
    Public Property OperationType As Integer
    Public Property OperationId As Integer
    Public Property OperationBookId As Integer
    Public Property SerieId As Integer
    Public Property CFDXML As String = ""
    Public Property OriginalString As String = ""
    Public Property DigitalSeal As String = ""
    Public Property CertificateSerialNumber As String = ""
    Public Property UUID As String = ""
    Public Property FechaTimbrado As Date
    ''' <summary>
    ''' The branch (eFact_Sucursales) the voucher was imported for; 0 when none.
    ''' </summary>
    Public Property IdSucursal As Integer
    Public Property EnviadoConcentrador As Boolean

End Class
