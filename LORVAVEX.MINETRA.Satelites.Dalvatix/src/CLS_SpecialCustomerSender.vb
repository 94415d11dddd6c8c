''' <summary>
''' Delivery of an invoice to a customer whose addenda type (CLS_AddendaTypeBAL.GetAddendaTypeCode)
''' asks for a special sending: the invoice, its addenda in its XML, goes by mail with the format of
''' its print rule.
''' </summary>
Public Class CLS_SpecialCustomerSender

    ''' <summary>
    ''' Sends the invoice; True when it went, False (after a message) when it failed.
    ''' </summary>
    Public Shared Function PerformSpecialCustomerAddendaSenderForm(ByVal AddendaTypeCode As String, ByVal Info As CLS_ComprobanteInfo) As Boolean
        Try
            Dim ComprobanteBAL As New BusinessLayer.CLS_ComprobanteBAL
            ComprobanteBAL.SendByMail(Info, ComprobanteBAL.GetComprobantePrintRule(Info))
            Return True
        Catch ex As Exception
            MessageBox.Show(String.Format("CLS_SpecialCustomerSender.PerformSpecialCustomerAddendaSenderForm ({0}): {1}", AddendaTypeCode, ex.Message))
            Return False
        End Try
    End Function

End Class
