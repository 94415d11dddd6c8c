Option Strict Off
Option Explicit On

Partial Public Class ReportsDataSet
    Inherits Global.System.Data.DataSet
    Partial Public Class BuildFilterXtraUserControlRow
        Inherits Global.System.Data.DataRow

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property FieldNameTextEdit() As String
            Get
                Try 
                    Return CType(Me(Me.tableBuildFilterXtraUserControl.FieldNameTextEditColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'FieldNameTextEdit' de la tabla 'BuildFilterXtraUserControl' es DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBuildFilterXtraUserControl.FieldNameTextEditColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property OperatorLookUpEdit() As String
            Get
                Try 
                    Return CType(Me(Me.tableBuildFilterXtraUserControl.OperatorLookUpEditColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'OperatorLookUpEdit' de la tabla 'BuildFilterXtraUserControl' e"& _ 
                            "s DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBuildFilterXtraUserControl.OperatorLookUpEditColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property FilterValueTextEdit() As String
            Get
                Try 
                    Return CType(Me(Me.tableBuildFilterXtraUserControl.FilterValueTextEditColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'FilterValueTextEdit' de la tabla 'BuildFilterXtraUserControl'"& _ 
                            " es DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBuildFilterXtraUserControl.FilterValueTextEditColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property AskFilterCheckEdit() As String
            Get
                Try 
                    Return CType(Me(Me.tableBuildFilterXtraUserControl.AskFilterCheckEditColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'AskFilterCheckEdit' de la tabla 'BuildFilterXtraUserControl' "& _ 
                            "es DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBuildFilterXtraUserControl.AskFilterCheckEditColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property EnvironmentVariablesComboBoxEdit() As String
            Get
                Try 
                    Return CType(Me(Me.tableBuildFilterXtraUserControl.EnvironmentVariablesComboBoxEditColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'EnvironmentVariablesComboBoxEdit' de la tabla 'BuildFilterXtr"& _ 
                            "aUserControl' es DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBuildFilterXtraUserControl.EnvironmentVariablesComboBoxEditColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property FilterValueDateEdit() As String
            Get
                Try 
                    Return CType(Me(Me.tableBuildFilterXtraUserControl.FilterValueDateEditColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'FilterValueDateEdit' de la tabla 'BuildFilterXtraUserControl' "& _ 
                            "es DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBuildFilterXtraUserControl.FilterValueDateEditColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property BookName() As String
            Get
                Try 
                    Return CType(Me(Me.tableBuildFilterXtraUserControl.BookNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'BookName' de la tabla 'BuildFilterXtraUserControl' es DBNull"& _ 
                            ".", e)
                End Try
            End Get
            Set
                Me(Me.tableBuildFilterXtraUserControl.BookNameColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property FieldName() As String
            Get
                Try 
                    Return CType(Me(Me.tableBuildFilterXtraUserControl.FieldNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'FieldName' de la tabla 'BuildFilterXtraUserControl' es DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tableBuildFilterXtraUserControl.FieldNameColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property FieldDescription() As String
            Get
                Try 
                    Return CType(Me(Me.tableBuildFilterXtraUserControl.FieldDescriptionColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'FieldDescription' de la tabla 'BuildFilterXtraUserControl' "& _ 
                            "es DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBuildFilterXtraUserControl.FieldDescriptionColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property SectionType() As String
            Get
                Try 
                    Return CType(Me(Me.tableBuildFilterXtraUserControl.SectionTypeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'SectionType' de la tabla 'BuildFilterXtraUserControl' es DB"& _ 
                            "Null.", e)
                End Try
            End Get
            Set
                Me(Me.tableBuildFilterXtraUserControl.SectionTypeColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property FieldType() As String
            Get
                Try 
                    Return CType(Me(Me.tableBuildFilterXtraUserControl.FieldTypeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'FieldType' de la tabla 'BuildFilterXtraUserControl' es DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tableBuildFilterXtraUserControl.FieldTypeColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property HelpTableName() As String
            Get
                Try 
                    Return CType(Me(Me.tableBuildFilterXtraUserControl.HelpTableNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'HelpTableName' de la tabla 'BuildFilterXtraUserControl' es "& _ 
                            "DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBuildFilterXtraUserControl.HelpTableNameColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property FilterName() As String
            Get
                Try 
                    Return CType(Me(Me.tableBuildFilterXtraUserControl.FilterNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'FilterName' de la tabla 'BuildFilterXtraUserControl' es DBN"& _ 
                            "ull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBuildFilterXtraUserControl.FilterNameColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property DisplayAskCheckEdit() As String
            Get
                Try 
                    Return CType(Me(Me.tableBuildFilterXtraUserControl.DisplayAskCheckEditColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'DisplayAskCheckEdit' de la tabla 'BuildFilterXtraUserControl'"& _ 
                            " es DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBuildFilterXtraUserControl.DisplayAskCheckEditColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property ShowRemoveControlButton() As String
            Get
                Try 
                    Return CType(Me(Me.tableBuildFilterXtraUserControl.ShowRemoveControlButtonColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'ShowRemoveControlButton' de la tabla 'BuildFilterXtraUserCo"& _ 
                            "ntrol' es DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBuildFilterXtraUserControl.ShowRemoveControlButtonColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property ObligatorioChekEdit() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableBuildFilterXtraUserControl.ObligatorioChekEditColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'ObligatorioChekEdit' de la tabla 'BuildFilterXtraUserContro"& _ 
                            "l' es DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBuildFilterXtraUserControl.ObligatorioChekEditColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property SoloLecturaChekEdit() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableBuildFilterXtraUserControl.SoloLecturaChekEditColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'SoloLecturaChekEdit' de la tabla 'BuildFilterXtraUserControl'"& _ 
                            " es DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBuildFilterXtraUserControl.SoloLecturaChekEditColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsFilterUnionComboBoxEditNull() As Boolean
            Return Me.IsNull(Me.tableBuildFilterXtraUserControl.FilterUnionComboBoxEditColumn)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetFilterUnionComboBoxEditNull()
            Me(Me.tableBuildFilterXtraUserControl.FilterUnionComboBoxEditColumn) = Global.System.Convert.DBNull
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsFieldNameTextEditNull() As Boolean
            Return Me.IsNull(Me.tableBuildFilterXtraUserControl.FieldNameTextEditColumn)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetFieldNameTextEditNull()
            Me(Me.tableBuildFilterXtraUserControl.FieldNameTextEditColumn) = Global.System.Convert.DBNull
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsOperatorLookUpEditNull() As Boolean
            Return Me.IsNull(Me.tableBuildFilterXtraUserControl.OperatorLookUpEditColumn)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetOperatorLookUpEditNull()
            Me(Me.tableBuildFilterXtraUserControl.OperatorLookUpEditColumn) = Global.System.Convert.DBNull
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsFilterValueTextEditNull() As Boolean
            Return Me.IsNull(Me.tableBuildFilterXtraUserControl.FilterValueTextEditColumn)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetFilterValueTextEditNull()
            Me(Me.tableBuildFilterXtraUserControl.FilterValueTextEditColumn) = Global.System.Convert.DBNull
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsAskFilterCheckEditNull() As Boolean
            Return Me.IsNull(Me.tableBuildFilterXtraUserControl.AskFilterCheckEditColumn)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetAskFilterCheckEditNull()
            Me(Me.tableBuildFilterXtraUserControl.AskFilterCheckEditColumn) = Global.System.Convert.DBNull
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsEnvironmentVariablesComboBoxEditNull() As Boolean
            Return Me.IsNull(Me.tableBuildFilterXtraUserControl.EnvironmentVariablesComboBoxEditColumn)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetEnvironmentVariablesComboBoxEditNull()
            Me(Me.tableBuildFilterXtraUserControl.EnvironmentVariablesComboBoxEditColumn) = Global.System.Convert.DBNull
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsFilterValueDateEditNull() As Boolean
            Return Me.IsNull(Me.tableBuildFilterXtraUserControl.FilterValueDateEditColumn)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetFilterValueDateEditNull()
            Me(Me.tableBuildFilterXtraUserControl.FilterValueDateEditColumn) = Global.System.Convert.DBNull
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsBookNameNull() As Boolean
            Return Me.IsNull(Me.tableBuildFilterXtraUserControl.BookNameColumn)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetBookNameNull()
            Me(Me.tableBuildFilterXtraUserControl.BookNameColumn) = Global.System.Convert.DBNull
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsFieldNameNull() As Boolean
            Return Me.IsNull(Me.tableBuildFilterXtraUserControl.FieldNameColumn)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetFieldNameNull()
            Me(Me.tableBuildFilterXtraUserControl.FieldNameColumn) = Global.System.Convert.DBNull
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsFieldDescriptionNull() As Boolean
            Return Me.IsNull(Me.tableBuildFilterXtraUserControl.FieldDescriptionColumn)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetFieldDescriptionNull()
            Me(Me.tableBuildFilterXtraUserControl.FieldDescriptionColumn) = Global.System.Convert.DBNull
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsSectionTypeNull() As Boolean
            Return Me.IsNull(Me.tableBuildFilterXtraUserControl.SectionTypeColumn)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetSectionTypeNull()
            Me(Me.tableBuildFilterXtraUserControl.SectionTypeColumn) = Global.System.Convert.DBNull
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsFieldTypeNull() As Boolean
            Return Me.IsNull(Me.tableBuildFilterXtraUserControl.FieldTypeColumn)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetFieldTypeNull()
            Me(Me.tableBuildFilterXtraUserControl.FieldTypeColumn) = Global.System.Convert.DBNull
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsHelpTableNameNull() As Boolean
            Return Me.IsNull(Me.tableBuildFilterXtraUserControl.HelpTableNameColumn)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetHelpTableNameNull()
            Me(Me.tableBuildFilterXtraUserControl.HelpTableNameColumn) = Global.System.Convert.DBNull
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsFilterNameNull() As Boolean
            Return Me.IsNull(Me.tableBuildFilterXtraUserControl.FilterNameColumn)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetFilterNameNull()
            Me(Me.tableBuildFilterXtraUserControl.FilterNameColumn) = Global.System.Convert.DBNull
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsDisplayAskCheckEditNull() As Boolean
            Return Me.IsNull(Me.tableBuildFilterXtraUserControl.DisplayAskCheckEditColumn)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetDisplayAskCheckEditNull()
            Me(Me.tableBuildFilterXtraUserControl.DisplayAskCheckEditColumn) = Global.System.Convert.DBNull
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsShowRemoveControlButtonNull() As Boolean
            Return Me.IsNull(Me.tableBuildFilterXtraUserControl.ShowRemoveControlButtonColumn)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetShowRemoveControlButtonNull()
            Me(Me.tableBuildFilterXtraUserControl.ShowRemoveControlButtonColumn) = Global.System.Convert.DBNull
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsObligatorioChekEditNull() As Boolean
            Return Me.IsNull(Me.tableBuildFilterXtraUserControl.ObligatorioChekEditColumn)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetObligatorioChekEditNull()
            Me(Me.tableBuildFilterXtraUserControl.ObligatorioChekEditColumn) = Global.System.Convert.DBNull
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsSoloLecturaChekEditNull() As Boolean
            Return Me.IsNull(Me.tableBuildFilterXtraUserControl.SoloLecturaChekEditColumn)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetSoloLecturaChekEditNull()
            Me(Me.tableBuildFilterXtraUserControl.SoloLecturaChekEditColumn) = Global.System.Convert.DBNull
        End Sub
    End Class

    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class FieldsXtraUserControlRow
        Inherits Global.System.Data.DataRow

        Private tableFieldsXtraUserControl As FieldsXtraUserControlDataTable

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableFieldsXtraUserControl = CType(Me.Table,FieldsXtraUserControlDataTable)
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property FieldName() As String
            Get
                Try 
                    Return CType(Me(Me.tableFieldsXtraUserControl.FieldNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'FieldName' de la tabla 'FieldsXtraUserControl' es DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableFieldsXtraUserControl.FieldNameColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property ColumnName() As String
            Get
                Try 
                    Return CType(Me(Me.tableFieldsXtraUserControl.ColumnNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'ColumnName' de la tabla 'FieldsXtraUserControl' es DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableFieldsXtraUserControl.ColumnNameColumn) = value
            End Set
        End Property

    End Class

End Class
