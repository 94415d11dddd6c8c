' Lists invoices still waiting to be sent and lets the user check rows to preview them, view their
' XML, edit their addenda, send them by mail, or mark them as sent without sending. On load it
' applies permissions, fetches the pending table once into dtPendingToSend, binds a filtered
' DataView of it to the grid, and attaches a check-mark selection helper to GridView1. Each action
' reads num_doc, BookId and FolioSeries from the checked rows and asks
' CLS_ComprobanteBAL.GetComprobante for the full entity before acting. Sending and marking write
' IsSent = 1 into the in-memory rows and then rebuild the view over the same table, so those rows
' leave the grid without a new fetch.
Imports DevExpress.XtraBars

Public Class xFEC510010
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Re-entrancy guard read only by AddendaBarLargeButtonItem_ItemClick: while it is False,
    ''' further clicks on that button do nothing, and its Finally sets it back to True.
    ''' </summary>
    Private bEnableEvents As Boolean = True
    ''' <summary>
    ''' Check-mark selection over GridView1, created in Load; the handlers read checked rows by
    ''' index 0 to SelectedCount - 1 and clear the checks in their Finally blocks.
    ''' </summary>
    Private TempGridCheckMarksSelection As GridCheckMarksSelection
    ''' <summary>
    ''' Pending-invoice table fetched once by InitData; LoadGridDatasource only builds new filtered
    ''' views over it, so rows flagged IsSent here disappear without a new query.
    ''' </summary>
    Private dtPendingToSend As DataTable
    ''' <summary>
    ''' Permission object read by numeric index in LoadUserPermissions; when it is Nothing the
    ''' buttons keep their designer state.
    ''' </summary>
    Private DalvatixPermissions As LORVAVEX.PROCNASA.Classes.CLS_PERMISOS
    ''' <summary>
    ''' Mail sender used by bbtnEnviar_ItemClick; its ErrorMessage is read to explain each failed
    ''' invoice. It is created at the end of Load.
    ''' </summary>
    Private InvoiceFunctions As eFacturasWinForms.CLS_Invoices

    ''' <summary>
    ''' The operation and series asked for by the menu that opens the list ("C. Pendientes por Enviar").
    ''' </summary>
    Public Property ViewOperation As String = ""
    Public Property ViewSeries As String = ""

    ''' <summary>
    ''' Order matters: permissions first, then the data is loaded and bound, column visibility is
    ''' set, and only then is the selection helper attached to the populated GridView1 and the saved
    ''' layout restored over it.
    ''' </summary>
    Private Sub xFEC510010_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        LoadUserPermissions()
        InitData()
        SetCFDVersionColumns()
        TempGridCheckMarksSelection = New GridCheckMarksSelection(GridView1)
        XtraProgressControl1.Visible = False
        CenterControls()

        ' Limpiar el elemento version
        sbpVersion.Caption = String.Format("v{0}", My.Application.Info.Version.ToString)

        'Restaura las propiedades del Formulario
        MOD_General.RestoreDevexpressLayout(Me, GridView1)

        'Funciones de Facturas
        InvoiceFunctions = New LORVAVEX.MINETRA.Satelites.Dalvatix.eFacturasWinForms.CLS_Invoices
    End Sub

    ''' <summary>
    ''' Persists the grid layout so RestoreDevexpressLayout in Load can reapply it the next time the
    ''' form opens.
    ''' </summary>
    Private Sub xFEC510010_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        'Salva las propiedades del Formulario
        MOD_General.SaveDevexpressLayout(Me, GridView1)
    End Sub

    ''' <summary>
    ''' Previews only the first checked row (index 0), even when several are checked.
    ''' </summary>
    Private Sub bbtnPreview_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbtnPreview.ItemClick
        Try
            If TempGridCheckMarksSelection.SelectedCount > 0 Then
                Dim NumDoc, BookId As Integer
                Dim FolioSerie As String
                Dim objComprobanteBL As LORVAVEX.MINETRA.Satelites.Dalvatix.BusinessLayer.CLS_ComprobanteBAL
                Dim objComprobanteInfo As CLS_ComprobanteInfo


                ' TryCast yields Nothing when the row is not a DataRowView; indexing it then
                ' throws, and the Catch below shows the message.
                NumDoc = CType(TryCast(TempGridCheckMarksSelection.GetSelectedRow(0), DataRowView)("num_doc"), Integer)
                BookId = CType(TryCast(TempGridCheckMarksSelection.GetSelectedRow(0), DataRowView)("BookId"), Integer)
                FolioSerie = TryCast(TempGridCheckMarksSelection.GetSelectedRow(0), DataRowView)("FolioSeries").ToString

                objComprobanteBL = New LORVAVEX.MINETRA.Satelites.Dalvatix.BusinessLayer.CLS_ComprobanteBAL
                objComprobanteInfo = New CLS_ComprobanteInfo
                objComprobanteInfo.Id = NumDoc
                objComprobanteInfo.ComprobanteBookId = BookId
                objComprobanteInfo.FolioSeries = FolioSerie

                ' Obtener las entidades completas
                objComprobanteInfo = objComprobanteBL.GetComprobante(objComprobanteInfo)

                'Visualizar la representación impresa del CFD
                eFacturasWinForms.CLS_FacturaPreview.ShowPreviewSelector(objComprobanteInfo, 0)

            Else
                MessageBox.Show("Debe seleccionar una factura para visualizar.")
            End If
        Catch ex As Exception
            ' The Finally clears the checks whether the preview succeeded, was cancelled or threw.
            MessageBox.Show("" & ex.Message)
        Finally
            'Dado que puede cancelar la función de mandar llamar eFacturas es mejor limpiar el Grid
            TempGridCheckMarksSelection.ClearSelection()
        End Try
    End Sub

    ''' <summary>
    ''' Sends every checked invoice, choosing per invoice between a special addenda sender and the
    ''' ordinary mail sender. It counts successes and failures, flags sent rows, rebuilds the grid
    ''' and reports a summary.
    ''' </summary>
    Private Sub bbtnEnviar_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbtnEnviar.ItemClick
        Dim NumDoc, BookId As Integer
        Dim FolioSerie As String
        Dim objComprobanterBL As LORVAVEX.MINETRA.Satelites.Dalvatix.BusinessLayer.CLS_ComprobanteBAL
        Dim objComprobanteInfo As CLS_ComprobanteInfo
        Dim CorreoElectronico As String
        Dim nComprobante = ""
        Dim strMensaje = ""
        Dim TotalPorEnviar As Integer = 0
        Dim ContProcFacturasSend As Integer = 0
        Dim ContProcFacturasNoSend As Integer = 0

        Try
            ' Moving focus and calling UpdateCurrentRow commit any pending cell edit in the grid
            ' before the checked rows are read.
            Me.Focus()
            GridView1.UpdateCurrentRow()
            objComprobanterBL = New LORVAVEX.MINETRA.Satelites.Dalvatix.BusinessLayer.CLS_ComprobanteBAL
            ' Guard against the helper being Nothing or nothing being checked; in either case only
            ' the warning at the Else is shown.
            If Not TempGridCheckMarksSelection Is Nothing AndAlso TempGridCheckMarksSelection.SelectedCount > 0 Then
                If MessageBox.Show(String.Format("¿Desea enviar la(s) [{0}] factura(s) seleccionada(s)?", TempGridCheckMarksSelection.SelectedCount),
                                       "Seleccione una opción", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
                    Dim nFactura As String = ""
                    ' The total is captured before the loop so the summary reports how many were
                    ' attempted, whatever the outcome of each.
                    TotalPorEnviar = TempGridCheckMarksSelection.SelectedCount
                    XtraProgressControl1.Visible = True
                    XtraProgressControl1.BringToFront()
                    XtraProgressControl1.Reset()
                    XtraProgressControl1.MaxValue = TempGridCheckMarksSelection.SelectedCount
                    ' DoEvents lets the progress control paint before the loop occupies the UI
                    ' thread.
                    Application.DoEvents()

                    Dim result As Integer = 0

                    ' VB evaluates the upper bound once, so the loop runs over the count of
                    ' checked rows taken at its start.
                    For i As Integer = 0 To TempGridCheckMarksSelection.SelectedCount - 1

                        NumDoc = CType(TryCast(TempGridCheckMarksSelection.GetSelectedRow(i), DataRowView)("num_doc"), Integer)
                        BookId = CType(TryCast(TempGridCheckMarksSelection.GetSelectedRow(i), DataRowView)("BookId"), Integer)
                        FolioSerie = TryCast(TempGridCheckMarksSelection.GetSelectedRow(i), DataRowView)("FolioSeries").ToString
                        CorreoElectronico = TryCast(TempGridCheckMarksSelection.GetSelectedRow(i), DataRowView)("Email").ToString
                        objComprobanteInfo = New CLS_ComprobanteInfo
                        objComprobanteInfo.Id = NumDoc
                        objComprobanteInfo.ComprobanteBookId = BookId
                        objComprobanteInfo.FolioSeries = FolioSerie

                        ' Obtener las entidades completas
                        objComprobanteInfo = objComprobanterBL.GetComprobante(objComprobanteInfo)
                        ' Label used in failure lines, e.g. series "A" with folio 125 gives
                        ' "A125".
                        nFactura = objComprobanteInfo.FolioSeries & objComprobanteInfo.FolioNumber

                        ' Validar si la factura requiere un proceso especial
                        Dim sAddendaTypeCode As String = New LORVAVEX.MINETRA.Satelites.Dalvatix.BusinessLayer.CLS_AddendaTypeBAL().GetAddendaTypeCode(objComprobanteInfo)
                        If Not String.IsNullOrEmpty(sAddendaTypeCode) Then
                            ' The Boolean outcome is mapped to result 1 or 0 so both paths feed
                            ' the same counters below.
                            Dim bSuccess As Boolean = CLS_SpecialCustomerSender.PerformSpecialCustomerAddendaSenderForm(sAddendaTypeCode, objComprobanteInfo)
                            If bSuccess Then
                                TryCast(TempGridCheckMarksSelection.GetSelectedRow(i), DataRowView)("IsSent") = 1
                                result = 1
                            Else
                                result = 0
                            End If
                        Else
                            ' The address shown in the grid row overrides whatever the loaded
                            ' entity carries; a DBNull cell becomes an empty string through
                            ' ToString.
                            objComprobanteInfo.Email = CorreoElectronico
                            'Enviado por mail y grabar estatus
                            result = InvoiceFunctions.SendByMailSelector(objComprobanteInfo)
                            'Grabo el status
                            If result > 0 Then
                                TryCast(TempGridCheckMarksSelection.GetSelectedRow(i), DataRowView)("IsSent") = 1
                            End If
                        End If

                        If result > 0 Then
                            ContProcFacturasSend += 1
                        Else
                            ContProcFacturasNoSend += 1
                            ' Each failure appends a new line with the invoice label and the text
                            ' of InvoiceFunctions.ErrorMessage, building the detail shown in the
                            ' summary.
                            nComprobante = String.Concat(nComprobante, vbCrLf, "La factura ", nFactura, " no pudo ser enviada: ", InvoiceFunctions.ErrorMessage)
                        End If

                        XtraProgressControl1.PerformStep()
                        Application.DoEvents()
                    Next
                    XtraProgressControl1.Visible = False

                    ' Rebuilding the view reapplies the IsSent filter, so rows flagged above drop
                    ' out while unsent ones remain checkable for a retry.
                    LoadGridDatasource()

                    ' E.g. 3 checked with 2 sent gives "Total de Facturas: 3", "Total de Facturas
                    ' Enviadas: 2", then "Total de Facturas NO Enviadas: 1" followed by the
                    ' failure lines.
                    strMensaje = "Total de Facturas: " + TotalPorEnviar.ToString
                    strMensaje += vbCrLf & "Total de Facturas Enviadas: " + ContProcFacturasSend.ToString
                    ' The failure section appears only when at least one invoice failed and detail
                    ' text was collected.
                    If Not String.IsNullOrEmpty(nComprobante) AndAlso ContProcFacturasNoSend > 0 Then
                        strMensaje += vbCrLf & "Total de Facturas NO Enviadas: " + ContProcFacturasNoSend.ToString
                        strMensaje += vbCrLf + nComprobante
                    End If
                    MessageBox.Show(strMensaje, "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)

                End If
            Else
                MessageBox.Show("Debe seleccionar al menos una factura para enviar.")
            End If
            ' Exit Sub skips the Catch on the normal path; the Finally still runs, hiding
            ' progress, clearing checks and refreshing the grid.
            Exit Sub
        Catch ex As Exception
            MessageBox.Show("" & ex.Message)
        Finally
            XtraProgressControl1.Visible = False
            TempGridCheckMarksSelection.ClearSelection()
            GridControl1.RefreshDataSource()
        End Try
    End Sub

    ''' <summary>
    ''' Marks the checked invoices as sent through SetStatusEnvio without mailing them, so they
    ''' leave the pending list.
    ''' </summary>
    Private Sub bbtnDescartar_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbtnDescartar.ItemClick
        Try
            If Not TempGridCheckMarksSelection Is Nothing AndAlso TempGridCheckMarksSelection.SelectedCount > 0 Then
                Dim objComprobanterBL As New LORVAVEX.MINETRA.Satelites.Dalvatix.BusinessLayer.CLS_ComprobanteBAL
                If MessageBox.Show(String.Format("¿Desea marcar como enviadas la(s) [{0}] factura(s) seleccionada(s)?", TempGridCheckMarksSelection.SelectedCount),
                                        "Seleccione una opción", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
                    XtraProgressControl1.Visible = True
                    XtraProgressControl1.BringToFront()
                    XtraProgressControl1.Reset()
                    XtraProgressControl1.MaxValue = TempGridCheckMarksSelection.SelectedCount
                    Application.DoEvents()

                    Dim Id, BookId As Integer
                    Dim FolioSerie As String
                    Dim result As Integer
                    Dim CorreoElectronico As String

                    For i As Integer = 0 To TempGridCheckMarksSelection.SelectedCount - 1
                        Id = CType(TryCast(TempGridCheckMarksSelection.GetSelectedRow(i), DataRowView)("num_doc"), Integer)
                        BookId = CType(TryCast(TempGridCheckMarksSelection.GetSelectedRow(i), DataRowView)("BookId"), Integer)
                        FolioSerie = CType(TryCast(TempGridCheckMarksSelection.GetSelectedRow(i), DataRowView)("FolioSeries"), String)
                        ' A DBNull email becomes an empty string here; IIf evaluates both
                        ' branches, so the cell is read on either path.
                        CorreoElectronico = CStr(IIf(IsDBNull(TryCast(TempGridCheckMarksSelection.GetSelectedRow(i), DataRowView)("Email")), "", TryCast(TempGridCheckMarksSelection.GetSelectedRow(i), DataRowView)("Email")))

                        Dim objComprobanteInfo As New CLS_ComprobanteInfo
                        objComprobanteInfo.Id = Id
                        objComprobanteInfo.ComprobanteBookId = BookId
                        objComprobanteInfo.FolioSeries = FolioSerie

                        objComprobanteInfo = objComprobanterBL.GetComprobante(objComprobanteInfo)
                        objComprobanteInfo.Email = CorreoElectronico

                        ' IsSent is set on the loaded entity before SetStatusEnvio stores it; the
                        ' email from the grid row is stored with it.
                        objComprobanteInfo.IsSent = True

                        result = objComprobanterBL.SetStatusEnvio(objComprobanteInfo)

                        ' Only rows whose update returned above zero are flagged; the rest stay
                        ' visible after LoadGridDatasource.
                        If result > 0 Then
                            TryCast(TempGridCheckMarksSelection.GetSelectedRow(i), DataRowView)("IsSent") = 1
                        End If

                        XtraProgressControl1.PerformStep()
                        Application.DoEvents()
                    Next
                    XtraProgressControl1.Visible = False

                    LoadGridDatasource()
                    ' Shown once after the loop; failures of single rows are not listed.
                    MessageBox.Show("Estatus de envio actualizado", "Presione el boton para continuar", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            Else
                MessageBox.Show("Debe seleccionar al menos una factura para descartar.")
            End If
            Exit Sub
        Catch ex As Exception
            MessageBox.Show("" & ex.Message)
        Finally
            XtraProgressControl1.Visible = False
            TempGridCheckMarksSelection.ClearSelection()
        End Try
    End Sub

    Private Sub bbtnExportar_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbtnExportar.ItemClick
        ' Exports what GridControl1 currently shows, that is, the filtered and sorted pending
        ' rows.
        LORVAVEX.MINETRA.WinForms.Common.Classes.CLS_Excel.ExportAndOpenExcelFile(GridControl1)
    End Sub

    Private Sub bbtnAutoFiltro_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbtnAutoFiltro.ItemClick
        Try
            ' Opens the grid's find panel; any error is reported with the handler's name as
            ' prefix.
            GridView1.ShowFindPanel()
        Catch ex As Exception
            MessageBox.Show("bbtnAutoFilter_ItemClick : " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the progress control centred when the form changes size.
    ''' </summary>
    Private Sub xFEC510010_Resize(sender As Object, e As System.EventArgs) Handles Me.Resize
        CenterControls()
    End Sub

    ''' <summary>
    ''' Opens the XML viewer for the first checked invoice as a modal dialog owned by this form.
    ''' </summary>
    Private Sub ViewXMLBarLargeButtonItem_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles ViewXMLBarLargeButtonItem.ItemClick
        Try
            If TempGridCheckMarksSelection.SelectedCount = 0 Then
                MessageBox.Show("No se ha seleccionado ninguna Factura para Visualizar.")
                Return
            End If
            ' After the early Return this test always holds; the block runs whenever at least one
            ' row is checked.
            If TempGridCheckMarksSelection.SelectedCount > 0 Then
                Dim NumDoc As Integer
                Dim BookId As Integer
                Dim FolioSerie As String
                Dim objComprobanteBL As LORVAVEX.MINETRA.Satelites.Dalvatix.BusinessLayer.CLS_ComprobanteBAL
                Dim objComprobanteInfo As CLS_ComprobanteInfo
                Dim frmViewXML As LORVAVEX.MINETRA.Satelites.Dalvatix.eFacturasWinForms.xFEC750010

                NumDoc = CType(TryCast(TempGridCheckMarksSelection.GetSelectedRow(0), DataRowView)("num_doc"), Integer)
                BookId = CType(TryCast(TempGridCheckMarksSelection.GetSelectedRow(0), DataRowView)("BookId"), Integer)
                FolioSerie = TryCast(TempGridCheckMarksSelection.GetSelectedRow(0), DataRowView)("FolioSeries").ToString

                objComprobanteBL = New LORVAVEX.MINETRA.Satelites.Dalvatix.BusinessLayer.CLS_ComprobanteBAL
                objComprobanteInfo = New CLS_ComprobanteInfo
                objComprobanteInfo.Id = NumDoc
                objComprobanteInfo.ComprobanteBookId = BookId
                objComprobanteInfo.FolioSeries = FolioSerie

                ' Obtener las entidades completas
                objComprobanteInfo = objComprobanteBL.GetComprobante(objComprobanteInfo)

                'Textualizador
                frmViewXML = New LORVAVEX.MINETRA.Satelites.Dalvatix.eFacturasWinForms.xFEC750010(objComprobanteInfo)
                ' ShowDialog blocks until the viewer closes, so the Finally clears the checks only
                ' afterwards.
                frmViewXML.ShowDialog(Me)

            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("{0}", ex.Message))
        Finally
            XtraProgressControl1.Visible = False
            TempGridCheckMarksSelection.ClearSelection()
        End Try
    End Sub

    ''' <summary>
    ''' Runs the addenda check for the first checked invoice; the bEnableEvents guard drops clicks
    ''' that arrive while a previous one is still being handled.
    ''' </summary>
    Private Sub AddendaBarLargeButtonItem_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles AddendaBarLargeButtonItem.ItemClick
        If bEnableEvents Then
            bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor

            Try
                If TempGridCheckMarksSelection.SelectedCount = 0 Then
                    MessageBox.Show("No se ha seleccionado ninguna Factura para editar su addenda.")
                    ' Return inside the Try still runs the Finally, which restores bEnableEvents
                    ' and the cursor.
                    Return
                End If
                If TempGridCheckMarksSelection.SelectedCount > 0 Then
                    Dim NumDoc As Integer
                    Dim BookId As Integer
                    Dim FolioSerie As String
                    Dim objComprobanteBL As LORVAVEX.MINETRA.Satelites.Dalvatix.BusinessLayer.CLS_ComprobanteBAL
                    Dim objComprobanteInfo As CLS_ComprobanteInfo

                    NumDoc = CType(TryCast(TempGridCheckMarksSelection.GetSelectedRow(0), DataRowView)("num_doc"), Integer)
                    BookId = CType(TryCast(TempGridCheckMarksSelection.GetSelectedRow(0), DataRowView)("BookId"), Integer)
                    FolioSerie = TryCast(TempGridCheckMarksSelection.GetSelectedRow(0), DataRowView)("FolioSeries").ToString

                    objComprobanteBL = New LORVAVEX.MINETRA.Satelites.Dalvatix.BusinessLayer.CLS_ComprobanteBAL
                    objComprobanteInfo = New CLS_ComprobanteInfo
                    objComprobanteInfo.Id = NumDoc
                    objComprobanteInfo.ComprobanteBookId = BookId
                    objComprobanteInfo.FolioSeries = FolioSerie

                    ' Obtener las entidades completas
                    objComprobanteInfo = objComprobanteBL.GetComprobante(objComprobanteInfo)

                    ' The success message below follows whenever VerifyAddenda returns without
                    ' throwing.
                    eFacturasWinForms.CLS_Addenda.VerifyAddenda(objComprobanteInfo)

                    MessageBox.Show("Addenda agregada correctamente.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            Catch ex As Exception
                MessageBox.Show(String.Format("AddendaBarLargeButtonItem_ItemClick: {0}", ex.Message))
            Finally
                bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    Private Sub BarLargeButtonItemSalir_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarLargeButtonItemSalir.ItemClick
        Me.Close()
    End Sub

    Private Sub BarLargeButtonItemAyuda_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarLargeButtonItemAyuda.ItemClick
        System.Diagnostics.Process.Start("")
    End Sub

#Region "Manejo de Permisos"
    ''' <summary>
    ''' Enables the action buttons from the user's Dalvatix permission object; on Nothing or on an
    ''' exception the buttons keep their designer state.
    ''' </summary>
    Private Sub LoadUserPermissions()
        Try
            Dim objPermisoBL As New LORVAVEX.MINETRA.Satelites.Dalvatix.BusinessLayer.CLS_PermissionBAL
            DalvatixPermissions = objPermisoBL.GetUserPermissionsOverDalvatix()

            If Not DalvatixPermissions Is Nothing Then
                ' Each button takes its Enabled value from a fixed index of the permission object;
                ' an exception partway leaves the earlier assignments in place.
                bbtnPreview.Enabled = DalvatixPermissions(10)
                bbtnEnviar.Enabled = DalvatixPermissions(11)
                bbtnDescartar.Enabled = DalvatixPermissions(12)
                ViewXMLBarLargeButtonItem.Enabled = DalvatixPermissions(13)
                AddendaBarLargeButtonItem.Enabled = DalvatixPermissions(3)
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("LoadUserPermissions: {0}", ex.Message))
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Fetches the pending table once and binds it; an error is shown and the grid stays empty.
    ''' </summary>
    Private Sub InitData()
        Try
            Dim objComprobanteBAL As New LORVAVEX.MINETRA.Satelites.Dalvatix.BusinessLayer.CLS_ComprobanteBAL
            dtPendingToSend = objComprobanteBAL.GetComprobantesPendientesEnvioTable

            LoadGridDatasource()
        Catch ex As Exception
            MessageBox.Show("" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Binds a new DataView over dtPendingToSend showing only rows not yet sent. It is called after
    ''' loading and after each send or mark.
    ''' </summary>
    Private Sub LoadGridDatasource()
        Try
            ' Clearing the source and pumping messages makes the grid drop the old binding before
            ' the new view is attached.
            GridControl1.DataSource = Nothing
            Application.DoEvents()

            ' Enviar al DataView solo las facturas pendientes
            Dim bdvSource As DataView = New DataView(dtPendingToSend)
            ' Rows with isSent null count as pending as well as those with any value other than 1.
            bdvSource.RowFilter = "(isSent<>1 or isSent is null)"
            ' Rows are ordered by series, then folio, e.g. A1, A2, B1.
            bdvSource.Sort = "FolioSeries,FolioNumber"

            GridControl1.DataSource = bdvSource
            Application.DoEvents()
        Catch ex As Exception
            MessageBox.Show(String.Format("LoadGridDatasource: {0}", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Hides the UUID and stamping-date columns when the configured CFD version is V3_2_XML; any
    ''' other version, a missing config or Id &lt;= 0 leaves the columns as designed.
    ''' </summary>
    Private Sub SetCFDVersionColumns()
        Try
            ' Obtener la configuración de eBook
            Dim objGeneralConfigBL As New BusinessLayer.CLS_GeneralConfigBAL
            Dim objGeneralConfigInfo As CoreFoundation.eBook.EntityObjects.Dalvatix.CLS_GeneralConfigInfo
            objGeneralConfigInfo = objGeneralConfigBL.LoadGeneralConfiguracion()

            If Not objGeneralConfigInfo Is Nothing AndAlso objGeneralConfigInfo.Id > 0 Then
                Select Case objGeneralConfigInfo.CFDVersion
                    Case CoreFoundation.eBook.EntityObjects.Dalvatix.CLS_GeneralConfigInfo.eCFDVersion.V3_2_XML
                        UUIDGridColumn.Visible = False
                        FechaTimbradoGridColumn.Visible = False
                End Select
            End If

        Catch ex As Exception
            MessageBox.Show(String.Format("SetCFDVersionColumns: {0}", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Gathers the invoice, company, operation and document type into one CLS_InformeInfo. The
    ''' Serie argument drives only the series lookup and is not set on the invoice key; on an
    ''' exception it shows the message and the function returns Nothing.
    ''' </summary>
    Private Function SetDataSourceToReport(ComprobanteId As Integer, BookId As Integer, Serie As String) As CLS_InformeInfo

        Try
            Dim objComprobanteBL As New LORVAVEX.MINETRA.Satelites.Dalvatix.BusinessLayer.CLS_ComprobanteBAL
            Dim objOperacionBL As New LORVAVEX.MINETRA.Satelites.Dalvatix.CLS_OperacionBAL
            Dim objCompaniaBL As New CoreFoundation.eBook.BusinessLayer.DefaultBooks.CLS_CompaniaBAL
            Dim objSerieBL As New LORVAVEX.MINETRA.Satelites.Dalvatix.BusinessLayer.CLS_SerieBAL
            Dim objTipoComprobanteBL As New LORVAVEX.MINETRA.Satelites.Dalvatix.CLS_TipoComprobanteBAL

            Dim objComprobanteInfo As New LORVAVEX.MINETRA.Satelites.Dalvatix.CLS_ComprobanteInfo
            objComprobanteInfo.Id = ComprobanteId
            objComprobanteInfo.ComprobanteBookId = BookId
            objComprobanteInfo = objComprobanteBL.GetComprobante(objComprobanteInfo)

            Dim objCompaniaInfo As CoreFoundation.eBook.EntityObjects.DefaultBooks.CLS_CompaniaInfo
            objCompaniaInfo = objCompaniaBL.GetCompaniaInfo()

            Dim objSerieInfo As CLS_SerieInfo
            objSerieInfo = objSerieBL.GetSeriesBySerie(Serie)

            Dim TipoComprobanteInfo As CLS_TipoComprobanteInfo
            ' The document type is looked up from the loaded invoice's OperationType, so this
            ' depends on GetComprobante having run above.
            TipoComprobanteInfo = objTipoComprobanteBL.GetTipoComprobante(objComprobanteInfo.OperationType)


            Dim ObjOperacionInfo As CLS_OperacionInfo
            ' The operation is resolved from both the series looked up by name and the invoice's
            ' OperationId.
            ObjOperacionInfo = objOperacionBL.GetOperacion(objSerieInfo, objComprobanteInfo.OperationId)

            Dim objInformeInfo As New CLS_InformeInfo
            objInformeInfo.Compania = objCompaniaInfo
            objInformeInfo.Comprobante = objComprobanteInfo
            objInformeInfo.Operacion = ObjOperacionInfo
            objInformeInfo.TipoComprobante = TipoComprobanteInfo


            ' Assigning to the function name sets the value returned when the function ends.
            SetDataSourceToReport = objInformeInfo

        Catch ex As Exception
            MessageBox.Show("" & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' E.g. a client area of 800x600 and a control of 200x50 give Top = 300 - 25 = 275 and Left =
    ''' 400 - 100 = 300; CInt rounds half values to the nearest even integer.
    ''' </summary>
    Private Sub CenterControls()
        With Me
            XtraProgressControl1.Top = CInt((Me.ClientSize.Height / 2) - (XtraProgressControl1.Height / 2))
            XtraProgressControl1.Left = CInt((Me.ClientSize.Width / 2) - (XtraProgressControl1.Width / 2))
        End With
    End Sub

End Class
