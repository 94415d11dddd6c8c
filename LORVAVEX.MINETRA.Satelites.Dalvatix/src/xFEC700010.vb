' Lets the user list, create, edit and delete print rules; each rule holds a name, a print
' template, a printer, a copy count and a list of field/value conditions. On load, InitData fills
' the rules grid, the installed printer list, the template lookup and the list of selectable
' fields, and binds an empty three-column table to the conditions grid. New and Edit set
' m_RuleInfo and reveal the editing panel, and double-clicking a field adds a condition row. Save
' copies the controls and condition rows into m_RuleInfo and passes it to CLS_PrintRuleBAL.Save,
' then clears the panel and reloads the rules grid. Delete removes the focused rule through the
' eBook document layer.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraReports.UserDesigner
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.BusinessLayer
Imports LORVAVEX.MINETRA.CFDLib

Public Class xFEC700010

    'Descripción: Formulario que da de alta las reglas de impresion.

#Region " Miembros "

    ''' <summary>
    ''' Guard used by the toolbar handlers and the template button: each runs only while it is True,
    ''' sets it False while it works and restores it in Finally, so a nested call during that time
    ''' does nothing. Save, Cancel and the field double-click do not check it.
    ''' </summary>
    Private bEnableEvents As Boolean = True
    ''' <summary>
    ''' The rule being edited; New sets it to an empty object and Edit sets it to the stored rule,
    ''' then btnGuardar_Click fills and saves it. ClearControls leaves it unchanged.
    ''' </summary>
    Private m_RuleInfo As CLS_RuleInfo

#End Region

#Region " Eventos de Forma "

    Private Sub xFEC700010_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        InitData()
    End Sub

    Private Sub xFEC700010_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

    End Sub

#End Region

#Region " Eventos de Objetos "

    Private Sub bbtnNuevo_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbtnNuevo.ItemClick

        ' A fresh CLS_RuleInfo replaces any rule loaded earlier, so the next save starts from an
        ' empty object; the panel is only shown here, and its controls keep whatever ClearControls
        ' last left.
        If bEnableEvents Then
            bEnableEvents = False
            Cursor = Cursors.WaitCursor
            Try
                m_RuleInfo = New CLS_RuleInfo()
                Me.HorizontalSplitterControl.Visible = True
                Me.NewRuleGroupControl.Visible = True
            Catch ex As Exception
                MessageBox.Show(String.Format("ExportExcelBarLargeButtonItem_ItemClick: {0}", ex.Message))
            Finally
                bEnableEvents = True
                Cursor = Cursors.Default
            End Try
        End If

    End Sub

    Private Sub btnGuardar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGuardar.Click
        Try
            ' m_RuleInfo must already have been set by New or Edit; nothing is copied or saved
            ' unless ValidaDatos passes.
            If ValidaDatos() Then
                'RuleName
                'TemplateName / TemplateId
                'PrinterName
                'Copias
                Dim lRet As Integer
                Dim obal As New CLS_PrintRuleBAL()
                m_RuleInfo.Nombre = Me.txtNombre.Text
                m_RuleInfo.TemplateName = Me.lupePlantilla.Text
                ' ValidaDatos has checked that a template is chosen, so EditValue holds its NUM_DOC.
                m_RuleInfo.TemplateId = CInt(Me.lupePlantilla.EditValue)
                m_RuleInfo.Copias = Convert.ToInt32(Me.spinCopias.Value)
                ' The printer is stored by its display text, which InitData filled with trimmed
                ' installed printer names.
                m_RuleInfo.PrinterName = Me.cmbPrinterList.Text
                'Regla de Impresion
                Dim dt As DataTable = CType(Me.FieldsGridControl.DataSource, DataTable)
                ' The condition list is rebuilt from the grid on every save, so rows removed in
                ' the grid do not survive: an edited rule stored with three conditions whose grid
                ' now shows two is saved with exactly two.
                m_RuleInfo.Rules.Clear()
                If Not dt Is Nothing AndAlso dt.Rows.Count > 0 Then
                    Dim oCampo As CLS_RuleInfo.CLS_RuleFieldsInfo
                    Dim dr As DataRow
                    For Each dr In dt.Rows
                        oCampo = New CLS_RuleInfo.CLS_RuleFieldsInfo()
                        oCampo.RuleFieldName = CStr(dr("RuleFieldName"))
                        oCampo.RuleFieldValue = CStr(dr("RuleFieldValue"))
                        m_RuleInfo.Rules.Add(oCampo)
                    Next
                End If
                lRet = obal.Save(m_RuleInfo)
                MessageBox.Show("Regla guardada correctamente.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                ' Clearing hides the panel, and reloading the grid makes the new or changed rule
                ' appear in the list.
                Me.ClearControls()
                Me.GetPrintRulesDataSource()
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("btnGuardar_Click: {0}", ex.Message))
        End Try
    End Sub

    Private Sub lstFields_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstFields.DoubleClick
        Try
            Dim dt As DataTable = CType(Me.FieldsGridControl.DataSource, DataTable)
            ' The new row gets only the field name, in the Table.Column form built by
            ' GetFieldsList; ID and RuleFieldValue are left empty to be filled in the grid. The
            ' same field can be added more than once, and with no item selected the ToString call
            ' throws and the message box reports it.
            Dim dr As DataRow = dt.NewRow()
            dr("RuleFieldName") = Me.lstFields.SelectedItem.ToString
            dt.Rows.Add(dr)
        Catch ex As Exception
            MessageBox.Show("lstFields_DoubleClick" & ex.Message)
        End Try
    End Sub

    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        Me.ClearControls()
    End Sub

    Private Sub CreateTemplateSimpleButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CreateTemplateSimpleButton.Click

        If bEnableEvents Then
            bEnableEvents = False
            Cursor = Cursors.WaitCursor
            Try
                ' Once this call returns, the template list is reloaded so the lookup reflects any
                ' templates created or changed there.
                MOD_General.PerformFormatosDeImpresion(Nothing)
                Me.GetPrintTemplateList()
            Catch ex As Exception
                MessageBox.Show(String.Format("CreateTemplateSimpleButton_Click: {0}", ex.Message))
            Finally
                bEnableEvents = True
                Cursor = Cursors.Default
            End Try
        End If

    End Sub

    Private Sub bbtnBorrar_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbtnBorrar.ItemClick
        If bEnableEvents Then
            bEnableEvents = False
            Cursor = Cursors.WaitCursor
            Try
                ' Acts only when the grid is bound, has rows and has a focused row, and then only
                ' after the user answers Yes.
                If Not PrintRulesGridControl.DataSource Is Nothing AndAlso PrintRulesGridView.RowCount > 0 AndAlso Not PrintRulesGridView.GetFocusedRow() Is Nothing Then
                    If MessageBox.Show("¿Desea eliminar permanente la regla de impresión seleccionada?", "Pregunta", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                        'Se borra
                        Dim iNumDocto As Integer = CInt(PrintRulesGridView.GetFocusedRowCellValue(Me.GridColumnId1))
                        ' The focused row's GridColumnId1 value is used as the document number in
                        ' the eBook named eFact_PrintRules; SetNumDocto selects that document
                        ' before Delete removes it, and the grid is then reloaded.
                        Dim oBal As New CoreFoundation.eBook.BusinessLayer.CLS_Book()
                        Dim oBook As CoreFoundation.eBook.EntityObjects.CLS_BookInfo = oBal.GetBook("eFact_PrintRules")
                        Dim oBal_BookDoc As New CoreFoundation.eBook.BusinessLayer.CLS_Book_Document(oBook)
                        oBal_BookDoc.SetNumDocto(iNumDocto)
                        oBal_BookDoc.Delete()
                        MessageBox.Show("Plantilla borrada correctamente.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Me.GetPrintRulesDataSource()
                    End If
                End If
            Catch ex As Exception
                MessageBox.Show(String.Format("bbtnBorrar_ItemClick: {0}", ex.Message))
            Finally
                bEnableEvents = True
                Cursor = Cursors.Default
            End Try
        End If
    End Sub

    Private Sub EditBarLargeButtonItem_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles EditBarLargeButtonItem.ItemClick
        If bEnableEvents Then
            bEnableEvents = False
            Cursor = Cursors.WaitCursor
            Try
                ' Clearing first empties the condition table before the stored conditions are
                ' appended; without it, rows from the previously shown rule would be mixed in.
                Me.ClearControls()
                If Not PrintRulesGridControl.DataSource Is Nothing AndAlso PrintRulesGridView.RowCount > 0 AndAlso Not PrintRulesGridView.GetFocusedRow() Is Nothing Then
                    Dim lId As Integer = CInt(PrintRulesGridView.GetFocusedRowCellValue(Me.GridColumnId1))
                    Dim pBal As New CLS_PrintRuleBAL()
                    m_RuleInfo = pBal.GetPrintRule(lId)
                    ' A Nothing result or an Id of 0 or less counts as not found; the message is
                    ' shown and the panel stays hidden.
                    If Not m_RuleInfo Is Nothing AndAlso m_RuleInfo.Id > 0 Then
                        Dim pInfo As CLS_RuleInfo = m_RuleInfo
                        Me.txtNombre.Text = pInfo.Nombre
                        ' TemplateId is handed to the lookup as a Decimal; btnGuardar_Click turns
                        ' EditValue back into an Integer with CInt.
                        Me.lupePlantilla.EditValue = System.Convert.ToDecimal(pInfo.TemplateId)
                        Me.spinCopias.Value = pInfo.Copias
                        cmbPrinterList.EditValue = pInfo.PrinterName
                        If Not pInfo.Rules Is Nothing AndAlso pInfo.Rules.Count > 0 Then
                            For Each pField As CLS_RuleInfo.CLS_RuleFieldsInfo In pInfo.Rules
                                ' The table is reached here through the view's DataView. Indexes 1
                                ' and 2 are RuleFieldName and RuleFieldValue because InitData
                                ' created the columns in the order ID, RuleFieldName,
                                ' RuleFieldValue, so each stored condition becomes a row whose ID
                                ' is left empty.
                                Dim pDtb As DataTable = CType(Me.FieldsGridView.DataSource, System.Data.DataView).Table
                                Dim drow As DataRow = pDtb.NewRow
                                drow.Item(1) = pField.RuleFieldName
                                drow.Item(2) = pField.RuleFieldValue
                                pDtb.Rows.Add(drow)
                            Next
                        End If

                        Me.HorizontalSplitterControl.Visible = True
                        Me.NewRuleGroupControl.Visible = True

                    Else
                        MessageBox.Show("No fue posible encontrar la configuración de la regla seleccionada.")
                    End If
                End If
            Catch ex As Exception
                MessageBox.Show(String.Format("ExportExcelBarLargeButtonItem_ItemClick: {0}", ex.Message))
            Finally
                bEnableEvents = True
                Cursor = Cursors.Default
            End Try
        End If
    End Sub

    Private Sub PrintRulesGridControl_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles PrintRulesGridControl.DoubleClick
        ' Double-clicking a rule runs the Edit handler through PerformClick, so its guard and
        ' focused-row checks apply.
        Me.EditBarLargeButtonItem.PerformClick()
    End Sub

    Private Sub BarLargeButtonItemSalida_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarLargeButtonItemSalida.ItemClick
        Me.Close()
    End Sub

    Private Sub BarLargeButtonItemAyuda_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarLargeButtonItemAyuda.ItemClick
        System.Diagnostics.Process.Start("")
    End Sub

#End Region

#Region "Metodos "

    Private Sub InitData()
        Try
            ' ClearControls runs before the conditions table is bound; its null check on the grid
            ' DataSource keeps this first call from failing.
            Me.ClearControls()
            Me.GetPrintRulesDataSource()
            ' BeginUpdate batches the additions, and EndUpdate sits in Finally so the list is not
            ' left in update mode if enumerating printers throws.
            With Me.cmbPrinterList.Properties.Items
                .BeginUpdate()
                Try
                    Dim strPrinter As String
                    For Each strPrinter In System.Drawing.Printing.PrinterSettings.InstalledPrinters
                        cmbPrinterList.Properties.Items.Add(strPrinter.Trim)
                    Next
                Finally
                    .EndUpdate()
                End Try
            End With
            ' No printer starts selected, so ValidaDatos demands an explicit choice.
            cmbPrinterList.SelectedIndex = -1

            Me.GetPrintTemplateList()

            ' The column names are used by btnGuardar_Click and lstFields_DoubleClick, and the
            ' column order fixes the indexes used by the Edit handler.
            Dim dt As New DataTable("FIELDS")
            dt.Columns.Add(New DataColumn("ID", GetType(Integer)))
            dt.Columns.Add(New DataColumn("RuleFieldName", GetType(String)))
            dt.Columns.Add(New DataColumn("RuleFieldValue", GetType(String)))
            Me.FieldsGridControl.DataSource = dt
            Me.GetFieldsList()
        Catch ex As Exception
            MessageBox.Show("" & ex.Message)
        End Try
    End Sub

    Private Sub ClearControls()
        Try
            Me.txtNombre.Text = ""
            Me.lupePlantilla.EditValue = Nothing
            ' The copy count resets to 1.
            Me.spinCopias.Value = Decimal.One
            Me.cmbPrinterList.SelectedIndex = -1

            Dim dt As DataTable = CType(Me.FieldsGridControl.DataSource, DataTable)
            If Not dt Is Nothing AndAlso dt.Rows.Count > 0 Then
                ' Clear removes the rows but keeps the columns, so the same table stays bound and
                ' ready for new conditions.
                dt.Clear()
            End If

            Me.NewRuleGroupControl.Visible = False
            Me.HorizontalSplitterControl.Visible = False
            ' Lets the form process pending messages, such as repainting the hidden panels, before
            ' the caller continues.
            Application.DoEvents()
        Catch ex As Exception
            MessageBox.Show(String.Format("ClearControls: {0}", ex.Message))
        End Try
    End Sub

    Private Sub GetFieldsList()
        Try
            ' At least one series is needed to build the sample data set; with none, the user is
            ' warned and the field list stays empty.
            Dim oBal As New CLS_SerieBAL()
            Dim lstSeries As List(Of CLS_SerieInfo) = oBal.GetSeries()
            If lstSeries Is Nothing OrElse lstSeries.Count <= 0 Then
                DevExpress.XtraEditors.XtraMessageBox.Show("No existe ninguna serie configurada. Favor de ir a la configuracion del Menu Principal", "Presione el botón para continuar", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            Dim oBal_Report As New CLS_ComprobanteBAL()
            Dim oInfo As New CLS_ComprobanteInfo()
            ' The first series and an empty CLS_ComprobanteInfo are used only to obtain the data
            ' set's shape; only column names are read below, never rows.
            Dim oDs As DataSet = oBal_Report.GetReportDataSource(oInfo, lstSeries(0))

            If Not oDs Is Nothing AndAlso oDs.Tables.Count > 0 Then
                Dim oDtb As DataTable = oDs.Tables("CFD")
                Dim strField As String
                Dim oColumn As DataColumn
                For Each oColumn In oDtb.Columns
                    ' Each column becomes "Table.Column"; for example, a column Folio in the CFD
                    ' table gives "CFD.Folio", and that string is what a condition row stores as
                    ' RuleFieldName.
                    strField = String.Format("{0}.{1}", oDtb.TableName, oColumn.ColumnName)
                    lstFields.Items.Add(strField)
                Next

                oDtb = oDs.Tables("Book_Header")
                For Each oColumn In oDtb.Columns
                    ' The Book_Header prefix is written literally rather than taken from
                    ' TableName, giving names like "Book_Header.Folio".
                    strField = String.Format("{0}.{1}", "Book_Header", oColumn.ColumnName)
                    lstFields.Items.Add(strField)
                Next

            End If

        Catch ex As Exception
            MessageBox.Show("GetFieldsList" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Checks name, printer, at least one condition and the template; after an exception the function
    ''' returns the default False.
    ''' </summary>
    Private Function ValidaDatos() As Boolean
        Try
            ' The checks run in order: name, printer, conditions, template. The first failure
            ' shows its message and returns False, and every check except the conditions check
            ' moves focus to the offending control.
            If Me.txtNombre.Text.Trim = String.Empty Then
                MessageBox.Show("Ingrese nombre para [Regla de Impresión]", "Presione el botón para continuar", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtNombre.Focus()
                Return False
            End If

            If Me.cmbPrinterList.SelectedIndex < 0 Then
                MessageBox.Show("Seleccione Impresora", "Presione el botón para continuar", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                cmbPrinterList.Focus()
                Return False
            End If

            Dim dt As DataTable = CType(Me.FieldsGridControl.DataSource, DataTable)
            If dt.Rows.Count <= 0 Then
                MessageBox.Show("Seleccione por lo menos un campo para condición.", "Presione el botón para continuar", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If

            ' Nothing or DBNull means no template was picked; the lookup then shows its NullText
            ' prompt.
            If Me.lupePlantilla.EditValue Is Nothing OrElse IsDBNull(Me.lupePlantilla.EditValue) Then
                MessageBox.Show("Seleccione Plantilla de Impresión", "Presione el botón para continuar", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                lupePlantilla.Focus()
                Return False
            End If

            Return True
        Catch ex As Exception
            MessageBox.Show("" & ex.Message)
        End Try

    End Function

    Private Sub GetPrintRulesDataSource()
        Try
            Dim pBal As New CLS_PrintRuleBAL()
            ' Called at load, after a save and after a delete, so the grid always shows the stored
            ' rules after each change.
            Dim dt As DataTable = pBal.GetPrintRulesTable()
            Me.PrintRulesGridControl.DataSource = dt
        Catch ex As Exception
            MessageBox.Show(String.Format("GetPrintRulesDataSource: {0}", ex.Message))
        End Try
    End Sub

    Private Sub GetPrintTemplateList()
        Try
            Dim pBal As New CLS_PrintTemplateBAL()
            Dim dt As DataTable = pBal.GetPrintTemplatesTable()
            ' The lookup displays TemplateName while EditValue holds NUM_DOC, which
            ' btnGuardar_Click saves as TemplateId and the Edit handler sets back from it.
            Me.lupePlantilla.Properties.DataSource = dt
            Me.lupePlantilla.Properties.NullText = "Seleccione Plantilla de Impresion"
            Me.lupePlantilla.Properties.DisplayMember = "TemplateName"
            Me.lupePlantilla.Properties.ValueMember = "NUM_DOC"
        Catch ex As Exception
            MessageBox.Show(String.Format("GetPrintTemplateList: {0}", ex.Message))
        End Try
    End Sub

#End Region

End Class
