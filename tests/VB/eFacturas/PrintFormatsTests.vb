Imports System.Reflection
Imports System.Windows.Forms
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Grid
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Dalvatix
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.eFacturasWinForms

''' <summary>
''' The vouchers' print rules (xFEC700010) and print formats (xFEC710011: a layout from the report
''' designer, or a Crystal Reports file published by xFEC710111), as the menus open them.
''' </summary>
<Collection("GUI")>
Public Class PrintFormatsTests
    Inherits ScreenTest

    ''' <summary>
    ''' The printer of the test run's CUPS (scripts/common.sh).
    ''' </summary>
    Private Const Printer As String = "Impresora"

    Private Shared Sub DoubleClick(ByVal control As Control)
        GetType(Control).GetMethod("OnDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(control, {EventArgs.Empty})
    End Sub

    Private Shared Sub Focus(ByVal view As GridView, ByVal column As String, ByVal value As String)
        view.FocusedRowHandle = Rows(view).First(Function(h) Convert.ToString(view.GetRowCellValue(h, column)) = value)
    End Sub

    ''' <summary>
    ''' Print rules (H. Configuración Addenda): a rule made with a format, the installed printer, copies
    ''' and a condition on a voucher field; then edited and deleted.
    ''' </summary>
    <Fact>
    Public Sub PrintRuleIsSavedEditedAndDeleted()
        DalvatixTests.NewSerie(Tag, New CLS_Book().GetId("eFact_Operaciones"))
        Dim format As Integer = New CLS_PrintTemplateBAL().Save(New CLS_PrintTemplateInfo With {.Descripcion = "Formato " & Tag, .ReportType = "Rptx"})
        Click(Main, "BarButtonItemAddenda")
        Dim screen As xFEC700010 = Opened(Of xFEC700010)()
        Dim rules As GridView = Member(Of GridView)(screen, "PrintRulesGridView")
        Dim printers As ComboBoxEdit = Member(Of ComboBoxEdit)(screen, "cmbPrinterList")
        Dim save As SimpleButton = Member(Of SimpleButton)(screen, "btnGuardar")

        Click(screen, "bbtnNuevo")
        Member(Of TextEdit)(screen, "txtNombre").Text = "Regla " & Tag
        printers.SelectedIndex = printers.Properties.Items.IndexOf(Printer)
        Member(Of LookUpEdit)(screen, "lupePlantilla").EditValue = format
        Member(Of SpinEdit)(screen, "spinCopias").Value = 2
        Dim fields As ListBoxControl = Member(Of ListBoxControl)(screen, "lstFields")
        fields.SelectedItem = "CFD.FolioSeries"
        DoubleClick(fields)
        Member(Of GridView)(screen, "FieldsGridView").SetRowCellValue(0, "RuleFieldValue", Tag)
        Assert.Contains("Información: Regla guardada correctamente.", Answering(AddressOf save.PerformClick))

        Assert.Contains("Regla " & Tag, Column(rules, "RuleName"))
        Dim id As Integer = CInt(New CLS_PrintRuleBAL().GetPrintRulesTable().Select("RuleName = 'Regla " & Tag & "'").Single()("NUM_DOC"))
        Dim rule As CLS_RuleInfo = New CLS_PrintRuleBAL().GetPrintRule(id)
        Assert.Equal({"Formato " & Tag, CStr(format), Printer, "2"}, {rule.TemplateName, CStr(rule.TemplateId), rule.PrinterName, CStr(rule.Copias)})
        Dim condition As CLS_RuleInfo.CLS_RuleFieldsInfo = Assert.Single(rule.Rules)
        Assert.Equal({"CFD.FolioSeries", Tag}, {condition.RuleFieldName, condition.RuleFieldValue})

        ' Editing shows the rule as stored; saved again with three copies it keeps its one condition.
        Focus(rules, "RuleName", "Regla " & Tag)
        Click(screen, "EditBarLargeButtonItem")
        Assert.Equal({"Regla " & Tag, Printer}, {Member(Of TextEdit)(screen, "txtNombre").Text, CStr(printers.SelectedItem)})
        Member(Of SpinEdit)(screen, "spinCopias").Value = 3
        Assert.Contains("Información: Regla guardada correctamente.", Answering(AddressOf save.PerformClick))
        rule = New CLS_PrintRuleBAL().GetPrintRule(id)
        Assert.Equal({"3", "1"}, {CStr(rule.Copias), CStr(rule.Rules.Count)})

        Focus(rules, "RuleName", "Regla " & Tag)
        Assert.Contains("Información: Plantilla borrada correctamente.", Click(screen, "bbtnBorrar"))
        Assert.Null(New CLS_PrintRuleBAL().GetPrintRule(id))
        Assert.DoesNotContain("Regla " & Tag, Column(rules, "RuleName"))
    End Sub

    ''' <summary>
    ''' The rule's checks: no printer chosen, no condition, or no template, and nothing is saved.
    ''' </summary>
    <Fact>
    Public Sub PrintRuleWithoutPrinterOrConditionIsNotSaved()
        DalvatixTests.NewSerie(Tag, New CLS_Book().GetId("eFact_Operaciones"))
        Click(Main, "BarButtonItemAddenda")
        Dim screen As xFEC700010 = Opened(Of xFEC700010)()
        Dim save As SimpleButton = Member(Of SimpleButton)(screen, "btnGuardar")
        Click(screen, "bbtnNuevo")
        Member(Of TextEdit)(screen, "txtNombre").Text = "Sin " & Tag

        Assert.Contains("Presione el botón para continuar: Seleccione Impresora", Answering(AddressOf save.PerformClick))
        Dim printers As ComboBoxEdit = Member(Of ComboBoxEdit)(screen, "cmbPrinterList")
        printers.SelectedIndex = printers.Properties.Items.IndexOf(Printer)
        Assert.Contains("Presione el botón para continuar: Seleccione por lo menos un campo para condición.", Answering(AddressOf save.PerformClick))
        Dim fields As ListBoxControl = Member(Of ListBoxControl)(screen, "lstFields")
        fields.SelectedItem = "CFD.FolioSeries"
        DoubleClick(fields)
        Member(Of GridView)(screen, "FieldsGridView").SetRowCellValue(0, "RuleFieldValue", Tag)
        Assert.Contains("Presione el botón para continuar: Seleccione Plantilla de Impresión", Answering(AddressOf save.PerformClick))
        Assert.Empty(New CLS_PrintRuleBAL().GetPrintRulesTable().Select("RuleName = 'Sin " & Tag & "'"))
    End Sub

    ''' <summary>
    ''' Print formats, from the rules' "Crear": a new format's layout made in the report designer is
    ''' kept as an Rptx format, and one of type Rpt gets its Crystal Reports file published (kept as
    ''' the format's attachment); the rules' list of formats then offers both.
    ''' </summary>
    <Fact>
    Public Sub FormatsAreDesignedOrPublishedFromTheRulesScreen()
        DalvatixTests.NewSerie(Tag, New CLS_Book().GetId("eFact_Operaciones"))
        Dim rpt As String = IO.Path.Combine(Folder, "factura.rpt")
        IO.File.WriteAllBytes(rpt, {1, 2, 3, 4})
        Click(Main, "BarButtonItemAddenda")
        Dim rules As xFEC700010 = Opened(Of xFEC700010)()
        Click(rules, "bbtnNuevo")
        Dim grid As GridView = Nothing
        Dim failure As Exception = Nothing

        Dim said As List(Of String) = Answering(AddressOf Member(Of SimpleButton)(rules, "CreateTemplateSimpleButton").PerformClick, {rpt},
            look:=Sub(dialog)
                    Try
                      If TypeOf dialog Is xFEC710011 Then
                          grid = Member(Of GridView)(dialog, "GridView1")
                          For Each kind As String In {"Rptx", "Rpt"}
                              Member(Of BarItem)(dialog, "bbtnNuevo").PerformClick()
                              grid.SetRowCellValue(grid.FocusedRowHandle, "TemplateName", kind & " " & Tag)
                              grid.SetRowCellValue(grid.FocusedRowHandle, "ReportType", kind)
                              PressTemplateButton(dialog)
                          Next
                      ElseIf TypeOf dialog Is xFEC710111 Then
                          Descendants(Member(Of ButtonEdit)(dialog, "etxtFileName")).OfType(Of Button)().First().PerformClick()
                          ' The screen is activated again, as when the file dialog closes: the file chosen stays.
                          GetType(Form).GetMethod("OnActivated", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(dialog, {EventArgs.Empty})
                          Member(Of SimpleButton)(dialog, "btnPublicar").PerformClick()
                      End If
                    Catch ex As Exception
                        failure = ex
                    End Try
                  End Sub)
        Assert.True(failure Is Nothing, If(failure Is Nothing, "", failure.ToString()))

        Assert.Contains("Información: Archivo de Crystal Reports publicado correctamente.", said)
        Dim designed As CLS_PrintTemplateInfo = Assert.Single(New CLS_PrintTemplateBAL().FindBy(New CLS_PrintTemplateInfo With {.Descripcion = "Rptx " & Tag}))
        Assert.Equal("Rptx", designed.ReportType)
        Assert.Matches("^Report\d+\.repx$", designed.ReportName)
        Assert.Equal("<XtraReportsLayout />", designed.Report)
        Dim published As CLS_PrintTemplateInfo = Assert.Single(New CLS_PrintTemplateBAL().FindBy(New CLS_PrintTemplateInfo With {.Descripcion = "Rpt " & Tag}))
        Assert.Equal({"Rpt", "factura.rpt"}, {published.ReportType, published.ReportName})
        Dim attached As CLS_FileAttachInfo = New CLS_FileAttach().GetFileAttach("PrintTemplate", published.Id, True)
        Assert.Equal({1, 2, 3, 4}, attached.FileData.Select(Function(b) CInt(b)))
        Assert.Equal(".rpt", attached.ContentType)
        Dim offered As DataTable = CType(Member(Of LookUpEdit)(rules, "lupePlantilla").Properties.DataSource, DataTable)
        Assert.Contains(offered.Rows.Cast(Of DataRow)(), Function(r) r("TemplateName").ToString() = "Rpt " & Tag)
    End Sub

    ''' <summary>
    ''' Presses the button of the "Plantilla" cell of the new format (the last row), as the user clicks it.
    ''' </summary>
    Private Shared Sub PressTemplateButton(ByVal screen As Form)
        Dim table As DataGridView = Descendants(screen).OfType(Of DataGridView)().First()
        Dim column As Integer = table.Columns.Cast(Of DataGridViewColumn)().First(Function(c) TypeOf c Is DataGridViewButtonColumn).Index
        GetType(DataGridView).GetMethod("OnCellContentClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(table, {New DataGridViewCellEventArgs(column, table.Rows.Count - 1)})
    End Sub

End Class
