Namespace eBook.EntityObjects

    ''' <summary>
    ''' A report of the report store: its SQL (with @placeholders answered by its questions).
    ''' </summary>
    Public Class CLS_ReportInfo
        Public Enum eReportType
            Basico = 0
            Compuesta = 1
        End Enum

        Public Property Id As Integer
        Public Property Name As String = ""
        Public Property Description As String = ""
        Public Property SQLStatement As String = ""
        Public Property ReportType As eReportType
        ''' <summary>
        ''' True when a module's verification may rewrite the stored report; a new report is saved
        ''' (and kept up to date) unless its module says otherwise.
        ''' </summary>
        Public Property ActualizarPorChk As Boolean = True
    End Class

    ''' <summary>
    ''' A question of a report: the value of one @placeholder (FilterName) of its SQL.
    ''' </summary>
    Public Class CLS_ReportQuestionInfo
        Public Property FilterName As String = ""
        Public Property FilterPrompt As String = ""
        Public Property FieldType As String = "TEXTO"
        Public Property CompareOperator As String = "="
        Public Property Obligatorio As Boolean
        Public Property HelpId As Integer
        Public Property EnvironmentVariable As Integer
        Public Property DefaultValue As String = ""
    End Class

    ''' <summary>
    ''' A file attached to a record: ProgramSec names the kind of record, IdSec its id.
    ''' </summary>
    Public Class CLS_FileAttachInfo
        Public Property Id As Integer
        Public Property ProgramSec As String = ""
        Public Property IdSec As Integer
        Public Property AttachDate As Date = Now
        Public Property FileName As String = ""
        Public Property FileData As Byte()
        Public Property ContentType As String = ""
    End Class

End Namespace
