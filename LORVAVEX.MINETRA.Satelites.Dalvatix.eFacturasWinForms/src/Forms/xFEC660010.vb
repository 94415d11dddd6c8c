Imports DevExpress.XtraBars
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.BusinessLayer

''' <summary>
''' "Resellado" (menu B. Resellado [66]): the issued vouchers not cancelled; "Resellar" seals and stamps
''' again the ticked ones (CLS_Invoices.Resellar), "Consultar" lists them again.
''' </summary>
Public Class xFEC660010
    Inherits xFrmListado

    Public ReadOnly bbtnResellar As BarButtonItem

    Public Sub New()
        MyBase.New("Resellado", {"FolioSeries:Serie", "FolioNumber:Folio", "InvoiceDate:Fecha", "UUID:UUID", "ReceptorRFC:RFC", "ReceptorName:Cliente", "Total:Total"})
        bbtnResellar = AddAction(AccionesRibbonPageGroup, "bbtnResellar", "Resellar", Sub()
                                                                                        Invoices.Resellar(Selection, Nothing)
                                                                                        Consultar()
                                                                                    End Sub)
    End Sub

    Protected Overrides Function Datos() As Object
        Return New CLS_ComprobanteBAL().GetComprobantesVigentesTable()
    End Function

End Class
