' Lists the invoices issued in a chosen month and year in a DevExpress grid and runs invoice
' actions on the rows the user ticks. On load the form enables toolbar buttons from the user's
' permissions, may hide two columns based on the general configuration, attaches a check-mark
' selection to GridView1, defaults the year and month, restores the saved grid layout and creates
' the CLS_Invoices helper. The query button fills the grid from the business layer. Most other
' buttons hand the check-mark selection to CLS_Invoices, guarded by the shared bEnableEvents flag
' so only one action runs at a time. The grid layout is saved again when the form closes.
Imports DevExpress.XtraEditors.Repository
Imports LORVAVEX.PROCNASA.Classes
Imports LORVAVEX.MINETRA.WinForms.Common.Classes


Public Class xFEC540010

#Region "Members"
    Private _xml As System.Xml.XmlDocument
    Private m_ComprobanteInfo As CLS_ComprobanteInfo
    ''' <summary>
    ''' Objeto que almacena permisos sobre el satelite actual
    ''' </summary>
    ''' <remarks></remarks>
    Private DalvatixPermissions As CLS_PERMISOS
    ''' <summary>
    ''' Created at the end of Load. Every selection-based toolbar action delegates its work to this
    ''' object.
    ''' </summary>
    Private InvoiceFunctions As eFacturasWinForms.CLS_Invoices
#End Region


