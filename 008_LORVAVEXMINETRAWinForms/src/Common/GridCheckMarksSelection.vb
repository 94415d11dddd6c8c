Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid

Namespace Common

    ''' <summary>
    ''' Check marks on the rows of a grid view: a check column in front of the others; the rows checked
    ''' are the selection (in the order shown).
    ''' </summary>
    Public Class GridCheckMarksSelection

        Private ReadOnly m_View As GridView
        Private ReadOnly m_Column As GridColumn

        Public Sub New(ByVal View As GridView)
            m_View = View
            m_Column = New GridColumn With {.FieldName = "CheckMarkSelection", .Name = "CheckMarkSelection", .Caption = " ",
                                            .UnboundType = DevExpress.Data.UnboundColumnType.Boolean, .Width = 30}
            m_View.Columns.Add(m_Column)
            m_Column.VisibleIndex = 0
        End Sub

        Private Function Handles_() As IEnumerable(Of Integer)
            Return Enumerable.Range(0, m_View.RowCount).Select(Function(i) m_View.GetVisibleRowHandle(i)).Where(Function(h) m_View.IsDataRow(h))
        End Function

        Private Function Selected() As List(Of Integer)
            Return Handles_().Where(Function(h) IsRowSelected(h)).ToList()
        End Function

        Public ReadOnly Property SelectedCount As Integer
            Get
                Return Selected().Count
            End Get
        End Property

        ''' <summary>
        ''' The row (its DataRowView for a table) of the Index-th checked row.
        ''' </summary>
        Public Function GetSelectedRow(ByVal Index As Integer) As Object
            Return m_View.GetRow(Selected()(Index))
        End Function

        Public Function IsRowSelected(ByVal RowHandle As Integer) As Boolean
            Dim value As Object = m_View.GetRowCellValue(RowHandle, m_Column)
            Return TypeOf value Is Boolean AndAlso CBool(value)
        End Function

        Public Sub SelectAll()
            For Each h As Integer In Handles_().ToList()
                m_View.SetRowCellValue(h, m_Column, True)
            Next
        End Sub

        Public Sub ClearSelection()
            For Each h As Integer In Handles_().ToList()
                m_View.SetRowCellValue(h, m_Column, False)
            Next
        End Sub

    End Class

End Namespace
