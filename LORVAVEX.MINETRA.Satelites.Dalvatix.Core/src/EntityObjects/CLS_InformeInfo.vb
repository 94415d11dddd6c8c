Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks

''' <summary>
''' What a voucher's printed report shows: the company, the voucher, its operation and its type.
''' </summary>
Public Class CLS_InformeInfo
    Public Property Compania As CLS_CompaniaInfo
    Public Property Comprobante As CLS_ComprobanteInfo
    Public Property Operacion As CLS_OperacionInfo
    Public Property TipoComprobante As CLS_TipoComprobanteInfo
End Class

''' <summary>
''' A print format of the vouchers: a report layout (ReportType "Rpt" or "Rptx") kept as text.
''' </summary>
Public Class CLS_PrintTemplateInfo
    Public Property Id As Integer
    Public Property Descripcion As String = ""
    Public Property ReportName As String = ""
    Public Property ReportType As String = ""
    Public Property Report As String = ""
End Class
