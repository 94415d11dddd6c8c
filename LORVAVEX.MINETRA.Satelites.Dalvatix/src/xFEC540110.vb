' Lists the vouchers issued in a chosen year and month in a DevExpress grid, and sends toolbar
' commands on the checked rows to CLS_Invoices or to the business layer. Load attaches a
' check-mark selection helper to GridView1, adds icon editors to the status columns and restores
' the saved layout. The query button then binds a sorted view of that month's records. Most
' toolbar actions run under the shared bEnableEvents flag, so a click that arrives during a long
' operation is ignored. Payment is handled here: each checked row is re-read, skipped if cancelled
' or already paid, and marked paid in the grid when the business layer reports success.
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.Interfaces
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.Facturar
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.Classes
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.eFacturasWinForms
Imports LORVAVEX.EVRERA.Classes
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Columns
Public Class xFEC540110
    ''' <summary>
    ''' Re-entrancy guard shared by the guarded handlers: each sets it False on entry and restores
    ''' it in Finally, so a click delivered while a command is running is dropped rather than
    ''' started alongside it.
    ''' </summary>
    Private bEnableEvents As Boolean = True
    ''' <summary>
    ''' Tracks the rows the user has checked in GridView1; every invoice command receives this
    ''' helper as its source of rows, and payment clears it when done.
    ''' </summary>
    Private TempGridCheckMarksSelection As WinForms.Common.GridCheckMarksSelection
    Private _xml As System.Xml.XmlDocument
    Private m_ComprobanteInfo As CLS_ComprobanteInfo
    Private DalvatixPermissions As CLS_PERMISOS
    Private InvoiceFunctions As CLS_Invoices

    ''' <summary>
    ''' Permissions are applied first so the toolbar reflects them before anything else runs; the
    ''' selection helper must wrap GridView1 before the grid is used, and the image editors are
    ''' assigned before the saved layout is restored.
    ''' </summary>
    Private Sub xFEC540110_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadUserPermissions()

        TempGridCheckMarksSelection = New WinForms.Common.GridCheckMarksSelection(GridView1)
        Me.CreateImageColumn()
        Me.benumAnio.EditValue = Now.Year
        ' MonthName gives the current month's name in the running culture; bbtnConsultar maps this
        ' text back to a number through GetMesNumber.
        Me.becmbMes.EditValue = MonthName(Now.Month)
        Me.sbpVersion.Caption = "v" & My.Application.Info.Version.ToString
        ' Restores the grid layout saved by the FormClosing handler below.
        RestoreDevexpressLayout(Me, GridView1)

        InvoiceFunctions = New CLS_Invoices

    End Sub

    Private Sub xFEC540110_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        SaveDevexpressLayout(Me, GridView1)
    End Sub

    ''' <summary>
    ''' Every guarded handler follows this pattern: check and clear the flag, show the wait cursor,
    ''' run one CLS_Invoices call on the checked rows, report any exception in a message box, and
    ''' always restore the flag and cursor.
    ''' </summary>
    Private Sub bbtnVistaPrevia_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbtnVistaPrevia.ItemClick
        If bEnableEvents = True Then
            bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            Try
                Me.InvoiceFunctions.PrintPreview(TempGridCheckMarksSelection)
            Catch ex As System.Exception
                MessageBox.Show(String.Format("bbtnVistaPrevia_ItemClick: {0}", ex.Message))
            Finally
                bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If

    End Sub

    Private Sub bbtnCfdXml_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbtnCfdXml.ItemClick
        If bEnableEvents = True Then
            bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            Try
                Me.InvoiceFunctions.ShowXML(TempGridCheckMarksSelection, Me)
            Catch ex As System.Exception
                MessageBox.Show(String.Format("bbtnCfdXml_ItemClick: {0}", ex.Message))
            Finally
                bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If

    End Sub

    Private Sub bbtnEnviar_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbtnEnviar.ItemClick
        If bEnableEvents = True Then
            bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            Try
                Me.InvoiceFunctions.ReSendByEmail(TempGridCheckMarksSelection, Me.XtraProgressControl1)
            Catch ex As System.Exception
                MessageBox.Show(String.Format("bbtnEnviar_ItemClick: {0}", ex.Message))
            Finally
                bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    Private Sub bbtnCancelarFactura_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbtnCancelarFactura.ItemClick
        If bEnableEvents = True Then
            bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            Try
                Me.InvoiceFunctions.Cancel(TempGridCheckMarksSelection, XtraProgressControl1, False)
            Catch ex As System.Exception
                MessageBox.Show(String.Format("bbtnCancelarFactura_ItemClick: {0}", ex.Message))
            Finally
                bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Exports the whole GridControl1 as it is displayed, not only the checked rows.
    ''' </summary>
    Private Sub bbtnExportarExcel_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbtnExportarExcel.ItemClick
        If bEnableEvents = True Then
            bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            Try
                LORVAVEX.MINETRA.WinForms.Common.Classes.CLS_Excel.ExportAndOpenExcelFile(GridControl1)
            Catch ex As Exception
                MessageBox.Show(String.Format("ExportExcelBarLargeButtonItem_ItemClick: {0}", ex.Message))
            Finally
                bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Not guarded by bEnableEvents. Validates the year and month, loads that month's vouchers and
    ''' rebinds the grid. The caption changes even when validation then fails.
    ''' </summary>
    Private Sub bbtnConsultar_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbtnConsultar.ItemClick
        Try
            Dim Comp As New LORVAVEX.MINETRA.Satelites.Dalvatix.BusinessLayer.CLS_ComprobanteBAL()
            Dim year As Integer = benumAnio.EditValue
            ' An unrecognised month name yields 0 here, which the check below rejects; for example
            ' "Marzo" becomes "marzo" and maps to 3.
            Dim mes As Integer = GetMesNumber(Me.becmbMes.EditValue.ToString())
            Me.Text = String.Format("Facturas Emitidas [{0}]", Me.becmbMes.EditValue.ToString())
            ' Only the lower bound is tested: 2008 is rejected and 2009 is accepted.
            If (year <= 2008) Then
                MessageBox.Show("Especifique un año valido dentro del rango [2009-2050]", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return
            End If
            If (mes <= 0) Then
                MessageBox.Show("Especifique un mes dentro del rango [enero-diciembre]", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return
            End If
            Dim DT As DataTable = Comp.GetComprobantesEmitidosTable(year, mes)
            Dim DV As DataView = New DataView(DT)
            ' Sorting on series, then folio number, keeps the grid ordered by voucher number
            ' whatever order the table comes back in.
            DV.Sort = "FolioSeries,FolioNumber"

            Me.GridControl1.DataSource = DV

        Catch ex As Exception

            MessageBox.Show(String.Format("{0}", ex.Message))

        End Try

    End Sub

    ''' <summary>
    ''' Opens the grid's built-in find panel so the user can search the loaded rows.
    ''' </summary>
    Private Sub BarButtonItem1_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem1.ItemClick
        Try
            Me.GridView1.ShowFindPanel()

        Catch ex As Exception
            MessageBox.Show("bbtnAutoFilter_ItemClick : " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Highlights cancelled vouchers with a salmon-to-seashell background, reading the isCancelled
    ''' cell of each row as it is drawn.
    ''' </summary>
    Private Sub GridView1_RowStyle(sender As Object, e As DevExpress.XtraGrid.Views.Grid.RowStyleEventArgs) Handles GridView1.RowStyle
        Dim view As DevExpress.XtraGrid.Views.Grid.GridView = DirectCast(sender, DevExpress.XtraGrid.Views.Grid.GridView)

        ' Negative row handles are not data rows, so they are skipped.
        If e.RowHandle >= 0 Then
            Dim cancelado = CBool(view.GetRowCellValue(e.RowHandle, view.Columns("isCancelled")))
            If cancelado Then
                e.Appearance.BackColor = Color.Salmon
                e.Appearance.BackColor2 = Color.SeaShell
            End If
        End If
    End Sub

    ''' <summary>
    ''' Converts a month name to 1–12 without regard to case; any other text returns 0, which
    ''' callers treat as invalid.
    ''' </summary>
    Private Function GetMesNumber(ByVal MesName As String) As Integer
        Select Case (MesName.ToLower)
            Case "enero"
                Return 1
            Case "febrero", "february"
                Return 2
            Case "marzo"
                Return 3
            Case "abril"
                Return 4
            Case "mayo"
                Return 5
            Case "junio"
                Return 6
            Case "julio"
                Return 7
            Case "agosto"
                Return 8
            Case "septiembre"
                Return 9
            Case "octubre"
                Return 10
            Case "noviembre"
                Return 11
            Case "diciembre"
                Return 12
            Case Else
                Return 0
        End Select
    End Function

    ''' <summary>
    ''' Builds a report source by gathering the voucher, company, voucher type and operation for one
    ''' voucher. The voucher is fetched first because its OperationType and OperationId drive the
    ''' later lookups.
    ''' </summary>
    Private Function SetDataSourceToReport(ByVal ComprobanteId As Integer, ByVal BookId As Integer, ByVal Serie As String) As CLS_InformeInfo
        Dim resultado As CLS_InformeInfo = Nothing
        Dim comprobanteInfo As CLS_ComprobanteInfo
        Try

            Dim Fetch As New LORVAVEX.MINETRA.Satelites.Dalvatix.BusinessLayer.CLS_ComprobanteBAL
            Dim OperacionFetch As New LORVAVEX.MINETRA.Satelites.Dalvatix.BusinessLayer.CLS_OperacionBAL
            Dim CorpOfFetch As New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks.CLS_CompaniaBAL
            Dim SerieFetch As New LORVAVEX.MINETRA.Satelites.Dalvatix.BusinessLayer.CLS_SerieBAL
            Dim ComprobanteFetch As New BusinessLayer.CLS_TipoComprobanteBAL

            comprobanteInfo = New CLS_ComprobanteInfo
            comprobanteInfo.Id = ComprobanteId
            comprobanteInfo.ComprobanteBookId = BookId
            ' GetComprobante receives an object holding only Id and ComprobanteBookId as its key,
            ' and its return value replaces that object.
            comprobanteInfo = Fetch.GetComprobante(comprobanteInfo)
            Dim CorporationInfo As LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks.CLS_CompaniaInfo
            CorporationInfo = CorpOfFetch.GetCompaniaInfo()
            Dim SerieInfo = SerieFetch.GetSeriesBySerie(Serie)
            Dim ComprobantetInfo = ComprobanteFetch.GetTipoComprobante(comprobanteInfo.OperationType)
            ' The operation lookup needs both the series record resolved from Serie and the
            ' voucher's OperationId.
            Dim OperacionInfo = OperacionFetch.GetOperacion(SerieInfo, comprobanteInfo.OperationId)
            resultado = New CLS_InformeInfo
            resultado.Compania = CorporationInfo
            resultado.Comprobante = comprobanteInfo
            resultado.Operacion = OperacionInfo
            resultado.TipoComprobante = ComprobantetInfo

        Catch ex As Exception
            MessageBox.Show("" & ex.Message)
        End Try
        ' On any failure the error is shown and Nothing is returned, so callers must check for it.
        Return resultado
    End Function

    ''' <summary>
    ''' Replaces the isCancelled and isPaid check boxes with icons: Deleted for a cancelled voucher
    ''' and Check for a paid one. Both columns must already exist in GridView1.
    ''' </summary>
    Private Sub CreateImageColumn()
        Dim _Deleted As Image = My.Resources.Resources.Deleted
        Dim _Check As Image = My.Resources.Resources.Check

        ' Each column gets its own repository item so that each one can show a different checked
        ' picture.
        Dim checkEdit1 As RepositoryItemCheckEdit = TryCast(GridControl1.RepositoryItems.Add("CheckEdit"), RepositoryItemCheckEdit)
        checkEdit1.PictureChecked = _Deleted
        checkEdit1.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined

        Dim column As GridColumn = GridView1.Columns("isCancelled")
        column.ColumnEdit = checkEdit1
        column.Caption &= ""


        Dim checkEdit2 As RepositoryItemCheckEdit = TryCast(GridControl1.RepositoryItems.Add("CheckEdit"), RepositoryItemCheckEdit)
        checkEdit2.PictureChecked = _Check
        checkEdit2.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined

        Dim column2 As GridColumn = GridView1.Columns("isPaid")
        column2.ColumnEdit = checkEdit2
        column2.Caption &= ""

    End Sub

    ''' <summary>
    ''' Copies the checked operations, reporting progress on XtraProgressControl1.
    ''' </summary>
    Private Sub CopyOperationBarLargeButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles CopyOperationBarLargeButtonItem.ItemClick
        If bEnableEvents = True Then
            bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            Try
                Me.InvoiceFunctions.CopyOperation(TempGridCheckMarksSelection, XtraProgressControl1)
            Catch ex As System.Exception
                MessageBox.Show(String.Format("CopyOperationBarLargeButtonItem_ItemClick: {0}", ex.Message))
            Finally
                bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Adds an addenda to the checked vouchers through CLS_Invoices.
    ''' </summary>
    Private Sub AddendaBarLargeButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles AddendaBarLargeButtonItem.ItemClick
        If bEnableEvents = True Then
            bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            Try
                Me.InvoiceFunctions.AddAddenda(TempGridCheckMarksSelection)
            Catch ex As System.Exception
                MessageBox.Show(String.Format("AddendaBarLargeButtonItem_ItemClick: {0}", ex.Message))
            Finally
                bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Exports the XML of the checked vouchers through CLS_Invoices.
    ''' </summary>
    Private Sub ExportarXMLBarLargeButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles ExportarXMLBarLargeButtonItem.ItemClick
        If bEnableEvents = True Then
            bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            Try
                Me.InvoiceFunctions.ExportXML(TempGridCheckMarksSelection)
            Catch ex As System.Exception
                MessageBox.Show(String.Format("ExportarXMLBarLargeButtonItem_ItemClick: {0}", ex.Message))
            Finally
                bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Pays each checked voucher after confirmation, advancing the progress control once per row,
    ''' and shows a summary only if at least one payment succeeded.
    ''' </summary>
    Private Sub PagarFacturaBarLargeButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbtnPagarFactura.ItemClick
        Dim NumDoc, NumBook As Integer
        Dim seEjecutoAlgunPago As Boolean = False
        ' The flag is cleared before the Try, so the early Return for an empty selection still
        ' passes through Finally and restores it.
        If bEnableEvents = False Then Return
        bEnableEvents = False
        Try
            Dim cBAL As New BusinessLayer.CLS_ComprobanteBAL
            If TempGridCheckMarksSelection.SelectedCount = 0 Then
                MessageBox.Show("No se ha seleccionado ninguna Factura para Pagar.")
                Return
            End If
            If MessageBox.Show("¿Desea Pagar la(s) [" & TempGridCheckMarksSelection.SelectedCount.ToString & "] factura(s) seleccionada(s)?", "Seleccione una opción", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                Dim FacturaDaoResult As Integer
                XtraProgressControl1.Visible = True
                XtraProgressControl1.BringToFront()
                XtraProgressControl1.Reset()
                ' The maximum equals the number of checked rows, and PerformStep runs once per row
                ' whatever its outcome, so the bar ends full; for example 3 rows give 3 steps.
                XtraProgressControl1.MaxValue = TempGridCheckMarksSelection.SelectedCount
                ' DoEvents lets the progress bar repaint during the loop. It also pumps clicks,
                ' which the cleared guard flag ignores.
                Application.DoEvents()
                For index As Integer = 0 To TempGridCheckMarksSelection.SelectedCount - 1
                    NumDoc = CInt(TryCast(TempGridCheckMarksSelection.GetSelectedRow(index), DataRowView).Item("num_doc"))
                    NumBook = CInt(TryCast(TempGridCheckMarksSelection.GetSelectedRow(index), DataRowView).Item("BookId"))
                    Dim Folio = TryCast(TempGridCheckMarksSelection.GetSelectedRow(index), DataRowView).Item("FolioSeries").ToString()
                    Dim correoReceptor As String = IIf(IsDBNull(TryCast(TempGridCheckMarksSelection.GetSelectedRow(index), DataRowView).Item("Email")), "", TryCast(TempGridCheckMarksSelection.GetSelectedRow(index), DataRowView).Item("Email"))
                    Dim comprobanteInfo As CLS_ComprobanteInfo = New CLS_ComprobanteInfo
                    comprobanteInfo.Id = NumDoc
                    comprobanteInfo.ComprobanteBookId = NumBook
                    ' The current state is re-read from the business layer, so the cancelled and
                    ' paid checks below do not depend on possibly stale grid values.
                    comprobanteInfo = cBAL.GetComprobante(comprobanteInfo)
                    If comprobanteInfo.IsCancelled Then
                        MessageBox.Show("El Comprobante, Serie: " & comprobanteInfo.FolioSeries & " Folio: " & comprobanteInfo.FolioNumber & " está Cancelado.")
                    Else
                        If comprobanteInfo.IsPaid Then
                            MessageBox.Show("El Comprobante, Serie: " & comprobanteInfo.FolioSeries & " Folio: " & comprobanteInfo.FolioNumber & " ya está pagado.")
                        Else
                            ' A result greater than 0 counts as success; only then is the grid
                            ' row's IsPaid set to 1, so the icon updates without running the query
                            ' again.
                            FacturaDaoResult = cBAL.PagaComprobante(comprobanteInfo)
                            If FacturaDaoResult > 0 Then
                                Dim dr As DataRowView = TryCast(TempGridCheckMarksSelection.GetSelectedRow(index), DataRowView)
                                dr.Item("IsPaid") = 1
                                seEjecutoAlgunPago = True
                            End If
                        End If
                    End If
                    Me.XtraProgressControl1.PerformStep()
                    Application.DoEvents()
                Next
                XtraProgressControl1.Visible = False
                If seEjecutoAlgunPago Then
                    MessageBox.Show("Comprobantes Pagados correctamente", "Presione el boton para continuar", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If

        Catch ex As Exception
            MessageBox.Show("" & ex.Message)
        Finally
            ' Whether the loop succeeds, fails or is declined, the flag is restored, the progress
            ' bar hidden and the check marks cleared.
            bEnableEvents = True
            XtraProgressControl1.Visible = False
            TempGridCheckMarksSelection.ClearSelection()
        End Try
    End Sub

    ''' <summary>
    ''' Enables each toolbar button from an entry in the user's permission set; the pay and XML
    ''' buttons share the same entry.
    ''' </summary>
    Private Sub LoadUserPermissions()
        Try
            Dim PermissionBal As New BusinesslayeR.CLS_PermissionBAL
            DalvatixPermissions = PermissionBal.GetUserPermissionsOverDalvatix()
            ' If no permission set is returned, the buttons keep their designer state.
            If Not DalvatixPermissions Is Nothing Then
                Me.bbtnVistaPrevia.Enabled = DalvatixPermissions(10)
                Me.bbtnEnviar.Enabled = DalvatixPermissions(11)
                Me.CopyOperationBarLargeButtonItem.Enabled = DalvatixPermissions(15)
                Me.bbtnCancelarFactura.Enabled = DalvatixPermissions(16)
                Me.bbtnPagarFactura.Enabled = DalvatixPermissions(13)
                Me.bbtnCfdXml.Enabled = DalvatixPermissions(13)
                Me.AddendaBarLargeButtonItem.Enabled = DalvatixPermissions(14)
                Me.ExportarXMLBarLargeButtonItem.Enabled = DalvatixPermissions(17)
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("LoadUserPermissions: {0}", ex.Message))
        End Try
    End Sub

End Class
