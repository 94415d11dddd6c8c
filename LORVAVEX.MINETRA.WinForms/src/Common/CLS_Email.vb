Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks

Namespace Common.Classes

    ''' <summary>
    ''' The e-mail of the screens: the template a subset sends and its editing before sending.
    ''' </summary>
    Public Class CLS_Email

        ''' <summary>
        ''' The stored template with that id; a new empty one, to be written when sending, when there is none.
        ''' </summary>
        Public Shared Function GetOrEditEmailTemplateConfig(ByVal TemplateId As Integer) As CLS_EmailTemplateInfo
            Dim stored As CLS_EmailTemplateInfo = Nothing
            If TemplateId > 0 Then stored = New CLS_EmailTemplate().FindBy(New CLS_EmailTemplateInfo).FirstOrDefault(Function(t) t.Id = TemplateId)
            Return If(stored, New CLS_EmailTemplateInfo)
        End Function

        ''' <summary>
        ''' Shows the template (for document DocumentId, to the recipients) in the mail editor; the message
        ''' as sent from there (recipients, attachments), or Nothing when the user does not send it.
        ''' </summary>
        Public Shared Function ShowAndEditEmailTemplateConfig(ByVal Info As CLS_EmailTemplateInfo, ByVal DocumentId As Integer, ByVal Recipients As List(Of String), ByVal Mode As Integer) As CLS_EmailTemplateInfo
            Using form As New eBook.Forms.xFrmMailTemplate
                With form
                    .DocumentId = DocumentId
                    .IdMailTemplate = Info.Id
                    .SenderEmailAddress = Info.EmailSender
                    .DisplayName = Info.DisplayName
                    .Subject = Info.Subject
                    .EmailBody = Info.Body
                    .DestinosTextEdit.Text = String.Join(";", If(Recipients, New List(Of String)))
                    .DisplaySaveButton = False
                    If .ShowDialog() <> DialogResult.OK Then Return Nothing
                    Info.EmailSender = .SenderEmailAddress
                    Info.DisplayName = .DisplayName
                    Info.Subject = .Subject
                    Info.Body = .EmailBody
                    Info.Destinatarios = .DestinosTextEdit.Text.Split(";"c).Select(Function(a) a.Trim()).Where(Function(a) a <> "").ToList()
                    Info.FilesPath = If(.FilesPath, New List(Of String))
                End With
            End Using
            Return Info
        End Function

    End Class

End Namespace
