Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.DataLayer

''' <summary>
''' The print formats of the vouchers (book eFact_PrintTemplates): name, report type ("Rpt"/"Rptx"),
''' report file name and the layout itself.
''' </summary>
Public Class CLS_PrintTemplateBAL

    Private ReadOnly m_Book As New CLS_DalvatixBook("eFact_PrintTemplates", "Formatos de impresión", "TemplateName", "ReportType", "ReportName", "Report:MEMO")

    Public Function GetPrintTemplatesBookStructure(ByVal AssemblyName As String) As CLS_BookStructure
        Return m_Book.GetBookStructure(AssemblyName)
    End Function

    ''' <summary>
    ''' Adds to the book the fields it lacks (the layout, Report).
    ''' </summary>
    Public Sub AlterTableFieldTemplate()
        m_Book.Verify()
    End Sub

    ''' <summary>
    ''' The formats: NUM_DOC, TemplateName, ReportType, ReportName, Report.
    ''' </summary>
    Public Function GetPrintTemplatesTable() As DataTable
        Return m_Book.Rows("")
    End Function

    ''' <summary>
    ''' The formats with the criteria's Id and name (those set).
    ''' </summary>
    Public Function FindBy(ByVal Criteria As CLS_PrintTemplateInfo) As List(Of CLS_PrintTemplateInfo)
        Return (From r As DataRow In m_Book.Rows("(@Id = 0 OR NUM_DOC = @Id) AND (@Name = '' OR TemplateName = @Name)", "@Id", Criteria.Id, "@Name", If(Criteria.Descripcion, "")).Rows
                Select ToInfo(r)).ToList()
    End Function

    ''' <summary>
    ''' Stores the format (new when Id is 0); returns its id.
    ''' </summary>
    Public Function Save(ByVal Info As CLS_PrintTemplateInfo) As Integer
        Info.Id = m_Book.Save(New List(Of CLS_FieldValues) From {New CLS_FieldValues("TemplateName", Info.Descripcion), New CLS_FieldValues("ReportType", Info.ReportType),
                                                                   New CLS_FieldValues("ReportName", Info.ReportName), New CLS_FieldValues("Report", Info.Report)}, Info.Id)
        Return Info.Id
    End Function

    Private Shared Function ToInfo(ByVal Row As DataRow) As CLS_PrintTemplateInfo
        Dim info As CLS_PrintTemplateInfo = CLS_DalvatixBook.ToEntity(Of CLS_PrintTemplateInfo)(Row)
        info.Descripcion = Row("TemplateName").ToString()
        Return info
    End Function

End Class

''' <summary>
''' A print rule: the format, printer and copies for the vouchers whose fields hold the rule's values.
''' </summary>
Public Class CLS_RuleInfo

    ''' <summary>
    ''' One condition of a rule: a voucher field (CLS_ComprobanteInfo property) and its value.
    ''' </summary>
    Public Class CLS_RuleFieldsInfo
        Public Property RuleFieldName As String = ""
        Public Property RuleFieldValue As String = ""
    End Class

    Public Property Id As Integer
    Public Property Nombre As String = ""
    Public Property TemplateName As String = ""
    Public Property TemplateId As Integer
    Public Property PrinterName As String = ""
    Public Property Copias As Integer = 1
    Public Property Rules As New List(Of CLS_RuleFieldsInfo)

End Class

''' <summary>
''' The print rules (book eFact_PrintRules; its lines are the conditions).
''' </summary>
Public Class CLS_PrintRuleBAL

    Private ReadOnly m_Book As New CLS_DalvatixBook("eFact_PrintRules", "Reglas de impresión", "RuleName", "TemplateName", "TemplateId:NUMERO", "PrinterName", "Copias:NUMERO",
                                                    "RuleFieldName::D", "RuleFieldValue::D")

    Public Function GetPrintRulesBookStructure(ByVal AssemblyName As String) As CLS_BookStructure
        Return m_Book.GetBookStructure(AssemblyName)
    End Function

    ''' <summary>
    ''' The rules: NUM_DOC, RuleName, TemplateName, TemplateId, PrinterName, Copias.
    ''' </summary>
    Public Function GetPrintRulesTable() As DataTable
        Return m_Book.Rows("")
    End Function

    ''' <summary>
    ''' The rule with its conditions; Nothing when there is none.
    ''' </summary>
    Public Function GetPrintRule(ByVal Id As Integer) As CLS_RuleInfo
        Dim rows As DataTable = m_Book.Rows("NUM_DOC = @Id", "@Id", Id)
        If rows.Rows.Count = 0 Then Return Nothing
        Return ToInfo(rows.Rows(0))
    End Function

    Friend Function GetPrintRules() As List(Of CLS_RuleInfo)
        Return (From r As DataRow In m_Book.Rows("").Rows Select ToInfo(r)).ToList()
    End Function

    ''' <summary>
    ''' Stores the rule and its conditions (new when Id is 0); returns its id.
    ''' </summary>
    Public Function Save(ByVal Info As CLS_RuleInfo) As Integer
        Dim header As New List(Of CLS_FieldValues) From {New CLS_FieldValues("RuleName", Info.Nombre), New CLS_FieldValues("TemplateName", Info.TemplateName),
            New CLS_FieldValues("TemplateId", Info.TemplateId), New CLS_FieldValues("PrinterName", Info.PrinterName), New CLS_FieldValues("Copias", Info.Copias)}
        Dim lines As List(Of List(Of CLS_FieldValues)) = (From f In Info.Rules
                                                          Select New List(Of CLS_FieldValues) From {New CLS_FieldValues("RuleFieldName", f.RuleFieldName), New CLS_FieldValues("RuleFieldValue", f.RuleFieldValue)}).ToList()
        Info.Id = m_Book.Save(header, Info.Id, lines)
        Return Info.Id
    End Function

    Private Function ToInfo(ByVal Row As DataRow) As CLS_RuleInfo
        Dim info As CLS_RuleInfo = CLS_DalvatixBook.ToEntity(Of CLS_RuleInfo)(Row)
        info.Nombre = Row("RuleName").ToString()
        info.Rules = (From l As DataRow In m_Book.Lines(info.Id).Rows Select CLS_DalvatixBook.ToEntity(Of CLS_RuleInfo.CLS_RuleFieldsInfo)(l)).ToList()
        Return info
    End Function

End Class
