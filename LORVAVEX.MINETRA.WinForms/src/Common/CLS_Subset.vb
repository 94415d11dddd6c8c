Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks

Namespace Common

    ''' <summary>
    ''' Shows a subset in a grid view: the documents (NUM_DOC &gt; 0) of its book, with the columns of the
    ''' book's template (or of the view it names), filtered by its Filter and FilterParameters (column = value). Rows
    ''' edited on the grid are written back by SaveData; new and edited documents go through the book
    ''' editor (xEBC110014).
    ''' </summary>
    Public Class CLS_Subset

        Private m_Dataset As CLS_BookDataset
        Private m_Book As CLS_BookInfo
        Private m_Fields As CLS_Template_Field_Collection
        Private m_StaticFilter As String = ""

        Public Property FilterBar As DevExpress.XtraBars.Bar
        Public Property Subset As CLS_SubsetInfo
        Public Property SubsetGridView As GridView
        Public Property TempGridCheckMarksSelection As GridCheckMarksSelection
        Public Property FilterParameters As Hashtable
        Public Property SearchBarButtonItem As DevExpress.XtraBars.BarButtonItem
        Public Property SessionId As Integer

        ''' <summary>
        ''' The subsets stored here ask no questions before loading.
        ''' </summary>
        Public ReadOnly Property HasFilterQuestions As Boolean
            Get
                Return False
            End Get
        End Property

        ''' <summary>
        ''' The book and the fields shown: a view's (Template/View) or the book's template's, hidden ones left out.
        ''' </summary>
        Private Sub LoadSource()
            If m_Book IsNot Nothing Then Exit Sub
            Dim template As CLS_Template
            If Subset.SourceType = CLS_SubsetInfo.eSubSetSourceType.Template OrElse Subset.SourceType = CLS_SubsetInfo.eSubSetSourceType.View Then
                Dim view As New CLS_View(Subset.SourceId)
                m_Book = New CLS_Book().GetBook(view.BookId)
                template = view
            Else
                m_Book = New CLS_Book().GetBook(Subset.SourceId)
                template = New CLS_Template With {.Id = m_Book.TemplateId}
            End If
            If m_Book Is Nothing Then Throw New Exception(String.Format("No existe el libro del subconjunto [{0}].", Subset.Code))
            m_Fields = New CLS_Template_Field_Collection
            m_Fields.AddRange(template.Fields.Where(Function(f) Not f.Hide AndAlso Char.ToUpperInvariant(f.SectionType) <> "D"c).OrderBy(Function(f) f.TabIndex))
        End Sub

        ''' <summary>
        ''' The grid's columns: NUM_DOC, then the fields shown, captioned by their descriptions.
        ''' </summary>
        Public Sub CreateGridStyle()
            LoadSource()
            SubsetGridView.Columns.Clear()
            SubsetGridView.Columns.Add(New GridColumn With {.FieldName = "NUM_DOC", .Name = "NUM_DOC", .Caption = "Número", .VisibleIndex = 0})
            For Each f As CLS_Template_Fields In m_Fields
                Dim column As New GridColumn With {.FieldName = f.FieldName, .Name = f.FieldName, .Caption = If(f.Description <> "", f.Description, f.FieldName), .VisibleIndex = SubsetGridView.Columns.Count}
                column.OptionsColumn.AllowEdit = Not f.Read_Only
                SubsetGridView.Columns.Add(column)
            Next
        End Sub

        ''' <summary>
        ''' The fixed filter of the subset: its own (Filter) and FilterParameters (column = value).
        ''' </summary>
        Public Sub LoadStaticFilters()
            Dim conditions As New List(Of String)
            If Subset.Filter <> "" Then conditions.Add("(" & Subset.Filter & ")")
            If FilterParameters IsNot Nothing Then
                For Each entry As DictionaryEntry In FilterParameters
                    conditions.Add(String.Format("[{0}] = '{1}'", CStr(entry.Key).TrimStart("@"c), CStr(entry.Value).Replace("'", "''")))
                Next
            End If
            m_StaticFilter = String.Join(" AND ", conditions)
            If FilterBar IsNot Nothing Then FilterBar.Visible = HasFilterQuestions
        End Sub

        ''' <summary>
        ''' Loads the subset's documents into the grid.
        ''' </summary>
        Public Sub LoadDataSource()
            LoadSource()
            m_Dataset = New CLS_BookDataset(m_Book.Id, "NUM_DOC > 0")
            m_Dataset.HeaderTable.DefaultView.RowFilter = m_StaticFilter
            SubsetGridView.GridControl.DataSource = m_Dataset.HeaderTable
            SubsetGridView.RefreshData()
        End Sub

        ''' <summary>
        ''' Writes the rows edited on the grid.
        ''' </summary>
        Public Sub SaveData()
            If m_Dataset IsNot Nothing Then m_Dataset.Update()
        End Sub

        ''' <summary>
        ''' Opens the book editor on a new document.
        ''' </summary>
        Public Sub AddBarButton()
            ShowEditor(0)
        End Sub

        ''' <summary>
        ''' Opens the book editor on the focused document.
        ''' </summary>
        Public Sub EditObject()
            Dim id As Object = SubsetGridView.GetFocusedRowCellValue("NUM_DOC")
            If id IsNot Nothing AndAlso Not IsDBNull(id) AndAlso CInt(id) > 0 Then ShowEditor(CInt(id))
        End Sub

        Public Sub DeleteObject(ByVal Id As Integer)
            LoadSource()
            Dim document As New CLS_Book_Document(m_Book)
            document.SetNumDocto(Id)
            document.Delete()
        End Sub

        ''' <summary>
        ''' The addresses in the e-mail fields of the checked rows (of the focused row without check marks).
        ''' </summary>
        Public Function GetSelectedEmailFields() As List(Of String)
            LoadSource()
            Dim rows As New List(Of DataRowView)
            If TempGridCheckMarksSelection IsNot Nothing AndAlso TempGridCheckMarksSelection.SelectedCount > 0 Then
                For i As Integer = 0 To TempGridCheckMarksSelection.SelectedCount - 1
                    rows.Add(CType(TempGridCheckMarksSelection.GetSelectedRow(i), DataRowView))
                Next
            ElseIf TypeOf SubsetGridView.GetFocusedRow() Is DataRowView Then
                rows.Add(CType(SubsetGridView.GetFocusedRow(), DataRowView))
            End If
            Dim fields As CLS_Template_Field_Collection = m_Fields.GetEmailFields()
            Return (From r In rows From f In fields
                    Let address = r(f.FieldName).ToString().Trim() Where address <> "" Select address).ToList()
        End Function

        ''' <summary>
        ''' The book editor on the document, with the fields and rules of the subset's view (or template).
        ''' </summary>
        Private Sub ShowEditor(ByVal DocumentNumber As Integer)
            LoadSource()
            Dim view As Boolean = Subset.SourceType = CLS_SubsetInfo.eSubSetSourceType.Template OrElse Subset.SourceType = CLS_SubsetInfo.eSubSetSourceType.View
            Using editor As New eBook.xEBC110014 With {.BookId = m_Book.Id, .TemplateId = If(view, Subset.SourceId, 0)}
                If DocumentNumber > 0 Then editor.DocumentNumber = DocumentNumber
                editor.ShowDialog()
            End Using
        End Sub

    End Class

End Namespace
