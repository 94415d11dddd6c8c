Imports System.Xml
Imports System.Xml.Schema
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.Estuder.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Estuder.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.EntityObjects

Namespace BusinessLayer

    ''' <summary>
    ''' The vouchers: the issued ones (books whose key starts with eFact_Cfds; eFact_Cfds is created
    ''' here, with the registry's table name dbENC&lt;id&gt;) and the received ones (eFact_ReceivedCFD).
    ''' A voucher is document Id of book ComprobanteBookId. The tables returned carry the book's
    ''' columns and BookId (the voucher's book).
    ''' </summary>
    Public Class CLS_ComprobanteBAL

        Friend Const IssuedKey As String = "eFact_Cfds"
        Friend Const ReceivedKey As String = "eFact_ReceivedCFD"
        Private Shared ReadOnly Fields As String() = {"NoControl", "EmisorRFC", "EmisorName", "ReceptorRFC", "ReceptorName", "SubTotal:NUMERO", "Descuento:NUMERO",
            "TasaIVA:NUMERO", "IVA:NUMERO", "Total:NUMERO", "Moneda", "FolioSeries", "FolioNumber:NUMERO", "FolioApprovalNumber:NUMERO", "Version",
            "InvoiceDate:FECHA", "Email", "IsSent:LOGICO", "IsCancelled:LOGICO", "CancelledOn:FECHA", "IsPaid:LOGICO", "OperationType:NUMERO",
            "OperationId:NUMERO", "OperationBookId:NUMERO", "SerieId:NUMERO", "UUID", "FechaTimbrado:FECHA", "CertificateSerialNumber",
            "DigitalSeal:MEMO", "OriginalString:MEMO", "CFDXML:MEMO",
            "IdSucursal:NUMERO", "EnviadoConcentrador:LOGICO"}

        Private ReadOnly m_Issued As New CLS_DalvatixBook(IssuedKey, "Comprobantes emitidos", Fields)
        Private ReadOnly m_Received As New CLS_DalvatixBook(ReceivedKey, "Comprobantes recibidos", Fields)

        Public Property ConnectionString As String
            Get
                Return m_Issued.ConnectionString
            End Get
            Set(ByVal value As String)
                m_Issued.ConnectionString = value
                m_Received.ConnectionString = value
            End Set
        End Property

#Region "Books"
        ''' <summary>
        ''' Creates the issued and received books when missing, else adds the fields they lack.
        ''' </summary>
        Public Sub VerifyComprobanteBook()
            m_Issued.Verify()
            m_Received.Verify()
        End Sub

        ''' <summary>
        ''' The declarations of the issued and received vouchers' books.
        ''' </summary>
        Friend Function GetBookStructures(ByVal AssemblyName As String) As List(Of CLS_BookStructure)
            Return New List(Of CLS_BookStructure) From {m_Issued.GetBookStructure(AssemblyName), m_Received.GetBookStructure(AssemblyName)}
        End Function

        ''' <summary>
        ''' The active books of issued vouchers (key eFact_Cfds…), the default one created if missing.
        ''' </summary>
        Friend Shared Function IssuedBooks(ByVal ConnectionString As String) As List(Of CLS_BookInfo)
            Call New CLS_DalvatixBook(IssuedKey, "Comprobantes emitidos", Fields) With {.ConnectionString = ConnectionString}.Book()
            Dim books As New CLS_Book With {.ConnectionString = CLS_Sql.Connection(ConnectionString)}
            Return (From r As DataRow In CLS_Sql.Table(ConnectionString, "SELECT cve_bloq FROM dbconf_bloq WHERE estatus = 'A' AND des_bloq LIKE @key ORDER BY cve_bloq", "@key", IssuedKey & "%").Rows
                    Select books.GetBook(CInt(r("cve_bloq")))).Where(Function(b) b IsNot Nothing).ToList()
        End Function

        ''' <summary>
        ''' The issued vouchers that meet the condition, from every issued book, with BookId.
        ''' </summary>
        Private Function Issued(ByVal Condition As String, ByVal ParamArray Args() As Object) As DataTable
            Return CLS_DalvatixBook.BooksRows(ConnectionString, IssuedBooks(ConnectionString), Condition, Args)
        End Function

        ''' <summary>
        ''' The book of the voucher: book Info.ComprobanteBookId, the default issued book when 0.
        ''' </summary>
        Private Function VoucherBook(ByVal Info As CLS_ComprobanteInfo) As CLS_BookInfo
            Return If(Info.ComprobanteBookId > 0, m_Issued.BookBal().GetBook(Info.ComprobanteBookId), m_Issued.Book())
        End Function

        Private Shared Function ToInfo(ByVal Row As DataRow) As CLS_ComprobanteInfo
            Dim info As CLS_ComprobanteInfo = CLS_DalvatixBook.ToEntity(Of CLS_ComprobanteInfo)(Row)
            info.ComprobanteBookId = CInt(Row("CVE_BLOQ"))
            Return info
        End Function

        Private Shared Function First(ByVal Data As DataTable) As CLS_ComprobanteInfo
            If Data Is Nothing OrElse Data.Rows.Count = 0 Then Return Nothing
            Return ToInfo(Data.Rows(0))
        End Function
#End Region

#Region "Lookups"
        ''' <summary>
        ''' The voucher Info.Id of book Info.ComprobanteBookId (the default issued book when 0);
        ''' Nothing when there is none.
        ''' </summary>
        Public Function GetComprobante(ByVal Info As CLS_ComprobanteInfo) As CLS_ComprobanteInfo
            Dim book As CLS_BookInfo = VoucherBook(Info)
            If book Is Nothing Then Return Nothing
            Return First(CLS_Sql.Table(ConnectionString, String.Format("SELECT * FROM [{0}] WHERE NUM_DOC = @Id", book.HeaderTableName), "@Id", Info.Id))
        End Function

        ''' <summary>
        ''' The voucher with this fiscal folio (UUID), issued or received; Nothing when there is none.
        ''' </summary>
        Public Function GetComprobante(ByVal UUID As String) As CLS_ComprobanteInfo
            Return If(First(Issued("UUID = @UUID", "@UUID", UUID)), First(m_Received.Rows("UUID = @UUID", "@UUID", UUID)))
        End Function

        ''' <summary>
        ''' The received voucher with this folio number; Nothing when there is none.
        ''' </summary>
        Public Function GetComprobanteRecibido(ByVal Folio As String) As CLS_ComprobanteInfo
            Return First(m_Received.Rows("FolioNumber = @Folio", "@Folio", Val(Folio)))
        End Function

        ''' <summary>
        ''' The issued voucher of this series and folio; Nothing when there is none.
        ''' </summary>
        Public Function GetComprobanteBySerieFolio(ByVal Serie As String, ByVal Folio As Object) As CLS_ComprobanteInfo
            Return First(Issued("FolioSeries = @Serie AND FolioNumber = @Folio", "@Serie", If(Serie, ""), "@Folio", Val(Folio)))
        End Function

        ''' <summary>
        ''' The issued voucher of this series and folio dated on that day; Nothing when there is none.
        ''' </summary>
        Public Function GetComprobanteBySerieFolioFecha(ByVal Serie As String, ByVal Folio As Object, ByVal Fecha As Date) As CLS_ComprobanteInfo
            Return First(Issued("FolioSeries = @Serie AND FolioNumber = @Folio AND InvoiceDate >= @From AND InvoiceDate < @To", "@Serie", If(Serie, ""),
                                "@Folio", Val(Folio), "@From", Fecha.Date, "@To", Fecha.Date.AddDays(1)))
        End Function

        Public Function GetComprobantesEmitidos_ByFolioNumber(ByVal Folio As Integer) As DataTable
            Return Issued("FolioNumber = @Folio", "@Folio", Folio)
        End Function

        ''' <summary>
        ''' The issued vouchers not cancelled and not yet sent.
        ''' </summary>
        Public Function GetComprobantesPendientesEnvioTable() As DataTable
            Return Issued("(IsSent = 0 OR IsSent IS NULL) AND (IsCancelled = 0 OR IsCancelled IS NULL)")
        End Function

        ''' <summary>
        ''' The vouchers issued in that month (cancelled ones included).
        ''' </summary>
        Public Function GetComprobantesEmitidosTable(ByVal Year As Integer, ByVal Month As Integer) As DataTable
            Dim from As New Date(Year, Month, 1)
            Return Issued("InvoiceDate >= @From AND InvoiceDate < @To", "@From", from, "@To", from.AddMonths(1))
        End Function

        ''' <summary>
        ''' The issued vouchers not cancelled.
        ''' </summary>
        Public Function GetComprobantesVigentesTable() As DataTable
            Return Issued("IsCancelled = 0 OR IsCancelled IS NULL")
        End Function

        ''' <summary>
        ''' The vouchers of that direction dated from Desde to Hasta (whole days) that meet the
        ''' condition (SQL on their fields, parameters as pairs), with BookId.
        ''' </summary>
        Public Function GetComprobantesTable(ByVal Direction As CLS_ComprobanteInfo.eCFDDirection, ByVal Desde As Date, ByVal Hasta As Date, ByVal Condition As String, ByVal ParamArray Args() As Object) As DataTable
            Dim books As IEnumerable(Of CLS_BookInfo) = If(Direction = CLS_ComprobanteInfo.eCFDDirection.Recibidas, {m_Received.Book()}, IssuedBooks(ConnectionString))
            Dim period As String = "InvoiceDate >= @Desde AND InvoiceDate < @Hasta" & If(String.IsNullOrEmpty(Condition), "", " AND (" & Condition & ")")
            Return CLS_DalvatixBook.BooksRows(ConnectionString, books, period, New Object() {"@Desde", Desde.Date, "@Hasta", Hasta.Date.AddDays(1)}.Concat(Args).ToArray())
        End Function

        Public Function GetComprobantesCanceladosTable() As DataTable
            Return Issued("IsCancelled = 1")
        End Function

        ''' <summary>
        ''' The lines of the SAT's monthly report: the vouchers issued in the month, as issued (IsCancelled
        ''' False: state 1), then those cancelled in it (CancelledOn; IsCancelled True: state 0). A voucher
        ''' issued and cancelled in the month is listed both ways.
        ''' </summary>
        Public Function GetComprobantesToReportTable(ByVal Year As Integer, ByVal Month As Integer) As DataTable
            Dim from As New Date(Year, Month, 1)
            Dim report As DataTable = GetComprobantesEmitidosTable(Year, Month)
            For Each r As DataRow In report.Rows
                r("IsCancelled") = False
            Next
            report.Merge(Issued("IsCancelled = 1 AND CancelledOn >= @From AND CancelledOn < @To", "@From", from, "@To", from.AddMonths(1)), False, MissingSchemaAction.Add)
            Return report
        End Function

        Public Function GetComprobantesEmitidosByFecha(ByVal Fecha As Date) As DataTable
            Return Issued("InvoiceDate >= @From AND InvoiceDate < @To", "@From", Fecha.Date, "@To", Fecha.Date.AddDays(1))
        End Function

        ''' <summary>
        ''' The vouchers of the month that came from a pre-invoice (OperationId set), with their XML.
        ''' </summary>
        Public Function GetComprobantesEmitidosRecPreFac(ByVal Year As Integer, ByVal Month As Integer) As DataTable
            Dim from As New Date(Year, Month, 1)
            Return Issued("InvoiceDate >= @From AND InvoiceDate < @To AND OperationId > 0", "@From", from, "@To", from.AddMonths(1))
        End Function

        ''' <summary>
        ''' The pre-invoices (default operation book) under the caller's condition, as sales notes:
        ''' num_doc, FECHAVENTA, RFC, RAZONSOCIAL, SUBTOTAL, DESCUENTO, TOTAL.
        ''' </summary>
        Public Function GetNotaVenta(ByVal Filter As String) As DataTable
            Dim book As CLS_BookInfo = New CLS_OperacionBAL With {.ConnectionString = ConnectionString}.DefaultBook()
            Dim sql As String = String.Format("SELECT NUM_DOC AS num_doc, FechaFactura AS FECHAVENTA, Rfc AS RFC, RazonSocial AS RAZONSOCIAL, Subtotal AS SUBTOTAL, DescuentoImporte AS DESCUENTO, TotalImporte AS TOTAL FROM [{0}] WHERE NUM_DOC > 0", book.HeaderTableName)
            If Not String.IsNullOrWhiteSpace(Filter) Then sql &= " AND (" & Filter & ")"
            Return CLS_Sql.Table(ConnectionString, sql)
        End Function

        ''' <summary>
        ''' Data of a voucher's report: table "CFD" (the voucher) and "Book_Header" (its pre-invoice in the
        ''' series' operation book); with an empty voucher, the tables' columns alone.
        ''' </summary>
        Public Function GetReportDataSource(ByVal Info As CLS_ComprobanteInfo, ByVal Serie As CLS_SerieInfo) As DataSet
            Dim data As New DataSet
            Dim book As CLS_BookInfo = VoucherBook(Info)
            Dim cfd As DataTable = CLS_Sql.Table(ConnectionString, String.Format("SELECT * FROM [{0}] WHERE NUM_DOC = @Id", book.HeaderTableName), "@Id", Info.Id)
            cfd.TableName = "CFD"
            data.Tables.Add(cfd)
            Dim operations As CLS_BookInfo = If(Serie IsNot Nothing AndAlso Serie.BookId > 0, m_Issued.BookBal().GetBook(Serie.BookId), Nothing)
            If operations IsNot Nothing Then
                Dim header As DataTable = CLS_Sql.Table(ConnectionString, String.Format("SELECT * FROM [{0}] WHERE NUM_DOC = @Id", operations.HeaderTableName), "@Id", Info.OperationId)
                header.TableName = "Book_Header"
                data.Tables.Add(header)
            End If
            Return data
        End Function
#End Region

#Region "Changes"
        ''' <summary>
        ''' Stores the issued voucher (new when Id is 0 or less); returns its number.
        ''' </summary>
        Public Function Save(ByVal Info As CLS_ComprobanteInfo) As Integer
            Try
                Dim book As CLS_DalvatixBook = m_Issued
                If Info.Id > 0 AndAlso Info.ComprobanteBookId > 0 Then
                    Dim target As CLS_BookInfo = m_Issued.BookBal().GetBook(Info.ComprobanteBookId)
                    If target IsNot Nothing AndAlso target.Name = ReceivedKey Then book = m_Received
                End If
                Info.Id = book.Save(book.Values(Info), Info.Id)
                Info.ComprobanteBookId = book.Book().Id
                Return Info.Id
            Catch ex As Exception
                Throw New Exception("CLS_ComprobanteBAL.Save: " & ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' Records whether the voucher was sent and to which address; returns the rows changed.
        ''' </summary>
        Public Function SetStatusEnvio(ByVal Info As CLS_ComprobanteInfo) As Integer
            Return UpdateFields(Info, New CLS_FieldValues("IsSent", Info.IsSent), New CLS_FieldValues("Email", Info.Email))
        End Function

        ''' <summary>
        ''' Marks the voucher paid; returns the rows changed.
        ''' </summary>
        Public Function PagaComprobante(ByVal Info As CLS_ComprobanteInfo) As Integer
            Info.IsPaid = True
            Return UpdateFields(Info, New CLS_FieldValues("IsPaid", True))
        End Function

        ''' <summary>
        ''' Marks the voucher sent to the concentrator; returns the rows changed.
        ''' </summary>
        Public Function SetEnviadoConcentrador(ByVal Info As CLS_ComprobanteInfo) As Integer
            Info.EnviadoConcentrador = True
            Return UpdateFields(Info, New CLS_FieldValues("EnviadoConcentrador", True))
        End Function

        Private Function UpdateFields(ByVal Info As CLS_ComprobanteInfo, ByVal ParamArray Values() As CLS_FieldValues) As Integer
            Dim book As CLS_BookInfo = VoucherBook(Info)
            If book Is Nothing Then Return 0
            Return CoreFoundation.eBOOK.DataLayer.Functions.UpdateinBook(book.Name, Values.ToList(), Nothing, Info.Id, CLS_Sql.Connection(ConnectionString))
        End Function

        ''' <summary>
        ''' Rebuilds a pre-invoice from its voucher: the lines of pre-invoice OperationId whose code
        ''' (Identificacion or Codigo) is Codigo take Costo as unit value (Importe = Cantidad × Costo).
        ''' Returns 1 when a line changed, else 0.
        ''' </summary>
        Public Function ReconstruirPrefactura(ByVal OperationBookId As Integer, ByVal Costo As Decimal, ByVal Codigo As String, ByVal OperationId As Integer) As Integer
            Dim book As CLS_BookInfo = m_Issued.BookBal().GetBook(OperationBookId)
            If book Is Nothing OrElse book.DetailTableName = "" Then Return 0
            Dim changed As Integer = CLS_Sql.Execute(ConnectionString, String.Format("UPDATE [{0}] SET ValorUnitario = @Costo, Importe = Cantidad * @Costo WHERE num_doc = @Id AND (Identificacion = @Codigo OR Codigo = @Codigo)", book.DetailTableName),
                                                     "@Costo", Costo, "@Id", OperationId, "@Codigo", Codigo)
            Return If(changed > 0, 1, 0)
        End Function
#End Region

#Region "Mail and print"
        ''' <summary>
        ''' The print format of the first print rule whose conditions the voucher meets (a rule
        ''' without conditions meets all); Nothing when none.
        ''' </summary>
        Public Function GetComprobantePrintRule(ByVal Info As CLS_ComprobanteInfo) As CLS_PrintTemplateInfo
            For Each rule As CLS_RuleInfo In New CLS_PrintRuleBAL().GetPrintRules()
                If rule.Rules.All(Function(c) Matches(Info, c)) Then
                    Return New CLS_PrintTemplateBAL().FindBy(New CLS_PrintTemplateInfo With {.Id = rule.TemplateId}).FirstOrDefault()
                End If
            Next
            Return Nothing
        End Function

        Private Shared Function Matches(ByVal Info As CLS_ComprobanteInfo, ByVal Condition As CLS_RuleInfo.CLS_RuleFieldsInfo) As Boolean
            Dim p As Reflection.PropertyInfo = GetType(CLS_ComprobanteInfo).GetProperty(Condition.RuleFieldName, Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance Or Reflection.BindingFlags.IgnoreCase)
            If p Is Nothing Then Return False
            Return String.Equals(Convert.ToString(p.GetValue(Info, Nothing)).Trim(), If(Condition.RuleFieldValue, "").Trim(), StringComparison.OrdinalIgnoreCase)
        End Function

        ''' <summary>
        ''' Mails the voucher's XML to its addresses (Email; several separated by ";" or ",") through
        ''' the client's mail server (Estuder settings), with the subject, body and sender of the
        ''' mail template of its voucher type, and records it as sent. Template names the print
        ''' format the mail refers to.
        ''' </summary>
        Public Sub SendByMail(ByVal Info As CLS_ComprobanteInfo, ByVal Template As CLS_PrintTemplateInfo)
            Try
                If Info Is Nothing Then Throw New Exception("No existe el comprobante.")
                Dim addresses As List(Of String) = (From a In If(Info.Email, "").Split(";"c, ","c) Where a.Trim() <> "" Select a.Trim()).ToList()
                If addresses.Count = 0 Then Throw New Exception(String.Format("El comprobante {0}{1} no tiene correo electrónico.", Info.FolioSeries, Info.FolioNumber))
                Dim config As CLS_EstuderConfigurationInfo = New CLS_ClientConfiguration().GetConfig()
                If config.SmtpServer = "" Then Throw New Exception("No está configurado el servidor de correo.")
                Dim mail As CLS_MailTemplateInfo = New CLS_MailTemplateBAL().GetMailTemplate(Info.OperationType)
                Dim subject As String = If(mail IsNot Nothing AndAlso mail.Subject <> "", mail.Subject, "Comprobante Fiscal Digital")
                subject = String.Format("{0} {1}{2}", subject, Info.FolioSeries, Info.FolioNumber)
                Dim body As String = If(mail IsNot Nothing AndAlso mail.Body <> "", mail.Body, "Se anexa el comprobante fiscal digital.")
                If Template IsNot Nothing AndAlso Template.Descripcion <> "" Then body &= String.Format("<br/>Formato: {0}", Template.Descripcion)
                Dim sender As String = If(mail IsNot Nothing AndAlso mail.EmailSender <> "", mail.EmailSender, config.SmtpLogin)
                Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "Dalvatix" & Guid.NewGuid().ToString("N"))
                IO.Directory.CreateDirectory(folder)
                Try
                    Dim xmlFile As String = IO.Path.Combine(folder, String.Format("{0}{1}.xml", Info.FolioSeries, Info.FolioNumber))
                    IO.File.WriteAllText(xmlFile, If(Info.CFDXML, ""), Text.Encoding.UTF8)
                    LORVAVEX.PROCNASA.BusinessLayer.CLS_Email.SendEmailMessage(config.SmtpServer, config.SmtpPort, config.SmtpLogin, config.SmtpPass, sender,
                        If(mail IsNot Nothing AndAlso mail.DisplayName <> "", mail.DisplayName, sender), addresses, subject, body, False, True, {xmlFile}, config.SmtpSSL)
                Finally
                    IO.Directory.Delete(folder, True)
                End Try
                Info.IsSent = True
                SetStatusEnvio(Info)
            Catch ex As Exception
                Throw New Exception("CLS_ComprobanteBAL.SendByMail: " & ex.Message)
            End Try
        End Sub

        ''' <summary>
        ''' Sends the voucher by mail with the format of its print rule when Send is True. Printing
        ''' is done by the screens (report preview), not by this layer: Print comes back False
        ''' and Send tells whether the mail went. Returns 1.
        ''' </summary>
        Public Function PrintAndSendByMail(ByVal Info As CLS_ComprobanteInfo, ByRef Print As Boolean, ByRef Send As Boolean) As Integer
            If Info Is Nothing Then Throw New Exception("CLS_ComprobanteBAL.PrintAndSendByMail: No existe el comprobante.")
            If Send Then SendByMail(Info, GetComprobantePrintRule(Info))
            Print = False
            Return 1
        End Function
