Imports System.Xml.Linq
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.BusinessLayer
Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.MINETRA.WinForms.Common

''' <summary>
''' The actions of the vouchers' screens on the vouchers checked in their grids (rows with num_doc
''' and BookId): preview, XML, mail, cancellation, resealing, copy of the pre-invoice, addenda, export;
''' and the issuing of the pre-invoices checked in theirs (rows with NUM_DOC and FolioSerie).
''' </summary>
Public Class CLS_Invoices

    Private ReadOnly m_Comprobantes As New CLS_ComprobanteBAL
    Private m_ErrorMessage As String = ""

    ''' <summary>
    ''' The errors of the last action, one a line ("" when it had none).
    ''' </summary>
    Public ReadOnly Property ErrorMessage As String
        Get
            Return m_ErrorMessage
        End Get
    End Property

#Region "Preview and XML"
    Public Sub PrintPreview(ByVal Selection As GridCheckMarksSelection)
        ForEachComprobante(Selection, Nothing, Sub(row, info) CLS_FacturaPreview.ShowPreviewSelector(info, 0))
    End Sub

    Public Sub PrintPreview(ByVal Row As DataRow)
        CLS_FacturaPreview.ShowPreviewSelector(CLS_Utils.Comprobante(Row), 0)
    End Sub

    ''' <summary>
    ''' The XML of the first checked voucher.
    ''' </summary>
    Public Sub ShowXML(ByVal Selection As GridCheckMarksSelection, ByVal Owner As Form)
        If Not HasSelection(Selection) Then Exit Sub
        Using viewer As New xFEC750010(CLS_Utils.Comprobante(Selection.GetSelectedRow(0)))
            viewer.ShowDialog(Owner)
        End Using
    End Sub
#End Region

#Region "Mail"
    ''' <summary>
    ''' Mails each checked voucher to the address of its row (Email).
    ''' </summary>
    Public Sub ReSendByEmail(ByVal Selection As GridCheckMarksSelection, ByVal Progress As XtraProgressControl)
        Dim sent As Integer = ForEachComprobante(Selection, Progress, Sub(row, info)
                                                                          info.Email = CType(row, DataRowView)("Email").ToString()
                                                                          If SendByMailSelector(info) <= 0 Then Throw New Exception(m_ErrorMessage)
                                                                      End Sub)
        If sent > 0 Then MessageBox.Show(String.Format("Se enviaron {0} factura(s).", sent), "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' Mails the voucher to its address (Email) with the format of its print rule and records it
    ''' as sent: 1 once sent; 0 when it failed (the reason in ErrorMessage).
    ''' </summary>
    Public Function SendByMailSelector(ByVal Info As CLS_ComprobanteInfo) As Integer
        Try
            m_Comprobantes.SendByMail(Info, m_Comprobantes.GetComprobantePrintRule(Info))
            m_ErrorMessage = ""
            Return 1
        Catch ex As Exception
            m_ErrorMessage = ex.Message
            Return 0
        End Try
    End Function
#End Region

#Region "Changes"
    ''' <summary>
    ''' Issues the checked pre-invoices (CLS_ComprobanteBAL.Emitir: sealed, stamped by the PAC and stored
    ''' as issued) and tells how many; each one refused stays pending and its reason is shown.
    ''' </summary>
    Public Sub Emitir(ByVal Selection As GridCheckMarksSelection, ByVal Progress As XtraProgressControl)
        If Not HasSelection(Selection) Then Exit Sub
        If MessageBox.Show(String.Format("¿Desea emitir la(s) [{0}] prefactura(s) seleccionada(s)?", Selection.SelectedCount), "Pregunta",
                           MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
        Dim series As New CLS_SerieBAL
        Dim issued As Integer = ForEachRow(Selection, Progress, Sub(row)
                                                                    Dim r As DataRowView = CType(row, DataRowView)
                                                                    m_Comprobantes.Emitir(series.GetSeriesBySerie(r("FolioSerie").ToString()), CInt(r("NUM_DOC")))
                                                                End Sub)
        MessageBox.Show(String.Format("Se emitieron {0} factura(s).", issued), "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' Seals and stamps again the checked vouchers (CLS_ComprobanteBAL.Resellar) and tells how many.
    ''' </summary>
    Public Sub Resellar(ByVal Selection As GridCheckMarksSelection, ByVal Progress As XtraProgressControl)
        If Not HasSelection(Selection) Then Exit Sub
        If MessageBox.Show(String.Format("¿Desea resellar la(s) [{0}] factura(s) seleccionada(s)?", Selection.SelectedCount), "Pregunta",
                           MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
        Dim resealed As Integer = ForEachComprobante(Selection, Progress, Sub(row, info) m_Comprobantes.Resellar(info))
        MessageBox.Show(String.Format("Se resellaron {0} factura(s).", resealed), "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' Cancels the checked vouchers not yet cancelled: the PAC cancels each stamped one first, then it
    ''' is recorded as cancelled now (what the SAT's monthly report reads). Asks first unless Silencioso.
    ''' </summary>
    Public Sub Cancel(ByVal Selection As GridCheckMarksSelection, ByVal Progress As XtraProgressControl, ByVal Silencioso As Boolean)
        If Not HasSelection(Selection) Then Exit Sub
        If Not Silencioso AndAlso MessageBox.Show(String.Format("¿Desea cancelar la(s) [{0}] factura(s) seleccionada(s)?", Selection.SelectedCount), "Pregunta",
                                                  MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
        Dim cancelled As Integer = ForEachComprobante(Selection, Progress, Sub(row, info) CancelComprobante(info))
        If Not Silencioso Then MessageBox.Show(String.Format("Se cancelaron {0} factura(s).", cancelled), "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Friend Sub CancelComprobante(ByVal Info As CLS_ComprobanteInfo)
        If Info.IsCancelled Then Throw New Exception(String.Format("La factura {0}{1} ya está cancelada.", Info.FolioSeries, Info.FolioNumber))
        ' "*" marks a payment not stamped.
        If Info.UUID <> "" AndAlso Info.UUID <> "*" Then Call New CLS_PacBAL().Cancelar(Info.UUID)
        Info.IsCancelled = True
        Info.CancelledOn = Now
        m_Comprobantes.Save(Info)
    End Sub

    ''' <summary>
    ''' Copies the pre-invoice of each checked voucher into a new pre-invoice of the same book (not
    ''' yet invoiced, dated today) and tells their numbers.
    ''' </summary>
    Public Sub CopyOperation(ByVal Selection As GridCheckMarksSelection, ByVal Progress As XtraProgressControl)
        Dim copies As New List(Of Integer)
        ForEachComprobante(Selection, Progress, Sub(row, info)
                                                    Dim op As CLS_OperacionInfo = New CLS_OperacionBAL().GetOperacionByComprobante(Nothing, info.OperationBookId, info.OperationId)
                                                    If op Is Nothing Then Throw New Exception(String.Format("La factura {0}{1} no tiene prefactura.", info.FolioSeries, info.FolioNumber))
                                                    copies.Add(CopyOperacion(op))
                                                End Sub)
        ShowCopies(copies)
    End Sub

    ''' <summary>
    ''' Repeats each checked fixed pre-invoice (rows with NUM_DOC and BookId of its operation book)
    ''' into a new pre-invoice and tells their numbers.
    ''' </summary>
    Public Sub CopyFixedOperations(ByVal Selection As GridCheckMarksSelection)
        If Not HasSelection(Selection) Then Exit Sub
        Dim operations As New CLS_OperacionBAL
        Dim copies As List(Of Integer) = (From row As DataRowView In CLS_Utils.SelectedRows(Selection)
                                          Select CopyOperacion(operations.GetOperacionByComprobante(Nothing, CInt(row("BookId")), CInt(row("NUM_DOC"))))).ToList()
        ShowCopies(copies)
    End Sub

    ''' <summary>
    ''' Copies the pre-invoice into a new one of its book, neither invoiced nor fixed, dated today;
    ''' returns its number.
    ''' </summary>
    Private Shared Function CopyOperacion(ByVal Operacion As CLS_OperacionInfo) As Integer
        Operacion.FolioNumber = 0
        Operacion.UUID = ""
        Operacion.IsGenerated = False
        Operacion.Fija = False
        Operacion.FechaFactura = Date.Today
        Operacion.InvoiceDate = Nothing
        Operacion.FechaTimbrado = Nothing
        Return New CLS_OperacionBAL().Save(Operacion)
    End Function

    Private Shared Sub ShowCopies(ByVal Copies As List(Of Integer))
        If Copies.Count > 0 Then MessageBox.Show(String.Format("Se crearon las prefacturas: {0}.", String.Join(", ", Copies)), "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' Captures, in the book editor, the notary public complement of the first checked voucher.
    ''' </summary>
    Public Sub CaptureNotaryComplement(ByVal Selection As GridCheckMarksSelection, ByVal Owner As Form)
        If Not HasSelection(Selection) Then Exit Sub
        Dim complements As New CLS_ComplementoNotarioBAL
        Using editor As New eBook.xEBC110014 With {.BookId = complements.BookId(), .OnlyOneDocument = True,
                                                   .DocumentNumber = complements.GetComplemento(CLS_Utils.Comprobante(Selection.GetSelectedRow(0)))}
            editor.ShowDialog(Owner)
        End Using
    End Sub

    ''' <summary>
    ''' Marks the checked vouchers paid (not the cancelled nor the paid ones) and tells how many.
    ''' </summary>
    Public Sub Pay(ByVal Selection As GridCheckMarksSelection)
        Dim paid As Integer = ForEachComprobante(Selection, Nothing, Sub(row, info)
                                                                         If info.IsCancelled Then Throw New Exception(String.Format("La factura {0}{1} está cancelada.", info.FolioSeries, info.FolioNumber))
                                                                         If info.IsPaid Then Throw New Exception(String.Format("La factura {0}{1} ya está pagada.", info.FolioSeries, info.FolioNumber))
                                                                         m_Comprobantes.PagaComprobante(info)
                                                                     End Sub)
        If paid > 0 Then MessageBox.Show(String.Format("Se pagaron {0} factura(s).", paid), "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' Checks the addenda of each checked voucher (CLS_Addenda.VerifyAddenda).
    ''' </summary>
    Public Sub AddAddenda(ByVal Selection As GridCheckMarksSelection)
        ForEachComprobante(Selection, Nothing, Sub(row, info) CLS_Addenda.VerifyAddenda(info))
    End Sub
#End Region

#Region "Export"
    ''' <summary>
    ''' Writes the XML of each checked voucher into the folder the user picks.
    ''' </summary>
    Public Sub ExportXML(ByVal Selection As GridCheckMarksSelection)
        ExportFiles(Selection, Sub(folder, info) CLS_Utils.WriteFiles(folder, info, True, False))
    End Sub

    ''' <summary>
    ''' Writes a PDF of each checked voucher into the folder the user picks: its printed
    ''' representation; for a received voucher, the PDF attached to it when there is one.
    ''' </summary>
    Public Sub ExportPDF(ByVal Selection As GridCheckMarksSelection, Optional ByVal Direction As CLS_ComprobanteInfo.eCFDDirection = CLS_ComprobanteInfo.eCFDDirection.Emitidas)
        ExportFiles(Selection, Sub(folder, info)
                                   If Direction = CLS_ComprobanteInfo.eCFDDirection.Recibidas AndAlso CLS_FacturaPreview.AttachedPdf(info, folder) <> "" Then Exit Sub
                                   CLS_Utils.WriteFiles(folder, info, False, True)
                               End Sub)
    End Sub

    ''' <summary>
    ''' Hands the XML of each checked voucher on to the concentrator and marks it sent there: to the
    ''' address of its settings (ConcentradorCfg: Url, a folder or an ftp/http/file address, signed in
    ''' with Usuario and Password) when they are active, else to the folder the user picks.
    ''' </summary>
    Public Sub SendToConcentrator(ByVal Selection As GridCheckMarksSelection)
        If Not HasSelection(Selection) Then Exit Sub
        Dim config As CLS_ConcentradorInfo = New CLS_ConcentradorBAL().LoadGeneralConfiguracion()
        Dim target As String = If(config IsNot Nothing AndAlso config.Activo AndAlso config.Url.Trim() <> "", config.Url.Trim(), CLS_Utils.AskForFolder())
        If target = "" Then Exit Sub
        Dim sent As Integer = ForEachComprobante(Selection, Nothing, Sub(row, info)
                                                                         If IO.Directory.Exists(target) Then
                                                                             CLS_Utils.WriteFiles(target, info, True, False)
                                                                         Else
                                                                             Upload(target, info, config)
                                                                         End If
                                                                         m_Comprobantes.SetEnviadoConcentrador(info)
                                                                     End Sub)
        If sent > 0 Then MessageBox.Show(String.Format("Se enviaron {0} factura(s) al concentrador {1}.", sent, target), "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' Uploads the voucher's XML under its file name to the address (ftp: stored, else put).
    ''' </summary>
    Private Shared Sub Upload(ByVal Address As String, ByVal Info As CLS_ComprobanteInfo, ByVal Config As CLS_ConcentradorInfo)
        Using client As New Net.WebClient
            If Config.Usuario <> "" Then client.Credentials = New Net.NetworkCredential(Config.Usuario, Config.Password)
            Dim file As New Uri(New Uri(Address.TrimEnd("/"c) & "/"), IO.Path.GetFileName(CLS_Utils.FileName("", Info, ".xml")))
            client.UploadData(file, If(file.Scheme = Uri.UriSchemeFtp, Net.WebRequestMethods.Ftp.UploadFile, "PUT"), Text.Encoding.UTF8.GetBytes(Info.CFDXML))
        End Using
    End Sub

    Private Sub ExportFiles(ByVal Selection As GridCheckMarksSelection, ByVal Write As Action(Of String, CLS_ComprobanteInfo))
        If Not HasSelection(Selection) Then Exit Sub
        Dim folder As String = CLS_Utils.AskForFolder()
        If folder = "" Then Exit Sub
        Dim written As Integer = ForEachComprobante(Selection, Nothing, Sub(row, info) Write(folder, info))
        MessageBox.Show(String.Format("Se exportaron {0} archivo(s) a {1}.", written, folder), "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub
#End Region

#Region "SAT"
    ''' <summary>
    ''' Checks the CFD file Archivo against the SAT's list of certificates (loaded by the download of
    ''' the certificates): its issuer's certificate must be in force on the voucher's date. Shows
    ''' the answer.
    ''' </summary>
    Public Sub ValidarContraElSAT(ByVal Archivo As String)
        Try
            Dim root As XElement = XDocument.Load(Archivo).Root
            Dim emisor As XElement = root.Elements().FirstOrDefault(Function(x) x.Name.LocalName = "Emisor")
            Dim rfc As String = Attribute(emisor, "Rfc")
            Dim serial As String = Attribute(root, "NoCertificado")
            Dim fecha As Date = Date.Parse(Attribute(root, "Fecha"), Globalization.CultureInfo.InvariantCulture)
            If New CLS_CertificadoBAL().CertificateIsValidForSAT(rfc, serial, fecha) Then
                MessageBox.Show(String.Format("El certificado {0} de {1} está vigente ante el SAT el {2:d}.", serial, rfc, fecha), "Validación SAT", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                MessageBox.Show(String.Format("El certificado {0} de {1} no está vigente ante el SAT el {2:d}.", serial, rfc, fecha), "Validación SAT", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("CLS_Invoices.ValidarContraElSAT: {0}", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' An attribute's value whatever its case (CFD 2 writes rfc, CFDI 3.3 Rfc); "" when missing.
    ''' </summary>
    Private Shared Function Attribute(ByVal Element As XElement, ByVal Name As String) As String
        If Element Is Nothing Then Return ""
        Dim a As XAttribute = Element.Attributes().FirstOrDefault(Function(x) String.Equals(x.Name.LocalName, Name, StringComparison.OrdinalIgnoreCase))
        Return If(a Is Nothing, "", a.Value)
    End Function
#End Region

    ''' <summary>
    ''' False, after telling the user, when no voucher is checked.
    ''' </summary>
    Private Shared Function HasSelection(ByVal Selection As GridCheckMarksSelection) As Boolean
        If Selection IsNot Nothing AndAlso Selection.SelectedCount > 0 Then Return True
        MessageBox.Show("Debe seleccionar al menos una factura.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Return False
    End Function

    ''' <summary>
    ''' Runs Work on each checked row and its voucher (ForEachRow).
    ''' </summary>
    Private Function ForEachComprobante(ByVal Selection As GridCheckMarksSelection, ByVal Progress As XtraProgressControl, ByVal Work As Action(Of Object, CLS_ComprobanteInfo)) As Integer
        Return ForEachRow(Selection, Progress, Sub(row) Work(row, CLS_Utils.Comprobante(row)))
    End Function

    ''' <summary>
    ''' Runs Work on each checked row, a step of Progress each; the errors go to ErrorMessage and are
    ''' shown at the end. Returns on how many it succeeded.
    ''' </summary>
    Private Function ForEachRow(ByVal Selection As GridCheckMarksSelection, ByVal Progress As XtraProgressControl, ByVal Work As Action(Of Object)) As Integer
        If Not HasSelection(Selection) Then Return 0
        Dim rows As List(Of Object) = CLS_Utils.SelectedRows(Selection)
        Dim errors As New List(Of String)
        Dim done As Integer = 0
        If Progress IsNot Nothing Then
            Progress.Visible = True
            Progress.BringToFront()
            Progress.Reset()
            Progress.MaxValue = rows.Count
        End If
        Try
            For Each row As Object In rows
                Try
                    Work(row)
                    done += 1
                Catch ex As Exception
                    errors.Add(ex.Message)
                End Try
                If Progress IsNot Nothing Then Progress.PerformStep()
                Application.DoEvents()
            Next
        Finally
            If Progress IsNot Nothing Then Progress.Visible = False
        End Try
        m_ErrorMessage = String.Join(Environment.NewLine, errors)
        If errors.Count > 0 Then MessageBox.Show(m_ErrorMessage, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Return done
    End Function

End Class
