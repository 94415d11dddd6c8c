Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid

Namespace Common

    ''' <summary>
    ''' Check marks on the rows of a grid view: a check column in front of the others. The selection is
    ''' the ticked rows themselves, in the order ticked: a row stays selected when the view no longer
    ''' shows it (its filter drops it) until ClearSelection, or until the view's data source changes.
    ''' </summary>
    Public Class GridCheckMarksSelection

        Private ReadOnly m_View As GridView
        Private ReadOnly m_Column As GridColumn
        Private ReadOnly m_Selection As New List(Of Object)
        Private m_Source As Object

        Public Sub New(ByVal View As GridView)
            m_View = View
            m_Column = New GridColumn With {.FieldName = "CheckMarkSelection", .Name = "CheckMarkSelection", .Caption = " ",
                                            .UnboundType = DevExpress.Data.UnboundColumnType.Boolean, .Width = 30}
            m_View.Columns.Add(m_Column)
            m_Column.VisibleIndex = 0
            m_Source = m_View.DataSource
            AddHandler m_View.CustomUnboundColumnData, AddressOf View_CustomUnboundColumnData
        End Sub

        Private Function Handles_() As IEnumerable(Of Integer)
            Return Enumerable.Range(0, m_View.RowCount).Select(Function(i) m_View.GetVisibleRowHandle(i)).Where(Function(h) m_View.IsDataRow(h))
        End Function

        ''' <summary>
        ''' The ticked rows, emptied when the view's data source is another than when they were ticked.
        ''' </summary>
        Private Function Selected() As List(Of Object)
            If m_View.DataSource IsNot m_Source Then
                m_Source = m_View.DataSource
                m_Selection.Clear()
            End If
            Return m_Selection
        End Function

        ''' <summary>
        ''' Where the row is in the selection, -1 when it is not (a table's row is known by its DataRow: a
        ''' view hands out new DataRowViews of it).
        ''' </summary>
        Private Function IndexOf(ByVal Row As Object) As Integer
            Dim key As Object = If(TypeOf Row Is DataRowView, CType(Row, DataRowView).Row, Row)
            Return Selected().FindIndex(Function(r) Equals(If(TypeOf r Is DataRowView, CType(r, DataRowView).Row, r), key))
        End Function

        ''' <summary>
        ''' The check column shows whether its row is selected; ticking or unticking it selects or drops the row.
        ''' </summary>
        Private Sub View_CustomUnboundColumnData(ByVal sender As Object, ByVal e As CustomColumnDataEventArgs)
            If e.Column IsNot m_Column Then Exit Sub
            Dim at As Integer = IndexOf(e.Row)
            If e.IsGetData Then
                e.Value = at >= 0
            ElseIf at < 0 AndAlso Equals(e.Value, True) Then
                m_Selection.Add(e.Row)
            ElseIf at >= 0 AndAlso Not Equals(e.Value, True) Then
                m_Selection.RemoveAt(at)
            End If
        End Sub

        Public ReadOnly Property SelectedCount As Integer
            Get
                Return Selected().Count
            End Get
        End Property

        ''' <summary>
        ''' The row (its DataRowView for a table) of the Index-th checked row.
        ''' </summary>
        Public Function GetSelectedRow(ByVal Index As Integer) As Object
            Return Selected()(Index)
        End Function

        Public Function IsRowSelected(ByVal RowHandle As Integer) As Boolean
            Dim row As Object = m_View.GetRow(RowHandle)
            Return row IsNot Nothing AndAlso IndexOf(row) >= 0
        End Function

        Public Sub SelectAll()
            For Each h As Integer In Handles_().ToList()
                m_View.SetRowCellValue(h, m_Column, True)
            Next
        End Sub

        Public Sub ClearSelection()
            Selected().Clear()
            m_View.RefreshData()
        End Sub

    End Class

End Namespace