#End Region

#Region "Files"
        ''' <summary>
        ''' The SAT's monthly report of the vouchers in Data: one line per voucher,
        ''' |RFC receptor|serie|folio|approval year and number|date and time|amount|tax|state (1 in
        ''' force, 0 cancelled)|effect (I)|||| written to FileName.
        ''' </summary>
        Public Sub CreateMonthlySatReport(ByVal Data As DataTable, ByVal FileName As String, ByVal Year As Integer, ByVal Month As Integer)
            Try
                Dim text As New Text.StringBuilder
                For Each r As DataRow In Data.Rows
                    Dim fecha As Date = If(IsDBNull(r("InvoiceDate")), New Date(Year, Month, 1), CDate(r("InvoiceDate")))
                    Dim cancelled As Boolean = Not IsDBNull(r("IsCancelled")) AndAlso CBool(r("IsCancelled"))
                    text.AppendFormat(Globalization.CultureInfo.InvariantCulture, "|{0}|{1}|{2}|{3}|{4:dd/MM/yyyy HH:mm:ss}|{5:0.00}|{6:0.00}|{7}|I||||",
                                      r("ReceptorRFC"), r("FolioSeries"), Val(r("FolioNumber").ToString()), r("FolioApprovalNumber"), fecha,
                                      Val(r("Total").ToString()), Val(r("IVA").ToString()), If(cancelled, 0, 1)).AppendLine()
                Next
                IO.File.WriteAllText(FileName, text.ToString())
            Catch ex As Exception
                Throw New Exception("CLS_ComprobanteBAL.CreateMonthlySatReport: " & ex.Message)
            End Try
        End Sub

        ''' <summary>
        ''' True when the XML file is valid against the schema; otherwise the errors are in Message.
        ''' </summary>
        Public Function IsCFDXmlValid(ByVal XsdPath As String, ByVal XmlPath As String, ByRef Message As String) As Boolean
            Dim errors As New List(Of String)
            Try
                Dim settings As New XmlReaderSettings With {.ValidationType = ValidationType.Schema, .XmlResolver = Nothing}
                settings.Schemas.Add(Nothing, XsdPath)
                AddHandler settings.ValidationEventHandler, Sub(s, e) errors.Add(e.Message)
                Using reader As XmlReader = XmlReader.Create(XmlPath, settings)
                    While reader.Read()
                    End While
                End Using
            Catch ex As Exception
                errors.Add(ex.Message)
            End Try
            Message = String.Join(Environment.NewLine, errors)
            Return errors.Count = 0
        End Function

        ''' <summary>
        ''' The index of the table named TableName that has the column (a voucher read into a DataSet
        ''' may hold several tables of one name); the first of that name when none has it; -1 when
        ''' there is no such table.
        ''' </summary>
        Public Function GetIndexFromDataSet(ByVal Data As DataSet, ByVal TableName As String, ByVal ColumnName As String) As Integer
            Dim named As List(Of Integer) = (From i In Enumerable.Range(0, Data.Tables.Count) Where String.Equals(Data.Tables(i).TableName, TableName, StringComparison.OrdinalIgnoreCase)).ToList()
            For Each i As Integer In named
                If Data.Tables(i).Columns.Contains(ColumnName) Then Return i
            Next
            Return If(named.Count > 0, named(0), -1)
        End Function
#End Region

    End Class

End Namespace
