' Ribbon form logic that shows a configurable data subset in a DevExpress grid, with record
' maintenance, Excel export, print preview, e-mail and signing-cycle actions. The Load handler
' runs first and sets up the rest: it sets button and group visibility from the subset's
' permission flags and from the signing mode in m_TipoFirma. It then builds the CLS_Subset helper,
' which owns grid styling, filters and data loading, and restores the saved grid layout. For
' pre-load signing it also writes view records into the signature history. The click handlers hand
' their work to that helper, and the add, edit and delete handlers reload the data after changing
' it. Every handler except the find-panel one checks the shared bEnableEvents flag, clears it
' while running and restores it in Finally, so an event raised during a handler's own work is
' ignored.
Imports System.Linq
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks
Imports LORVAVEX.PROCNASA.GLOBAL
Imports LORVAVEX.MINETRA.CoreFoundation.Estuder.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.Estuder.BusinessLayer
Imports LORVAVEX.PROCNASA.BusinessLayer
Imports LORVAVEX.MINETRA.WinForms.Common
Imports LORVAVEX.MINETRA.WinForms.Common.Classes

Namespace eBook.Forms

    Partial Public Class xEBC560012_old
        Inherits eBookGeneralRibbonForm


#Region "CONSTRUCTORS"

#End Region

#Region "SPECIFIC MEMBERS"


#End Region

#Region "PLACE CODE HERE ..."

#End Region

