' Handles the ribbon buttons of a form that shows a subset of documents in a grid with check-mark
' row selection. The buttons save and reload the data, and sign, cancel or discard the checked
' documents in a signature cycle. Others open scheduling dialogs for a single checked document or
' run the cycle's terminal procedure. The shared bEnableEvents flag is set False by each guarded
' handler while it works, so a second click is ignored. It is set True again before any
' PerformClick on another button, because the target handler would otherwise exit at once.
' Signing, cancelling, discarding and the terminal procedure all end by clicking the update
' button, which offers to save pending grid edits and then reloads the subset.
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Columns
Imports LORVAVEX.MINETRA.CoreFoundation.eBook
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks
Imports LORVAVEX.MINETRA.WinForms.Common
Imports LORVAVEX.PROCNASA.Administration
Imports LORVAVEX.PROCNASA.GLOBAL
Imports DevExpress.XtraGrid.Views.Grid
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects

Namespace eBook.Forms

Partial Public Class xEBC560012_old
    Inherits eBookGeneralRibbonForm

#Region "Variables"

#End Region

    ''' <summary>
    ''' Saves the subset through SubsetWinForms.SaveData. The update handler also calls it
    ''' programmatically, and must set bEnableEvents True first or this guard exits without saving.
    ''' </summary>
    Private Sub SaveBarButtonItem_ItemClick(sender As Object, e As ItemClickEventArgs) Handles SaveBarButtonItem.ItemClick

        If Not bEnableEvents Then
            Exit Sub
        End If
        ' Deshabilitamos los eventos
        bEnableEvents = False
        Cursor = Cursors.WaitCursor

        Try
            SetProgramMessage("Guardando la información en base de datos...")

            ' Focus is moved to the ribbon before saving, so the grid is no longer the focused
            ' control when SaveData runs.
            RibbonControl.Focus()

            ' Guardamos la información
            SubsetWinForms.SaveData()

            ' The success message appears only when SaveData returns without throwing; any
            ' exception goes to the catch and its message is shown instead.
            MessageBox.Show("Datos guardados correctamente.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            MessageBox.Show(String.Format("SaveBarButtonItem_ItemClick: {0}", ex.Message))
        Finally
            ' The Finally block restores the status text, the event guard and the cursor on every
            ' exit, including after an exception, so the form is not left ignoring further clicks.
            SetProgramMessage("")
            bEnableEvents = True
            Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Reloads the subset grid, first offering to save edits still pending in the grid's DataTable.
    ''' </summary>
    Private Sub UpdateBarButtonItem_ItemClick(sender As Object, e As ItemClickEventArgs) Handles UpdateBarButtonItem.ItemClick

        If Not bEnableEvents Then
            Exit Sub
        End If
        ' Deshabilitamos los eventos
        bEnableEvents = False
        Cursor = Cursors.WaitCursor

        Try

            SetProgramMessage("Validamos que no haya cambios por guardar...")

            ' Verificamos si hay cambios sin guardar
            Dim MyModifiedDataTable As DataTable
            ' CType throws if the grid's DataSource is something other than a DataTable, which the
            ' catch shows as a message and the reload is skipped. A Nothing data source simply
            ' skips the pending-changes check.
            MyModifiedDataTable = CType(SubsetGridControl.DataSource, DataTable)

            If MyModifiedDataTable IsNot Nothing Then
                If MyModifiedDataTable.Rows.Count > 0 Then

                    ' Pending changes are looked for only when the subset allows editing on the
                    ' grid; otherwise the reload goes ahead without asking.
                    If m_Subset.AllowEditOnGrid Then

                        Dim AuxModifiedDataTable As DataTable
                        ' GetChanges returns Nothing when no row was added, modified or deleted,
                        ' so both the Nothing check and the zero-row check lead straight to the
                        ' reload.
                        AuxModifiedDataTable = MyModifiedDataTable.GetChanges()

                        If AuxModifiedDataTable IsNot Nothing Then
                            If AuxModifiedDataTable.Rows.Count > 0 Then

                                ' Sacamos la respuesta a si desea guardar
                                Dim MyResult As DialogResult

                                MyResult = MessageBox.Show("Existen cambios sin guardar, ¿Desea guardar los cambios?", "Pregunta", _
                                                           MessageBoxButtons.YesNo, MessageBoxIcon.Question)

                                If MyResult = Windows.Forms.DialogResult.Yes Then

                                    ' The guard is re-enabled only around the programmatic click
                                    ' so the save handler runs, then cleared again because this
                                    ' handler is still working. Answering No skips the save, but
                                    ' the reload below still happens.
                                    bEnableEvents = True
                                    ' Guardamos los cambios
                                    SaveBarButtonItem.PerformClick()
                                    bEnableEvents = False

                                End If

                            End If
                        End If

                    End If
                End If
            End If


            SetProgramMessage("Cargando datos...")

            ' Actualizamos los datos
            ' Solo si no tiene preguntas
            If Not SubsetWinForms.HasFilterQuestions = True Then
                SetProgramMessage("Cargando los datos del subconjunto...")
                SubsetWinForms.LoadDataSource()
            End If

        Catch ex As Exception
            MessageBox.Show(String.Format("UpdateBarButtonItem_ItemClick: {0}", ex.Message))
        Finally
            SetProgramMessage("")
            bEnableEvents = True
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Signs the checked documents through the subset's signature cycle, then reloads the grid and
    ''' writes each document's result message into a Mensaje column.
    ''' </summary>
    Private Sub SignDocumentBarButtonItem_ItemClick(sender As Object, e As ItemClickEventArgs) Handles SignDocumentBarButtonItem.ItemClick

        If Not bEnableEvents Then
            Exit Sub
        End If

        bEnableEvents = False

        Try

            ' An empty grid ends the action here; the Finally block still restores the guard.
            If SubSetGridView.RowCount <= 0 Then
                Exit Sub
            End If


            ' When m_TipoFirma equals 2, any checked row stops the process with a notice that the
            ' documents are already signed. The wording follows the count: 1 checked row gives the
            ' singular message, 3 give the plural one.
            If m_TipoFirma = 2 AndAlso TempGridCheckMarksSelection.SelectedCount > 0 Then

                Dim MyMessage As String

                MyMessage = If(TempGridCheckMarksSelection.SelectedCount > 1, "Los documentos seleccionados ya se encuentran firmados",
                               "El documento seleccionado ya se encuentra firmado")
                MessageBox.Show(MyMessage, "Información", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                Exit Sub

            End If

            SetProgramMessage("Sacamos el nombre de la columna del id")

            Dim MyFieldName As String
            MyFieldName = ""

            Dim MyGridColumn As DevExpress.XtraGrid.Columns.GridColumn

            ' The id column is looked up as Id, then ID, then NUM_DOC. The first that exists is
            ' used both to read the selected ids and to match the result messages back to rows.
            MyGridColumn = Me.SubSetGridView.Columns.ColumnByFieldName("Id")

            If MyGridColumn Is Nothing Then
                MyGridColumn = Me.SubSetGridView.Columns.ColumnByFieldName("ID")
            End If

            If MyGridColumn Is Nothing Then
                MyGridColumn = Me.SubSetGridView.Columns.ColumnByFieldName("NUM_DOC")
            End If

            If MyGridColumn Is Nothing Then
                MessageBox.Show("No encontré en el subconjunto ninguna columna [Id] o [NUM_DOC] para poder firmar el documento.")
                Exit Sub
            End If


            SetProgramMessage("Cargamos la configuración del ciclo de firmas...")

            ' Configuración de los ciclos de firmas
            Dim MyBAL As New BusinessLayer.InternalBooks.CLS_CicloDeFirmasBAL
            Dim MyCicloFirmasInfo As CLS_CicloDeFirmasInfo

            ' The cycle is loaded from the subset's IdCicloDeFirmas. A missing object, or an Id of
            ' zero or less, is reported and ends the action before anything is signed.
            MyCicloFirmasInfo = MyBAL.GetEntityObject(Me.m_Subset.IdCicloDeFirmas)

            If MyCicloFirmasInfo Is Nothing OrElse MyCicloFirmasInfo.Id <= 0 Then
                MessageBox.Show(String.Format("No encontré el ciclo de firmas especificado [{0}]",
                                              Me.m_Subset.IdCicloDeFirmas), "Información",
                                MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If


            SetProgramMessage("Ejecutamos el procedimiento de firmado...")
            Dim IdDocumentos() As Integer
            ' A Nothing result from GetSelectedIds is reported as having no selection, and the
            ' signing step is not called.
            IdDocumentos = GetSelectedIds(MyGridColumn)
            If IdDocumentos Is Nothing Then
                MessageBox.Show("No hay elementos seleccionados", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If


            ' Firmamos los documento
            Dim MyFirmaDocumento As New CLS_FIrmaDeDocumento
            ' The signing call receives the cycle, the ids and the values 0, 0, 0; the cancel
            ' handler calls the same method with 1 as the third value.
            MyFirmaDocumento.FirmarDocumento(MyCicloFirmasInfo, IdDocumentos, 0, 0, 0)

            ' The check marks are cleared before the reload, and a fresh selection object is
            ' created after it.
            If TempGridCheckMarksSelection IsNot Nothing Then
                TempGridCheckMarksSelection.ClearSelection()
            End If

            ' The guard must be True for the update handler to run; that handler sets it back to
            ' True in its own Finally.
            bEnableEvents = True

            UpdateBarButtonItem.PerformClick()

            ' The table is read from the grid again after the reload, so the messages go into the
            ' table now shown. Mensaje is added when absent so SubsetMessageAdd has a column to
            ' write into.
            SubsetDataTable = CType(Me.SubSetGridView.GridControl.DataSource, DataTable)

            If Not SubsetDataTable.Columns.Contains("Mensaje") Then
                SubsetDataTable.Columns.Add("Mensaje")
            End If

            SubsetMessageAdd(MyGridColumn, MyFirmaDocumento.MensajesDataTable)

            UpdateSubsetGridView()

            ' A new GridCheckMarksSelection is attached to the view after UpdateSubsetGridView,
            ' replacing the one whose marks were cleared.
            TempGridCheckMarksSelection = New GridCheckMarksSelection(SubSetGridView)

            ' The user is pointed to the message column only when m_TipoFirma is 1.
            MessageBox.Show(If(Me.m_TipoFirma = 1, "Proceso finalizado. Revise la columna de mensaje", "Proceso finalizado."), "Información",
                            MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            SetProgramMessage("")
            Cursor = Cursors.Default
            bEnableEvents = True
        End Try

    End Sub

    ''' <summary>
    ''' Cancels the checked documents in the signature cycle by the same steps as signing, without
    ''' the already-signed check and with 1 instead of 0 as the third argument to FirmarDocumento.
    ''' </summary>
    Private Sub CancelBarButtonItem_ItemClick(sender As Object, e As ItemClickEventArgs) Handles CancelBarButtonItem.ItemClick

        If Not bEnableEvents Then
            Exit Sub
        End If

        bEnableEvents = False

        Try

            If SubSetGridView.RowCount <= 0 Then
                Exit Sub
            End If

            SetProgramMessage("Sacamos el nombre de la columna del id")

            Dim MyFieldName As String
            MyFieldName = ""

            Dim MyGridColumn As DevExpress.XtraGrid.Columns.GridColumn

            ' Unlike signing, only Id and NUM_DOC are tried here, and a missing column ends the
            ' action without a message.
            MyGridColumn = Me.SubSetGridView.Columns.ColumnByFieldName("Id")

            If MyGridColumn Is Nothing Then
                MyGridColumn = Me.SubSetGridView.Columns.ColumnByFieldName("NUM_DOC")
            End If

            If MyGridColumn Is Nothing Then
                Exit Sub
            End If


            SetProgramMessage("Cargamos la configuración del ciclo de firmas...")

            ' Configuración de los ciclos de firmas
            Dim MyBAL As New BusinessLayer.InternalBooks.CLS_CicloDeFirmasBAL
            Dim MyCicloFirmasInfo As CLS_CicloDeFirmasInfo

            MyCicloFirmasInfo = MyBAL.GetEntityObject(Me.m_Subset.IdCicloDeFirmas)

            If MyCicloFirmasInfo Is Nothing OrElse MyCicloFirmasInfo.Id <= 0 Then
                MessageBox.Show(String.Format("No encontré el ciclo de firmas especificado [{0}]",
                                              Me.m_Subset.IdCicloDeFirmas), "Información",
                                MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If


            SetProgramMessage("Ejecutamos el procedimiento de cancelado...")
            Dim IdDocumentos() As Integer
            IdDocumentos = GetSelectedIds(MyGridColumn)
            If IdDocumentos Is Nothing Then
                MessageBox.Show("No hay elementos seleccionados", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            ' Cancelamos los documentos
            Dim MyFirmaDocumento As New CLS_FIrmaDeDocumento
            MyFirmaDocumento.FirmarDocumento(MyCicloFirmasInfo, IdDocumentos, 1, 0, 0)

            If TempGridCheckMarksSelection IsNot Nothing Then
                TempGridCheckMarksSelection.ClearSelection()
            End If

            bEnableEvents = True

            UpdateBarButtonItem.PerformClick()

            SubsetDataTable = CType(Me.SubSetGridView.GridControl.DataSource, DataTable)

            If Not SubsetDataTable.Columns.Contains("Mensaje") Then
                SubsetDataTable.Columns.Add("Mensaje")
            End If

            ' Result messages are matched back to rows through the id column found above, in the
            ' table re-read after the reload.
            SubsetMessageAdd(MyGridColumn, MyFirmaDocumento.MensajesDataTable)

            UpdateSubsetGridView()

            TempGridCheckMarksSelection = New GridCheckMarksSelection(SubSetGridView)

            ' The closing message always points to the message column, whatever the value of
            ' m_TipoFirma.
            MessageBox.Show("Proceso finalizado. Revise la columna de mensaje", "Información",
                            MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            SetProgramMessage("")
            Cursor = Cursors.Default
            bEnableEvents = True
        End Try

    End Sub

    ''' <summary>
    ''' Discards the checked documents. It performs the same column, cycle and selection lookups as
    ''' cancelling, but the work is done by DescartarDocumento.
    ''' </summary>
    Private Sub DescartarBarButtonItem_ItemClick(sender As Object, e As ItemClickEventArgs) Handles DescartarBarButtonItem.ItemClick

        If Not bEnableEvents Then
            Exit Sub
        End If

        bEnableEvents = False

        Try

            If SubSetGridView.RowCount <= 0 Then
                Exit Sub
            End If

            SetProgramMessage("Sacamos el nombre de la columna del id")

            Dim MyFieldName As String
            MyFieldName = ""

            Dim MyGridColumn As DevExpress.XtraGrid.Columns.GridColumn

            MyGridColumn = Me.SubSetGridView.Columns.ColumnByFieldName("Id")

            If MyGridColumn Is Nothing Then
                MyGridColumn = Me.SubSetGridView.Columns.ColumnByFieldName("NUM_DOC")
            End If

            If MyGridColumn Is Nothing Then
                Exit Sub
            End If


            SetProgramMessage("Cargamos la configuración del ciclo de firmas...")

            ' Configuración de los ciclos de firmas
            Dim MyBAL As New BusinessLayer.InternalBooks.CLS_CicloDeFirmasBAL
            Dim MyCicloFirmasInfo As CLS_CicloDeFirmasInfo

            MyCicloFirmasInfo = MyBAL.GetEntityObject(Me.m_Subset.IdCicloDeFirmas)

            If MyCicloFirmasInfo Is Nothing OrElse MyCicloFirmasInfo.Id <= 0 Then
                MessageBox.Show(String.Format("No encontré el ciclo de firmas especificado [{0}]",
                                              Me.m_Subset.IdCicloDeFirmas), "Información",
                                MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If


            SetProgramMessage("Ejecutamos el procedimiento de descartado...")
            Dim IdDocumentos() As Integer
            IdDocumentos = GetSelectedIds(MyGridColumn)
            If IdDocumentos Is Nothing Then
                MessageBox.Show("No hay elementos seleccionados", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            ' Descartamos los documentos
            Dim MyFirmaDocumento As New CLS_FIrmaDeDocumento
            ' Only the cycle's BookId is passed on; the cycle is still loaded first, so a missing
            ' cycle stops the discard.
            MyFirmaDocumento.DescartarDocumento(IdDocumentos, MyCicloFirmasInfo.BookId)

            If TempGridCheckMarksSelection IsNot Nothing Then
                TempGridCheckMarksSelection.ClearSelection()
            End If

            bEnableEvents = True

            ' The grid is reloaded, but unlike signing and cancelling no Mensaje column is filled
            ' and no new check-mark selection is created.
            UpdateBarButtonItem.PerformClick()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            SetProgramMessage("")
            Cursor = Cursors.Default
            bEnableEvents = True
        End Try

    End Sub

    ''' <summary>
    ''' Opens the call-registration dialog for exactly one checked document. The dialog is prefilled
    ''' with the schedule configuration, the current user, the document id and a text describing the
    ''' document. This handler does not check or change bEnableEvents.
    ''' </summary>
    Private Sub RegistrarLlamadaBarButtonItem_ItemClick(sender As Object, e As ItemClickEventArgs) Handles RegistrarLlamadaBarButtonItem.ItemClick
        Try
            Dim Plugin As BusinessLayer.CLS_HELP
            Dim TablaInfo As CLS_TabEstInfo
            Dim Value As String = String.Empty
            Dim GridColumn As DevExpress.XtraGrid.Columns.GridColumn
            Dim IdHelp1 As Integer

            Cursor = Cursors.WaitCursor

            ' With no rows nothing happens; with zero or several checked rows the user is asked to
            ' select only one.
            If SubSetGridView.RowCount > 0 Then

                'Código del documento a programar
                If TempGridCheckMarksSelection.SelectedCount = 1 Then

                    SetProgramMessage("Sacamos el nombre de la columna del id")
                    IdHelp1 = 0

                    GridColumn = Me.SubSetGridView.Columns.ColumnByFieldName("Id")

                    If GridColumn Is Nothing Then
                        GridColumn = Me.SubSetGridView.Columns.ColumnByFieldName("NUM_DOC")
                    End If

                    If GridColumn Is Nothing Then
                        Exit Sub
                    End If

                    SetProgramMessage("Cargamos el form de registro de llamadas...")
                    Plugin = New BusinessLayer.CLS_HELP
                    ' The help definition is loaded from m_ScheduleConfigInfo.Help1Id, and its Id
                    ' decides below how the description text is built.
                    TablaInfo = Plugin.GetHelp(m_ScheduleConfigInfo.Help1Id)
                    ' The id is read from the checked row's Id or NUM_DOC column and converted to
                    ' Integer on assignment. A DBNull or non-numeric cell throws, and the catch
                    ' shows the error.
                    IdHelp1 = CType(TempGridCheckMarksSelection.GetSelectedRow(0), DataRowView)(GridColumn.FieldName)

                    Using MyForm As New Schedule.Forms.xSCC150011
                        With MyForm
                            .InitialScheduleConfiguration = m_ScheduleConfigInfo
                            .UserId = gUsuario.ID
                            .HelpId1 = IdHelp1

                            If TablaInfo.Id > 0 Then

                                ' Value starts empty, so the help table is always queried here,
                                ' filtered on num_doc equal to the id: id 42 gives num_doc = 42.
                                ' The first row's Field1, trimmed, becomes the description. With
                                ' no matching row, Value stays empty and the text is only the
                                ' header and a colon.
                                If String.IsNullOrEmpty(Value) Then
                                    Dim data As DataTable = Plugin.GetHelpTable(TablaInfo, String.Format("{0} = {1}", "num_doc", IdHelp1))

                                    If data IsNot Nothing AndAlso data.Rows.Count > 0 Then
                                        Value = data.Rows(0)(TablaInfo.Field1).ToString.Trim
                                    End If
                                End If

                                .Help1Answer = String.Format("{0}: {1}", TablaInfo.Header1, Value)
                            Else
                                ' This text takes the second column of the checked row.
                                .Help1Answer = String.Format("Documento: {0}", CType(TempGridCheckMarksSelection.GetSelectedRow(0), DataRowView)(1).ToString())
                            End If
                            ' ShowDialog blocks until the dialog closes, and the Using block then
                            ' disposes it.
                            .ShowDialog()
                        End With

                    End Using

                Else
                    MessageBox.Show("Seleccione solo un documento...", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If

            End If

        Catch ex As Exception
            MessageBox.Show(String.Format("RegisterCallBarLargeButtonItem_ItemClick: {0}", ex.Message))
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Opens the follow-up scheduling dialog for exactly one checked document, with the document id
    ''' as Help1Answer.
    ''' </summary>
    Private Sub CalendarizarSeguimientoBarButtonItem_ItemClick(sender As Object, e As ItemClickEventArgs) Handles CalendarizarSeguimientoBarButtonItem.ItemClick
        Try
            Cursor = Cursors.WaitCursor

            If SubSetGridView.RowCount > 0 Then
                'Código del documento a programar
                If TempGridCheckMarksSelection.SelectedCount = 1 Then

                    SetProgramMessage("Sacamos el nombre de la columna del id")
                    Dim IdHelp1 As Integer
                    IdHelp1 = 0
                    Dim GridColumn As DevExpress.XtraGrid.Columns.GridColumn

                    GridColumn = Me.SubSetGridView.Columns.ColumnByFieldName("Id")

                    If GridColumn Is Nothing Then
                        GridColumn = Me.SubSetGridView.Columns.ColumnByFieldName("NUM_DOC")
                    End If

                    If GridColumn Is Nothing Then
                        Exit Sub
                    End If

                    SetProgramMessage("Cargamos el form de calendarización...")
                    ' The id is read as Integer from the Id or NUM_DOC column. Help1Answer
                    ' receives that number directly, not the formatted text used by the
                    ' call-registration dialog.
                    IdHelp1 = CType(TempGridCheckMarksSelection.GetSelectedRow(0), DataRowView)(GridColumn.FieldName)

                    Using MyForm As New Schedule.Forms.xSCC140011
                        With MyForm
                            .InitialScheduleConfiguration = m_ScheduleConfigInfo
                            .UserId = gUsuario.ID
                            .Help1Answer = IdHelp1
                            .ShowDialog()
                        End With

                    End Using

                Else
                    MessageBox.Show("Seleccione solo un documento...", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If

            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("AddFollowUpBarLargeButtonItem_ItemClick: {0}", ex.Message))
        Finally
            SetProgramMessage("")
            Cursor = Cursors.Default
            ' The Finally sets bEnableEvents True even though this handler never clears it.
            bEnableEvents = True
        End Try
    End Sub

    ''' <summary>
    ''' Shows the follow-up history of exactly one checked document, filtered on its id.
    ''' </summary>
    Private Sub HistoralSeguimientosBarButtonItem_ItemClick(sender As Object, e As ItemClickEventArgs) Handles HistoralSeguimientosBarButtonItem.ItemClick
        Try
            Cursor = Cursors.WaitCursor

            If SubSetGridView.RowCount > 0 Then
                'Código del documento a programar
                If TempGridCheckMarksSelection.SelectedCount = 1 Then

                    SetProgramMessage("Sacamos el nombre de la columna del id")
                    Dim IdHelp1 As Integer
                    IdHelp1 = 0
                    Dim GridColumn As DevExpress.XtraGrid.Columns.GridColumn

                    GridColumn = Me.SubSetGridView.Columns.ColumnByFieldName("Id")

                    If GridColumn Is Nothing Then
                        GridColumn = Me.SubSetGridView.Columns.ColumnByFieldName("NUM_DOC")
                    End If

                    If GridColumn Is Nothing Then
                        Exit Sub
                    End If

                    SetProgramMessage("Cargamos el historial del documento seleccionado...")
                    IdHelp1 = CType(TempGridCheckMarksSelection.GetSelectedRow(0), DataRowView)(GridColumn.FieldName)

                    Using MyForm As New Schedule.Forms.xSCC100011
                        With MyForm
                            .InitialScheduleConfiguration = m_ScheduleConfigInfo
                            ' The filter compares idhelp1 to the id, so id 42 gives idhelp1 = 42.
                            .DesiredFilter = String.Format("idhelp1 = {0}", IdHelp1)
                            .GridTitle = "Historial de Seguimientos "

                            ' The title suffix comes from the second column of the checked row.
                            If Not String.IsNullOrEmpty(CType(TempGridCheckMarksSelection.GetSelectedRow(0), DataRowView)(1).ToString()) Then
                                ' For a second-column value X the title becomes Historial de
                                ' Seguimientos a X. An empty value keeps the base title with its
                                ' trailing space.
                                .GridTitle += String.Format("a {0}", CType(TempGridCheckMarksSelection.GetSelectedRow(0), DataRowView)(1).ToString())
                            End If

                            .ShowDialog()
                        End With

                    End Using

                Else
                    MessageBox.Show("Seleccione solo un documento...", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If

            End If

        Catch ex As Exception
            MessageBox.Show(String.Format("FollowUpHistoryBarLargeButtonItem_ItemClick: {0}", ex.Message))
        Finally
            SetProgramMessage("")
            Cursor = Cursors.Default
            bEnableEvents = True
        End Try
    End Sub

    ''' <summary>
    ''' Runs the signature cycle's terminal procedure once for each checked document, after checking
    ''' that every checked document is validated. The grid is then reloaded whatever the outcome.
    ''' </summary>
    Private Sub TerminarCicloBarButtonItem_ItemClick(sender As Object, e As ItemClickEventArgs) Handles TerminarCicloBarButtonItem.ItemClick

        If Not bEnableEvents Then
            Exit Sub
        End If

        bEnableEvents = False

        Cursor = Cursors.WaitCursor

        Try
            Dim counter As Integer = 0
            Dim p_Procedure As New EntityObjects.InternalBooks.CLS_ProceduresDbInfo
            Dim p_OutputParameterInfoList As New List(Of EntityObjects.InternalBooks.CLS_ProgramParametersInfo)

            Dim P_ColumnValidado As GridColumn

            ' With nothing checked, no procedure runs and only the reload in Finally happens.
            If TempGridCheckMarksSelection.SelectedCount > 0 Then

                SetProgramMessage("Sacamos el nombre de la columna del id")

                ''-----------------Iniciando con validar si esta marcado para procesar-------------------

                P_ColumnValidado = Me.SubSetGridView.Columns.ColumnByFieldName("Validado")

                For i As Integer = 0 To TempGridCheckMarksSelection.SelectedCount - 1

                    ' Any checked row whose Validado is DBNull or False stops the whole run before
                    ' any procedure has been executed.
                    If IsDBNull(CType(TempGridCheckMarksSelection.GetSelectedRow(i), DataRowView)(P_ColumnValidado.FieldName)) OrElse (CType(TempGridCheckMarksSelection.GetSelectedRow(i), DataRowView)(P_ColumnValidado.FieldName)) = False Then
                        MessageBox.Show("Se seleccionó al menos un documento que no ha sido validado", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If

                Next

                ''-------------------------Aqui iniciamos-----------------
                Dim IdCicloDeFirmasProcesoTerminal As Integer

                ' The terminal procedure id comes from m_CicloFirmasInfo, which this handler does
                ' not load itself. The id selects both the procedure and its parameter list.
                IdCicloDeFirmasProcesoTerminal = m_CicloFirmasInfo.ProcesoTerminalCiclo

                Dim p_DbProcedureBAL As New BusinessLayer.InternalBooks.CLS_ProceduresDbBAL
                Dim p_ProgramParametersBAL As New BusinessLayer.InternalBooks.CLS_ProgramParametersBAL

                p_Procedure = p_DbProcedureBAL.GetEntityObjects(IdCicloDeFirmasProcesoTerminal)
                p_OutputParameterInfoList = p_ProgramParametersBAL.GetEntityObjectsList(IdCicloDeFirmasProcesoTerminal)


                For i As Integer = 0 To TempGridCheckMarksSelection.SelectedCount - 1
                    Dim myDictionary As New Collections.Hashtable

                    For Each SqlParameters As EntityObjects.InternalBooks.CLS_ProgramParametersInfo In p_OutputParameterInfoList
                        For Each Campos As GridColumn In SubSetGridView.Columns
                            ' A parameter matches a column when its name, without the first
                            ' character, equals the FieldName ignoring case; a parameter named
                            ' @IdDoc matches a column iddoc. Parameters with no matching column
                            ' are left out, and Hashtable.Add throws if a parameter name is added
                            ' twice.
                            If SqlParameters.Name.ToUpper.Substring(1, SqlParameters.Name.Length - 1) = Campos.FieldName.ToUpper Then
                                myDictionary.Add(SqlParameters.Name, CType(TempGridCheckMarksSelection.GetSelectedRow(i), DataRowView)(Campos.FieldName))
                            End If
                        Next
                    Next

                    ' The procedure name gets the prefix usp_, so a procedure named X runs as
                    ' usp_X, with this row's parameter table and the system connection string.
                    PROCNASA.DataAccess.SqlHelper.ExecuteStoredProcedure(String.Format("usp_{0}", p_Procedure.Name),
                                                                         myDictionary,
                                                                         PROCNASA.GLOBAL.CONFIG.SystemConnectionString, 0)

                    ' The counter rises only after a call returns, and an exception leaves the
                    ' loop for the catch, so the success message shows only when every checked row
                    ' was processed.
                    counter += 1
                Next

                If TempGridCheckMarksSelection.SelectedCount = counter Then
                    MessageBox.Show("Proceso terminado correctamente.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If

            End If

        Catch ex As Exception
            MessageBox.Show(String.Format("ExecuteProcedureBarButtonItem_ItemClick: {0}", ex.Message))
        Finally
            SetProgramMessage("")
            bEnableEvents = True
            Cursor = Cursors.Default

            ' The reload runs after the guard is restored, so it happens after success, after a
            ' validation stop and after an error alike.
            UpdateBarButtonItem.PerformClick()


        End Try

    End Sub

End Class

End Namespace
