''' <summary>
''' "Facturas Recibidas" (menus A./B. Facturas Recibidas; G. [CEA], H. [CEA2], I. [63] and J. [63.12]
''' Facturas Recibidas): the received vouchers (eFact_ReceivedCFD) of the period.
''' </summary>
Public Class xFEC630013
    Inherits xFrmComprobantes

    Public Sub New()
        MyBase.New("Facturas Recibidas", CLS_ComprobanteInfo.eCFDDirection.Recibidas, "FechaTimbrado:Fecha de timbrado")
    End Sub

End Class
