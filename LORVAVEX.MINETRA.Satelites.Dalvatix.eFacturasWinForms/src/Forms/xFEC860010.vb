''' <summary>
''' "Captura Complemento Notario" (menu C. Captura Complemento Notario): the issued vouchers of the
''' period; "Complemento Notario" opens, in the book editor, the notary public complement
''' (CLS_ComplementoNotarioBAL) joined to the first checked voucher.
''' </summary>
Public Class xFEC860010
    Inherits xFrmComprobantes

    Public Sub New()
        MyBase.New("Captura Complemento Notario", CLS_ComprobanteInfo.eCFDDirection.Emitidas)
        AddAction(AccionesRibbonPageGroup, "ComplementoBarButtonItem", "Complemento Notario", Sub() Invoices.CaptureNotaryComplement(Selection, Me))
    End Sub

End Class
