' Shows cancelled vouchers in a DevExpress grid where the user can tick rows, preview or copy them
' through the invoice helper, or export the grid to Excel. Load runs its steps in order:
' permissions, data, column visibility, check-mark selection and the image column, then restoring
' the saved layout and creating the helper. The button handlers share the bEnableEvents flag, so
' that only one long action runs at a time. The grid layout is restored on load and saved on
' closing.
Imports DevExpress.Data.Filtering
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraEditors.Repository
Imports System.Windows.Forms

Imports LORVAVEX.MINETRA.WinForms.Common
Imports LORVAVEX.MINETRA.WinForms.Common.Classes
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks

Public Class xFEC550010

    ''' <summary>
    ''' Adds a check-mark column to GridView1, and its selection is what the preview and copy
    ''' actions act on.
    ''' </summary>
    Private TempGridCheckMarksSelection As GridCheckMarksSelection

    Private DalvatixPermissions As PROCNASA.Classes.CLS_PERMISOS

    Private InvoiceFunctions As eFacturasWinForms.CLS_Invoices

    ''' <summary>
    ''' Set to False while a button action runs, so a second click during that action returns at
    ''' once. Each handler's Finally block sets it back to True.
    ''' </summary>
    Private bEnableEvents As Boolean = True

    ''' <summary>
    ''' Set by the menus that open the list: the operation and series asked for, and whether it is
    ''' the ReciboNET list ("F. Facturas Canceladas [CCC2]").
    ''' </summary>
    Public Property ViewOperation As String = ""
    Public Property ViewSeries As String = ""
    Public Property IsReciboNET As Boolean

    Private Sub xFEC550010_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Cargar Permisos
        LoadUserPermissions()

        InitData()

        'Columnas UUID, fechaTimbrado en el grid
        SetCFDVersionColumns()

        'Ajustando el Grid para seleccionar varios registros
        TempGridCheckMarksSelection = New GridCheckMarksSelection(GridView1)

        'Agrega un Objeto ImagenCheck para mostrar si una Factura está Cancelada
        CreateImageColumn()

        sbpVersion.Caption = String.Format("v{0}", My.Application.Info.Version.ToString())

        'Restaurar disposición de los datos
        RestoreDevexpressLayout(Me, GridView1)

        'Crear objeto de funciones
        InvoiceFunctions = New Satelites.Dalvatix.eFacturasWinForms.CLS_Invoices()
    End Sub

    ''' <summary>
    ''' Al cerrar el formulario Guarda el layout
    ''' </summary>
    ''' <param name="sender">The source of the event.</param>
    ''' <param name="e">The <see cref="System.Windows.Forms.FormClosingEventArgs"/> instance containing the event data.</param>
    Private Sub xFEC550010_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        'Guardar la disposición de los datos
        SaveDevexpressLayout(Me, GridView1)
    End Sub

    ''' <summary>
    ''' Same guard pattern as the other toolbar handlers: leave if an action is already running,
    ''' show the wait cursor, and in Finally restore both flag and cursor even when the helper
    ''' throws.
    ''' </summary>
    Private Sub bbtnVistaPrevia_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbtnVistaPrevia.ItemClick
        If Not bEnableEvents Then
            Exit Sub
        End If
        bEnableEvents = False
        Me.Cursor = Cursors.WaitCursor

        Try
            ' Passes the whole selection object, so the helper decides which ticked rows to
            ' preview.
            InvoiceFunctions.PrintPreview(TempGridCheckMarksSelection)
        Catch ex As Exception
            MessageBox.Show(String.Format("bbtnVistaPrevia_ItemClick: {0}", ex.Message))
        Finally
            bEnableEvents = True
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub bbtnExportarExcel_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbtnExportarExcel.ItemClick
        If Not bEnableEvents Then
            Exit Sub
        End If
        bEnableEvents = False
        Me.Cursor = Cursors.WaitCursor

        Try
            ' Exports whatever GridControl1 shows, with its current filter and sort, and does not
            ' depend on the ticked rows.
            CLS_Excel.ExportAndOpenExcelFile(GridControl1)
        Catch ex As Exception
            MessageBox.Show(String.Format("bbtnExportarExcel_ItemClick: {0}", ex.Message))
        Finally
            bEnableEvents = True
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub GridView1_RowStyle(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Grid.RowStyleEventArgs) Handles GridView1.RowStyle
        Dim View As DevExpress.XtraGrid.Views.Grid.GridView = DirectCast(sender, DevExpress.XtraGrid.Views.Grid.GridView)
        ' DevExpress gives group rows and special rows negative handles, so only real data rows
        ' are coloured.
        If e.RowHandle >= 0 Then
            Dim Cancel As Integer = CInt(View.GetRowCellValue(e.RowHandle, View.Columns("isCancelled")))
            ' Any nonzero value counts as cancelled, so both 1 and -1 get the salmon-to-seashell
            ' background.
            If Cancel <> 0 Then
                e.Appearance.BackColor = Color.Salmon
                e.Appearance.BackColor2 = Color.SeaShell
            End If
        End If
    End Sub

    Private Sub InitData()
        Try
            ' If loading fails, the message is shown and GridControl1 keeps no data source, so the
            ' grid stays empty.
            Dim ComprodanteBAL As New BusinessLayer.CLS_ComprobanteBAL
            Dim DTablaComprobantes As DataTable = ComprodanteBAL.GetComprobantesCanceladosTable()
            Dim DViewComprobantes As New DataView(DTablaComprobantes)
            ' Keeps only rows whose IsCancelled equals 1, whatever else the table returns.
            DViewComprobantes.RowFilter = "(IsCancelled=1)"

            ' Orders by series and then by number, so A-2 comes before A-10 when FolioNumber is
            ' numeric, and both come before B-1.
            DViewComprobantes.Sort = "FolioSeries,FolioNumber"
            GridControl1.DataSource = DViewComprobantes
        Catch ex As Exception
            MessageBox.Show("" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the report data for one voucher from separate business-layer lookups. If any lookup
    ''' throws, the message is shown and the function returns Nothing.
    ''' </summary>
    Private Function SetDataSourceToReport(ByVal ComprobanteId As Integer, _
                                         ByVal BookId As Integer, _
                                         ByVal Serie As String) As CLS_InformeInfo
        Dim oInforme As CLS_InformeInfo = Nothing
        Try
            Dim oComprobanteBAL As New BusinessLayer.CLS_ComprobanteBAL
            Dim oOperacionBAL As New CLS_OperacionBAL
            Dim oCompaniaBAL As New CLS_CompaniaBAL
            Dim oSerieBAL As New BusinessLayer.CLS_SerieBAL
            Dim oTipoComprobanteBAL As New CLS_TipoComprobanteBAL
            Dim oComprobanteInfo As New CLS_ComprobanteInfo

            Dim oCompaniaInfo As CLS_CompaniaInfo
            Dim oOperacionInfo As CLS_OperacionInfo
            Dim oSerieInfo As CLS_SerieInfo
            Dim oTipoComprobanteInfo As CLS_TipoComprobanteInfo

            ' Id and book id are the lookup keys; the returned object replaces this one.
            oComprobanteInfo.Id = ComprobanteId
            oComprobanteInfo.ComprobanteBookId = BookId
            oComprobanteInfo = oComprobanteBAL.GetComprobante(oComprobanteInfo)

            oCompaniaInfo = oCompaniaBAL.GetCompaniaInfo()

            oSerieInfo = oSerieBAL.GetSeriesBySerie(Serie)

            ' The type and operation lookups use fields of the loaded voucher, so they must come
            ' after GetComprobante. The operation lookup also needs the series fetched just above.
            oTipoComprobanteInfo = oTipoComprobanteBAL.GetTipoComprobante(oComprobanteInfo.OperationType)
            oOperacionInfo = oOperacionBAL.GetOperacion(oSerieInfo, oComprobanteInfo.OperationId)

            oInforme = New CLS_InformeInfo With {.Compania = oCompaniaInfo,
                                                 .Comprobante = oComprobanteInfo,
                                                 .Operacion = oOperacionInfo,
                                                 .TipoComprobante = oTipoComprobanteInfo}
        Catch ex As Exception
            MessageBox.Show("" & ex.Message)
            GoTo Finally_Statement
        End Try
Finally_Statement:
        SetDataSourceToReport = oInforme
    End Function

    ''' <summary>
    ''' No Try block here, so if the isCancelled column is missing, the exception rises out of the
    ''' Load handler.
    ''' </summary>
    Private Sub CreateImageColumn()
        'Create a checkbox to represent Cancel Status
        Dim ImageEditor As RepositoryItemCheckEdit = TryCast(GridControl1.RepositoryItems.Add("CheckEdit"), RepositoryItemCheckEdit)

        ImageEditor.PictureChecked = My.Resources.Deleted
        ' With the UserDefined style the check shows the Deleted image in place of a tick for
        ' cancelled rows.
        ImageEditor.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
        With GridView1.Columns("isCancelled")
            .ColumnEdit = ImageEditor
            .Caption &= ""
        End With
    End Sub

    Private Sub CopyOperationBarLargeButtonItem_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles CopyOperationBarLargeButtonItem.ItemClick
        If Not bEnableEvents Then
            Exit Sub
        End If
        bEnableEvents = False
        Me.Cursor = Cursors.WaitCursor

        Try
            ' The progress control is handed over so the helper can report progress while copying
            ' the ticked rows.
            InvoiceFunctions.CopyOperation(TempGridCheckMarksSelection, XtraProgressControl1)
        Catch ex As Exception
            MessageBox.Show(String.Format("CopyOperationBarLargeButtonItem_ItemClick: {0}", ex.Message))
        Finally
            bEnableEvents = True
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub LoadUserPermissions()
        Try
            Dim PermissionBAL As New BusinessLayer.CLS_PermissionBAL

            DalvatixPermissions = PermissionBAL.GetUserPermissionsOverDalvatix()

            ' If no permission object comes back, both buttons keep their designer Enabled state.
            If DalvatixPermissions IsNot Nothing Then
                bbtnVistaPrevia.Enabled = DalvatixPermissions(10)
                CopyOperationBarLargeButtonItem.Enabled = DalvatixPermissions(15)
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("LoadUserPermissions: {0}", ex.Message))
        End Try

    End Sub

    Private Sub SetCFDVersionColumns()
        Try
            Dim GeneralConfigBAL As New BusinessLayer.CLS_GeneralConfigBAL

            Dim GeneralConfiguration As CoreFoundation.eBook.EntityObjects.Dalvatix.CLS_GeneralConfigInfo = GeneralConfigBAL.LoadGeneralConfiguracion()

            ' The UUID and stamping-date columns stay visible only when a configuration loads with
            ' a positive Id and CFD version VER_33. A missing configuration, Id 0 or any other
            ' version hides them.
            If GeneralConfiguration Is Nothing OrElse GeneralConfiguration.Id <= 0 OrElse GeneralConfiguration.CFDVersion <> CoreFoundation.eBook.EntityObjects.Dalvatix.CLS_GeneralConfigInfo.eCFDVersion.VER_33 Then
                UUIDGridColumn.Visible = False
                FechaTimbradoGridColumn.Visible = False
            End If
        Catch ex As Exception
            ' On failure the columns keep their designer visibility.
            MessageBox.Show(String.Format("SetCFDVersionColumns: {0}", ex.Message))
        End Try
    End Sub

    Private Sub BarLargeButtonItemSalir_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarLargeButtonItemSalir.ItemClick
        Me.Close()
    End Sub

    Private Sub BarLargeButtonItemAyuda_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarLargeButtonItemAyuda.ItemClick
        System.Diagnostics.Process.Start("")
    End Sub
End Class
