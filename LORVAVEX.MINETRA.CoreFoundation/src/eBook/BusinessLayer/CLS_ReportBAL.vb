Imports LORVAVEX.MINETRA.CoreFoundation.eBook.DataAccessObjects.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects

Namespace eBook.BusinessLayer

    ''' <summary>
    ''' The report store (internal book dbCONF_REPORTES): each report's SQL, its questions as lines, and
    ''' its files attached under ProgramSec "dbCONF_REPORTES".
    ''' </summary>
    Public Class CLS_ReportBAL

        ''' <summary>
        ''' The report book: each spec is a field name with an optional type, and the specs ending
        ''' in ":D" are the question fields that Save sends as lines, one line per question.
        ''' </summary>
        Private Shared ReadOnly Book As New CLS_InternalBook("dbCONF_REPORTES", "Reportes", "Name", "Description", "SQLStatement:MEMO", "ReportType:NUMERO",
                                                             "ActualizarPorChk:LOGICO", "FilterName:TEXTO:D", "FilterPrompt:TEXTO:D", "FieldType:TEXTO:D",
                                                             "CompareOperator:TEXTO:D", "Obligatorio:LOGICO:D", "HelpId:NUMERO:D", "EnvironmentVariable:NUMERO:D",
                                                             "DefaultValue:TEXTO:D")

        ''' <summary>
        ''' Looks the report up by name, so a name with no report gives 0 and never an error.
        ''' </summary>
        Public Function GetId(ByVal ReportName As String) As Integer
            Dim report As CLS_ReportInfo = GetReport(ReportName)
            Return If(report Is Nothing, 0, report.Id)
        End Function

        ''' <summary>
        ''' The report of that name, Nothing when there is none.
        ''' </summary>
        Public Function GetReport(ByVal ReportName As String) As CLS_ReportInfo
            ' Only the first match is returned, so if several reports share a name, the others are
            ' not reachable through this lookup.
            Return Book.Find(Of CLS_ReportInfo)("Name = @Name", "@Name", ReportName).FirstOrDefault()
        End Function

        ''' <summary>
        ''' A report's id is its document number (NUM_DOC) in the book, which is why GetReport by id
        ''' filters on that column.
        ''' </summary>
        Public Function GetReport(ByVal ReportId As Integer) As CLS_ReportInfo
            Return Book.Find(Of CLS_ReportInfo)("NUM_DOC = @Id", "@Id", ReportId).FirstOrDefault()
        End Function

        ''' <summary>
        ''' Stores the report (new when Id is 0) with its questions; returns its id.
        ''' </summary>
        Public Function Save(ByVal Report As CLS_ReportInfo, ByVal Questions As List(Of CLS_ReportQuestionInfo)) As Integer
            ' Each question becomes one line, a list of values named exactly as the question
            ' fields of Book.
            Dim lines As New List(Of List(Of CLS_FieldValues))
            ' A Nothing list is treated as empty, so the report is saved with no question lines.
            For Each q As CLS_ReportQuestionInfo In If(Questions, New List(Of CLS_ReportQuestionInfo))
                lines.Add(New List(Of CLS_FieldValues) From {New CLS_FieldValues("FilterName", q.FilterName), New CLS_FieldValues("FilterPrompt", q.FilterPrompt),
                    New CLS_FieldValues("FieldType", q.FieldType), New CLS_FieldValues("CompareOperator", q.CompareOperator), New CLS_FieldValues("Obligatorio", q.Obligatorio),
                    New CLS_FieldValues("HelpId", q.HelpId), New CLS_FieldValues("EnvironmentVariable", q.EnvironmentVariable), New CLS_FieldValues("DefaultValue", q.DefaultValue)})
            Next
            ' The number Book.Save returns is written back to Report.Id, so after the first save
            ' the caller's object carries the new id.
            Report.Id = Book.Save(Report, Report.Id, lines)
            Return Report.Id
        End Function

        ''' <summary>
        ''' True when the report has a Crystal Reports file (.rpt) attached.
        ''' </summary>
        Public Function IsCrystalReport(ByVal ReportId As Integer) As Boolean
            ' Files are looked up by ProgramSec "dbCONF_REPORTES" and IdSec = ReportId without
            ' their data; the ".rpt" test ignores case, so "Sales.RPT" counts. With ReportId 0,
            ' FindBy drops the IdSec condition, so any report's file matches.
            Return New CLS_FileAttach().FindBy(New CLS_FileAttachInfo With {.ProgramSec = "dbCONF_REPORTES", .IdSec = ReportId}, False).
                Any(Function(f) f.FileName.EndsWith(".rpt", StringComparison.OrdinalIgnoreCase))
        End Function

        Public Function GetReportVariables(ByVal ReportId As Integer) As IEnumerable(Of CLS_ReportQuestionInfo)
            ' Each line row of the report becomes a question entity, and the list is built at once
            ' rather than on each enumeration.
            Return (From r As DataRow In Book.Lines(ReportId).Rows Select CLS_InternalBook.ToEntity(Of CLS_ReportQuestionInfo)(r)).ToList()
        End Function

    End Class

    ''' <summary>
    ''' The saved filters of a template (internal book iTemplateFilters): a description, the filter
    ''' expression and, as lines, the variables it asks for.
    ''' </summary>
    Public Class CLS_TemplateFilters

        ''' <summary>
        ''' The book of saved template filters: the header holds the description, TemplateId and the
        ''' filter expression, and the ":D" fields match the properties of
        ''' CLS_TemplateFilters_Detail.
        ''' </summary>
        Private Shared ReadOnly Book As New CLS_InternalBook("iTemplateFilters", "Filtros de plantillas", "FilterDescription", "TemplateId:NUMERO", "FilterSelection:MEMO",
                                                             "VariableName:TEXTO:D", "Concatena:TEXTO:D", "FieldName:TEXTO:D", "FieldDescription:TEXTO:D",
                                                             "FieldBookType:TEXTO:D", "SectionType:TEXTO:D", "Operator:TEXTO:D", "DefValue:TEXTO:D")

        ''' <summary>
        ''' FilterId is the filter's document number; it stays 0 until Save returns one.
        ''' </summary>
        Public Property FilterId As Integer
        Public Property FilterDescription As String = ""
        Public Property TemplateId As Integer
        Public Property FilterSelection As String = ""
        ''' <summary>
        ''' Save turns these details into lines, one line per detail and in list order.
        ''' </summary>
        Public Property FilterCollection As New List(Of CLS_TemplateFilters_Detail)

        ''' <summary>
        ''' The filters of the criteria's template with its description (those set).
        ''' </summary>
        Public Shared Function FindBy(ByVal Criteria As CLS_TemplateFilters) As List(Of CLS_TemplateFilters)
            ' An empty description or a TemplateId of 0 drops that condition. For example,
            ' TemplateId 7 with description "" returns every filter of template 7, and a Nothing
            ' description counts as "".
            Dim rows As DataTable = Book.Rows("(@Des = '' OR FilterDescription = @Des) AND (@T = 0 OR TemplateId = @T)",
                                              "@Des", If(Criteria.FilterDescription, ""), "@T", Criteria.TemplateId)
            Dim found As New List(Of CLS_TemplateFilters)
            For Each r As DataRow In rows.Rows
                Dim f As CLS_TemplateFilters = CLS_InternalBook.ToEntity(Of CLS_TemplateFilters)(r)
                ' FilterId is taken from the row's NUM_DOC, after the other properties are filled
                ' from the columns.
                f.FilterId = CInt(r("NUM_DOC"))
                found.Add(f)
            Next
            Return found
        End Function

        Public Function Save() As Integer
            Dim lines As List(Of List(Of CLS_FieldValues)) = FilterCollection.Select(Function(d) New List(Of CLS_FieldValues) From {
                New CLS_FieldValues("VariableName", d.VariableName), New CLS_FieldValues("Concatena", d.Concatena), New CLS_FieldValues("FieldName", d.FieldName),
                New CLS_FieldValues("FieldDescription", d.FieldDescription), New CLS_FieldValues("FieldBookType", d.FieldBookType),
                New CLS_FieldValues("SectionType", d.SectionType), New CLS_FieldValues("Operator", d.Operator), New CLS_FieldValues("DefValue", d.DefValue)}).ToList()
            ' The object itself is the header, and the number returned is kept in FilterId, so
            ' later saves pass it back to Book.Save.
            FilterId = Book.Save(Me, FilterId, lines)
            Return FilterId
        End Function


    End Class

    ''' <summary>
    ''' One variable a saved filter asks for; each property maps to a line field of the same name in
    ''' iTemplateFilters.
    ''' </summary>
    Public Class CLS_TemplateFilters_Detail
        Public Property VariableName As String = ""
        Public Property Concatena As String = ""
        Public Property FieldName As String = ""
        Public Property FieldDescription As String = ""
        Public Property FieldBookType As String = ""
        Public Property SectionType As String = ""
        Public Property [Operator] As String = ""
        Public Property DefValue As String = ""
    End Class

End Namespace
