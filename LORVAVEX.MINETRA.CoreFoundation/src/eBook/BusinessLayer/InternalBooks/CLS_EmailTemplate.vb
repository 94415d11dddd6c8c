Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.DataAccessObjects.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.Estuder.EntityObjects

Namespace eBook.BusinessLayer.InternalBooks

    ''' <summary>
    ''' The e-mail templates (internal book iEmailTemplates; its lines are the recipients) and their sending.
    ''' </summary>
    Public Class CLS_EmailTemplate

        Friend Const TemplatesBook As String = "iEmailTemplates"
        Private ReadOnly m_Book As New CLS_InternalBook(TemplatesBook, "Plantillas de correo", "Name", "DisplayName", "EmailSender", "Subject:MEMO", "Body:MEMO",
                                                        "ProgramSec", "IdSec:NUMERO", "SendViaMinetraWebService:LOGICO", "Destinatario:TEXTO:D")

        ''' <summary>
        ''' The reports attached to each template (ReportId, MailTemplateId), which the mail screens read
        ''' and write by the book's key; made with the templates' book.
        ''' </summary>
        Private Shared ReadOnly ReportsBook As New CLS_InternalBook("MailReportRelationBAL", "Reportes de las plantillas de correo", "ReportId:NUMERO", "MailTemplateId:NUMERO")

        Public Property ConnectionString As String
            Get
                Return m_Book.ConnectionString
            End Get
            Set(ByVal value As String)
                m_Book.ConnectionString = value
            End Set
        End Property

        Public ReadOnly Property BookName As String
            Get
                Return TemplatesBook
            End Get
        End Property

        ''' <summary>
        ''' The template of that name, Nothing when there is none.
        ''' </summary>
        Public Function GetEmailTemplate(ByVal Name As String) As CLS_EmailTemplateInfo
            Return WithRecipients(m_Book.Find(Of CLS_EmailTemplateInfo)("Name = @Name", "@Name", Name)).FirstOrDefault()
        End Function

        ''' <summary>
        ''' The templates of the criteria's ProgramSec and IdSec (those set).
        ''' </summary>
        Public Function FindBy(ByVal Criteria As CLS_EmailTemplateInfo) As List(Of CLS_EmailTemplateInfo)
            ReportsBook.Book()
            Return WithRecipients(m_Book.Find(Of CLS_EmailTemplateInfo)("(@ProgramSec = '' OR ProgramSec = @ProgramSec) AND (@IdSec = 0 OR IdSec = @IdSec)",
                                                                        "@ProgramSec", If(Criteria.ProgramSec, ""), "@IdSec", Criteria.IdSec))
        End Function

        ''' <summary>
        ''' The templates with their recipients (Destinatarios), read from their lines.
        ''' </summary>
        Private Function WithRecipients(ByVal Templates As List(Of CLS_EmailTemplateInfo)) As List(Of CLS_EmailTemplateInfo)
            For Each template As CLS_EmailTemplateInfo In Templates
                template.Destinatarios = (From r As DataRow In m_Book.Lines(template.Id).Rows Select CStr(r("Destinatario"))).ToList()
            Next
            Return Templates
        End Function

        ''' <summary>
        ''' Stores the template (new when Id is 0) and returns its id; a negative Id deletes template -Id and gives 0.
        ''' </summary>
        Public Function Save(ByVal Info As CLS_EmailTemplateInfo) As Integer
            If Info.Id < 0 Then
                m_Book.Delete(-Info.Id)
                Return 0
            End If
            Info.Id = m_Book.Save(Info, Info.Id, If(Info.Destinatarios, New List(Of String)).Select(
                Function(d) New List(Of CLS_FieldValues) From {New CLS_FieldValues("Destinatario", d)}).ToList())
            Return Info.Id
        End Function

        ''' <summary>
        ''' Sends the template's subject and body (HTML) from its sender to the addresses through the
        ''' client's SMTP settings.
        ''' </summary>
        Public Sub SendEmail(ByVal Template As CLS_EmailTemplateInfo, ByVal [To] As List(Of String), ByVal Config As CLS_EstuderConfigurationInfo)
            LORVAVEX.PROCNASA.BusinessLayer.CLS_Email.SendEmailMessage(Config.SmtpServer, Config.SmtpPort, Config.SmtpLogin, Config.SmtpPass, Template.EmailSender,
                                                                       Template.DisplayName, [To], Template.Subject, Template.Body, False, True, Template.FilesPath, Config.SmtpSSL)
        End Sub

    End Class

End Namespace
