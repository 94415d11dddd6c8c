Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.BusinessLayer

''' <summary>
''' The payment vouchers (complementos de pago): issued vouchers of the default issued book, named
''' by their numbers (num_doc; several separated by commas).
''' </summary>
Public Class CLS_InvoicesPagos

    Private ReadOnly m_Comprobantes As New CLS_ComprobanteBAL

    ''' <summary>
    ''' The payment vouchers of the list of numbers.
    ''' </summary>
    Private Function Pagos(ByVal IdPag As String) As List(Of CLS_ComprobanteInfo)
        Dim result As New List(Of CLS_ComprobanteInfo)
        For Each id As String In IdPag.Split(","c).Where(Function(s) s.Trim() <> "")
            Dim info As CLS_ComprobanteInfo = m_Comprobantes.GetComprobante(New CLS_ComprobanteInfo With {.Id = CInt(id)})
            If info Is Nothing Then Throw New Exception(String.Format("No existe el pago {0}.", id.Trim()))
            result.Add(info)
        Next
        Return result
    End Function

    Public Sub ViewXML(ByVal IdPag As String)
        Using viewer As New xFEC750010(Pagos(IdPag).First())
            viewer.ShowDialog()
        End Using
    End Sub

    Public Sub ViewReport(ByVal Id As Integer)
        CLS_FacturaPreview.ShowPreviewSelector(Pagos(Id.ToString()).First(), 0)
    End Sub

    Public Sub Export2XML(ByVal IdPag As String)
        Export(Pagos(IdPag), True, False)
    End Sub

    Public Sub Export2PDF(ByVal IdPag As String)
        Export(Pagos(IdPag), False, True)
    End Sub

    ''' <summary>
    ''' Mails each payment to its address with the format of its print rule.
    ''' </summary>
    Public Sub EvioPagoF(ByVal IdPag As String)
        For Each info As CLS_ComprobanteInfo In Pagos(IdPag)
            m_Comprobantes.SendByMail(info, m_Comprobantes.GetComprobantePrintRule(info))
        Next
        MessageBox.Show("Pago enviado correctamente.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' Deletes the payments (only those not stamped); asks first when Preguntar.
    ''' </summary>
    Public Sub SuprimirPago(ByVal IdPag As String, ByVal Preguntar As Boolean)
        Dim list As List(Of CLS_ComprobanteInfo) = Pagos(IdPag)
        If list.Any(Function(p) p.UUID <> "" AndAlso p.UUID <> "*") Then Throw New Exception("Solo se pueden suprimir los pagos que no estan timbrados.")
        If Preguntar AndAlso MessageBox.Show(String.Format("¿Desea suprimir {0} pago(s)?", list.Count), "Pregunta", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
        For Each info As CLS_ComprobanteInfo In list
            Dim document As New CLS_Book_Document(New CLS_Book().GetBook(info.ComprobanteBookId))
            document.SetNumDocto(info.Id)
            document.Delete()
        Next
    End Sub

    ''' <summary>
    ''' Cancels the payments as CLS_Invoices cancels vouchers; asks first when Preguntar. A payment
    ''' refused (by the PAC, or already cancelled) stays as it is, and the user is told why.
    ''' </summary>
    Public Sub CancelarPago(ByVal NumDoc As String, ByVal Preguntar As Boolean)
        Dim list As List(Of CLS_ComprobanteInfo) = Pagos(NumDoc)
        If Preguntar AndAlso MessageBox.Show(String.Format("¿Desea cancelar {0} pago(s)?", list.Count), "Pregunta", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
        Dim invoices As New CLS_Invoices
        Dim errors As New List(Of String)
        For Each info As CLS_ComprobanteInfo In list
            Try
                invoices.CancelComprobante(info)
            Catch ex As Exception
                errors.Add(String.Format("No se pudo cancelar el pago {0}{1}: {2}", info.FolioSeries, info.FolioNumber, ex.Message))
            End Try
        Next
        If errors.Count > 0 Then MessageBox.Show(String.Join(Environment.NewLine, errors), "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
    End Sub

    ''' <summary>
    ''' Keeps the payment (by number, else by UUID) in the folder the user picks: its XML and PDF.
    ''' RFC is not used.
    ''' </summary>
    Public Sub Export2Guardata(ByVal NumDoc As String, ByVal UUID As String, ByVal RFC As String)
        Dim list As List(Of CLS_ComprobanteInfo) = If(String.IsNullOrEmpty(NumDoc), New List(Of CLS_ComprobanteInfo) From {m_Comprobantes.GetComprobante(UUID)}, Pagos(NumDoc))
        If list(0) Is Nothing Then Throw New Exception(String.Format("No existe el pago {0}.", UUID))
        Export(list, True, True)
    End Sub

    Private Shared Sub Export(ByVal List As List(Of CLS_ComprobanteInfo), ByVal Xml As Boolean, ByVal Pdf As Boolean)
        Dim folder As String = CLS_Utils.AskForFolder()
        If folder = "" Then Exit Sub
        List.ForEach(Sub(info) CLS_Utils.WriteFiles(folder, info, Xml, Pdf))
        MessageBox.Show(String.Format("Se exportaron {0} pago(s) a {1}.", List.Count, folder), "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

End Class
