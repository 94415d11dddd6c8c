Imports DevExpress.XtraEditors
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks

Namespace Schedule.Forms

    ''' <summary>
    ''' Base of the agenda dialogs: they add an activity to the agenda's book
    ''' (InitialScheduleConfiguration.BookId), filling the columns of it that the book has.
    ''' </summary>
    Public Class xSCCActivityForm
        Inherits XtraForm

        ''' <summary>
        ''' Comentario is added to Controls before Buttons, so docking lays out the bottom panel
        ''' first and the memo fills the remaining space; edge-docked controls that a derived form
        ''' adds later, such as Fecha, are placed the same way.
        ''' </summary>
        Protected ReadOnly Comentario As New MemoEdit With {.Name = "ComentarioMemoEdit", .Dock = DockStyle.Fill}
        Protected ReadOnly Buttons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 34, .FlowDirection = FlowDirection.RightToLeft}
        ''' <summary>
        ''' Public and WithEvents so each derived dialog can attach its own save logic with a
        ''' Handles clause on GuardarButton.Click.
        ''' </summary>
        Public WithEvents GuardarButton As New SimpleButton With {.Name = "GuardarButton", .Text = "Guardar"}

        ''' <summary>
        ''' Must be set before the save button is clicked: SaveActivity reads its BookId and the
        ''' handlers read its Code, and if it is Nothing the resulting exception is shown by the
        ''' handler's Catch.
        ''' </summary>
        Public Property InitialScheduleConfiguration As CLS_ScheduleConfigInfo
        Public Property UserId As Integer
        Public Property Help1Answer As String = ""

        Public Sub New()
            ClientSize = New Size(420, 220)
            StartPosition = FormStartPosition.CenterParent
            Buttons.Controls.Add(GuardarButton)
            Controls.Add(Comentario)
            Controls.Add(Buttons)
        End Sub

        ''' <summary>
        ''' Adds the activity; values whose column the book lacks are left out.
        ''' </summary>
        Protected Sub SaveActivity(ByVal Values As Dictionary(Of String, Object))
            ' The condition 1 > 2 is met by no row, so the table holds the book's columns and no
            ' loaded rows before the new row is added.
            Dim agenda As New CLS_BookDataset(InitialScheduleConfiguration.BookId, "1 > 2")
            If agenda.HeaderTable Is Nothing Then Throw New Exception("No existe el libro de la agenda.")
            Dim row As DataRow = agenda.HeaderTable.NewRow()
            For Each entry As KeyValuePair(Of String, Object) In Values
                ' Keys without a matching column are skipped silently and Nothing becomes DBNull.
                ' For example, if the book has no FechaEstimada column that value is dropped, and
                ' a Nothing EditValue is stored as DBNull.
                If agenda.HeaderTable.Columns.Contains(entry.Key) Then row(entry.Key) = If(entry.Value, DBNull.Value)
            Next
            agenda.HeaderTable.Rows.Add(row)
            agenda.Update()
        End Sub

    End Class

    ''' <summary>
    ''' Records a call about a document (HelpId1) as a done activity of the agenda.
    ''' </summary>
    Public Class xSCC150011
        Inherits xSCCActivityForm

        Public Property HelpId1 As Integer

        Public Sub New()
            Text = "Registro de llamada"
        End Sub

        Private Sub GuardarButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles GuardarButton.Click
            Try
                SaveActivity(New Dictionary(Of String, Object) From {{"ScheduleConfigCode", InitialScheduleConfiguration.Code}, {"TipoActividad", "Llamada"},
                    {"FechaInicio", Now}, {"IdHelp1", HelpId1}, {"Ayuda1", Help1Answer}, {"Comentario", Comentario.Text}, {"UserId", UserId}})
                ' Setting DialogResult closes the modal dialog only on success. After an exception
                ' the form stays open so the user can try again.
                DialogResult = DialogResult.OK
            Catch ex As Exception
                MessageBox.Show(String.Format("xSCC150011: {0}", ex.Message))
            End Try
        End Sub

    End Class

    ''' <summary>
    ''' Schedules a follow-up of a document (Help1Answer holds its id) for a date.
    ''' </summary>
    Public Class xSCC140011
        Inherits xSCCActivityForm

        ''' <summary>
        ''' Defaults to tomorrow. If the user clears the editor, EditValue is Nothing and
        ''' SaveActivity stores DBNull.
        ''' </summary>
        Public ReadOnly Fecha As New DateEdit With {.Name = "FechaDateEdit", .Dock = DockStyle.Top, .EditValue = Today.AddDays(1)}

        Public Sub New()
            Text = "Calendarizar seguimiento"
            Controls.Add(Fecha)
        End Sub

        Private Sub GuardarButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles GuardarButton.Click
            Try
                SaveActivity(New Dictionary(Of String, Object) From {{"ScheduleConfigCode", InitialScheduleConfiguration.Code}, {"TipoActividad", "Seguimiento"},
                    {"FechaInicio", Now}, {"FechaEstimada", Fecha.EditValue}, {"IdHelp1", CInt(Val(Help1Answer))}, {"Comentario", Comentario.Text}, {"UserId", UserId}})
                DialogResult = DialogResult.OK
            Catch ex As Exception
                MessageBox.Show(String.Format("xSCC140011: {0}", ex.Message))
            End Try
        End Sub

    End Class

    ''' <summary>
    ''' The activities of the agenda that meet DesiredFilter (an SQL condition), under GridTitle.
    ''' </summary>
    Public Class xSCC100011
        Inherits XtraForm

        Private ReadOnly m_Grid As New DevExpress.XtraGrid.GridControl With {.Dock = DockStyle.Fill}
        Private ReadOnly m_View As New DevExpress.XtraGrid.Views.Grid.GridView

        Public Property InitialScheduleConfiguration As CLS_ScheduleConfigInfo
        Public Property DesiredFilter As String = ""
        Public Property GridTitle As String = ""

        Public Sub New()
            Text = "Historial de seguimientos"
            ClientSize = New Size(700, 400)
            m_Grid.MainView = m_View
            m_View.GridControl = m_Grid
            m_View.OptionsBehavior.Editable = False
            Controls.Add(m_Grid)
        End Sub

        ''' <summary>
        ''' Runs on first show, so the DesiredFilter, GridTitle and InitialScheduleConfiguration
        ''' values set after New and before ShowDialog are the ones used.
        ''' </summary>
        Private Sub xSCC100011_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
            Try
                m_View.ViewCaption = GridTitle
                Text = GridTitle
                m_Grid.DataSource = New CLS_BookDataset(InitialScheduleConfiguration.BookId, DesiredFilter).HeaderTable
                ' Columns are generated from the loaded table's schema, so the grid shows whatever
                ' columns the book has.
                m_View.PopulateColumns()
            Catch ex As Exception
                MessageBox.Show(String.Format("xSCC100011: {0}", ex.Message))
            End Try
        End Sub

    End Class

End Namespace