#Region "Events"
    ''' <summary>
    ''' Permissions and column visibility are set first, then the check-mark selection and the image
    ''' column are set up. Only then is the saved layout restored over the configured grid.
    ''' </summary>
    Private Sub xFEC540010_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        LoadUserPermissions()

        SetCFDVersionColumns()

        ' Wraps GridView1 so that ticked rows can be read later. Each action handler passes this
        ' object to CLS_Invoices, so it must exist before any button is used.
        TempGridCheckMarksSelection = New LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection(GridView1)


        ' Needs the designer-defined isCancelled column on GridView1.
        CreateImageColumn()

        Me.benumAnio.EditValue = Now.Year
        ' The month combo holds a month name, not a number. The query handler converts it back
        ' with GetMesNumber, so a name such as "Marzo" becomes "marzo" and then 3.
        Me.becmbMes.EditValue = MonthName(Now.Month)
        Me.sbpVersion.Caption = "v" + My.Application.Info.Version.ToString


        ' Comes after column setup, so the saved layout is applied to a grid that already has its
        ' editors and visibility set.
        RestoreDevexpressLayout(Me, GridView1)


        InvoiceFunctions = New eFacturasWinForms.CLS_Invoices()

    End Sub

    ''' <summary>
    ''' Also runs when the exit button calls Close, so every normal exit stores the layout.
    ''' </summary>
    Private Sub xFEC540010_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        SaveDevexpressLayout(Me, GridView1)
    End Sub


#Region "BarItem Buttons"
    ''' <summary>
    ''' Re-entrancy guard shared by the action handlers. A click that arrives while another action
    ''' is running is ignored, and each Finally block resets the flag so an exception does not leave
    ''' the buttons inert.
    ''' </summary>
    Private bEnableEvents As Boolean = True '''<remarks>This variable return the object to enable events</remarks>


    Private TempGridCheckMarksSelection As LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection '''<remarks>This variable return the Selected rows in the grid</remarks>

    ''' <summary>
    ''' Same pattern as the other action handlers: take the guard, show the wait cursor, delegate to
    ''' CLS_Invoices with the ticked rows, show any error prefixed with the handler name, then
    ''' restore the guard and cursor.
    ''' </summary>
    Private Sub bbtnVistaPrevia_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbtnVistaPrevia.ItemClick
        If bEnableEvents Then
            bEnableEvents = False
            Cursor = Cursors.WaitCursor
            Try
                InvoiceFunctions.PrintPreview(TempGridCheckMarksSelection)
            Catch ex As Exception
                MessageBox.Show(String.Format("bbtnVistaPrevia_ItemClick: {0}", ex.Message))
            Finally
                bEnableEvents = True
                Cursor = Cursors.Default
            End Try
        End If
    End Sub

    Private Sub bbtnCfdXml_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbtnCfdXml.ItemClick
        If bEnableEvents Then
            bEnableEvents = False
            Cursor = Cursors.WaitCursor
            Try
                InvoiceFunctions.ShowXML(TempGridCheckMarksSelection, Me)
            Catch ex As Exception
                MessageBox.Show(String.Format("bbtnCfdXml_ItemClick: {0}", ex.Message))
            Finally
                bEnableEvents = True
                Cursor = Cursors.Default
            End Try
        End If
    End Sub

    Private Sub bbtnEnviar_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbtnEnviar.ItemClick
        If bEnableEvents Then
            bEnableEvents = False
            Cursor = Cursors.WaitCursor
            Try
                ' Moves focus to the next control before sending, so any editor being typed in is
                ' left before the selection is read.
                Me.ProcessTabKey(True)
                InvoiceFunctions.ReSendByEmail(TempGridCheckMarksSelection, XtraProgressControl1)
            Catch ex As Exception
                MessageBox.Show(String.Format("bbtnEnviar_ItemClick: {0}", ex.Message))
            Finally
                bEnableEvents = True
                Cursor = Cursors.Default
            End Try
        End If
    End Sub

    Private Sub bbtnCancelarFactura_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbtnCancelarFactura.ItemClick
        If bEnableEvents Then
            bEnableEvents = False
            Cursor = Cursors.WaitCursor
            Try
                InvoiceFunctions.Cancel(TempGridCheckMarksSelection, XtraProgressControl1, False)
            Catch ex As Exception
                MessageBox.Show(String.Format("bbtnCancelarFactura_ItemClick: {0}", ex.Message))
            Finally
                bEnableEvents = True
                Cursor = Cursors.Default
            End Try
        End If
    End Sub

    Private Sub bbtnExportarExcel_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbtnExportarExcel.ItemClick
        If bEnableEvents Then
            bEnableEvents = False
            Cursor = Cursors.WaitCursor
            Try
                ' Exports the whole grid control as displayed, independent of which rows are
                ' ticked.
                CLS_Excel.ExportAndOpenExcelFile(GridControl1)
            Catch ex As Exception
                MessageBox.Show(String.Format("bbtnExportarExcel_ItemClick: {0}", ex.Message))
            Finally
                bEnableEvents = True
                Cursor = Cursors.Default
            End Try

        End If
    End Sub

    ''' <summary>
    ''' Not guarded by bEnableEvents. Each query creates a new business object and replaces the
    ''' grid's data source.
    ''' </summary>
    Private Sub bbtnConsultar_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbtnConsultar.ItemClick
        Try
            Dim BL As New LORVAVEX.MINETRA.Satelites.Dalvatix.BusinessLayer.CLS_ComprobanteBAL()

            Dim Anio As Integer = CType(benumAnio.EditValue, Integer)

            ' Conversion happens before validation, so an unrecognised month name yields 0 and is
            ' rejected below.
            Dim MesNumber As Integer = GetMesNumber(becmbMes.EditValue.ToString)
            Me.Text = String.Format("Facturas Emitidas [{0}]", becmbMes.EditValue.ToString)

            ' Only a lower bound is checked: 2008 shows the warning and stops, while 2009
            ' continues.
            If Anio <= 2008 Then
                MessageBox.Show("Especifique un año valido dentro del rango [2009-2050]", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            If MesNumber <= 0 Then
                MessageBox.Show("Especifique un mes dentro del rango [enero-diciembre]", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            Dim table As DataTable = BL.GetComprobantesEmitidosTable(Anio, MesNumber)
            ' A DataView over the returned table sorts rows by series and then by folio number,
            ' both ascending, without changing the table.
            Dim view As DataView = New DataView(table)
            view.Sort = "FolioSeries,FolioNumber"
            GridControl1.DataSource = view
        Catch ex As Exception
            MessageBox.Show(String.Format("{0}", ex.Message))
        End Try

    End Sub

    Private Sub bbtnAutoFilter_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbtnAutoFilter.ItemClick
        Try
            ' Opens the grid's built-in find panel so the loaded rows can be searched.
            GridView1.ShowFindPanel()
        Catch ex As Exception
            MessageBox.Show("bbtnAutoFilter_ItemClick : " & ex.Message)
        End Try
    End Sub

    Private Sub GridView1_RowStyle(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Grid.RowStyleEventArgs) Handles GridView1.RowStyle
        Dim View As DevExpress.XtraGrid.Views.Grid.GridView = DirectCast(sender, DevExpress.XtraGrid.Views.Grid.GridView)
        ' Negative handles such as group rows have no data row, so only real data rows are styled.
        If (e.RowHandle >= 0) Then
            ' Reads the isCancelled cell of the row being painted. True gives that row a salmon
            ' background with a seashell secondary colour.
            Dim cancelado As Boolean = CType(View.GetRowCellValue(e.RowHandle, View.Columns("isCancelled")), Boolean)
            If cancelado Then
                e.Appearance.BackColor = Color.Salmon
                e.Appearance.BackColor2 = Color.SeaShell
            End If
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Comparison is case-insensitive through ToLower. For example, "SEPTIEMBRE" returns 9, and any
    ''' text with no case here returns 0.
    ''' </summary>
    Private Function GetMesNumber(ByVal MesName As String) As Integer
        Select Case MesName.ToLower
            Case "enero" : Return 1
            Case "febrero", "february" : Return 2
            Case "marzo" : Return 3
            Case "abril" : Return 4
            Case "mayo" : Return 5
            Case "junio" : Return 6
            Case "julio" : Return 7
            Case "agosto" : Return 8
            Case "septiembre" : Return 9
            Case "octubre" : Return 10
            Case "noviembre" : Return 11
            Case "diciembre" : Return 12
        End Select
        Return 0
    End Function


    ''' <summary>
    ''' Gathers the records for one invoice into a CLS_InformeInfo: the invoice, the company, the
    ''' invoice type and the operation. It returns Nothing if any lookup throws, after showing the
    ''' message.
    ''' </summary>
    Private Function SetDataSourceToReport(ByVal ComprobanteId As Integer, _
                                           ByVal BookId As Integer, ByVal Serie As String) As CLS_InformeInfo
        Dim VReturn As CLS_InformeInfo = Nothing
        Try
            Dim ComprobanteBL As New LORVAVEX.MINETRA.Satelites.Dalvatix.BusinessLayer.CLS_ComprobanteBAL
            Dim OperacionBL As New CLS_OperacionBAL
            Dim CompaniaBL As New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks.CLS_CompaniaBAL
            Dim SerieBL As New LORVAVEX.MINETRA.Satelites.Dalvatix.BusinessLayer.CLS_SerieBAL
            Dim TipoComprobanteBL As New CLS_TipoComprobanteBAL


            Dim ComprobanteInfo As New CLS_ComprobanteInfo
            ComprobanteInfo.Id = ComprobanteId
            ComprobanteInfo.ComprobanteBookId = BookId
            ' The invoice is loaded first because its OperationType and OperationId drive the type
            ' and operation lookups below. The lookup key is the Id plus the book id.
            ComprobanteInfo = ComprobanteBL.GetComprobante(ComprobanteInfo)
            Dim pCompania As LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks.CLS_CompaniaInfo = _
                                              CompaniaBL.GetCompaniaInfo()

            Dim SerieInfo As CLS_SerieInfo = SerieBL.GetSeriesBySerie(Serie)
            Dim TipoComprobanteInfo As CLS_TipoComprobanteInfo = TipoComprobanteBL.GetTipoComprobante(ComprobanteInfo.OperationType)
            ' The operation lookup needs the series record found by the Serie argument as well as
            ' the invoice's operation id.
            Dim OperacionInfo As CLS_OperacionInfo = OperacionBL.GetOperacion(SerieInfo, ComprobanteInfo.OperationId)
            Dim ComprobanteDS As New CLS_InformeInfo
            ComprobanteDS.Compania = pCompania
            ComprobanteDS.Comprobante = ComprobanteInfo
            ComprobanteDS.Operacion = OperacionInfo
            ComprobanteDS.TipoComprobante = TipoComprobanteInfo

            VReturn = ComprobanteDS
        Catch ex As Exception
            MessageBox.Show("" & ex.Message)
        End Try
        Return VReturn
    End Function

    Private Sub CreateImageColumn()
        ' Registers a new check editor in the grid's repository. Its checked state shows the
        ' Deleted resource image, so cancelled rows show a picture instead of a plain tick.
        Dim edt = TryCast(Me.GridControl1.RepositoryItems.Add("CheckEdit"), RepositoryItemCheckEdit)
        edt.PictureChecked = My.Resources.Deleted
        edt.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style14

        ' Assumes the view already defines a column named isCancelled. Without it, col would be
        ' Nothing.
        Dim col As DevExpress.XtraGrid.Columns.GridColumn = Me.GridView1.Columns("isCancelled")
        col.ColumnEdit = edt
        col.Caption += ""
    End Sub


    Private Sub CopyOperationBarLargeButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles CopyOperationBarLargeButtonItem.ItemClick
        If bEnableEvents Then
            bEnableEvents = False
            Cursor = Cursors.WaitCursor
            Try
                ' Copies the ticked invoices, reporting progress through XtraProgressControl1 as
                ' the send and cancel actions do.
                InvoiceFunctions.CopyOperation(TempGridCheckMarksSelection, XtraProgressControl1)
            Catch ex As Exception
                MessageBox.Show(String.Format("CopyOperationBarLargeButtonItem_ItemClick: {0}", ex.Message))
            Finally
                bEnableEvents = True
                Cursor = Cursors.Default
            End Try
        End If
    End Sub


    Private Sub AddendaBarLargeButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles AddendaBarLargeButtonItem.ItemClick
        If bEnableEvents Then
            bEnableEvents = False
            Cursor = Cursors.WaitCursor
            Try
                ' Passes the ticked rows for addenda handling without a progress control.
                InvoiceFunctions.AddAddenda(TempGridCheckMarksSelection)
            Catch ex As Exception
                MessageBox.Show(String.Format("AddendaBarLargeButtonItem_ItemClick: {0}", ex.Message))
            Finally
                bEnableEvents = True
                Cursor = Cursors.Default
            End Try
        End If
    End Sub

    Private Sub ExportarXMLBarLargeButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles ExportarXMLBarLargeButtonItem.ItemClick
        If bEnableEvents Then
            bEnableEvents = False
            Cursor = Cursors.WaitCursor
            Try
                InvoiceFunctions.ExportXML(TempGridCheckMarksSelection)
            Catch ex As Exception
                MessageBox.Show(String.Format("ExportarXMLBarLargeButtonItem_ItemClick: {0}", ex.Message))
            Finally
                bEnableEvents = True
                Cursor = Cursors.Default
            End Try
        End If
    End Sub

