Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.Tipos
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.BusinessLayer

''' <summary>
''' "Recepción de Pagos": the payment of invoices (MOD_General.PerformPagarFactura).
''' </summary>
Public Class FC210030
    Inherits DevExpress.XtraEditors.XtraForm

    Public Sub New()
        Text = "Recepción de Pagos"
    End Sub

    ''' <summary>
    ''' Starts the payment of the pre-invoices Operaciones as a new pre-invoice of the first series
    ''' whose voucher type is a payment: the receptor of the first one, a line per paid pre-invoice
    ''' (its series, folio and total; Identificacion the UUID of its invoice) and their sum as total.
    ''' Pago is the new pre-invoice; True once it is saved.
    ''' </summary>
    Public Function GenerarPago(ByVal Operaciones As List(Of CLS_OperacionInfo), ByRef Pago As CLS_OperacionInfo) As Boolean
        Try
            If Operaciones Is Nothing OrElse Operaciones.Count = 0 Then Throw New Exception("No hay facturas que pagar.")
            Dim tipos As New CLS_TipoComprobanteBAL
            Dim serie As CLS_SerieInfo = New CLS_SerieBAL().GetSeries().FirstOrDefault(Function(s)
                                                                                          Dim tipo As CLS_TipoComprobanteInfo = tipos.GetTipoComprobante(s.OperationType)
                                                                                          Return tipo IsNot Nothing AndAlso tipo.TipoOperacion = TipoOperacion.Pagos
                                                                                      End Function)
            If serie Is Nothing Then Throw New Exception("No existe una serie de pagos.")
            Pago = New CLS_OperacionInfo With {.FechaFactura = Date.Today, .Receptor = Operaciones(0).Receptor}
            For Each op As CLS_OperacionInfo In Operaciones
                Pago.Detalle.Add(New CLS_OperacionDetalleInfo With {.Cantidad = 1, .ValorUnitario = op.TotalImporte, .Importe = op.TotalImporte, .Identificacion = op.UUID,
                                                                  .Descripcion = String.Format("Pago de la factura {0}{1}", op.FolioSerie, op.FolioNumber)})
                Pago.TotalImporte += op.TotalImporte
            Next
            Pago.Subtotal = Pago.TotalImporte
            Call New CLS_OperacionBAL().Save(serie, Pago)
            Return True
        Catch ex As Exception
            Throw New Exception("FC210030.GenerarPago: " & ex.Message)
        End Try
    End Function

End Class
