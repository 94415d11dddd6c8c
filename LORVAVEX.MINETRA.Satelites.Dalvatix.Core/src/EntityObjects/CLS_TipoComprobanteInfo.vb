Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.Tipos

''' <summary>
''' A voucher type (book eFact_OperType): its key, description and the kind of operation it is.
''' </summary>
Public Class CLS_TipoComprobanteInfo
    Public Property Id As Integer
    Public Property Clave As String = ""
    Public Property Descripcion As String = ""
    Public Property TipoOperacion As TipoOperacion
End Class
