Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Ribbon
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects

Namespace eBook

    ''' <summary>
    ''' The book editor: the documents of book BookId in a list, and the header fields of one document
    ''' (DocumentNumber; a new one when 0) laid out as its template places them (Coord_X/Coord_Y), each
    ''' editor named by its field. Save writes the document through the framework (CLS_Book_Document).
    ''' With OnlyOneDocument the list and the New/Delete buttons are hidden. ShowDialog answers OK once a
    ''' document was saved.
    ''' </summary>
    Public Class xEBC110014
        Inherits eBookGeneralRibbonForm

        Public WithEvents NewBarButtonItem As New BarButtonItem With {.Caption = "Nuevo", .Name = "NewBarButtonItem"}
        Public WithEvents SaveBarButtonItem As New BarButtonItem With {.Caption = "Guardar", .Name = "SaveBarButtonItem"}
        Public WithEvents DeleteBarButtonItem As New BarButtonItem With {.Caption = "Eliminar", .Name = "DeleteBarButtonItem"}
        Public WithEvents HelpBarButtonItem As New BarButtonItem With {.Caption = "Documentación", .Name = "HelpBarButtonItem"}
        Public DocumentsGridControl As New GridControl With {.Name = "DocumentsGridControl", .Dock = DockStyle.Left, .Width = 280}
        Public WithEvents DocumentsGridView As New GridView With {.Name = "DocumentsGridView"}
        ''' <summary>
        ''' AutoScroll lets the user reach editors whose template coordinates place them beyond the
        ''' visible panel.
        ''' </summary>
        Public FieldsPanel As New Panel With {.Name = "FieldsPanel", .Dock = DockStyle.Fill, .AutoScroll = True}

        Private m_Book As CLS_BookInfo
        Private m_Fields As New List(Of CLS_Template_Fields)
        ''' <summary>
        ''' Editors are keyed by field name ignoring case, so a name whose case differs from the
        ''' template still finds its editor.
        ''' </summary>
        Private ReadOnly m_Editors As New Dictionary(Of String, BaseEdit)(StringComparer.OrdinalIgnoreCase)
        Private m_Document As CLS_Book_Document
        ''' <summary>
        ''' Set after any successful save and read when closing.
        ''' </summary>
        Private m_Saved As Boolean
        ''' <summary>
        ''' Gates FocusedRowChanged: False until the form is first shown and while LoadDocuments
        ''' rebinds the list, so those focus changes do not reload the editors.
        ''' </summary>
        Private m_Ready As Boolean

        Public Property BookId As Integer
        ''' <summary>
        ''' The template whose fields and rules the editor shows (a view of the book); the book's own when 0.
        ''' </summary>
        Public Property TemplateId As Integer
        ''' <summary>
        ''' ShowDocument resets this to 0 when the number is not found, and SaveDocument sets it to
        ''' the saved number.
        ''' </summary>
        Public Property DocumentNumber As Integer
        Public Property OnlyOneDocument As Boolean
        Public Property UrlDocumentation As String = ""

        ''' <summary>
        ''' ExitBarButtonItem comes from the base form; every item is registered in
        ''' RibbonControl.Items before being linked into the group.
        ''' </summary>
        Public Sub New()
            Dim group As New RibbonPageGroup With {.Name = "DocumentoRibbonPageGroup", .Text = "Documento"}
            RibbonControl.Items.AddRange(New BarItem() {NewBarButtonItem, SaveBarButtonItem, DeleteBarButtonItem, HelpBarButtonItem, ExitBarButtonItem})
            For Each item As BarItem In New BarItem() {NewBarButtonItem, SaveBarButtonItem, DeleteBarButtonItem, HelpBarButtonItem, ExitBarButtonItem}
                group.ItemLinks.Add(item)
            Next
            Dim page As New RibbonPage With {.Name = "LibroRibbonPage", .Text = "Libro"}
            page.Groups.Add(group)
            RibbonControl.Pages.Add(page)
            DocumentsGridControl.MainView = DocumentsGridView
            DocumentsGridView.GridControl = DocumentsGridControl
            DocumentsGridView.OptionsBehavior.Editable = False
            ClientPanel.Controls.Add(FieldsPanel)
            ' FieldsPanel (fill) is added before the list (left), so the list docks first at 280
            ' pixels and the fields take the remaining width.
            ClientPanel.Controls.Add(DocumentsGridControl)
            ClientSize = New Size(1000, 600)
            StartPosition = FormStartPosition.CenterParent
        End Sub

        Private Sub xEBC110014_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
            ' The body runs only while bStart is True and clears it, so the editors are created
            ' once per form.
            If Not bStart Then Exit Sub
            bStart = False
            Try
                m_Book = New CLS_Book().GetBook(BookId)
                ' A missing book throws into the Catch, which shows the message and leaves the
                ' form without editors.
                If m_Book Is Nothing Then Throw New Exception(String.Format("No existe el libro [{0}].", BookId))
                Text = m_Book.Description
                FormNameBarStaticItem.Caption = Name
                VersionBarStaticItem.Caption = Application.ProductVersion
                If LORVAVEX.PROCNASA.GLOBAL.gUsuario IsNot Nothing Then UserNameBarStaticItem.Caption = LORVAVEX.PROCNASA.GLOBAL.gUsuario.Nombre
                HelpBarButtonItem.Visibility = If(String.IsNullOrEmpty(UrlDocumentation), BarItemVisibility.Never, BarItemVisibility.Always)
                ' Hidden fields and those of section type D are left out, and the rest are sorted
                ' by TabIndex; with TemplateId 0 and a book whose template is 4, template 4's
                ' fields are used.
                m_Fields = New CLS_Template With {.Id = If(TemplateId > 0, TemplateId, m_Book.TemplateId)}.Fields.
                    Where(Function(f) Not f.Hide AndAlso Char.ToUpperInvariant(f.SectionType) <> "D"c).OrderBy(Function(f) f.TabIndex).ToList()
                ' The editors must exist before ShowDocument, which looks each field up in
                ' m_Editors and would throw on a missing key.
                CreateEditors()
                If OnlyOneDocument Then
                    DocumentsGridControl.Visible = False
                    NewBarButtonItem.Visibility = BarItemVisibility.Never
                    DeleteBarButtonItem.Visibility = BarItemVisibility.Never
                End If
                ' ShowDocument runs first so that DocumentNumber is already 0 for an unknown
                ' number when LoadDocuments looks for the row to focus.
                ShowDocument(DocumentNumber)
                If Not OnlyOneDocument Then LoadDocuments()
            Catch ex As Exception
                MessageBox.Show(String.Format("xEBC110014_Load: {0}", ex.Message))
            End Try
        End Sub

        ''' <summary>
        ''' A caption and an editor per field, at the field's coordinates: a date editor for FECHA, a check
        ''' box for LOGICO, a text editor for the others.
        ''' </summary>
        Private Sub CreateEditors()
            For Each f As CLS_Template_Fields In m_Fields
                Dim editor As BaseEdit
                ' The type is trimmed and upper-cased before matching, so "fecha " still gets a
                ' date editor.
                Select Case f.FieldType.Trim().ToUpperInvariant()
                    Case "FECHA" : editor = New DateEdit
                    Case "LOGICO", "BOOLEANO" : editor = New CheckEdit
                    Case Else
                        Dim text As New TextEdit
                        ' Only text fields get a length limit: a TEXTO field of length 30 gets
                        ' MaxLength 30, while a NUMERO field of length 10 gets none.
                        If f.Length > 0 AndAlso f.FieldType.Trim().ToUpperInvariant() <> "NUMERO" Then text.Properties.MaxLength = f.Length
                        editor = text
                End Select
                editor.Name = f.FieldName
                ' The caption is 155 wide at Coord_X and the editor starts 160 to its right;
                ' Coord_X 20 and Coord_Y 40 put the caption at (20, 43) and the editor at (180,
                ' 40), with the caption 3 pixels lower so the texts line up.
                editor.Location = New Point(f.Coord_X + 160, f.Coord_Y)
                editor.Width = If(f.Width > 0, f.Width, 200)
                editor.TabIndex = f.TabIndex
                editor.Enabled = Not f.Read_Only
                Dim caption As New Label With {.Text = If(f.Description <> "", f.Description, f.FieldName) & If(f.isMandatory, " *", ""),
                                               .Location = New Point(f.Coord_X, f.Coord_Y + 3), .Width = 155, .Name = f.FieldName & "Label"}
                FieldsPanel.Controls.Add(caption)
                FieldsPanel.Controls.Add(editor)
                ' Assigning through the indexer means a repeated field name replaces the earlier
                ' entry instead of throwing.
                m_Editors(f.FieldName) = editor
            Next
        End Sub

        ''' <summary>
        ''' Lists the documents (number and first fields), the shown one focused.
        ''' </summary>
        Protected Sub LoadDocuments()
            ' The caller's m_Ready is saved and restored, so rebinding and refocusing here never
            ' trigger ShowDocument.
            Dim ready As Boolean = m_Ready
            m_Ready = False
            ' The list shows NUM_DOC plus at most the first three fields in TabIndex order; with
            ' two fields it has three columns.
            Dim columns As String() = {"NUM_DOC"}.Concat(m_Fields.Take(3).Select(Function(f) f.FieldName)).ToArray()
            ' ToTable(False, columns) copies only those columns and keeps every row that passes
            ' the NUM_DOC > 0 filter.
            Dim documents As DataTable = New CLS_BookDataset(m_Book.Id, "NUM_DOC > 0").HeaderTable.DefaultView.ToTable(False, columns)
            DocumentsGridControl.DataSource = documents
            DocumentsGridView.PopulateColumns()
            Dim shown As DataRow = documents.Select().FirstOrDefault(Function(r) CInt(r("NUM_DOC")) = DocumentNumber)
            ' When the shown document is new or not listed, no row is found and the focus stays
            ' wherever the grid put it.
            If shown IsNot Nothing Then DocumentsGridView.FocusedRowHandle = documents.Rows.IndexOf(shown)
            m_Ready = ready
        End Sub

        ''' <summary>
        ''' Shows document n (a new one with the fields' default values when n is 0 or unknown).
        ''' </summary>
        Protected Sub ShowDocument(ByVal n As Integer)
            ' A fresh document object is created for every display, so m_Document always matches
            ' what the editors show.
            m_Document = New CLS_Book_Document(m_Book)
            m_Document.SetNumDocto(n)
            Dim row As DataRow = If(m_Document.dtEnc.Rows.Count > 0, m_Document.dtEnc.Rows(0), Nothing)
            ' A number with no header row is treated as new: asking for 57 when it does not exist
            ' gives DocumentNumber 0, Delete disabled and the "Documento nuevo" message.
            DocumentNumber = If(row Is Nothing, 0, n)
            For Each f As CLS_Template_Fields In m_Fields
                ' A new document takes each field's default text, or Nothing when the default is
                ' blank; an existing one reads the column named like the field, which must exist
                ' in dtEnc.
                Dim value As Object = If(row Is Nothing, If(f.DefaultValue <> "", CType(f.DefaultValue, Object), Nothing), row(f.FieldName))
                Dim editor As BaseEdit = m_Editors(f.FieldName)
                If IsDBNull(value) Then value = Nothing
                ' Check boxes always get a Boolean, so a DBNull or missing value shows as
                ' unchecked.
                If TypeOf editor Is CheckEdit Then value = value IsNot Nothing AndAlso CBool(value)
                editor.EditValue = value
            Next
            DeleteBarButtonItem.Enabled = DocumentNumber > 0
            SetProgramMessage(If(DocumentNumber > 0, String.Format("Documento {0}", DocumentNumber), "Documento nuevo"))
        End Sub

        ''' <summary>
        ''' Writes the editors' values into the document and saves it; False (with a message) when a
        ''' mandatory field is empty or a value does not fit its field.
        ''' </summary>
        Public Function SaveDocument() As Boolean
            ' Values are compared as text after trimming, and a check box converts to "True" or
            ' "False", which is never blank.
            Dim missing As CLS_Template_Fields = m_Fields.FirstOrDefault(Function(f) f.isMandatory AndAlso String.IsNullOrWhiteSpace(Convert.ToString(m_Editors(f.FieldName).EditValue)))
            If missing IsNot Nothing Then
                MessageBox.Show(String.Format("El campo [{0}] es obligatorio.", If(missing.Description <> "", missing.Description, missing.FieldName)), "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If
            ' A new document gets a detached row, which is added to dtEnc only after every value
            ' has been accepted.
            Dim row As DataRow = If(m_Document.dtEnc.Rows.Count > 0, m_Document.dtEnc.Rows(0), m_Document.dtEnc.NewRow())
            For Each f As CLS_Template_Fields In m_Fields
                Dim value As Object = m_Editors(f.FieldName).EditValue
                Try
                    ' Nothing becomes DBNull, and so does blank text for a non-string column;
                    ' string columns keep the blank text. A value the column cannot take throws,
                    ' and fields written before it stay in the row.
                    row(f.FieldName) = If(value Is Nothing OrElse (TypeOf value Is String AndAlso CStr(value).Trim() = "" AndAlso row.Table.Columns(f.FieldName).DataType IsNot GetType(String)), DBNull.Value, value)
                Catch ex As Exception
                    MessageBox.Show(String.Format("El valor del campo [{0}] no es válido.", If(f.Description <> "", f.Description, f.FieldName)), "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return False
                End Try
            Next
            If row.RowState = DataRowState.Detached Then m_Document.dtEnc.Rows.Add(row)
            ' After the save, HDRId gives the document number, which for a new document is the
            ' number just assigned.
            m_Document.Save()
            m_Saved = True
            Dim saved As Integer = m_Document.HDRId
            DocumentNumber = saved
            ' The list is reloaded before ShowDocument, with DocumentNumber already set to the
            ' saved number, so the saved row is the one focused.
            If Not OnlyOneDocument Then LoadDocuments()
            ' The document is re-read from the book, so the editors show what was stored.
            ShowDocument(saved)
            SetProgramMessage(String.Format("Documento {0} guardado.", DocumentNumber))
            Return True
        End Function

        Private Sub SaveBarButtonItem_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles SaveBarButtonItem.ItemClick
            Try
                ' A False result has already shown its own message; only exceptions, such as those
                ' from the save itself, reach the Catch.
                SaveDocument()
            Catch ex As Exception
                MessageBox.Show(String.Format("SaveBarButtonItem_ItemClick: {0}", ex.Message))
            End Try
        End Sub

        Private Sub NewBarButtonItem_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles NewBarButtonItem.ItemClick
            ShowDocument(0)
        End Sub

        Private Sub DeleteBarButtonItem_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles DeleteBarButtonItem.ItemClick
            Try
                ' A new, unsaved document has nothing to delete.
                If DocumentNumber <= 0 Then Exit Sub
                If MessageBox.Show(String.Format("¿Confirma que desea eliminar el documento {0}?", DocumentNumber), "Pregunta", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
                m_Document.Delete()
                LoadDocuments()
                ' After deleting, the form moves to a blank new document.
                ShowDocument(0)
            Catch ex As Exception
                MessageBox.Show(String.Format("DeleteBarButtonItem_ItemClick: {0}", ex.Message))
            End Try
        End Sub

        Private Sub HelpBarButtonItem_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles HelpBarButtonItem.ItemClick
            ' The button is visible only when UrlDocumentation is not empty; Process.Start hands
            ' the URL to the shell to open.
            Process.Start(UrlDocumentation)
        End Sub

        Private Sub DocumentsGridView_FocusedRowChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles DocumentsGridView.FocusedRowChanged
            If Not m_Ready Then Exit Sub
            Dim n As Object = DocumentsGridView.GetFocusedRowCellValue("NUM_DOC")
            ' Only a different, non-null number loads; the new values replace whatever is in the
            ' editors without saving it.
            If m_Book IsNot Nothing AndAlso n IsNot Nothing AndAlso Not IsDBNull(n) AndAlso CInt(n) <> DocumentNumber Then ShowDocument(CInt(n))
        End Sub

        Private Sub xEBC110014_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
            ' Shown fires after the first display, once Load has already bound and focused the
            ' list.
            m_Ready = True
        End Sub

        Private Sub xEBC110014_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
            ' Any earlier save counts, even when later edits are discarded; without a save,
            ' DialogResult keeps whatever value the close set.
            If m_Saved Then DialogResult = DialogResult.OK
        End Sub

    End Class

End Namespace
