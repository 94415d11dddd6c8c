Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects

''' <summary>
''' The HTML body of a message, edited as HTML text.
''' </summary>
Public Class HTMLEditor
    Inherits UserControl

    Private ReadOnly m_Box As New TextBox With {.Multiline = True, .Dock = DockStyle.Fill, .ScrollBars = ScrollBars.Both, .AcceptsReturn = True, .AcceptsTab = True}

    Public Sub New()
        Controls.Add(m_Box)
    End Sub

    Public Property BodyInnerHTML As String
        Get
            Return m_Box.Text
        End Get
        Set(ByVal value As String)
            m_Box.Text = If(value, "")
        End Set
    End Property

    ''' <summary>
    ''' The body's text without its tags.
    ''' </summary>
    Public Property BodyInnerText As String
        Get
            Return Net.WebUtility.HtmlDecode(System.Text.RegularExpressions.Regex.Replace(m_Box.Text, "<[^>]*>", ""))
        End Get
        Set(ByVal value As String)
            m_Box.Text = Net.WebUtility.HtmlEncode(If(value, ""))
        End Set
    End Property

    Public Property BodyBackColor As Color
        Get
            Return m_Box.BackColor
        End Get
        Set(ByVal value As Color)
            m_Box.BackColor = value
        End Set
    End Property

    ''' <summary>
    ''' The HTML document shown (none: the body is edited as text).
    ''' </summary>
    Public Property Document As Object

End Class

''' <summary>
''' The attachments of a message: files and reports (sent as PDF), listed in one line.
''' </summary>
Public Class CTL_MailFilesAttached
    Inherits UserControl

    Private ReadOnly m_List As New Label With {.Dock = DockStyle.Fill, .AutoEllipsis = True}

    Public Property FilesPath As List(Of String)
    Public Property ReportAttached As List(Of Integer)
    Public Property MailTemplateId As Integer

    Public Sub New()
        Controls.Add(m_List)
    End Sub

    ''' <summary>
    ''' Adds the files the user picks.
    ''' </summary>
    Public Sub AddFiles()
        Using dialog As New OpenFileDialog With {.Multiselect = True}
            If dialog.ShowDialog() <> DialogResult.OK Then Exit Sub
            For Each f As String In dialog.FileNames
                AddFiles(f)
            Next
        End Using
    End Sub

    Public Sub AddFiles(ByVal Path As String)
        If FilesPath Is Nothing Then FilesPath = New List(Of String)
        If Not FilesPath.Contains(Path) Then FilesPath.Add(Path)
        ShowList()
    End Sub

    ''' <summary>
    ''' Adds the report whose name the user types.
    ''' </summary>
    Public Sub AddReport()
        Dim name As String = InputBox("Nombre del reporte:", "Adjuntar reporte")
        If name.Trim() = "" Then Exit Sub
        Dim id As Integer = New CLS_ReportBAL().GetId(name.Trim())
        If id > 0 Then AddReport(id) Else MessageBox.Show(String.Format("No existe el reporte [{0}].", name.Trim()), "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Public Sub AddReport(ByVal ReportId As Integer)
        If ReportAttached Is Nothing Then ReportAttached = New List(Of Integer)
        If Not ReportAttached.Contains(ReportId) Then ReportAttached.Add(ReportId)
        ShowList()
    End Sub

    Private Sub ShowList()
        Dim names As New List(Of String)
        If FilesPath IsNot Nothing Then names.AddRange(FilesPath.Select(Function(f) IO.Path.GetFileName(f)))
        If ReportAttached IsNot Nothing Then names.AddRange(ReportAttached.Select(Function(r) String.Format("Reporte {0}", r)))
        m_List.Text = String.Join("; ", names)
    End Sub

End Class

''' <summary>
''' The reports of the report store as PDF files: the report's SQL, its questions answered in order by
''' the parameters, and its rows written as a table.
''' </summary>
Public Class CLS_Report

    ''' <summary>
    ''' Writes the report's rows to a PDF file in the folder; returns its path ("" when there is no such report).
    ''' </summary>
    Public Function ExportReportToPDF(ByVal ReportName As String, ByVal Params As ArrayList, ByVal Folder As String) As String
        Dim reports As New CLS_ReportBAL
        Dim report As CLS_ReportInfo = reports.GetReport(ReportName)
        If report Is Nothing Then Return ""
        Dim questions As List(Of CLS_ReportQuestionInfo) = reports.GetReportVariables(report.Id).ToList()
        Dim table As New DataTable
        Using cn As New SqlClient.SqlConnection(LORVAVEX.PROCNASA.GLOBAL.CONFIG.SystemConnectionString),
              cmd As New SqlClient.SqlCommand(report.SQLStatement, cn), adapter As New SqlClient.SqlDataAdapter(cmd)
            For i As Integer = 0 To Math.Min(questions.Count, If(Params Is Nothing, 0, Params.Count)) - 1
                cmd.Parameters.AddWithValue(questions(i).FilterName, If(Params(i), DBNull.Value))
            Next
            adapter.Fill(table)
        End Using
        IO.Directory.CreateDirectory(Folder)
        Dim path As String = IO.Path.Combine(Folder, String.Format("{0}_{1:yyyyMMddHHmmss}.pdf", report.Name, Now))
        Using grid As New DevExpress.XtraGrid.GridControl, view As New DevExpress.XtraGrid.Views.Grid.GridView
            grid.MainView = view
            view.GridControl = grid
            grid.DataSource = table
            grid.ForceInitialize()
            view.PopulateColumns()
            grid.ExportToPdf(path)
        End Using
        Return path
    End Function

End Class
