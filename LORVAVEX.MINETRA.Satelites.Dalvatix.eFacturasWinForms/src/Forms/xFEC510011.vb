''' <summary>
''' "Enviar a Concentrador" (menu G. Enviar a Concentrador [DG]): the issued vouchers of the period
''' not yet sent to the concentrator nor cancelled; "Enviar" hands the checked ones on as the
''' concentrator's settings say (CLS_Invoices.SendToConcentrator).
''' </summary>
Public Class xFEC510011
    Inherits xFrmComprobantes

    Public Sub New()
        MyBase.New("Enviar a Concentrador", CLS_ComprobanteInfo.eCFDDirection.Emitidas)
        Condicion = "(EnviadoConcentrador = 0 OR EnviadoConcentrador IS NULL) AND (IsCancelled = 0 OR IsCancelled IS NULL)"
        AddAction(AccionesRibbonPageGroup, "EnviarBarButtonItem", "Enviar", Sub()
                                                                                Invoices.SendToConcentrator(Selection)
                                                                                Consultar()
                                                                            End Sub)
    End Sub

End Class
