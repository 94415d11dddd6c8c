''' <summary>
''' "Facturas de los Créditos" (menu K. Facturas de los Créditos [XFEC500610]): the issued vouchers of
''' the period that are neither paid nor cancelled; "Pagar Factura" marks the checked ones paid.
''' </summary>
Public Class xFEC500610
    Inherits xFrmComprobantes

    Public Sub New()
        MyBase.New("Facturas de los Créditos", CLS_ComprobanteInfo.eCFDDirection.Emitidas)
        Condicion = "(IsPaid = 0 OR IsPaid IS NULL) AND (IsCancelled = 0 OR IsCancelled IS NULL)"
        AddAction(AccionesRibbonPageGroup, "PagarFacturaBarButtonItem", "Pagar Factura", Sub()
                                                                                             Invoices.Pay(Selection)
                                                                                             Consultar()
                                                                                         End Sub)
    End Sub

End Class
