' Lists the saved e-mail templates in a grid and lets the user add, edit, delete, export and
' print-preview them through ribbon buttons. ProgramSec and IdSec scope the form: when ProgramSec
' is set, LoadEmailTemplates loads only templates carrying that pair, and new templates are
' stamped with it. Add and edit both open xFrmMailTemplate, copy its fields into a
' CLS_EmailTemplateInfo, save it through CLS_EmailTemplate and reload the grid. Each handler
' clears the shared bEnableEvents flag while it runs and restores it in Finally, so a click
' arriving mid-operation is ignored. The first Activated event checks the internal book and does
' the initial load.
Imports LORVAVEX.Common.CodeExtension
Imports LORVAVEX.MINETRA.WinForms.Common.Classes
Imports LORVAVEX.MINETRA.WinForms.Common.Forms
Imports LORVAVEX.MINETRA.CoreFoundation.eBook
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.Estuder.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Estuder.EntityObjects
Imports LORVAVEX.PROCNASA
Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports System.IO

Namespace eBook.Forms
Public Class xEBC570011
    Inherits eBookGeneralRibbonForm

    ''' <summary>
    ''' Caller-set scope key. Besides filtering the grid, its text is compared with the MailTypes
    ''' enum member names ("Sigue", "UserCode") to choose which extra tools the template editor
    ''' shows.
    ''' </summary>
    Public Property ProgramSec() As String
        Get
            Return m_ProgramSec
        End Get
        Set(value As String)
            m_ProgramSec = value
        End Set
    End Property
    Private m_ProgramSec As String

    ''' <summary>
    ''' Id paired with ProgramSec. Its meaning depends on the mode: an integrator id for Sigue, a
    ''' subset id for UserCode. It is also stored on each new template.
    ''' </summary>
    Public Property IdSec() As Integer
        Get
            Return m_IdSec
        End Get
        Set(value As Integer)
            m_IdSec = value
        End Set
    End Property
    Private m_IdSec As Integer

    Private Sub AddBarButtonItem_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles AddBarButtonItem.ItemClick
        ' Reentrancy guard shared by every handler except Search; a second click while this one
        ' runs does nothing.
        If bEnableEvents Then
            Dim eTemplate As xFrmMailTemplate
            Dim xSave As xSaveAs
            Dim lsNotAllowed As List(Of String) = Nothing
            Dim clEmailTemplate As CLS_EmailTemplateInfo
            Try
                bEnableEvents = False
                Cursor = Cursors.WaitCursor
                Dim clsConfig As New CLS_ClientConfiguration
                Dim clEstuderConfiguration As CLS_EstuderConfigurationInfo = clsConfig.GetConfig()
                ' Templates are only created once an SMTP server is configured. Otherwise the user
                ' is told where to set it and no editor opens.
                If Not String.IsNullOrEmpty(clEstuderConfiguration.SmtpServer) Then
                    eTemplate = New xFrmMailTemplate
                    With eTemplate
                        .DisplaySendButton = False
                        ' Uses IsNothing, so an empty ProgramSec still shows the recipient field,
                        ' while the mode checks below use IsNullOrEmpty and treat empty as unset.
                        .DisplayDestinatario = Not IsNothing(m_ProgramSec)
                        ' The sender address is prefilled only when the current user has a
                        ' non-blank e-mail. The display name is always copied.
                        If gUsuario.Correo IsNot Nothing AndAlso gUsuario.Correo.Trim() <> "" Then
                            .SenderEmailAddress = gUsuario.Correo
                        End If


                        .DisplayName = gUsuario.Nombre
                        ' Enum.GetName turns MailTypes.Sigue into its member name, so this matches
                        ' only when ProgramSec holds exactly that text, case included.
                        If Not String.IsNullOrEmpty(ProgramSec) AndAlso ProgramSec = [Enum].GetName(GetType(CLS_EmailTemplateInfo.MailTypes), CLS_EmailTemplateInfo.MailTypes.Sigue) Then
                            .ToolsRibbonPageGroup.Visible = True
                            .IntegradorId = IdSec
                        End If 'SIGUE
                        If Not String.IsNullOrEmpty(ProgramSec) AndAlso ProgramSec = [Enum].GetName(GetType(CLS_EmailTemplateInfo.MailTypes), CLS_EmailTemplateInfo.MailTypes.UserCode) Then
                            .ToolsRibbonPageGroup.Visible = True
                            Dim clsSubSet As New CLS_SubSet
                            ' In UserCode mode IdSec is a subset id. Its configuration tells
                            ' whether the subset reads from a book or from a view, and either way
                            ' the editor receives a book id. Any other source type leaves SourceId
                            ' unset.
                            Dim clSubSetConf As CLS_SubsetInfo = clsSubSet.GetSubSetConfiguration(IdSec)
                            Select Case clSubSetConf.SourceType
                                Case CLS_SubsetInfo.eSubSetSourceType.Book
                                    Dim clBook As CLS_BookInfo = New CLS_Book().GetBook(clSubSetConf.SourceId)
                                    .SourceId = clBook.Id
                                Case CLS_SubsetInfo.eSubSetSourceType.View
                                    Dim clView As New CLS_View(clSubSetConf.SourceId)
                                    .SourceId = clView.BookId
                            End Select
                        End If

                        If .ShowDialog = System.Windows.Forms.DialogResult.OK Then
                            ' Collects the names already in the grid so the save-as dialog can
                            ' reject duplicates. With an empty grid the list stays Nothing.
                            If TemplateGridView.RowCount > 0 Then
                                lsNotAllowed = New List(Of String)
                                For Each oTemplate As CLS_EmailTemplateInfo In TemplateGridControl.DataSource
                                    lsNotAllowed.Add(oTemplate.Name)
                                Next
                            End If

                            xSave = New xSaveAs
                            With xSave
                                .Text = "GUARDAR COMO"
                                .Intructions = "Escriba el nombre con el cual quiere guardar esta plantilla de correo electrónico."
                                .FieldPrompt = "Guardar como:"
                                .NotAllowedNames = lsNotAllowed
                                ' Cancelling the name prompt discards everything typed in the
                                ' template editor; nothing is saved.
                                If .ShowDialog() = DialogResult.OK Then
                                    clEmailTemplate = New LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks.CLS_EmailTemplateInfo
                                    With clEmailTemplate
                                        .Body = eTemplate.EmailBody
                                        .DisplayName = eTemplate.DisplayName
                                        .EmailSender = eTemplate.SenderEmailAddress
                                        .Name = xSave.SelectedName
                                        .Subject = eTemplate.Subject
                                        .SendViaMinetraWebService = eTemplate.SendViaMinetraWebService()
                                        .ProgramSec = m_ProgramSec
                                        .IdSec = m_IdSec

                                        .Destinatarios = New List(Of String)
                                        Dim str As String() = eTemplate.ComboBoxEdit1.Text.Split(New Char() {";"})

                                        For i As Integer = 0 To str.Length - 1
                                            Dim s As String = str(i)
                                            .Destinatarios.Add(s)
                                        Next


                                    End With

                                    Try
                                        Dim eTemplateBAL As New CLS_EmailTemplate
                                        ' Save returns the new template id. Only a positive id
                                        ' leads on to storing attachments and report links,
                                        ' because both are keyed by it.
                                        Dim lintRes As Integer = eTemplateBAL.Save(clEmailTemplate)
                                        If lintRes > 0 Then 'Agregarle los archivos adjuntos
                                            Dim clFileAttachBAL As New CLS_FileAttach
                                            ' Each attached file is read fully into memory and
                                            ' saved as its own record, linked by ProgramSec
                                            ' "MailAttach" and IdSec = new template id. If a read
                                            ' or save throws, the inner Catch shows the message,
                                            ' while the template and any files saved before it
                                            ' stay stored.
                                            If eTemplate.FilesPath IsNot Nothing AndAlso eTemplate.FilesPath.Count > 0 Then
                                                For Each strFilePath As String In eTemplate.FilesPath
                                                    Dim clsFileAttach As New CLS_FileAttachInfo With {
                                                        .AttachDate = Now.Date(),
                                                        .IdSec = lintRes,
                                                        .ProgramSec = "MailAttach",
                                                        .FileName = strFilePath.Split("\").Last(),
                                                        .FileData = File.ReadAllBytes(strFilePath),
                                                        .ContentType = strFilePath.Split("\").Last().Split(".").Last().ToString().ToUpper()
                                                        }
                                                    clFileAttachBAL.Save(clsFileAttach)
                                                Next
                                            End If

                                            If eTemplate.ReportList IsNot Nothing AndAlso eTemplate.ReportList.Count > 0 Then
                                                Dim clReportBAL As New CLS_ReportBAL
                                                ' Links each chosen report to the template through a
                                                ' row holding ReportId and MailTemplateId. Update
                                                ' runs after every added row, so links written
                                                ' before a failure are kept.
                                                Dim clDataset As New CLS_BookDataset("MailReportRelationBAL")
                                                For Each iRepId As Integer In eTemplate.ReportList
                                                    Dim row As DataRow = clDataset.HeaderTable.NewRow()
                                                    row("ReportId") = iRepId
                                                    row("MailTemplateId") = lintRes
                                                    clDataset.HeaderTable.Rows.Add(row)
                                                    clDataset.Update()
                                                Next
                                            End If

                                            ' Reloads the grid so the new template appears, and so
                                            ' the next add sees its name in the duplicate list.
                                            LoadEmailTemplates()
                                            MessageBox.Show("Plantilla de correo grabada correctamente.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                        End If
                                    Catch ex As Exception
                                        ' Save errors are shown here without the method prefix
                                        ' used by the outer handler, and the form stays open.
                                        MessageBox.Show(ex.Message)
                                    End Try


                                End If
                            End With
                        End If
                    End With
                Else
                    MessageBox.Show("No puede utilizar esta opción antes de que configure un servidor SMTP en la opción F5 del Estuder.")
                End If
            Catch ex As Exception
                MessageBox.Show("AddBarButtonItem_ItemClick: " & ex.Message)
            Finally
                Cursor = Cursors.Default
                ' Restored in Finally so an exception cannot leave every button permanently
                ' ignored.
                bEnableEvents = True
            End Try
        End If
    End Sub

    Private Sub EditBarButtonItem_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles EditBarButtonItem.ItemClick
        If bEnableEvents Then
            Dim clMailTemplate As CLS_EmailTemplateInfo
            Try
                Dim eTemplate As xFrmMailTemplate

                bEnableEvents = False
                Cursor = Cursors.WaitCursor

                ' Acts only when the focused row is exactly a CLS_EmailTemplateInfo. A null focus,
                ' for example an empty grid, or an object of another type makes the click do
                ' nothing.
                If TemplateGridView.GetFocusedRow() IsNot Nothing AndAlso GetType(CLS_EmailTemplateInfo).Equals(TemplateGridView.GetFocusedRow().GetType) Then
                    clMailTemplate = CType(TemplateGridView.GetFocusedRow(), CLS_EmailTemplateInfo)

                    eTemplate = New xFrmMailTemplate
                    With eTemplate
                        .DisplaySendButton = False
                        .DisplayDestinatario = Not IsNothing(m_ProgramSec)
                        ' Gives the editor the template's id along with its stored fields.
                        .IdMailTemplate = clMailTemplate.Id
                        .SenderEmailAddress = clMailTemplate.EmailSender
                        .DisplayName = clMailTemplate.DisplayName
                        .Subject = clMailTemplate.Subject
                        .EmailBody = clMailTemplate.Body
                        .SendViaMinetraWebService = clMailTemplate.SendViaMinetraWebService()

                        If Not IsNothing(clMailTemplate.Destinatarios) Then
                            For Each dest As String In clMailTemplate.Destinatarios
                                ' Rebuilds the ';'-joined recipient text, adding a separator only
                                ' once the box has text: ["a","b"] gives "a", then "a;b".
                                .ComboBoxEdit1.Text = $"{.ComboBoxEdit1.Text}{IIf(.ComboBoxEdit1.Text.Trim().Length = 0, "", ";")}{dest}"
                            Next
                        End If

                        If Not String.IsNullOrEmpty(ProgramSec) AndAlso ProgramSec = [Enum].GetName(GetType(CLS_EmailTemplateInfo.MailTypes), CLS_EmailTemplateInfo.MailTypes.Sigue) Then
                            .ToolsRibbonPageGroup.Visible = True
                            ' Same Sigue/UserCode preparation as in Add, so the editor shows the
                            ' same tools whether a template is new or existing.
                            .IntegradorId = IdSec
                        End If 'SIGUE
                        If Not String.IsNullOrEmpty(ProgramSec) AndAlso ProgramSec = [Enum].GetName(GetType(CLS_EmailTemplateInfo.MailTypes), CLS_EmailTemplateInfo.MailTypes.UserCode) Then
                            .ToolsRibbonPageGroup.Visible = True
                            Dim clsSubSet As New CLS_SubSet
                            Dim clSubSetConf As CLS_SubsetInfo = clsSubSet.GetSubSetConfiguration(IdSec)
                            Select Case clSubSetConf.SourceType
                                Case CLS_SubsetInfo.eSubSetSourceType.Book
                                    Dim clBook As CLS_BookInfo = New CLS_Book().GetBook(clSubSetConf.SourceId)
                                    .SourceId = clBook.Id
                                Case CLS_SubsetInfo.eSubSetSourceType.View
                                    Dim clView As New CLS_View(clSubSetConf.SourceId)
                                    .SourceId = clView.BookId
                            End Select
                        End If

                        If .ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                            ' Edits are written straight onto the object bound to the focused grid
                            ' row, before Save runs.
                            clMailTemplate.EmailSender = .SenderEmailAddress
                            clMailTemplate.DisplayName = .DisplayName
                            clMailTemplate.Subject = .Subject
                            clMailTemplate.Body = .EmailBody
                            ' The recipient list is replaced, not merged: whatever the combo holds
                            ' after the dialog becomes the full list.
                            clMailTemplate.Destinatarios = New List(Of String)

                            Dim str As String() = eTemplate.ComboBoxEdit1.Text.Split(New Char() {";"})

                            For i As Integer = 0 To str.Length - 1
                                Dim dest As String = str(i)
                                clMailTemplate.Destinatarios.Add(dest)
                            Next

                            clMailTemplate.SendViaMinetraWebService = .SendViaMinetraWebService()
                            Try
                                Dim eTemplateBAL As New CLS_EmailTemplate
                                ' Here Save receives an existing positive Id. Attachments and
                                ' report links are not touched in this path.
                                Dim lintRes As Integer = eTemplateBAL.Save(clMailTemplate)
                                If lintRes > 0 Then
                                    LoadEmailTemplates()
                                    MessageBox.Show("Plantilla de correo grabada correctamente.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                End If
                            Catch ex As Exception
                                MessageBox.Show(ex.Message)
                            End Try
                        End If
                    End With

                End If

            Catch ex As Exception
                MessageBox.Show("EditBarButtonItem_ItemClick: " & ex.Message)
            Finally
                Cursor = Cursors.Default
                bEnableEvents = True
            End Try
        End If
    End Sub

    Private Sub DeleteBarButtonItem_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles DeleteBarButtonItem.ItemClick
        If bEnableEvents Then
            Try
                bEnableEvents = False
                Cursor = Cursors.WaitCursor
                Dim clMailTemplate As CLS_EmailTemplateInfo
                ' Uses the same focused-row type check as Edit.
                If TemplateGridView.GetFocusedRow() IsNot Nothing AndAlso GetType(CLS_EmailTemplateInfo).Equals(TemplateGridView.GetFocusedRow().GetType) Then
                    clMailTemplate = CType(TemplateGridView.GetFocusedRow(), CLS_EmailTemplateInfo)
                    If MessageBox.Show($"¿Confirma que desea eliminar la plantilla {clMailTemplate.Name}?", "Pregunta", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                        ' An Id of 0 marks a template that was never stored, so there is nothing
                        ' to delete and the row is left alone.
                        If clMailTemplate.Id <> 0 Then
                            ' Deletion is requested by saving the template with its Id negated,
                            ' e.g. 42 becomes -42. Save is then expected to remove it, and a
                            ' result of 0 or more counts as success.
                            clMailTemplate.Id *= -1
                            Try
                                Dim eTemplateBAL As New CLS_EmailTemplate
                                Dim lintRes As Integer = eTemplateBAL.Save(clMailTemplate)
                                If lintRes >= 0 Then
                                    ' Reloading replaces the grid's objects, so the negated Id
                                    ' never stays visible after a successful delete.
                                    LoadEmailTemplates()
                                End If
                            Catch ex As Exception
                                ' The row gets its Id back, so that it is edited or deleted again as itself.
                                clMailTemplate.Id *= -1
                                ' Shown after the Id is restored, so the focused row is back in
                                ' its original state while the message is up.
                                MessageBox.Show(ex.Message)
                            End Try
                        End If
                    End If
                End If
            Catch ex As Exception
                MessageBox.Show("DeleteBarButtonItem_ItemClick: " & ex.Message)
            Finally
                Cursor = Cursors.Default
                bEnableEvents = True
            End Try
        End If
    End Sub

    Private Sub ExportBarButtonItem_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles ExportBarButtonItem.ItemClick
        If bEnableEvents Then
            Try
                bEnableEvents = False
                Cursor = Cursors.WaitCursor
                ' DoEvents lets the status text paint before the export, which blocks the UI
                ' thread while it runs.
                SetProgramMessage("Espere un momento por favor...")
                System.Windows.Forms.Application.DoEvents()
                ' Exports the grid control as currently bound and opens the result in Excel.
                CLS_Excel.ExportAndOpenExcelFile(TemplateGridControl)
            Catch ex As Exception
                ' The message prefix differs from the handler name. Both identify the export
                ' action.
                MessageBox.Show("tsbExportExcel_Click: " & ex.Message)
            Finally
                SetProgramMessage("")
                Cursor = Cursors.Default
                bEnableEvents = True
            End Try
        End If
    End Sub

    Private Sub xEBC570011_Activated(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Activated
        ' bStart makes this run only on the first activation. Later focus changes do not reload
        ' the grid.
        If bStart Then
            bStart = False
            If bEnableEvents Then
                Try
                    bEnableEvents = False
                    Cursor = Cursors.WaitCursor

                    FormNameBarStaticItem.Caption = Me.Name
                    TemplateGridView.ShowFindPanel()
                    SetProgramMessage("Obteniendo las plantillas de correo existentes...")

                    Dim clsBook As New CLS_Book
                    Dim clEmailTemplateSource As New CLS_EmailTemplate
                    ' The templates live in an internal book named by CLS_EmailTemplate. If that
                    ' book is missing, the user is sent to the table check and the form closes
                    ' without loading.
                    If clsBook.ChkifBookExists(clEmailTemplateSource.BookName) Then
                        LoadEmailTemplates()
                    Else
                        MessageBox.Show("No existe el book interno para poder usar esta configuración. Favor de ejecutar la revisión de tablas.")
                        Me.Close()
                    End If

                Catch ex As Exception
                    MessageBox.Show("xEBC570011_Activated: " & ex.Message)
                Finally
                    ' Clears the "loading" status even when loading throws or the form closes.
                    SetProgramMessage("")
                    bEnableEvents = True
                    Cursor = Cursors.Default
                End Try
            End If
        End If
    End Sub

    Private Sub VistaPreviaBarButtonItem_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles VistaPreviaBarButtonItem.ItemClick
        If bEnableEvents Then
            bEnableEvents = False
            Cursor = Cursors.WaitCursor
            Try
                ' Previews the grid as it is currently shown, with its filter and find-panel
                ' state.
                TemplateGridView.ShowPrintPreview()
            Catch ex As Exception
                MessageBox.Show($"VistaPreviaBarButtonItem_ItemClick: {ex.Message}")
            Finally
                ' Clears any status text on exit, as the other handlers do.
                SetProgramMessage("")
                bEnableEvents = True
                Cursor = Cursors.Default
            End Try
        End If
    End Sub

    Private Sub SearchBarButtonItem_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles SearchBarButtonItem.ItemClick
        ' Opens the grid's find panel. Unlike the other buttons it has no bEnableEvents guard and
        ' can run during another operation.
        TemplateGridView.ShowFindPanel()
    End Sub

    ''' <summary>
    ''' Called on first activation and after every successful add, edit or delete. It replaces the
    ''' grid's DataSource, so earlier row objects are no longer shown.
    ''' </summary>
    Private Sub LoadEmailTemplates()
        Dim clBAL As New CLS_EmailTemplate
        ' An empty filter object is used when ProgramSec is unset, so FindBy gets no scope. When
        ' ProgramSec is set, the filter carries both ProgramSec and IdSec.
        Dim clEmailTemplate As New CLS_EmailTemplateInfo
        If Not String.IsNullOrEmpty(m_ProgramSec) Then
            clEmailTemplate.ProgramSec = m_ProgramSec
            clEmailTemplate.IdSec = m_IdSec
        End If
        TemplateGridControl.DataSource = clBAL.FindBy(clEmailTemplate)
        ' Resizes the columns to the newly loaded data after each reload.
        TemplateGridView.BestFitColumns()
    End Sub

End Class
End Namespace
