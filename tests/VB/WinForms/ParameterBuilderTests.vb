Imports System.Windows.Forms
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.Estuder.EntityObjects
Imports LORVAVEX.MINETRA.WinForms.eBook.Forms
Imports LORVAVEX.PROCNASA
Imports LORVAVEX.PROCNASA.DataAccess

''' <summary>
''' The parameter builder of a process (008 xEBC760010).
''' </summary>
<Collection("GUI")>
Public Class ParameterBuilderTests
    Implements IDisposable

    Private ReadOnly Builder As xEBC760010
    Private ReadOnly Process As New CLS_ButtonInfo

    Public Sub New()
        SignIn()
        Dim estuder As String = [GLOBAL].CONFIG.EstuderConnectionString
        SqlHelper.ExecuteNonQuery("DELETE FROM dbModuleVariables", estuder)
        SqlHelper.ExecuteNonQuery("INSERT INTO dbModuleVariables (Kind, Name) VALUES ('BOOK', 'IDDOC'), ('BOOK', 'CLIENTE'), ('VISTA', 'FILTRO')", estuder)
        ' The report name gets a fresh GUID suffix so each run saves a distinct report. Its single
        ' prompt "Fecha inicial " has a trailing space, which the tests expect trimmed in the
        ' combo and dropped in the saved parameters.
        Dim report As Integer = New CLS_ReportBAL().Save(New CLS_ReportInfo With {.Name = "Ventas " & Guid.NewGuid().ToString("N"), .SQLStatement = "SELECT 1"},
                                                        New List(Of CLS_ReportQuestionInfo) From {New CLS_ReportQuestionInfo With {.FilterName = "@Desde", .FilterPrompt = "Fecha inicial "}})
        Builder = New xEBC760010 With {.OptionType = CLS_OptionTypeInfo.eMinetraElement.BOOK, .ProcessInfo = Process, .m_idSourceReport = report}
        Builder.Show()
        ' Pumping messages after Show lets the form's load handlers fill its grids and combo
        ' before any test reads them.
        Application.DoEvents()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Builder.Dispose()
    End Sub

    ''' <summary>
    ''' Focuses the grid row whose VAR_NAME matches, failing through Single if no row or several
    ''' rows match, then raises a click so the form takes that variable up.
    ''' </summary>
    Private Sub ClickVariable(ByVal name As String)
        Dim view As GridView = Member(Of GridView)(Builder, "VariablesGridView")
        view.FocusedRowHandle = Enumerable.Range(0, view.RowCount).Single(Function(i) CStr(view.GetRowCellValue(i, "VAR_NAME")) = name)
        Raise(Member(Of GridControl)(Builder, "VariablesGridControl").Controls.OfType(Of DataGridView)().Single(), "OnClick", EventArgs.Empty)
    End Sub

    Private Sub Type(ByVal edit As String, ByVal text As String)
        Member(Of TextEdit)(Builder, edit).Text = text
        ' Setting Text alone fires no key handler; the raised key-up with an arbitrary key makes
        ' the form react to the typed value.
        Raise(Member(Of TextEdit)(Builder, edit), "OnKeyUp", New KeyEventArgs(Keys.A))
    End Sub

    ''' <summary>
    ''' Opened for a book's process, it lists the book variables and the prompts of the source report.
    ''' </summary>
    <Fact>
    Public Sub ListsTheVariablesOfItsKindAndTheReportsPrompts()
        Assert.Equal("BOOK", Builder.Text)
        Dim view As GridView = Member(Of GridView)(Builder, "VariablesGridView")
        ' Only the two BOOK rows are expected; the VISTA row inserted by the constructor must not
        ' be listed.
        Assert.Equal({"CLIENTE", "IDDOC"}, Enumerable.Range(0, view.RowCount).Select(Function(i) CStr(view.GetRowCellValue(i, "VAR_NAME"))).ToArray())
        Assert.Equal({"Fecha inicial"}, Member(Of ComboBoxEdit)(Builder, "ParamRepoMainTextEdit").Properties.Items.Cast(Of Object)().ToArray())
    End Sub

    ''' <summary>
    ''' A constant, a variable and a report prompt given to three variables make the process's
    ''' parameters, which Guardar hands to the process.
    ''' </summary>
    <Fact>
    Public Sub BuildsTheParametersAndSavesThemInTheProcess()
        ClickVariable("IDDOC")
        ' Picking a variable starts the preview as its name followed by "=".
        Assert.Equal("IDDOC=", Member(Of TextEdit)(Builder, "PreviewTextEdit").Text)
        Member(Of RadioButton)(Builder, "ConstanteRadioButton").Checked = True
        Type("ConstanteTextEdit", "5")
        Member(Of SimpleButton)(Builder, "TerminarSimpleButton").PerformClick()

        ClickVariable("CLIENTE")
        ' The constant radio is unchecked explicitly before the variable one is checked.
        Member(Of RadioButton)(Builder, "ConstanteRadioButton").Checked = False
        Member(Of RadioButton)(Builder, "VariableRadioButton").Checked = True
        Type("VariableTextEdit", "CLI")
        Member(Of SimpleButton)(Builder, "TerminarSimpleButton").PerformClick()

        ClickVariable("IDDOC")
        Member(Of ComboBoxEdit)(Builder, "ParamRepoMainTextEdit").SelectedIndex = 0
        Member(Of SimpleButton)(Builder, "TerminarSimpleButton").PerformClick()

        Member(Of BarItem)(Builder, "SaveBarButtonItem").PerformClick()
        ' Each Terminar click appends one entry ending in ";", except the last. The constant 5
        ' becomes "5" in quotes, the variable CLI becomes &CLI, and the prompt "Fecha inicial "
        ' becomes $Fechainicial with its spaces removed. IDDOC appears twice because it was given
        ' two values.
        Assert.Equal("IDDOC=""5"";CLIENTE=&CLI;IDDOC=$Fechainicial", Process.MinetraParameters)
        ' Guardar also hides the builder once the parameters are handed to the process.
        Assert.False(Builder.Visible)
    End Sub

End Class