#End Region

#Region "Permisos de usuario"

    ''' <summary>
    ''' Carga los permisos de acueerdo al perfil del usuario
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub LoadUserPermissions()

        ' Any failure here only shows a message. Buttons keep their designer Enabled state when
        ' loading fails or no permissions object comes back.
        Try

            Dim BL As New BusinessLayer.CLS_PermissionBAL()

            DalvatixPermissions = BL.GetUserPermissionsOverDalvatix()
            If DalvatixPermissions IsNot Nothing Then
                ' Each button's Enabled value comes from a fixed index of the permissions object.
                ' Buttons not listed here, such as query, Excel and PDF export, are left as
                ' designed.
                Me.bbtnVistaPrevia.Enabled = DalvatixPermissions(10)
                Me.bbtnEnviar.Enabled = DalvatixPermissions(11)
                Me.CopyOperationBarLargeButtonItem.Enabled = DalvatixPermissions(15)
                Me.bbtnCancelarFactura.Enabled = DalvatixPermissions(16)
                Me.bbtnCfdXml.Enabled = DalvatixPermissions(13)
                Me.AddendaBarLargeButtonItem.Enabled = DalvatixPermissions(14)
                Me.ExportarXMLBarLargeButtonItem.Enabled = DalvatixPermissions(17)
            End If

        Catch ex As Exception
            MessageBox.Show(String.Format("LoadUserPermissions: {0}", ex.Message))
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Hides the UUID and stamping-date columns only when a configuration row exists (Id greater
    ''' than 0) and its CFD version is V2. In every other case, including a failed load, the columns
    ''' keep their designer visibility.
    ''' </summary>
    Private Sub SetCFDVersionColumns()

        Try
            Dim ConfigurationBL As New BusinessLayer.CLS_GeneralConfigBAL()
            Dim ConfigurationInfo As CoreFoundation.eBook.EntityObjects.Dalvatix.CLS_GeneralConfigInfo = ConfigurationBL.LoadGeneralConfiguracion
            If Not ConfigurationInfo Is Nothing AndAlso ConfigurationInfo.Id > 0 AndAlso ConfigurationInfo.CFDVersion = CoreFoundation.eBook.EntityObjects.Dalvatix.CLS_GeneralConfigInfo.eCFDVersion.V2 Then
                Me.UUIDGridColumn.Visible = False
                Me.FechaTimbradoGridColumn.Visible = False
            End If

        Catch ex As Exception
            MessageBox.Show(String.Format("SetCFDVersionColumns: {0}", ex.Message))
        End Try

    End Sub

    Private Sub BarLargeButtonItemSalir_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarLargeButtonItemSalir.ItemClick
        Me.Close()
    End Sub

    Private Sub BarLargeButtonItemAyuda_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarLargeButtonItemAyuda.ItemClick
        Process.Start("")
    End Sub

    ''' <summary>
    ''' PDF export follows the same guarded pattern and works on the ticked rows.
    ''' </summary>
    Private Sub BarLargeButtonItemExportarPDF_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarLargeButtonItemExportarPDF.ItemClick
        If bEnableEvents Then
            bEnableEvents = False
            Cursor = Cursors.WaitCursor
            Try
                InvoiceFunctions.ExportPDF(TempGridCheckMarksSelection)
            Catch ex As Exception
                MessageBox.Show(String.Format("BarLargeButtonItemExportarPDF_ItemClick: {0}", ex.Message))
            Finally
                bEnableEvents = True
                Cursor = Cursors.Default
            End Try
        End If
    End Sub


End Class