#Region "EventsBarButtonItem Handles"

        ''' <summary>
        ''' Runs once when the form loads and does all setup in a fixed order. Visibility is settled
        ''' first, then the CLS_Subset helper is built, then process buttons, grid style, filters,
        ''' data and layout are loaded, and signature-history records are written last. The later
        ''' steps read the grid contents that the earlier steps load.
        ''' </summary>
        Private Sub EC560012_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

            ' Skips the whole setup while another handler has events disabled; the flag is cleared
            ' here and restored in Finally even when a step throws.
            If bEnableEvents Then
                Try
                    bEnableEvents = False
                    ' Shows the form before the long loading work, so the wait cursor and the
                    ' progress messages from SetProgramMessage are visible while it runs.
                    Show()
                    Me.Cursor = Cursors.WaitCursor

                    FormNameBarStaticItem.Caption = Name
                    VersionBarStaticItem.Caption = Application.ProductVersion
                    UserNameBarStaticItem.Caption = gUsuario.Nombre

                    ' Without a subset, none of the grid, button or data setup runs, and the form
                    ' keeps the designer's default visibility; only the terminal process, schedule
                    ' and history steps below still run.
                    If m_Subset IsNot Nothing Then

                        Text = m_Subset.Title.Trim.ToUpper
                        SubSetGridView.ViewCaption = m_Subset.Title.Trim.ToUpper
                        ' Each subset flag that is off hides its button for good (Never); flags
                        ' that are on leave the designer's setting as it is.
                        If Not m_Subset.AllowNew Then AddBarButtonItem.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                        If Not m_Subset.AllowEdit Then EditBarButtonItem.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                        If Not m_Subset.DisplayExcelButton Then ExportExcelBarButtonItem.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                        If Not m_Subset.DisplayEmailButton Then SendEmailBarButtonItem.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                        If Not m_Subset.DisplayPreviewButton Then PrintPreviewBarButtonItem.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                        If Not m_Subset.AllowDelete Then DeleteBarButtonItem.Visibility = DevExpress.XtraBars.BarItemVisibility.Never

                        ' One flag, AllowEditOnGrid, controls in-grid editing three ways: the Save
                        ' button, Editable and ReadOnly. When the flag is off, the grid cannot be
                        ' edited and there is nothing to save.
                        If Not m_Subset.AllowEditOnGrid Then SaveBarButtonItem.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                        SubSetGridView.OptionsBehavior.Editable = m_Subset.AllowEditOnGrid
                        SubSetGridView.OptionsBehavior.ReadOnly = Not m_Subset.AllowEditOnGrid

                        'Solo muestra estos botones si el Sujeto tiene un Ciclo de firmas
                        If (m_Subset.IdCicloDeFirmas > 0) Then
                            ' Every mode except Consulta gets the sign, cancel and discard
                            ' buttons; Consulta only looks at documents and gets none of them.
                            If Not m_TipoFirma = CLS_CicloDeFirmasInfo.eTipoDeCiclo.Consulta Then
                                SignDocumentBarButtonItem.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                                CancelBarButtonItem.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                                DescartarBarButtonItem.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                            End If

                            ' Only the Autorizador mode may close the cycle, so the terminate
                            ' button is shown for that mode alone.
                            If m_TipoFirma = CLS_CicloDeFirmasInfo.eTipoDeCiclo.Autorizador Then
                                TerminarCicloBarButtonItem.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                            End If

                        End If

                        ' The tracking group stays visible only when three things hold: the subset
                        ' has a cycle id above zero, CicloFirmasInfo is loaded, and UseSchedule is
                        ' true. Every other combination hides it.
                        If (m_Subset.IdCicloDeFirmas > 0) Then
                            If CicloFirmasInfo IsNot Nothing Then
                                If CicloFirmasInfo.UseSchedule = False Then
                                    SeguimientoRibbonPageGroup.Visible = False
                                End If
                            Else
                                SeguimientoRibbonPageGroup.Visible = False
                            End If
                        Else
                            SeguimientoRibbonPageGroup.Visible = False
                        End If


                        ' Scans the main group's links and hides the group when none is visible.
                        ' The assignment that follows then sets the group's visibility from the
                        ' subset permission flags.
                        Dim bHideGroup As Boolean = True
                        For Each itmBarButtonItemLink As DevExpress.XtraBars.BarButtonItemLink In PrincipalRibbonPageGroup.ItemLinks
                            If itmBarButtonItemLink.Visible Then
                                bHideGroup = False
                                Exit For
                            End If
                        Next
                        If bHideGroup Then PrincipalRibbonPageGroup.Visible = False
                        ' The group is shown when any of AllowEdit, AllowNew or AllowDelete is
                        ' true, or when AllowEditOnGrid is true. For example, with all four false
                        ' it is hidden; with only AllowEditOnGrid true it is shown.
                        PrincipalRibbonPageGroup.Visible = Not ((Not m_Subset.AllowEdit) AndAlso (Not m_Subset.AllowNew) AndAlso (Not m_Subset.AllowDelete)) OrElse m_Subset.AllowEditOnGrid

                        ' The helper receives the grid view, filter bar, search button, check-mark
                        ' selection, filter parameters and session id. From here on it does the
                        ' styling, filtering and data loading for this form.
                        SubsetWinForms = New Common.CLS_Subset() With {.FilterBar = FilterBar,
                                                                .Subset = m_Subset,
                                                                .SubsetGridView = SubSetGridView,
                                                                .TempGridCheckMarksSelection = TempGridCheckMarksSelection,
                                                                .FilterParameters = FilterParameters,
                                                                .SearchBarButtonItem = SearchBarButtonItem,
                                                                .SessionId = SessionId}

                        SetProgramMessage("Creando botones para procesos...")


                        ' Only in PreCarga mode is the batch-signing button shown (when the cycle
                        ' enables it) and are the additional processes loaded.
                        If m_TipoFirma = CLS_CicloDeFirmasInfo.eTipoDeCiclo.PreCarga Then
                            If m_CicloFirmasInfo.ActivarFirmaLote = True Then
                                FirmasPorLoteBarButtonItem.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                            End If
                            LoadAdditionalProcess()
                        End If
                        ' Runs after the cycle block above, so in Revision mode the sign button is
                        ' hidden even though that block made it visible.
                        If m_TipoFirma = CLS_CicloDeFirmasInfo.eTipoDeCiclo.Revision Then
                            SignDocumentBarButtonItem.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                        End If

                        ' Adds the configured process buttons for this program and the Consultas
                        ' section, filtered by the subset id, into the processes group, with
                        ' images taken from the large image collection.
                        LoadProcessButtons(CLS_ButtonInfo.eProgramName.eBC560012.ToString,
                                           CLS_ButtonInfo.eSectionProgramName.Consultas.ToString,
                                           SubSet.Id,
                                           ProcessesRibbonPageGroup,
                                           LargeImageCollection
                                           )

                        SetProgramMessage("Creando la configuración de columnas...")
                        ' The column style is created before any data is loaded, so the columns
                        ' are in place when the data source arrives.
                        SubsetWinForms.CreateGridStyle()

                        SetProgramMessage("Cargando filtros estáticos...")
                        SubsetWinForms.LoadStaticFilters()

                        SetProgramMessage("Cargando datos...")

                        ' When the subset has filter questions, no data is loaded here. The grid
                        ' stays empty until the user answers the filters and clicks Search, which
                        ' calls LoadDataSource.
                        If Not SubsetWinForms.HasFilterQuestions Then
                            SetProgramMessage("Cargando los datos del subconjunto...")
                            SubsetWinForms.LoadDataSource()

                            'Agrega una columna "Mensaje", vacía, el inicio
                            If m_Subset.IdCicloDeFirmas > 0 Then
                                ' The grid's data source is taken as the subset DataTable. A
                                ' "Mensaje" column is added only when absent, because adding a
                                ' column whose name already exists in a DataColumnCollection
                                ' throws. UpdateSubsetGridView then refreshes the view with the
                                ' new column.
                                SubsetDataTable = SubSetGridView.GridControl.DataSource
                                If Not SubsetDataTable.Columns.Contains("Mensaje") Then
                                    SubsetDataTable.Columns.Add("Mensaje")
                                End If
                                UpdateSubsetGridView()
                            End If
                            'Agrega una columna "Mensaje", vacía, el fin
                        End If


                        SetProgramMessage("Cargando el layout de configuracion de columnas...")
                        Dim xgc As New CLS_xtraGridControl
                        ' The saved layout key joins the form name and the subset id with an
                        ' underscore. For example, a form named F showing subset 42 restores the
                        ' layout saved under "F_42", so each subset keeps its own column layout.
                        xgc.RestoreDevexpressLayout(String.Format("{0}_{1}", Name, SubSet.Id), SubSetGridView)

                        If m_Subset.MultiSelect Then
                            ' Multi-select subsets get the check-mark column. It is created only
                            ' once, so a selection object that already exists is reused.
                            If TempGridCheckMarksSelection Is Nothing Then TempGridCheckMarksSelection = New GridCheckMarksSelection(SubSetGridView)
                        End If

                    End If
                    ' In Autorizador mode, when the grid has rows and the cycle is set to finish
                    ' itself, the terminal process runs automatically during load.
                    If m_TipoFirma = CLS_CicloDeFirmasInfo.eTipoDeCiclo.Autorizador Then
                        If SubSetGridView.RowCount > 0 Then
                            'Proceso terminal
                            If m_CicloFirmasInfo.AutoFinalizaProceso = True Then
                                EjecutaProcesoTerminal()
                            End If
                        End If
                    End If

                    ' The schedule configuration is loaded and the grid refreshed before the
                    ' history step below, which depends on the grid's row count and its rows.
                    LoadScheduleConfiguration()

                    SubSetGridView.RefreshData()

                    ' Records that the current user has viewed the listed documents in the
                    ' signature history. It only runs when the grid has rows after the refresh and a
                    ' signing cycle is loaded; a failure here is shown.
                    If SubSetGridView.RowCount > 0 AndAlso m_CicloFirmasInfo IsNot Nothing Then
                        Dim sIniciales As String = gUsuario.Iniciales
                        Dim iGrupoFirmanteId As Integer = 0
                        Dim objCLSFIrmaDeDocumento As New CLS_FIrmaDeDocumento
                        Dim objEBGruposFirmantesInfo As CLS_GruposFirmantesInfo = Nothing
                        Dim objEBHistorialDeFirmasInfo As New CLS_HistorialDeFirmasInfo
                        Dim objEBHistorialDeFirmasBAL As New CLS_HistorialDeFirmasBAL
                        Try
                            Dim objEBGruposFirmantesBAL As New CLS_GruposFirmantesBAL
                            Dim dtGrupoFirmantes As DataTable
                            ' Revision cycles load only the signer groups that match the current
                            ' user's initials; the other cycle types load every group of the
                            ' cycle.
                            If m_CicloFirmasInfo.TipodeCiclo = CLS_CicloDeFirmasInfo.eTipoDeCiclo.Revision Then
                                dtGrupoFirmantes = objEBGruposFirmantesBAL.GetEntityObjects(m_CicloFirmasInfo.Id, sIniciales)
                            Else
                                dtGrupoFirmantes = objEBGruposFirmantesBAL.GetEntityObjects(m_CicloFirmasInfo.Id)
                            End If

                            ' An empty or missing group list throws. The inner Catch shows that
                            ' message, and the rest of the load is unaffected.
                            If (dtGrupoFirmantes IsNot Nothing) AndAlso dtGrupoFirmantes.Rows.Count > 0 Then
                                ' Only PreCarga mode writes history records. In the other modes
                                ' the block falls through to setDefaultHistorialFirmas.
                                If m_TipoFirma = CLS_CicloDeFirmasInfo.eTipoDeCiclo.PreCarga Then
                                    Dim iDocIds() As Integer = Nothing
                                    Dim DocIdColumn As DevExpress.XtraGrid.Columns.GridColumn
                                    ' The document id column is looked up by field name in this
                                    ' order: "Id", then "ID", then "NUM_DOC". The first one found
                                    ' is used.
                                    DocIdColumn = SubSetGridView.Columns.ColumnByFieldName("Id")
                                    If DocIdColumn Is Nothing Then DocIdColumn = SubSetGridView.Columns.ColumnByFieldName("ID")
                                    If DocIdColumn Is Nothing Then DocIdColumn = SubSetGridView.Columns.ColumnByFieldName("NUM_DOC")
                                    If DocIdColumn IsNot Nothing Then
                                        ' On a multi-select subset, every grid row's id is
                                        ' collected, row handles 0 through RowCount-1 read as
                                        ' DataRowView. On a single-select subset, only the focused
                                        ' row's id is used.
                                        If m_Subset.MultiSelect Then
                                            If SubSetGridView.RowCount > 0 Then
                                                Dim iDocIdsArray(SubSetGridView.RowCount - 1) As Integer
                                                For i As Integer = 0 To SubSetGridView.RowCount - 1
                                                    iDocIdsArray(i) = CType(CType(SubSetGridView.GetRow(i), System.Data.DataRowView)(DocIdColumn.FieldName), Integer)
                                                Next
                                                iDocIds = iDocIdsArray
                                            End If
                                        Else
                                            Dim iDocIdsArray(0) As Integer
                                            iDocIdsArray(0) = SubSetGridView.GetFocusedRowCellValue(DocIdColumn)
                                            iDocIds = iDocIdsArray
                                        End If 'm_Subset.MultiSelect
                                    End If

                                    ' For each document id, a signer group is picked and a view
                                    ' record is written for it. objEBGruposFirmantesInfo is not
                                    ' reset between documents, so a group picked for an earlier
                                    ' document stays in effect when none is picked for a later
                                    ' one.
                                    For Each iDocId As Integer In iDocIds
                                        ' For Autorizador and Revision cycles, the first group is
                                        ' picked whose signature lookup returns no rows for this
                                        ' document, or whose signature or user lookup returns
                                        ' nothing. iGrupoFirmanteId stays 0 in this method, so
                                        ' that part of the test is always true.
                                        If m_CicloFirmasInfo.TipodeCiclo = CLS_CicloDeFirmasInfo.eTipoDeCiclo.Autorizador Or m_CicloFirmasInfo.TipodeCiclo = CLS_CicloDeFirmasInfo.eTipoDeCiclo.Revision Then
                                            For Each drGrupoFirmantes As DataRowView In dtGrupoFirmantes.DefaultView
                                                Dim dtFirmas As DataTable = objCLSFIrmaDeDocumento.GetFirmas(m_CicloFirmasInfo.Id, drGrupoFirmantes.Item("NUM_DOC"), iDocId)
                                                Dim dtUsuariosFirmantes As DataTable = objCLSFIrmaDeDocumento.GetUsuariosFirmantes(drGrupoFirmantes.Item("NUM_DOC"))

                                                If (dtFirmas IsNot Nothing) AndAlso (dtUsuariosFirmantes IsNot Nothing) AndAlso (dtFirmas.Rows.Count > 0) AndAlso (iGrupoFirmanteId = 0) Then
                                                Else
                                                    objEBGruposFirmantesInfo = objEBGruposFirmantesBAL.GetEntityObject(drGrupoFirmantes.Item("NUM_DOC"))
                                                    Exit For
                                                End If
                                            Next
                                        Else
                                            ' For the other cycle types, the first group is picked
                                            ' whose first signer user has the current user's
                                            ' initials and whose signature lookup returns nothing
                                            ' for this document.
                                            For Each drGrupoFirmantes As DataRowView In dtGrupoFirmantes.DefaultView
                                                Dim dtFirmas As DataTable = objCLSFIrmaDeDocumento.GetFirmas(m_CicloFirmasInfo.Id, drGrupoFirmantes.Item("NUM_DOC"), iDocId)
                                                Dim dtUsuariosFirmantes As DataTable = objCLSFIrmaDeDocumento.GetUsuariosFirmantes(drGrupoFirmantes.Item("NUM_DOC"))

                                                If dtUsuariosFirmantes.Rows(0).Item("Iniciales") = sIniciales And dtFirmas Is Nothing Then
                                                    objEBGruposFirmantesInfo = objEBGruposFirmantesBAL.GetEntityObject(drGrupoFirmantes.Item("NUM_DOC"))
                                                    Exit For
                                                End If
                                            Next

                                            ' When no group has been picked by this point, the
                                            ' load stops with a message that the user belongs to
                                            ' no signer group of the cycle.
                                            If objEBGruposFirmantesInfo Is Nothing Then
                                                Throw New Exception("El usuario no pertenece a ningún grupo firmante del ciclo de firma.")
                                            End If
                                        End If

                                        If objEBGruposFirmantesInfo IsNot Nothing Then
                                            Try
                                                With objEBGruposFirmantesInfo
                                                    Dim iDocFirmado As Integer = 0
                                                    ' The signature history is read for this cycle,
                                                    ' document and user. The result decides whether a
                                                    ' view record is inserted outright or only when this
                                                    ' signer group is still missing from the history.
                                                    Dim dtHistFirmantes As DataTable = objEBHistorialDeFirmasBAL.GetEntityObjectByCicloDocumento(m_CicloFirmasInfo.Id, iDocId, sIniciales)

                                                    'Verifica que no haya sido firmado ya, una vez que responde un usuario en alguna posicion se sale hasta encontrar un registro de firma 
                                                    If dtHistFirmantes Is Nothing Then ' Si No Hay Historial de firmas puede insertar 
                                                        ' Uses And, not AndAlso, so both lookups always run.
                                                        ' A record is saved only when the user signs for the
                                                        ' group and IsDocFirmado returns false. The record
                                                        ' carries a false flag, the group's hierarchy order
                                                        ' and the cycle's book. A "view element" log entry
                                                        ' is then pushed for the user.
                                                        If (objCLSFIrmaDeDocumento.GetUsuarioFirmante(.Id, sIniciales) IsNot Nothing) And Not objCLSFIrmaDeDocumento.IsDocFirmado(m_CicloFirmasInfo.Id, .Id, iDocId, sIniciales, iDocFirmado) Then
                                                            objEBHistorialDeFirmasBAL.Save(objEBHistorialDeFirmasBAL.CreateRegistroHistorialFirmasWF(m_CicloFirmasInfo.Id, .Id, iDocId, sIniciales, False, iDocFirmado, .OrdenJerarquico, m_CicloFirmasInfo.BookId))
                                                            '20140728 Track
                                                            Dim objBitacora As New CLS_Bitacora()
                                                            objBitacora.PushBitacora(gUsuario.ID, CLS_BitacoraInfo.eType.VisualizarElemento, String.Format("Se visualizó el documento [{0}] por el usuario con iniciales [{1}].", iDocId, sIniciales))
                                                        End If
                                                    Else  ' ya hay algún registro de firmas, solo para agragar uno nuevo se agregar el Grupo Firmante
                                                        Dim dtHist() As DataRow = Nothing

                                                        ' The existing history rows are filtered by the
                                                        ' form's m_GrupoFirmanteId field. For example, a
                                                        ' value of 7 gives the filter "GrupoFirmante = 7".
                                                        dtHist = dtHistFirmantes.Select("GrupoFirmante = " & m_GrupoFirmanteId.ToString)


                                                        ' A record is added only when the history has no row
                                                        ' for that group; it uses the same signer and signed
                                                        ' checks as the branch above.
                                                        If dtHist.Length() = 0 Then  ' si tiene registros pero no para este grupo y este usuario. 'SOLO AGREGA EL GRUPO POR SISTEMA
                                                            If (objCLSFIrmaDeDocumento.GetUsuarioFirmante(.Id, sIniciales) IsNot Nothing) And Not objCLSFIrmaDeDocumento.IsDocFirmado(m_CicloFirmasInfo.Id, .Id, iDocId, sIniciales, iDocFirmado) Then
                                                                objEBHistorialDeFirmasBAL.Save(objEBHistorialDeFirmasBAL.CreateRegistroHistorialFirmasWF(m_CicloFirmasInfo.Id, .Id, iDocId, sIniciales, False, iDocFirmado, .OrdenJerarquico, m_CicloFirmasInfo.BookId))
                                                                '20140728 Track
                                                                Dim objBitacora As New CLS_Bitacora()
                                                                objBitacora.PushBitacora(gUsuario.ID, CLS_BitacoraInfo.eType.VisualizarElemento, String.Format("Se visualizó el documento [{0}] por el usuario con iniciales [{1}].", iDocId, sIniciales))

                                                            End If


                                                        End If
                                                    End If
                                                End With
                                            Catch ex As Exception
                                            End Try
                                        End If

                                    Next
                                End If
                                ' Runs whenever the cycle has signer groups, whatever the signing
                                ' mode, and after any history records have been written.
                                setDefaultHistorialFirmas()
                            Else
                                Throw New Exception("No existen grupos firmantes asociados a este ciclo")
                            End If
                        Catch ex As Exception
                            ' Errors from the history step are shown here and do not reach the
                            ' outer Catch, so the Finally below still clears the message and
                            ' restores the cursor.
                            MessageBox.Show(String.Format("EventsBarButtonItem_ItemClick: {0}", ex.Message))
                        End Try
                    End If

                Catch ex As Exception
                    MessageBox.Show(String.Format("EventsBarButtonItem_ItemClick: {0}", ex.Message))
                Finally
                    ' The status message, cursor and event flag are always reset, even when a step
                    ' above throws.
                    SetProgramMessage("")
                    Cursor = Cursors.Default
                    bEnableEvents = True
                End Try
            End If

        End Sub

        ''' <summary>
        ''' Reloads the grid through the helper with the current filters. This is how data first
        ''' appears for subsets whose filter questions skipped the load step.
        ''' </summary>
        Private Sub SearchBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles SearchBarButtonItem.ItemClick
            If bEnableEvents Then
                Try
                    bEnableEvents = False
                    Cursor = Cursors.WaitCursor

                    SetProgramMessage("Obteniendo datos, espere un momento por favor...")

                    SubsetWinForms.LoadDataSource()
                Catch ex As Exception
                    MessageBox.Show(String.Format("SearchBarButtonItem_ItemClick: {0}", ex.Message))
                Finally
                    SetProgramMessage("")
                    Cursor = Cursors.Default
                    bEnableEvents = True
                End Try
            End If
        End Sub

        Private Sub AddBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles AddBarButtonItem.ItemClick
            If bEnableEvents Then
                Try
                    bEnableEvents = False
                    Cursor = Cursors.WaitCursor

                    ' The helper's add step runs first and the data is then reloaded, so a newly
                    ' created record shows in the grid.
                    SubsetWinForms.AddBarButton()
                    SubsetWinForms.LoadDataSource()

                Catch ex As Exception
                    MessageBox.Show(String.Format("AddBarButtonItem_ItemClick: {0}", ex.Message))
                Finally
                    Cursor = Cursors.Default
                    bEnableEvents = True
                End Try
            End If
        End Sub

        Private Sub EditBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles EditBarButtonItem.ItemClick
            If bEnableEvents Then
                Try
                    bEnableEvents = False
                    Cursor = Cursors.WaitCursor
                    ' After the helper's edit step, the data is reloaded so the changes show in
                    ' the grid.
                    SubsetWinForms.EditObject()
                    SubsetWinForms.LoadDataSource()
                Catch ex As Exception
                    MessageBox.Show(String.Format("EditBarButtonItem_ItemClick: {0}", ex.Message))
                Finally
                    Cursor = Cursors.Default
                    bEnableEvents = True
                End Try
            End If
        End Sub

        Private Sub DeleteBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles DeleteBarButtonItem.ItemClick
            If bEnableEvents Then
                Try
                    bEnableEvents = False
                    Cursor = Cursors.WaitCursor
                    ' The focused row's NUM_DOC is converted to Integer. With no focused row the
                    ' value is Nothing, which becomes 0, so the delete is skipped, as it is for
                    ' any id that is zero or negative.
                    Dim iId As Integer = SubSetGridView.GetFocusedRowCellValue("NUM_DOC")


                    If iId > 0 Then

                        ' The record is deleted and the grid reloaded only when the user answers
                        ' Yes. For example, id 15 asks for confirmation of record 15.
                        If MessageBox.Show(String.Format("Confirma que desa eliminar el registro {0} ?", iId), "Informacion", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                            SubsetWinForms.DeleteObject(iId)
                            SubsetWinForms.LoadDataSource()
                        End If

                    End If
                Catch ex As Exception
                    MessageBox.Show(String.Format("EditBarButtonItem_ItemClick: {0}", ex.Message))
                Finally
                    Cursor = Cursors.Default
                    bEnableEvents = True
                End Try
            End If
        End Sub

        Private Sub SubsetGridControl_DoubleClick(sender As Object, e As System.EventArgs) Handles SubsetGridControl.DoubleClick
            If bEnableEvents Then
                Try
                    bEnableEvents = False
                    Cursor = Cursors.WaitCursor
                    ' Opens the same edit step as the Edit button but does not reload the data
                    ' afterwards.
                    SubsetWinForms.EditObject()
                Catch ex As Exception
                    MessageBox.Show(String.Format("SubsetGridControl_DoubleClick: {0}", ex.Message))
                Finally
                    Cursor = Cursors.Default
                    bEnableEvents = True
                End Try
            End If
        End Sub

        Private Sub SendEmailBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles SendEmailBarButtonItem.ItemClick
            If bEnableEvents Then
                Try
                    bEnableEvents = False
                    Cursor = Cursors.WaitCursor
                    ' Sending requires at least one checked row on a multi-select subset (the one
                    ' with check marks), a focused row on a single-select one. Otherwise only the
                    ' warning is shown.
                    If If(TempGridCheckMarksSelection IsNot Nothing, TempGridCheckMarksSelection.SelectedCount > 0, SubSetGridView.IsDataRow(SubSetGridView.FocusedRowHandle)) Then
                        ' Nothing is sent, and no message is shown, when the subset is missing or
                        ' its e-mail button is turned off.
                        If m_Subset IsNot Nothing Then
                            If m_Subset.DisplayEmailButton Then
                                ' Sending needs at least one selected e-mail field and a template
                                ' configuration returned for the subset's template. If either is
                                ' missing, the handler ends without a message.
                                Dim lsEmailFields As List(Of String) = SubsetWinForms.GetSelectedEmailFields()
                                If lsEmailFields IsNot Nothing AndAlso lsEmailFields.Count > 0 Then
                                    Dim objEmailTemplateInfo As CLS_EmailTemplateInfo = LORVAVEX.MINETRA.WinForms.Common.Classes.CLS_Email.GetOrEditEmailTemplateConfig(m_Subset.EmailTemplate)


                                    If objEmailTemplateInfo IsNot Nothing Then

                                        ' On a multi-select subset, every checked row is sent in
                                        ' turn, and each result is written to a progress form
                                        ' instead of a message box.
                                        If m_Subset.MultiSelect Then
                                            If TempGridCheckMarksSelection IsNot Nothing AndAlso TempGridCheckMarksSelection.SelectedCount > 0 Then
                                                Using frmProgressForm As New frmProgress
                                                    Dim sEmailAddredss As String
                                                    frmProgressForm.MaximumProgressValue = TempGridCheckMarksSelection.SelectedCount
                                                    ' The progress form's buttons stay disabled during
                                                    ' the run so it cannot be closed while mail is being
                                                    ' sent.
                                                    frmProgressForm.pnlButtons.Enabled = False
                                                    frmProgressForm.lblActionProgress.Text = "Detalle de acciones"
                                                    frmProgressForm.lblErrorLog.Text = "Problemas de envío"
                                                    frmProgressForm.Show()
                                                    For iDocCount As Integer = 0 To TempGridCheckMarksSelection.SelectedCount - 1
                                                        ' The address comes from the row's "Email" column,
                                                        ' trimmed. An address that is empty or invalid is
                                                        ' written to the error log and not sent.
                                                        sEmailAddredss = CType(TempGridCheckMarksSelection.GetSelectedRow(iDocCount), DataRowView).Item("Email").ToString.Trim
                                                        If sEmailAddredss IsNot Nothing AndAlso sEmailAddredss <> String.Empty AndAlso LORVAVEX.PROCNASA.BusinessLayer.CLS_Email.IsValidEmailAddress(sEmailAddredss) Then
                                                            Try
                                                                frmProgressForm.ActualAction = String.Format("Enviando correo a [{0}]...", sEmailAddredss)
                                                                ' Each mail is sent with the row's NUM_DOC and
                                                                ' Email. The progress bar steps only after a send
                                                                ' succeeds, so with 5 checked rows and 2 failures it
                                                                ' ends at 3 of 5.
                                                                EnviaCorreo(CType(TempGridCheckMarksSelection.GetSelectedRow(iDocCount), DataRowView).Item("NUM_DOC").ToString.Trim, CType(TempGridCheckMarksSelection.GetSelectedRow(iDocCount), DataRowView).Item("Email").ToString.Trim)
                                                                frmProgressForm.AppendToActionLog(String.Format("Envío de correo a [{0}] realizado correctamente.", sEmailAddredss))
                                                                frmProgressForm.PerformProgressStep()
                                                            Catch ex As Exception
                                                                ' A failure for one address is logged, and the loop
                                                                ' goes on to the next checked row.
                                                                frmProgressForm.AppendToErrorLog(String.Format("Al intentar enviar correo a [{0}]: {1}", sEmailAddredss, ex.Message))
                                                            End Try
                                                        Else
                                                            frmProgressForm.AppendToErrorLog(String.Format("La dirección [{0}] no es válida.", sEmailAddredss))
                                                        End If
                                                    Next
                                                    frmProgressForm.ActualAction = "Envio de correo masivo finalizado correctamente."
                                                    frmProgressForm.pnlButtons.Enabled = True
                                                    ' The form is hidden before ShowDialog because
                                                    ' WinForms cannot show an already visible form as
                                                    ' modal. It then stays open so the user can read the
                                                    ' action and error logs.
                                                    frmProgressForm.Hide()
                                                    frmProgressForm.ShowDialog()
                                                    frmProgressForm.Close()
                                                End Using
                                            End If
                                        Else

                                            ' On a single-select subset, mail is sent for the
                                            ' focused row's NUM_DOC and Email. The confirmation
                                            ' appears only when EnviaCorreo returns without
                                            ' throwing.
                                            EnviaCorreo(SubSetGridView.GetFocusedRowCellValue("NUM_DOC"), SubSetGridView.GetFocusedRowCellValue("Email"))
                                            MessageBox.Show("Correo enviado correctamente.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)

                                        End If


                                    End If

                                End If
                            End If

                        End If
                    Else
                        MessageBox.Show("Debe seleccionar al menos un registro.", "Importante", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                Catch ex As Exception
                    MessageBox.Show(String.Format("SendEmailBarButtonItem_ItemClick: {0}", ex.Message))
                Finally
                    Cursor = Cursors.Default
                    bEnableEvents = True
                End Try
            End If
        End Sub

        Private Sub ExportExcelBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles ExportExcelBarButtonItem.ItemClick
            If bEnableEvents Then
                Try
                    bEnableEvents = False
                    Cursor = Cursors.WaitCursor
                    SetProgramMessage("Exportando al archivo de Excel...")
                    ' Exports the grid control's contents to an Excel file through the shared
                    ' helper; as the helper's name says, the file is then opened.
                    Common.Classes.CLS_Excel.ExportAndOpenExcelFile(SubsetGridControl)
                Catch ex As Exception
                    MessageBox.Show(String.Format("ExportExcelBarButtonItem_ItemClick: {0}", ex.Message))
                Finally
                    SetProgramMessage("")
                    Cursor = Cursors.Default
                    bEnableEvents = True
                End Try
            End If
        End Sub

        ''' <summary>
        ''' The flag and cursor are set before the Try here; the Finally still restores both once
        ''' the preview call returns or fails.
        ''' </summary>
        Private Sub PrintPreviewBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles PrintPreviewBarButtonItem.ItemClick
            If bEnableEvents Then
                bEnableEvents = False
                Cursor = Cursors.WaitCursor
                Try
                    SetProgramMessage("Ejecutando vista preliminar...")
                    SubsetGridControl.ShowPrintPreview()
                Catch ex As Exception
                    MessageBox.Show(String.Format("PrintPreviewBarButtonItem_ItemClick: {0}", ex.Message))
                Finally
                    SetProgramMessage("")
                    bEnableEvents = True
                    Cursor = Cursors.Default
                End Try
            End If
        End Sub

        ''' <summary>
        ''' Opens the grid's find panel. It does not check bEnableEvents, so it responds even while
        ''' another handler is running.
        ''' </summary>
        Private Sub FilterBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles FilterBarButtonItem.ItemClick
            SubSetGridView.ShowFindPanel()
        End Sub
#End Region

    End Class

End Namespace
