Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.EntityObjects

Namespace EntityObjects

    ''' <summary>
    ''' The mail that carries the vouchers of one type (OperationType = voucher type id).
    ''' </summary>
    Public Class CLS_MailTemplateInfo
        Public Property Id As Integer
        Public Property OperationType As Integer
        Public Property DisplayName As String = ""
        Public Property EmailSender As String = ""
        Public Property Subject As String = ""
        Public Property Body As String = ""
    End Class

End Namespace

Namespace BusinessLayer

    ''' <summary>
    ''' The mail templates of the vouchers (book eFact_MailTemplates), one per voucher type.
    ''' </summary>
    Public Class CLS_MailTemplateBAL

        Private ReadOnly m_Book As New CLS_DalvatixBook("eFact_MailTemplates", "Plantillas de correo de comprobantes", "OperationType:NUMERO", "DisplayName",
                                                        "EmailSender", "Subject", "Body:MEMO")

        Public Function CheckIfBookExists() As Boolean
            Return m_Book.Exists()
        End Function

        Public Sub CreateBook()
            m_Book.Create(MOD_Funciones.AssemblyName)
        End Sub

        Public Sub CheckFields()
            m_Book.CheckFields(MOD_Funciones.AssemblyName)
        End Sub

        Public Function GetEmailBookStructure(ByVal AssemblyName As String) As CLS_BookStructure
            Return m_Book.GetBookStructure(AssemblyName)
        End Function

        ''' <summary>
        ''' Gives every voucher type that has none a mail template.
        ''' </summary>
        Public Shared Sub VerifyDefaultTemplatesCfg()
            Try
                Dim bal As New CLS_MailTemplateBAL
                Dim existing As List(Of CLS_MailTemplateInfo) = bal.GetMailTemplates()
                For Each r As DataRow In New CLS_TipoComprobanteBAL().GetTiposComprobanteTable().Rows
                    Dim tipo As Integer = CInt(r("NUM_DOC"))
                    If existing.Any(Function(t) t.OperationType = tipo) Then Continue For
                    bal.Save(New CLS_MailTemplateInfo With {.OperationType = tipo, .DisplayName = "Facturación electrónica",
                                                            .Subject = r("TypeDescription").ToString(), .Body = "Se anexa el comprobante fiscal digital."})
                Next
            Catch ex As Exception
                Throw New Exception("CLS_MailTemplateBAL.VerifyDefaultTemplatesCfg: " & ex.Message)
            End Try
        End Sub

        Public Function GetMailTemplates() As List(Of CLS_MailTemplateInfo)
            Return m_Book.Find(Of CLS_MailTemplateInfo)("")
        End Function

        ''' <summary>
        ''' The template of the voucher type; Nothing when it has none.
        ''' </summary>
        Friend Function GetMailTemplate(ByVal OperationType As Integer) As CLS_MailTemplateInfo
            Return m_Book.Find(Of CLS_MailTemplateInfo)("OperationType = @Type", "@Type", OperationType).FirstOrDefault()
        End Function

        ''' <summary>
        ''' Stores the template (new when Id is 0); returns its id.
        ''' </summary>
        Public Function Save(ByVal Info As CLS_MailTemplateInfo) As Integer
            Info.Id = m_Book.Save(m_Book.Values(Info), Info.Id)
            Return Info.Id
        End Function

    End Class

End Namespace
