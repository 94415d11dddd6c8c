''' <summary>
''' The pieces of the typed DataSet ReportsDataSet that the first commit's generated files lack: the
''' BuildFilterXtraUserControl table, the rest of the BookFieldsXtraUserControl and FieldsXtraUserControl
''' tables, and the row-change events that the generated files name.
''' </summary>
Partial Public Class ReportsDataSet

    ''' <summary>
    ''' This carries the data for a row change: the row, typed by TRow, and its DataRowAction. Each
    ''' table's event class below fixes TRow and only forwards its constructor.
    ''' </summary>
    Public Class RowChangeEvent(Of TRow As Global.System.Data.DataRow)
        Inherits Global.System.EventArgs

        ''' <summary>
        ''' These are read-only fields set once by the constructor, so handlers cannot replace the
        ''' row or the action.
        ''' </summary>
        Public ReadOnly Row As TRow
        Public ReadOnly Action As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As TRow, ByVal action As Global.System.Data.DataRowAction)
            Me.Row = row
            Me.Action = action
        End Sub
    End Class

    ''' <summary>
    ''' Each of the five tables pairs a handler delegate taking (sender, event) with an event class
    ''' over its own row type, and the same pattern repeats below.
    ''' </summary>
    Public Delegate Sub GeneralRowChangeEventHandler(ByVal sender As Object, ByVal e As GeneralRowChangeEvent)

    Public Class GeneralRowChangeEvent
        Inherits RowChangeEvent(Of GeneralRow)
        Public Sub New(ByVal row As GeneralRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New(row, action)
        End Sub
    End Class

    Public Delegate Sub ComplementaryBooksRowChangeEventHandler(ByVal sender As Object, ByVal e As ComplementaryBooksRowChangeEvent)

    Public Class ComplementaryBooksRowChangeEvent
        Inherits RowChangeEvent(Of ComplementaryBooksRow)
        Public Sub New(ByVal row As ComplementaryBooksRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New(row, action)
        End Sub
    End Class

    Public Delegate Sub BookRelationXtraUserControlRowChangeEventHandler(ByVal sender As Object, ByVal e As BookRelationXtraUserControlRowChangeEvent)

    Public Class BookRelationXtraUserControlRowChangeEvent
        Inherits RowChangeEvent(Of BookRelationXtraUserControlRow)
        Public Sub New(ByVal row As BookRelationXtraUserControlRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New(row, action)
        End Sub
    End Class

    Public Delegate Sub BookFieldsXtraUserControlRowChangeEventHandler(ByVal sender As Object, ByVal e As BookFieldsXtraUserControlRowChangeEvent)

    Public Class BookFieldsXtraUserControlRowChangeEvent
        Inherits RowChangeEvent(Of BookFieldsXtraUserControlRow)
        Public Sub New(ByVal row As BookFieldsXtraUserControlRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New(row, action)
        End Sub
    End Class

    Public Delegate Sub FieldsXtraUserControlRowChangeEventHandler(ByVal sender As Object, ByVal e As FieldsXtraUserControlRowChangeEvent)

    Public Class FieldsXtraUserControlRowChangeEvent
        Inherits RowChangeEvent(Of FieldsXtraUserControlRow)
        Public Sub New(ByVal row As FieldsXtraUserControlRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New(row, action)
        End Sub
    End Class

    Partial Public Class BookFieldsXtraUserControlDataTable

        ''' <summary>
        ''' This rebinds columnBookId by name to the column already in the table's collection. The
        ''' name lookup gives Nothing when the table has no BookId column.
        ''' </summary>
        Friend Sub InitVars()
            Me.columnBookId = MyBase.Columns("BookId")
        End Sub

        Private Sub InitClass()
            ' This creates BookId as an Integer column mapped as an XML element and adds it to the
            ' table, where the name lookup in InitVars then finds it.
            Me.columnBookId = New Global.System.Data.DataColumn("BookId", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBookId)
        End Sub

        ''' <summary>
        ''' DataTable.NewRow goes through this builder hook, so every row the table creates is a
        ''' BookFieldsXtraUserControlRow.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New BookFieldsXtraUserControlRow(builder)
        End Function

        ''' <summary>
        ''' This reports the typed row class to DataTable, and it must match the type that
        ''' NewRowFromBuilder returns.
        ''' </summary>
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(BookFieldsXtraUserControlRow)
        End Function
    End Class

    ''' <summary>
    ''' TypedTableBase lets callers enumerate the rows as BuildFilterXtraUserControlRow without
    ''' casting.
    ''' </summary>
    Public Class BuildFilterXtraUserControlDataTable
        Inherits Global.System.Data.TypedTableBase(Of BuildFilterXtraUserControlRow)

        ''' <summary>
        ''' These getter-only properties are filled through their backing fields by InitClass. After
        ''' the constructor that takes a table they stay Nothing, because InitVars sets none of
        ''' them.
        ''' </summary>
        Public ReadOnly Property FilterUnionComboBoxEditColumn As Global.System.Data.DataColumn
        Public ReadOnly Property FieldNameTextEditColumn As Global.System.Data.DataColumn
        Public ReadOnly Property OperatorLookUpEditColumn As Global.System.Data.DataColumn
        Public ReadOnly Property FilterValueTextEditColumn As Global.System.Data.DataColumn
        Public ReadOnly Property AskFilterCheckEditColumn As Global.System.Data.DataColumn
        Public ReadOnly Property EnvironmentVariablesComboBoxEditColumn As Global.System.Data.DataColumn
        Public ReadOnly Property FilterValueDateEditColumn As Global.System.Data.DataColumn
        Public ReadOnly Property BookNameColumn As Global.System.Data.DataColumn
        Public ReadOnly Property FieldNameColumn As Global.System.Data.DataColumn
        Public ReadOnly Property FieldDescriptionColumn As Global.System.Data.DataColumn
        Public ReadOnly Property SectionTypeColumn As Global.System.Data.DataColumn
        Public ReadOnly Property FieldTypeColumn As Global.System.Data.DataColumn
        Public ReadOnly Property HelpTableNameColumn As Global.System.Data.DataColumn
        Public ReadOnly Property FilterNameColumn As Global.System.Data.DataColumn
        Public ReadOnly Property DisplayAskCheckEditColumn As Global.System.Data.DataColumn
        Public ReadOnly Property ShowRemoveControlButtonColumn As Global.System.Data.DataColumn
        Public ReadOnly Property ObligatorioChekEditColumn As Global.System.Data.DataColumn
        Public ReadOnly Property SoloLecturaChekEditColumn As Global.System.Data.DataColumn

        ''' <summary>
        ''' This names the table and builds its eighteen columns.
        ''' </summary>
        Public Sub New()
            Me.TableName = "BuildFilterXtraUserControl"
            Me.InitClass()
        End Sub

        ''' <summary>
        ''' This copies only the source table's name and creates no columns.
        ''' </summary>
        Friend Sub New(ByVal table As Global.System.Data.DataTable)
            Me.TableName = table.TableName
        End Sub

        Friend Sub InitVars()
        End Sub

        Private Sub InitClass()
            ' Columns.Add returns the new column, which is kept in the backing field. The order of
            ' the adds fixes each column's ordinal.
            _FilterUnionComboBoxEditColumn = MyBase.Columns.Add("FilterUnionComboBoxEdit", GetType(String))
            _FieldNameTextEditColumn = MyBase.Columns.Add("FieldNameTextEdit", GetType(String))
            _OperatorLookUpEditColumn = MyBase.Columns.Add("OperatorLookUpEdit", GetType(String))
            _FilterValueTextEditColumn = MyBase.Columns.Add("FilterValueTextEdit", GetType(String))
            ' AskFilterCheckEdit, like DisplayAskCheckEdit and ShowRemoveControlButton, holds its
            ' check value as text.
            _AskFilterCheckEditColumn = MyBase.Columns.Add("AskFilterCheckEdit", GetType(String))
            _EnvironmentVariablesComboBoxEditColumn = MyBase.Columns.Add("EnvironmentVariablesComboBoxEdit", GetType(String))
            _FilterValueDateEditColumn = MyBase.Columns.Add("FilterValueDateEdit", GetType(String))
            _BookNameColumn = MyBase.Columns.Add("BookName", GetType(String))
            _FieldNameColumn = MyBase.Columns.Add("FieldName", GetType(String))
            _FieldDescriptionColumn = MyBase.Columns.Add("FieldDescription", GetType(String))
            _SectionTypeColumn = MyBase.Columns.Add("SectionType", GetType(String))
            _FieldTypeColumn = MyBase.Columns.Add("FieldType", GetType(String))
            _HelpTableNameColumn = MyBase.Columns.Add("HelpTableName", GetType(String))
            _FilterNameColumn = MyBase.Columns.Add("FilterName", GetType(String))
            _DisplayAskCheckEditColumn = MyBase.Columns.Add("DisplayAskCheckEdit", GetType(String))
            _ShowRemoveControlButtonColumn = MyBase.Columns.Add("ShowRemoveControlButton", GetType(String))
            ' Obligatorio and SoloLectura are the only Integer columns; all sixteen before them
            ' are String.
            _ObligatorioChekEditColumn = MyBase.Columns.Add("ObligatorioChekEdit", GetType(Integer))
            _SoloLecturaChekEditColumn = MyBase.Columns.Add("SoloLecturaChekEdit", GetType(Integer))
        End Sub

        ''' <summary>
        ''' Rows made by NewRow are BuildFilterXtraUserControlRow, the type that GetRowType below
        ''' reports.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New BuildFilterXtraUserControlRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(BuildFilterXtraUserControlRow)
        End Function
    End Class

    Partial Public Class FieldsXtraUserControlDataTable

        ''' <summary>
        ''' These are the Changing and Changed events for this table. They use its own handler
        ''' delegate, so subscribers get a FieldsXtraUserControlRow.
        ''' </summary>
        Public Event FieldsXtraUserControlRowChanging As FieldsXtraUserControlRowChangeEventHandler
        Public Event FieldsXtraUserControlRowChanged As FieldsXtraUserControlRowChangeEventHandler

        Public Sub New()
            Me.TableName = "FieldsXtraUserControl"
            ' BeginInit and EndInit bracket the column setup, so the table finishes initializing
            ' only after InitClass has run.
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        ''' <summary>
        ''' As in the other tables, this constructor copies only the name and builds no columns.
        ''' </summary>
        Friend Sub New(ByVal table As Global.System.Data.DataTable)
            Me.TableName = table.TableName
        End Sub

        ''' <summary>
        ''' This exposes the column held in columnFieldName; ColumnNameColumn below does the same
        ''' for columnColumnName.
        ''' </summary>
        Public ReadOnly Property FieldNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFieldName
            End Get
        End Property

        Public ReadOnly Property ColumnNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnColumnName
            End Get
        End Property
    End Class

End Class
