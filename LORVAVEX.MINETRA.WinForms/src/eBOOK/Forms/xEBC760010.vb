' Lets the user build a semicolon-separated parameter string by picking a variable in the grid and
' giving it a quoted constant, an &-prefixed reference or a $-prefixed prompt from a source
' report. Load fills the grid through ActivateFilter according to OptionType. When
' m_idSourceReport is positive, Load also fills the prompt list. The editors rebuild
' PreviewTextEdit, TerminarSimpleButton appends the preview to QueryMemoEdit, and the memo's
' TextChanged handler clears the preview and inputs. Saving copies the memo into
' ProcessInfo.MinetraParameters, so ProcessInfo must be assigned before the user saves.
Imports LORVAVEX.MINETRA.CoreFoundation.Estuder.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Estuder.EntityObjects
Imports DevExpress.Utils

Namespace eBook.Forms
''' <summary>
''' Settings window that builds a parameter string of entries such as
''' CODIGO="A1";OTRA=&amp;X;P=$Prompt and writes it to ProcessInfo.MinetraParameters on save.
''' </summary>
Public Class xEBC760010
    ''' <summary>
    ''' Chooses the caption and help-table key in ActivateFilter; a value matching none of its cases
    ''' leaves the grid bound to an empty table.
    ''' </summary>
    Public OptionType As CoreFoundation.Estuder.EntityObjects.CLS_OptionTypeInfo.eMinetraElement


    ''' <summary>
    ''' Backing field for ProcessInfo; the save handler writes through it, so leaving it Nothing
    ''' makes saving throw.
    ''' </summary>
    Private m_ProcessInfo As InternalBooks.CLS_ButtonInfo
    Public Property ProcessInfo() As InternalBooks.CLS_ButtonInfo
        Get
            Return m_ProcessInfo
        End Get
        Set(ByVal Value As InternalBooks.CLS_ButtonInfo)
            m_ProcessInfo = Value
        End Set
    End Property

    ''' <summary>
    ''' Identificador del Reporte Fuente
    ''' </summary>
    ''' <remarks></remarks>
    Public Property m_idSourceReport() As Integer

    ''' <summary>
    ''' The body runs only while bEnableEvents is True, and Finally sets it False whether loading
    ''' succeeds or fails.
    ''' </summary>
    Private Sub xEBC760010_Load(sender As Object, e As EventArgs) Handles Me.Load
        If bEnableEvents = True Then
            FormNameBarStaticItem.Caption = Me.Name
            VariablesGridView.ShowFindPanel()

            Try
                'Consulta los parametros si el reporte pertenece a un libro 
                If m_idSourceReport > 0 Then
                    ' Only a positive report id makes the prompt option and its layout item
                    ' visible and fills the prompt list.
                    Me.ParamSourceRepoMainRadioButton.Visible = True
                    Me.LayoutControlItem10.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always

                    Dim oReportBAL As New CoreFoundation.eBook.BusinessLayer.CLS_ReportBAL
                    Dim ReportQuestionInfo_Col = oReportBAL.GetReportVariables(m_idSourceReport)

                    'Recuerpa todos los parametros del Reporte
                    If ReportQuestionInfo_Col IsNot Nothing Then
                        If ReportQuestionInfo_Col.Count > 0 Then
                            For Each Item As CoreFoundation.eBook.EntityObjects.CLS_ReportQuestionInfo In ReportQuestionInfo_Col
                                ' Prompts are added trimmed and in the order returned, with no
                                ' check for duplicates.
                                Me.ParamRepoMainTextEdit.Properties.Items.Add(Item.FilterPrompt.Trim)
                            Next
                        End If
                    End If
                End If

                ' Runs whether or not a source report was given, and handles its own errors.
                ActivateFilter()
            Catch ex As Exception
                MessageBox.Show(ex.Message, "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Finally
                bEnableEvents = False
            End Try
        End If
    End Sub

    Private Sub VariablesGridView_Click(sender As Object, e As EventArgs) Handles VariablesGridView.Click
        ' Clicking a row starts the preview with only the assignment part, for example CODIGO=,
        ' before a value is chosen.
        If VariablesGridView.GetFocusedRowCellDisplayText("VAR_NAME") IsNot Nothing Then
            Me.PreviewTextEdit.Text = String.Format("{0}=", VariablesGridView.GetFocusedRowCellDisplayText("VAR_NAME"))
        End If
    End Sub

    Private Sub ConstanteTextEdit_KeyUp(sender As Object, e As KeyEventArgs) Handles ConstanteTextEdit.KeyUp
        ' The preview is cleared first, so it stays empty unless constant mode is checked.
        ' Example: variable CODIGO with text "  A1 " gives CODIGO="A1".
        Me.PreviewTextEdit.Text = String.Empty

        If Me.ConstanteRadioButton.Checked = True Then
            Dim sVariableName As String = String.Format("{0}=", VariablesGridView.GetFocusedRowCellDisplayText("VAR_NAME"))
            Dim sConst As String = Me.ConstanteTextEdit.Text.Trim
            Dim Result As String = (String.Format("{0}""{1}""", sVariableName, sConst))

            If String.IsNullOrEmpty(Me.PreviewTextEdit.Text) = True Then
                Me.PreviewTextEdit.Text = Result
            End If

        End If
    End Sub

    Private Sub VariableTextEdit_KeyUp(sender As Object, e As KeyEventArgs) Handles VariableTextEdit.KeyUp
        ' Example: variable CODIGO with text OTRA gives CODIGO=&OTRA; nothing is built unless
        ' variable mode is checked.
        Me.PreviewTextEdit.Text = String.Empty

        If Me.VariableRadioButton.Checked = True Then
            Dim sVariableName As String = String.Format("{0}=", VariablesGridView.GetFocusedRowCellDisplayText("VAR_NAME"))
            Dim sVariable As String = Me.VariableTextEdit.Text.Trim
            Dim Result As String = (String.Format("{0}&{1}", sVariableName, sVariable))

            If String.IsNullOrEmpty(Me.PreviewTextEdit.Text) = True Then
                Me.PreviewTextEdit.Text = Result
            End If
        End If
    End Sub

    ''' <summary>
    ''' The first entry is copied as is, and later entries are joined with a semicolon. Example:
    ''' CODIGO="A1" then OTRA=&amp;X gives CODIGO="A1";OTRA=&amp;X. An empty preview adds nothing.
    ''' Changing the memo fires its TextChanged handler, which clears the preview and inputs, so a
    ''' second click cannot add the same entry again.
    ''' </summary>
    Private Sub TerminarSimpleButton_Click(sender As Object, e As EventArgs) Handles TerminarSimpleButton.Click
        'Si es la primera vez que se adhiere el parametros
        If String.IsNullOrEmpty(Me.QueryMemoEdit.Text) = True Then
            If String.IsNullOrEmpty(Me.PreviewTextEdit.Text) = False Then
                Me.QueryMemoEdit.Text = Me.PreviewTextEdit.Text
            End If

            If Me.ParamSourceRepoMainRadioButton.Checked = True Then
                ' In prompt mode the chosen prompt text is also cleared after the entry is added.
                Me.ParamRepoMainTextEdit.Text = String.Empty
            End If

        Else 'Si bien los parametros
            If String.IsNullOrEmpty(Me.PreviewTextEdit.Text) = False Then
                Me.QueryMemoEdit.Text = (String.Format("{0};{1}", Me.QueryMemoEdit.Text, Me.PreviewTextEdit.Text))
            End If

            If Me.ParamSourceRepoMainRadioButton.Checked = True Then
                Me.ParamRepoMainTextEdit.Text = String.Empty
            End If

        End If
    End Sub

    Private Sub QueryMemoEdit_TextChanged(sender As Object, e As EventArgs) Handles QueryMemoEdit.TextChanged
        ' Runs on every memo change, including manual edits and the appends made by
        ' TerminarSimpleButton.
        Me.PreviewTextEdit.Text = String.Empty
        Me.ConstanteTextEdit.Text = String.Empty
        Me.VariableTextEdit.Text = String.Empty
    End Sub

    Private Sub SaveBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles SaveBarButtonItem.ItemClick
        ' The memo text replaces any earlier value as it stands, even when it is empty.
        Me.ProcessInfo.MinetraParameters = Me.QueryMemoEdit.Text
        Me.Close()
    End Sub

    Private Sub VariableTextEdit_Enter(sender As Object, e As EventArgs) Handles VariableTextEdit.Enter
        ' Entering an editor selects its mode, clears the other editor and deselects the prompt,
        ' so only one kind of value feeds the preview.
        Me.VariableRadioButton.Checked = True
        Me.ConstanteRadioButton.Checked = False
        Me.ConstanteTextEdit.Text = String.Empty
        Me.ParamRepoMainTextEdit.SelectedIndex = -1
    End Sub

    Private Sub ConstanteTextEdit_Enter(sender As Object, e As EventArgs) Handles ConstanteTextEdit.Enter
        Me.ConstanteRadioButton.Checked = True
        Me.VariableRadioButton.Checked = False
        Me.VariableTextEdit.Text = String.Empty
        Me.ParamRepoMainTextEdit.SelectedIndex = -1
    End Sub

    ''' <summary>
    ''' Choosing a prompt switches to prompt mode and builds the preview with spaces removed.
    ''' Example: variable P with prompt "Fecha Inicio" gives P=$FechaInicio. The Enter handlers set
    ''' the index to -1, which takes the other branch and unchecks prompt mode.
    ''' </summary>
    Private Sub TextEdit1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ParamRepoMainTextEdit.SelectedIndexChanged
        If Me.ParamRepoMainTextEdit.SelectedIndex >= 0 Then
            Me.PreviewTextEdit.Text = String.Empty
            Me.ParamSourceRepoMainRadioButton.Checked = True
            Me.VariableRadioButton.Checked = False
            Me.VariableTextEdit.Text = String.Empty
            Me.ConstanteRadioButton.Checked = False
            Me.ConstanteTextEdit.Text = String.Empty
            Me.PreviewTextEdit.Text = String.Empty

            Dim sVariableName As String = String.Format("{0}=", VariablesGridView.GetFocusedRowCellDisplayText("VAR_NAME"))
            Dim sPrompt As String = Me.ParamRepoMainTextEdit.Text.Replace(" ", String.Empty)
            Dim Result As String = (String.Format("{0}${1}", sVariableName, sPrompt))

            If String.IsNullOrEmpty(Me.PreviewTextEdit.Text) = True Then
                Me.PreviewTextEdit.Text = Result
            End If
        Else
            Me.ParamSourceRepoMainRadioButton.Checked = False
        End If
    End Sub

    Private Sub TextEdit1_Enter(sender As Object, e As EventArgs) Handles ParamRepoMainTextEdit.Enter
        ' Entering the list only switches mode; the preview is built only when the selection
        ' changes.
        Me.ParamSourceRepoMainRadioButton.Checked = True
        Me.VariableRadioButton.Checked = False
        Me.VariableTextEdit.Text = String.Empty
        Me.ConstanteRadioButton.Checked = False
        Me.ConstanteTextEdit.Text = String.Empty
    End Sub

    Private Sub ChangeFormName(Name As String)
        Me.Text = Name
    End Sub

    ''' <summary>
    ''' Maps OptionType to a window caption and a help-table key. Some keys differ from their
    ''' captions: Subset loads SUBSET, Procedimiento loads PROCED and Listings loads LISTA. The
    ''' connection string is set before any query.
    ''' </summary>
    Private Sub ActivateFilter()
        Try
            Dim oModuleBLL As New CLS_ModuleVariablesBAL
            oModuleBLL.ConnectionString = PROCNASA.GLOBAL.CONFIG.EstuderConnectionString
            Dim Variables_dtb As New DataTable

            Select Case OptionType

                Case CLS_OptionTypeInfo.eMinetraElement.BOOK
                    ChangeFormName("BOOK")
                    Variables_dtb = oModuleBLL.GetSimpleHelpTable("BOOK")
                Case CLS_OptionTypeInfo.eMinetraElement.VIEW
                    ChangeFormName("VISTA")
                    Variables_dtb = oModuleBLL.GetSimpleHelpTable("VISTA")
                Case CLS_OptionTypeInfo.eMinetraElement.Report
                    ChangeFormName("REPORTE")
                    Variables_dtb = oModuleBLL.GetSimpleHelpTable("REPORTE")
                Case CLS_OptionTypeInfo.eMinetraElement.Datacube
                    ChangeFormName("CUBODEDATOS")
                    Variables_dtb = oModuleBLL.GetSimpleHelpTable("CUBODEDATOS")
                Case CLS_OptionTypeInfo.eMinetraElement.Subset
                    ChangeFormName("SUBCONJUNTO")
                    Variables_dtb = oModuleBLL.GetSimpleHelpTable("SUBSET")
                Case CLS_OptionTypeInfo.eMinetraElement.Integrator
                    ChangeFormName("INTEGRADOR")
                    Variables_dtb = oModuleBLL.GetSimpleHelpTable("INTEGRADOR")
                Case CLS_OptionTypeInfo.eMinetraElement.Procedimiento
                    ChangeFormName("PROCEDIMIENTO")
                    Variables_dtb = oModuleBLL.GetSimpleHelpTable("PROCED")
                Case CLS_OptionTypeInfo.eMinetraElement.Listings
                    ChangeFormName("LISTADETAREA")
                    Variables_dtb = oModuleBLL.GetSimpleHelpTable("LISTA")
            End Select

            ' The grid handlers read the VAR_NAME column, so the loaded table must provide it;
            ' BestFitColumns sizes the columns to this data.
            VariablesGridControl.DataSource = Variables_dtb
            VariablesGridView.BestFitColumns()
        Catch ex As Exception
            ' On failure the message is shown and the grid keeps its previous data source.
            MessageBox.Show(ex.Message, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
End Class
End Namespace
