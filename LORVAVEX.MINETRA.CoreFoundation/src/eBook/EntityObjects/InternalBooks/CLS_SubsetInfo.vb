Namespace eBook.EntityObjects.InternalBooks

    ''' <summary>
    ''' A subset: a list of documents shown in a grid (the rows of a book, or of a view over a book) with
    ''' the actions allowed on them.
    ''' </summary>
    Public Class CLS_SubsetInfo
        Public Enum eSubSetSourceType
            Template = 0
            eBook = 1
            Book = 2
            View = 3
        End Enum

        Public Property Id As Integer
        Public Property Code As String = ""
        Public Property Title As String = ""
        Public Property SourceType As eSubSetSourceType
        Public Property SourceId As Integer
        ''' <summary>
        ''' The rows of its source it lists, as a filter expression of a DataView (RowFilter) on the
        ''' book's header columns; all of them when empty.
        ''' </summary>
        Public Property Filter As String = ""
        Public Property AllowNew As Boolean
        Public Property AllowEdit As Boolean
        Public Property AllowDelete As Boolean
        Public Property AllowEditOnGrid As Boolean
        Public Property [ReadOnly] As Boolean
        Public Property MultiSelect As Boolean
        Public Property DisplayEmailButton As Boolean
        Public Property DisplayExcelButton As Boolean
        Public Property DisplayPreviewButton As Boolean
        Public Property IdCicloDeFirmas As Integer
        ''' <summary>
        ''' The id of the e-mail template the subset sends (0: chosen when sending).
        ''' </summary>
        Public Property EmailTemplate As Integer
        Public Property Processes As List(Of CLS_SubsetProcessInfo)
    End Class

    Public Class CLS_SubsetProcessInfo
        Public Property ProcessName As String = ""
        Public Property UpdateAfterExecution As Boolean
    End Class

    ''' <summary>
    ''' An e-mail template (internal book iEmailTemplates). Body and subject may hold {@Name} marks that
    ''' the sender replaces.
    ''' </summary>
    Public Class CLS_EmailTemplateInfo
        Public Enum MailTypes
            Sigue
            UserCode
        End Enum

        Public Property Id As Integer
        Public Property Name As String = ""
        Public Property DisplayName As String = ""
        Public Property EmailSender As String = ""
        Public Property Subject As String = ""
        Public Property Body As String = ""
        Public Property ProgramSec As String = ""
        Public Property IdSec As Integer
        Public Property SendViaMinetraWebService As Boolean
        Public Property Destinatarios As New List(Of String)
        Public Property FilesPath As New List(Of String)

        Public ReadOnly Property BookName As String
            Get
                Return BusinessLayer.InternalBooks.CLS_EmailTemplate.TemplatesBook
            End Get
        End Property
    End Class

    Public Class CLS_IntegradorConfigInfo
        Public Property Id As Integer
        Public Property Code As String = ""
        Public Property BookId As Integer
    End Class

    Public Class CLS_AlertasConfigInfo
        Public Property Id As Integer
        Public Property Titulo As String = ""
        Public Property Activo As Boolean
        Public Property Valor As String = ""
        Public Property IdProceso As Integer
    End Class

    ''' <summary>
    ''' A special event of a book (rows of the internal book CLS_BookSpecialEvent.BookName).
    ''' </summary>
    Public Class BookSpecialEventInfo
        Public Enum eEventType
            FieldDisable = 1
            Validate = 2
            FieldEnable = 3
        End Enum
    End Class

    Public Class CLS_ScheduleConfigInfo
        Public Property Id As Integer
        Public Property Code As String = ""
        Public Property BookId As Integer
        Public Property Help1Id As Integer
    End Class

    Public Class CLS_BitacoraInfo
        Public Enum eType
            VisualizarElemento = 1
        End Enum
    End Class

End Namespace
