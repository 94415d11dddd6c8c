Imports DevExpress.XtraBars
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.BusinessLayer

''' <summary>
''' "Pendientes Emitir" (menu B. Pendientes Emitir [CB, 50]): the pre-invoices not yet issued of the
''' series (only series ViewSeries, and of voucher type ViewOperation, when the caller names them);
''' "Emitir" issues the ticked ones (CLS_Invoices.Emitir), "Consultar" lists them again.
''' </summary>
Public Class xFEC500110
    Inherits xFrmListado

    Public ReadOnly bbtnEmitir As BarButtonItem

    Public Property ViewOperation As String = ""
    Public Property ViewSeries As String = ""

    Public Sub New()
        MyBase.New("Pendientes Emitir", {"FolioSerie:Serie", "NUM_DOC:Prefactura", "FechaFactura:Fecha", "Rfc:RFC", "RazonSocial:Cliente", "TotalImporte:Total"})
        bbtnEmitir = AddAction(AccionesRibbonPageGroup, "bbtnEmitir", "Emitir", Sub()
                                                                                  Invoices.Emitir(Selection, Nothing)
                                                                                  Consultar()
                                                                              End Sub)
    End Sub

    Protected Overrides Function Datos() As Object
        Return New CLS_OperacionBAL().GetOperacionesPendientes(New CLS_SerieBAL().GetSeries().Where(
            Function(s) (ViewSeries = "" OrElse s.Serie = ViewSeries) AndAlso (ViewOperation = "" OrElse s.OperationType = Val(ViewOperation))))
    End Function

End Class
