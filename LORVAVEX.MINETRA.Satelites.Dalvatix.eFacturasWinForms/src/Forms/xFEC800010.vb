''' <summary>
''' "Administrador de Facturas" (menu D. Administrador de Facturas [CCAB]): the invoicing processes in
''' one window on the issued vouchers of the period: mail them to the address of their row, cancel
''' them, copy their pre-invoice and check their addenda.
''' </summary>
Public Class xFEC800010
    Inherits xFrmComprobantes

    Public Sub New()
        MyBase.New("Administrador de Facturas", CLS_ComprobanteInfo.eCFDDirection.Emitidas, "Email:Correo", "IsSent:Enviada", "IsCancelled:Cancelada", "IsPaid:Pagada")
        AddAction(AccionesRibbonPageGroup, "EnviarBarButtonItem", "Enviar por Correo", Sub()
                                                                                           Invoices.ReSendByEmail(Selection, Nothing)
                                                                                           Consultar()
                                                                                       End Sub)
        AddAction(AccionesRibbonPageGroup, "CancelarBarButtonItem", "Cancelar Factura", Sub()
                                                                                            Invoices.Cancel(Selection, Nothing, False)
                                                                                            Consultar()
                                                                                        End Sub)
        AddAction(AccionesRibbonPageGroup, "CopiarPrefacturaBarButtonItem", "Copiar Prefactura", Sub() Invoices.CopyOperation(Selection, Nothing))
        AddAction(AccionesRibbonPageGroup, "AddendaBarButtonItem", "Addenda", Sub() Invoices.AddAddenda(Selection))
    End Sub

End Class
