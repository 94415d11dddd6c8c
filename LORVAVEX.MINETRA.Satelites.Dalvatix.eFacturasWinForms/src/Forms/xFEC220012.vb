Imports DevExpress.XtraBars
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.EntityObjects

''' <summary>
''' "Plantillas Correo" (menu G. Plantillas Correo [AF]): the mails the vouchers go with, one per voucher type
''' (book eFact_MailTemplates; a type without one gets it, as after editing the types). Editar opens the
''' template in the mail template screen (eBook.Forms.xFrmMailTemplate) and keeps what it accepts.
''' </summary>
Public Class xFEC220012
    Inherits xFrmListado

    Public ReadOnly EditarBarButtonItem As BarButtonItem

    Public Sub New()
        MyBase.New("Plantillas Correo")
        EditarBarButtonItem = AddAction(AccionesRibbonPageGroup, "EditarBarButtonItem", "Editar", AddressOf Editar)
    End Sub

    Protected Overrides Function Datos() As Object
        CLS_MailTemplateBAL.VerifyDefaultTemplatesCfg()
        Return New CLS_MailTemplateBAL().GetMailTemplates()
    End Function

    ''' <summary>
    ''' Edits the focused template in the mail template screen and keeps what it accepts.
    ''' </summary>
    Private Sub Editar()
        Dim template As CLS_MailTemplateInfo = TryCast(ListadoGridView.GetFocusedRow(), CLS_MailTemplateInfo)
        If template Is Nothing Then Exit Sub
        Using editor As New WinForms.eBook.Forms.xFrmMailTemplate With {.DisplaySendButton = False, .DisplayDestinatario = False,
            .SenderEmailAddress = template.EmailSender, .DisplayName = template.DisplayName, .Subject = template.Subject, .EmailBody = template.Body}
            If editor.ShowDialog() <> DialogResult.OK Then Exit Sub
            template.EmailSender = editor.SenderEmailAddress
            template.DisplayName = editor.DisplayName
            template.Subject = editor.Subject
            template.Body = editor.EmailBody
        End Using
        Call New CLS_MailTemplateBAL().Save(template)
        Consultar()
    End Sub

End Class
