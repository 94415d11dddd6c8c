Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.Entity

Namespace Business

    Partial Public Class CLS_ComprobanteBAL

        ''' <summary>
        ''' The issued voucher Id (default issued book) as the audit reads it; Nothing when there is none.
        ''' </summary>
        Public Function GetEntityObject(ByVal Id As Integer) As CLS_gComprobanteInfo
            Dim info As Global.LORVAVEX.MINETRA.Satelites.Dalvatix.CLS_ComprobanteInfo = New BusinessLayer.CLS_ComprobanteBAL().GetComprobante(New Global.LORVAVEX.MINETRA.Satelites.Dalvatix.CLS_ComprobanteInfo With {.Id = Id})
            If info Is Nothing Then Return Nothing
            Return New CLS_gComprobanteInfo With {.Id = info.Id, .EmisorRazonSocial = info.EmisorName}
        End Function

    End Class

End Namespace
