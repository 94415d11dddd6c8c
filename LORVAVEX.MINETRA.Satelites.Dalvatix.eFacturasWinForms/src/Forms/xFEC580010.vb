''' <summary>
''' "CFDI Dalvatix" (menu A. CFDI Dalvatix [CCB3]): the folios registered in the CFDI service, that is
''' the issued vouchers of the period that were stamped (have a UUID).
''' </summary>
Public Class xFEC580010
    Inherits xFrmComprobantes

    Public Sub New()
        MyBase.New("CFDI Dalvatix", CLS_ComprobanteInfo.eCFDDirection.Emitidas, "FechaTimbrado:Fecha de timbrado", "CertificateSerialNumber:Certificado", "IsCancelled:Cancelada")
        Condicion = "UUID <> ''"
    End Sub

End Class
