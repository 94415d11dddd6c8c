' Lists the electronic invoices issued on a chosen day and turns the checked, uncancelled ones
' into inventory exit documents in the book of the Almacen tied to each invoice series. A query
' fills the grid, then deletes from it the invoices that already have such a document.
' ValidarArticulos checks each invoice line against stock and stages accepted lines in
' dtDocumentos. GenerarDocumentos saves one document per staged folio and re-runs the query. The
' puedeGenerar flag ties these steps together: the query sets it, a stock shortage or an error
' clears it, and documents are saved only while it is set; the other toolbar buttons pass the
' checked grid rows to CLS_Invoices or mark invoices as paid, and are enabled from the user's
' permissions at load.
Imports LORVAVEX.MINETRA.WinForms.Common.Classes
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.eFacturasWinForms
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.EntityObjects
Imports LORVAVEX.MINETRA.WinForms.Common

Public Class xFEC760010
    ''' <summary>
    ''' Re-entry guard for the toolbar actions that check it. Each such handler clears it while it
    ''' runs, so a second click on any guarded button meanwhile does nothing. Finally sets it back,
    ''' so a failure does not leave those buttons dead.
    ''' </summary>
    Private bEnableEvents As Boolean = True
    ''' <summary>
    ''' Tracks which grid rows the user has checked. It is created in Load over GridView1 and passed
    ''' to every CLS_Invoices action, to ValidarArticulos and to the pay handler, so none of these
    ''' works before Load has run.
    ''' </summary>
    Private TempGridCheckMarksSelection As LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection
    Private _xml As System.Xml.XmlDocument
    Private m_ComprobanteInfo As CLS_ComprobanteInfo
    Private DalvatixPermissions As LORVAVEX.PROCNASA.Classes.CLS_PERMISOS
    ''' <summary>
    ''' Created in Load rather than here, so the preview, XML, e-mail, cancel, copy, addenda and XML
    ''' export handlers depend on Load having run first.
    ''' </summary>
    Private InvoiceFunctions As CLS_Invoices
    ''' <summary>
    ''' Staging table: ValidarArticulos adds one row per accepted invoice line, and
    ''' GenerarDocumentos reads the rows back and empties the table in its Finally block.
    ''' </summary>
    Dim dtDocumentos As New DataTable
    ''' <summary>
    ''' Gate for GenerarDocumentos. Each query sets it True; ValidarArticulos sets it False on a
    ''' stock shortage or an exception. It also decides whether btnBandera opens the shortage
    ''' details.
    ''' </summary>
    Dim puedeGenerar As Boolean = True
    ''' <summary>
    ''' Shortage rows (item, stock, requested quantity, invoice) collected by ValidarArticulos and
    ''' shown in the detail dialog opened from btnBandera.
    ''' </summary>
    Dim dtErroneos As DataTable = New DataTable

#Region "Ventana"

#Region "Constructor"
    Public Sub New()
        InitializeComponent()
    End Sub
#End Region

#Region "Eventos"
    ''' <summary>
    ''' Runs once per form instance, so the columns of the two DataTables below are added only once.
    ''' The check-mark helper is built before CreateImageColumn and before any toolbar handler can
    ''' use it.
    ''' </summary>
    Private Sub xFEC760010_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.LoadUserPermissions()
        TempGridCheckMarksSelection = New LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection(GridView1)
        Me.CreateImageColumn()

        ' Defaults the year and month editors to the current date; the query itself reads only
        ' timeFecha, which is set at the end of this handler.
        benumAnio.EditValue = Now.Year
        becmbMes.EditValue = MonthName(Now.Month)
        '
        sbpVersion.Caption = "v" & My.Application.Info.Version.ToString
        '
        RestoreDevexpressLayout(Me, GridView1)
        InvoiceFunctions = New CLS_Invoices

        ' Columns of the shortage table, in the order of the four values ValidarArticulos passes
        ' to Rows.Add; all are untyped text columns.
        dtErroneos.Columns.Add("Articulo")
        dtErroneos.Columns.Add("Existencia")
        dtErroneos.Columns.Add("Cantidad")
        dtErroneos.Columns.Add("Factura")

        ' ValidarArticulos fills this table with a positional Rows.Add, so these 23 columns must
        ' keep this order. Id_Documento receives the grid row index, Almacen the Almacen Id, and
        ' SerieFolio the series and folio joined.
        dtDocumentos.Columns.Add("Id_Documento")
        dtDocumentos.Columns.Add("Serie")
        dtDocumentos.Columns.Add("Almacen")
        dtDocumentos.Columns.Add("SerieFolio")
        dtDocumentos.Columns.Add("Fecha")

        dtDocumentos.Columns.Add("Clave")
        ' The only typed column. ValidarArticulos sums it with Compute("SUM(Cantidad)"), which
        ' needs a numeric column; the others hold text and are read back through CDbl(ToString).
        dtDocumentos.Columns.Add("Cantidad", Type.GetType("System.Double"))
        dtDocumentos.Columns.Add("Descripcion")
        dtDocumentos.Columns.Add("Precio")
        dtDocumentos.Columns.Add("Importe")

        dtDocumentos.Columns.Add("PorcIVA")
        dtDocumentos.Columns.Add("PorcIEPS")
        dtDocumentos.Columns.Add("ValorIVA")
        dtDocumentos.Columns.Add("ValorIEPS")
        dtDocumentos.Columns.Add("Subtotal")

        dtDocumentos.Columns.Add("IVA")
        dtDocumentos.Columns.Add("IEPS")
        dtDocumentos.Columns.Add("Total")

        ' Receives the book connection string of the matching project, which GenerarDocumentos
        ' passes to the department lookup and to Save.
        dtDocumentos.Columns.Add("Conexion")
        dtDocumentos.Columns.Add("Departamento")
        dtDocumentos.Columns.Add("Documento")
        dtDocumentos.Columns.Add("RFCReceptor")
        dtDocumentos.Columns.Add("RazonSocial")

        ' Query date; bbtnConsultar_ItemClick parses it each time it runs.
        timeFecha.EditValue = DateTime.Today
    End Sub

    ''' <summary>
    ''' Saves the grid layout that Load restores through RestoreDevexpressLayout.
    ''' </summary>
    Private Sub xFEC760010_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        SaveDevexpressLayout(Me, GridView1)
    End Sub

#End Region

#Region "Métodos"

#End Region

#End Region

#Region "Operaciones"
    ''' <summary>
    ''' Prints a preview of the checked rows. Like the other guarded handlers, it shows a wait
    ''' cursor, reports failures in a message box prefixed with the handler name, and restores
    ''' cursor and guard in Finally.
    ''' </summary>
    Private Sub bbtnVistaPrevia_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbtnVistaPrevia.ItemClick
        If bEnableEvents Then
            bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            Try
                InvoiceFunctions.PrintPreview(TempGridCheckMarksSelection)
            Catch ex As Exception
                MessageBox.Show(String.Format("bbtnVistaPrevia_ItemClick: {0}", ex.Message))
            Finally
                bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    Private Sub bbtnCfdXml_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbtnCfdXml.ItemClick
        If bEnableEvents Then
            bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            Try
                InvoiceFunctions.ShowXML(TempGridCheckMarksSelection, Me)
            Catch ex As Exception
                MessageBox.Show(String.Format("bbtnCfdXml_ItemClick: {0}", ex.Message))
            Finally
                bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Sends the checked invoices again by e-mail; the progress control is handed over along with
    ''' the selection.
    ''' </summary>
    Private Sub bbtnEnviar_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbtnEnviar.ItemClick
        If bEnableEvents Then
            bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            Try
                InvoiceFunctions.ReSendByEmail(TempGridCheckMarksSelection, Me.XtraProgressControl1)
            Catch ex As Exception
                MessageBox.Show(String.Format("bbtnEnviar_ItemClick: {0}", ex.Message))
            Finally
                bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    Private Sub bbtnCancelarFactura_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbtnCancelarFactura.ItemClick
        If bEnableEvents Then
            bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            Try
                InvoiceFunctions.Cancel(TempGridCheckMarksSelection, Me.XtraProgressControl1, False)
            Catch ex As Exception
                MessageBox.Show(String.Format("bbtnCancelarFactura_ItemClick: {0}", ex.Message))
            Finally
                bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Exports the whole GridControl1, not only the checked rows, and opens the resulting Excel
    ''' file.
    ''' </summary>
    Private Sub bbtnExportarExcel_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbtnExportarExcel.ItemClick
        If bEnableEvents Then
            bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            Try
                CLS_Excel.ExportAndOpenExcelFile(GridControl1)
            Catch ex As Exception
                MessageBox.Show(String.Format("ExportExcelBarLargeButtonItem_ItemClick: {0}", ex.Message))
            Finally
                bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Runs the day query: parses the date, rejects early years, loads the issued comprobantes,
    ''' binds them sorted to the grid, drops already processed invoices and re-arms generation. It
    ''' is not guarded by bEnableEvents. GenerarDocumentos also calls it with Nothing arguments to
    ''' refresh the list, which works because neither argument is used.
    ''' </summary>
    Private Sub bbtnConsultar_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbtnConsultar.ItemClick
        Try
            Dim BOComprobante As New BusinessLayer.CLS_ComprobanteBAL
            Dim DvComprobante As DataView
            Dim dtComprobante As DataTable
            Dim Fecha As New Date

            ' EditValue is converted to text and parsed, so an empty or unparseable value throws
            ' and ends up in the Catch message box. The caption is set before the checks, so it
            ' shows the date even when the query is refused.
            Fecha = Date.Parse(timeFecha.EditValue)
            Me.Text = "Facturas Emitidas para Generar Salidas de Inventarios del día " & Fecha.ToShortDateString
            ' Any date in 2008 or earlier stops the query before the database is read, e.g.
            ' 31/12/2008 is refused and 01/01/2009 is accepted.
            If Fecha.Year <= 2008 Then
                MessageBox.Show("Especifique un año valido dentro del rango [2009-2050]", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return
            End If
            If Fecha.Month <= 0 Then
                MessageBox.Show("Especifique un mes dentro del rango [enero-diciembre]", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return
            End If
            ' The sort, ValidarArticulos and the pay handler read FolioSeries, FolioNumber,
            ' isCancelled, InvoiceDate, NUM_DOC, BookId and Email from these rows by name.
            dtComprobante = BOComprobante.GetComprobantesEmitidosByFecha(Fecha)
            DvComprobante = New DataView(dtComprobante)
            ' Sorts by series first, then by folio number, so the grid and the table
            ' ValidarArticulos builds from this view follow that order.
            DvComprobante.Sort = "FolioSeries,FolioNumber"
            GridControl1.DataSource = DvComprobante

            ' Runs after binding, on the same view, so the rows it deletes disappear from the
            ' grid, and ValidarArticulos later copies the view without them.
            EliminarFacturasProcesadas(DvComprobante)
            btnBandera.Caption = ""
            btnBandera.Appearance.ForeColor = Color.Black
            ' Clears any earlier shortage state so the next inventory run can save documents
            ' again; the flag label is blanked to match.
            puedeGenerar = True
        Catch ex As Exception
            MessageBox.Show(String.Format("{0}", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Removes from the view each invoice whose Almacen, found by its series, belongs to a known
    ''' project, and whose book already holds a document of that Almacen's type with the invoice's
    ''' series and folio in observaciones2. Deleting through the DataView deletes the row in the
    ''' underlying table too.
    ''' </summary>
    Public Sub EliminarFacturasProcesadas(ByVal dvFacturas As DataView)
        Dim BODoc As New InventCore.BusinessLayer.CLS_DocumentoGeneralBAL
        Dim DocINFO As New InventCore.EntityObjects.CLS_DocumentoGeneralInfo
        Dim DetInfo As New InventCore.EntityObjects.CLS_DocumentoGeneralDETInfo
        Dim BOAlmacen As New CLS_AlmacenaBAL
        Dim AlmacenINFO As New CLS_AlmacenInfo

        Dim ListaOK() As Integer
        Dim numFacturas As Integer
        Dim BOProyecto As New CLS_ProyectosBAL
        Dim proyectosINFO As New CLS_ProyectosInfo
        Dim BOProjectLocal As New LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer.CLS_Project
        Dim documento As String = ""
        ' The project list is read once and searched for every invoice; each project's Id is
        ' compared as text with the Almacen Id.
        Dim projectsList As List(Of LORVAVEX.MINETRA.CoreFoundation.CHK_NET.EntityObjects.CLS_ProjectInfo) = BOProjectLocal.DeserializeProjects
        numFacturas = dvFacturas.Count - 1
        Dim numeroDeFolio As String = ""
        ReDim ListaOK(numFacturas)
        Dim counterPos As Integer = 0
        ' Walks from the last row to the first, so deleting row i never shifts the rows still to
        ' visit. A forward loop would skip the row after each deletion and run past the end of the
        ' shrinking view.
        For i As Integer = numFacturas To 0 Step -1
            ' Doubling single quotes keeps a series such as O'1 inside the filter literal.
            AlmacenINFO = BOAlmacen.GetAlmacenInfo("SerieFactura= '" & dvFacturas(i)("FolioSeries").ToString.Replace("'", "''") & "'")
            If AlmacenINFO IsNot Nothing Then
                For Each proyectoINFO In projectsList
                    Dim almacen As Integer
                    almacen = proyectoINFO.Id
                    If almacen.ToString = AlmacenINFO.IDAlmacen Then

                        Dim _configObject As LORVAVEX.PROCNASA.BusinessLayer.CLS_Config99
                        _configObject = BOProjectLocal.GetConnectionStringsObject(proyectoINFO)
                        ' Joins series and folio without a separator, e.g. series A and folio 15
                        ' give A15; GenerarDocumentos writes the same form into Observaciones2.
                        numeroDeFolio = dvFacturas(i)("FolioSeries").ToString & dvFacturas(i)("FolioNumber").ToString

                        ' The filter combines that folio with the Almacen's document type and runs
                        ' against the project's book, matching the Observaciones2 and
                        ' TipodeDocumento values that GenerarDocumentos saves.
                        If BOAlmacen.IsFacturaProcesada("observaciones2 = '" & numeroDeFolio.Replace("'", "''") & "' and TipodeDocumento = " & AlmacenINFO.Documento, _configObject.CONN_STRING_BOOK) Then
                            dvFacturas.Delete(i)
                        End If

                    End If
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' First half of the inventory step. For every checked, uncancelled invoice in the grid, it
    ''' loads the detail lines and finds the book of the Almacen tied to the series. It then
    ''' compares each stock-managed item with what is already staged. Lines that fit are added to
    ''' dtDocumentos; lines that do not are logged in dtErroneos, turn btnBandera red and clear
    ''' puedeGenerar. Items not found in the book, or whose second column is not S, are neither
    ''' checked nor staged.
    ''' </summary>
    Public Sub ValidarArticulos()
        Try
            Dim BODoc As New InventCore.BusinessLayer.CLS_DocumentoGeneralBAL
            Dim DocINFO As New InventCore.EntityObjects.CLS_DocumentoGeneralInfo
            Dim DetInfo As New InventCore.EntityObjects.CLS_DocumentoGeneralDETInfo
            Dim BOCompr As New LORVAVEX.MINETRA.Satelites.Dalvatix.Business.CLS_ComprobanteBAL
            Dim ComprINFO As New LORVAVEX.MINETRA.Satelites.Dalvatix.Entity.CLS_gComprobanteInfo
            Dim ComprDetINFO As List(Of LORVAVEX.MINETRA.Satelites.Dalvatix.Entity.CLS_gComprobanteDetalleInfo) = New List(Of LORVAVEX.MINETRA.Satelites.Dalvatix.Entity.CLS_gComprobanteDetalleInfo)
            Dim AlmacenINFO As New CLS_AlmacenInfo
            Dim BOAlmacen As New CLS_AlmacenaBAL
            Dim BOProyecto As New CLS_ProyectosBAL
            Dim proyectosINFO As New CLS_ProyectosInfo
            Dim BOProjectLocal As New LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer.CLS_Project
            Dim projectsList As List(Of LORVAVEX.MINETRA.CoreFoundation.CHK_NET.EntityObjects.CLS_ProjectInfo) = BOProjectLocal.DeserializeProjects

            Dim detalleBookKey As String = ""
            Dim dvFacturas As New DataView
            Dim serie As String = ""
            Dim folio As String = ""
            Dim Id_doc As Integer = 0
            Dim dtComprobante As New DataTable
            Dim dvDocumentos As New DataView
            Dim dtArticulos As New DataTable
            Dim ConectionString As String = ""
            Dim CLI_COD_CONEXION As String = ""
            Dim fecha As String = ""
            Dim manejaExistencia As String = "S"
            Dim existenciaAlm As Double = 0
            Dim dtExistencia As New DataTable
            Dim clave As String = ""
            Dim cantidad As Double = 0
            Dim descripcion As String = ""
            Dim valorUnitario As Double = 0
            Dim importe As Double = 0
            Dim porcIva As Double = 0
            Dim porcIeps As Double = 0
            Dim valorIva As Double = 0
            Dim ValorIEPS As Double = 0
            Dim subtotal As Double = 0
            Dim iva As Double = 0
            Dim ieps As Double = 0
            Dim total As Double = 0
            Dim documento As String = ""
            Dim DescripcionDepartamento As String = ""
            Dim RFCReceptor As String = ""
            Dim RazonSocial As String = ""

            'Recibir comprobantes
            dvFacturas = GridControl1.DataSource
            ' ToTable copies the view in its sorted order and without deleted rows. Index i of
            ' this copy is the one checked with IsRowSelected and later stored as Id_Documento.
            dtComprobante = dvFacturas.ToTable
            For i As Integer = 0 To dtComprobante.Rows.Count - 1
                ' Cancelled invoices are skipped even when checked.
                If dtComprobante.Rows(i)("isCancelled") = False AndAlso TempGridCheckMarksSelection.IsRowSelected(i) Then
                    serie = dtComprobante.Rows(i)("FolioSeries").ToString
                    folio = dtComprobante.Rows(i)("FolioNumber").ToString
                    fecha = dtComprobante.Rows(i)("InvoiceDate").ToString
                    ' NUM_DOC is read as text and converted to Integer on assignment, so a
                    ' non-numeric value throws into the Catch below.
                    Id_doc = dtComprobante.Rows(i)("NUM_DOC").ToString
                    ' Book key built from the series, e.g. series A gives eFact_SA09;
                    ' GetEntityObjectsDetalle uses it with Id_doc to load the lines.
                    detalleBookKey = "eFact_S" & serie & "09"
                    AlmacenINFO = BOAlmacen.GetAlmacenInfo("SerieFactura= '" & serie.Replace("'", "''") & "' ")
                    Dim BOCom As New LORVAVEX.MINETRA.Satelites.Dalvatix.BusinessLayer.CLS_ComprobanteBAL
                    Dim ComprobanteInfoTemp As New CLS_ComprobanteInfo

                    Dim comprobanteinfo As New CLS_ComprobanteInfo
                    comprobanteinfo.FolioSeries = serie
                    comprobanteinfo.FolioNumber = folio
                    comprobanteinfo.InvoiceDate = fecha
                    ' Only the receptor RFC and name are taken from this lookup; they are staged
                    ' with every line of the invoice.
                    ComprobanteInfoTemp = BOCom.GetComprobanteBySerieFolio(comprobanteinfo.FolioSeries, comprobanteinfo.FolioNumber)
                    If ComprobanteInfoTemp IsNot Nothing Then
                        RFCReceptor = ComprobanteInfoTemp.ReceptorRfc
                        RazonSocial = ComprobanteInfoTemp.ReceptorName
                    End If

                    ' The Almacen Id, department and document type are staged with each line;
                    ' GenerarDocumentos uses the last two for the document header.
                    If AlmacenINFO IsNot Nothing Then
                        CLI_COD_CONEXION = AlmacenINFO.IDAlmacen
                        DescripcionDepartamento = AlmacenINFO.Departamento
                        documento = AlmacenINFO.Documento
                    End If
                    ' Without detail lines, or without an Almacen for the series, the invoice
                    ' stages nothing and raises no shortage.
                    ComprDetINFO = BOCompr.GetEntityObjectsDetalle(Id_doc, detalleBookKey)
                    If ComprDetINFO IsNot Nothing AndAlso ComprDetINFO.Count > 0 Then
                        If AlmacenINFO IsNot Nothing Then
                            For Each proyectoINFO In projectsList
                                Dim almacen As Integer
                                almacen = proyectoINFO.Id
                                ' Only a project whose Id matches the Almacen Id supplies the
                                ' connection string; if none matches, the invoice stages nothing.
                                If almacen.ToString = AlmacenINFO.IDAlmacen Then

                                    Dim _configObject As LORVAVEX.PROCNASA.BusinessLayer.CLS_Config99
                                    _configObject = BOProjectLocal.GetConnectionStringsObject(proyectoINFO)

                                    ' Each line of the invoice is checked and staged on its own.
                                    For Each detalle In ComprDetINFO
                                        clave = detalle.Clave.ToString
                                        cantidad = CDbl(detalle.Cantidad.ToString)
                                        descripcion = detalle.Descripcion.ToString
                                        valorUnitario = CDbl(detalle.valorUnitario.ToString)
                                        ' importe is cantidad × valorUnitario, e.g. 3 × 12.50 = 37.50,
                                        ' and it ends up in the Importe column.
                                        importe = cantidad * valorUnitario
                                        'Ver si tengo los articulos en existencia
                                        Dim str As String = "clave = '" & clave.Replace("'", "''") & "' "
                                        ' Looks the item up by clave in the project's book. The
                                        ' code reads column 0 as stock on hand, column 1 as the S
                                        ' flag, and columns 2 and 3 as the IVA and IEPS
                                        ' percentages.
                                        dtExistencia = BOAlmacen.GetExistenciaArticulo(str, _configObject.CONN_STRING_BOOK)
                                        If dtExistencia IsNot Nothing AndAlso dtExistencia.Rows.Count > 0 Then
                                            ' Both values go through text, and existenciaAlm is
                                            ' converted to Double on assignment, so a non-numeric
                                            ' stock value throws into the Catch.
                                            existenciaAlm = dtExistencia.Rows(0)(0).ToString
                                            manejaExistencia = dtExistencia.Rows(0)(1).ToString

                                            'Validar si el articulo tiene inventario
                                            If manejaExistencia = "S" Then

                                                'sumar cantidades en tabla temporal de domumentos (salidas)
                                                dvDocumentos = dtDocumentos.DefaultView
                                                Dim CantidadArticulosEnDocumento As Double = 0
                                                Dim cantidades As New Object
                                                ' Adds up what earlier checked invoices of the same
                                                ' series, and earlier lines of this one, already staged
                                                ' for this item, so stock is compared with the running
                                                ' total rather than with each line alone. Example:
                                                ' stock 10, 6 already staged, this line asks for 5. The
                                                ' total is 11 > 10, so the item is reported as a
                                                ' shortage and not staged. When no rows match, Compute
                                                ' returns DBNull, whose text is empty, so the sum stays 0.
                                                cantidades = dvDocumentos.Table.Compute("SUM(Cantidad)", "Serie= '" & serie & "' AND Clave= '" & clave & "' ")
                                                If cantidades IsNot Nothing AndAlso cantidades.ToString <> "" Then
                                                    CantidadArticulosEnDocumento = cantidades
                                                End If
                                                CantidadArticulosEnDocumento = CantidadArticulosEnDocumento + cantidad

                                                'validar si la cantidad que pido es mayor a la existente
                                                If CantidadArticulosEnDocumento > existenciaAlm Then

                                                    ' After a shortage, puedeGenerar stays False for the
                                                    ' rest of this run and until the next query.
                                                    btnBandera.Caption = "Problema de Existencia. Clic aquí para ver detalles."
                                                    btnBandera.Appearance.ForeColor = Color.Red
                                                    puedeGenerar = False
                                                    ' Logs this line's own quantity against the item's
                                                    ' stock, with the invoice shown as series plus
                                                    ' folio.
                                                    dtErroneos.Rows.Add(clave & " - " & descripcion, existenciaAlm, cantidad, serie & folio)

                                                Else

                                                    ' The line fits. Its tax rates come from the same
                                                    ' stock row, and it is staged in the column order
                                                    ' defined in Load, so its quantity counts toward
                                                    ' later lines with the same series and clave.
                                                    porcIva = CDbl(dtExistencia.Rows(0)(2).ToString)
                                                    porcIeps = CDbl(dtExistencia.Rows(0)(3).ToString)
                                                    ' Tax per line is quantity × rate% × unit price,
                                                    ' e.g. 3 × (16 / 100 × 12.50) = 6.00; IEPS follows
                                                    ' the same formula with its own rate.
                                                    valorIva = cantidad * (porcIva / 100 * valorUnitario)
                                                    ValorIEPS = cantidad * (porcIeps / 100 * valorUnitario)

                                                    'Crear Tabla temporal para enviar datos a Facturar
                                                    dtDocumentos.Rows.Add(i, serie, CLI_COD_CONEXION, serie & folio, fecha, _
                                                    clave, cantidad, descripcion, valorUnitario, importe, _
                                                    porcIva, porcIeps, valorIva, ValorIEPS, subtotal, _
                                                    iva, ieps, total, _
                                                    _configObject.CONN_STRING_BOOK, DescripcionDepartamento, documento, RFCReceptor, RazonSocial)
                                                    'Creamos etiqueta para informar datos.
                                                    btnBandera.Caption = "Listo para generar documentos"
                                                    btnBandera.Appearance.ForeColor = Color.Black
                                                End If
                                            End If
                                        End If
                                    Next
                                End If
                            Next
                        End If
                    End If
                End If
            Next
            '
        Catch ex As Exception
            MessageBox.Show(String.Format("{0}", ex.Message))
            ' The invoices are then only partly staged, so GenerarDocumentos must make none.
            puedeGenerar = False
        End Try
    End Sub

    ''' <summary>
    ''' Second half of the inventory step. When puedeGenerar is set, it builds one inventory
    ''' document per staged folio from dtDocumentos and saves it in that folio's book. It then
    ''' reports the returned folio or range and re-runs the query so the processed invoices drop
    ''' out. It relies on ValidarArticulos having run just before, as btnSalidasInventario_ItemClick
    ''' does.
    ''' </summary>
    Public Sub GenerarDocumentos()
        Try
            'Creamos la linea de documento
            If puedeGenerar Then
                Dim BODoc As New InventCore.BusinessLayer.CLS_DocumentoGeneralBAL
                Dim DocINFO As InventCore.EntityObjects.CLS_DocumentoGeneralInfo
                Dim DetInfo As InventCore.EntityObjects.CLS_DocumentoGeneralDETInfo
                Dim depaINFO As New InventCore.EntityObjects.CLS_DepartamentoInfo
                Dim depaBO As New InventCore.BusinessLayer.CLS_DepartamentoBAL
                Dim registrosEncontrados As Integer = 0
                Dim registrosEsperados As Integer = 0
                Dim anteriorSerie As String = ""
                Dim anteriorFolio As String = ""
                Dim anteriorFecha As String = ""
                Dim CLI_COD_CONEXION As String = ""
                Dim REL_CLAVE As String = ""
                Dim REL_CANTIDAD As Double = 0
                Dim PRV_DESCRIP As String = ""
                Dim REL_PRECIO As Double = 0
                Dim importeLinea As Double = 0
                Dim porcIva As Double = 0
                Dim REL_IMPUESTO As Double = 0
                Dim REL_VALOR_IMP As Double = 0
                Dim REL_VALOR_ICM As Double = 0
                Dim cientoCincuentaPorciento As Double = 0
                Dim precio As Double = 0
                Dim anteriorDocumento As String = ""
                Dim anteriorDepartamento As String = ""
                Dim anteriorRFC As String = ""
                Dim anteriorRazonSocial As String = ""
                Dim totalImporte As Double = 0
                Dim TotalIva As Double = 0
                Dim TotalICM As Double = 0
                Dim granTotal As Double = 0

                Dim folios As New List(Of String)
                Dim folio, ultimoFolio As String
                'Creamos la cabecera

                For t As Integer = 0 To dtDocumentos.Rows.Count - 1
                    ' Totals restart for each document, since t only lands on the first staged row
                    ' of each folio.
                    totalImporte = 0
                    TotalIva = 0
                    TotalICM = 0
                    granTotal = 0

                    anteriorSerie = dtDocumentos.Rows(t)("Serie").ToString
                    anteriorFolio = dtDocumentos.Rows(t)("SerieFolio").ToString()
                    anteriorFecha = dtDocumentos.Rows(t)("Fecha").ToString
                    anteriorDocumento = dtDocumentos.Rows(t)("Documento").ToString
                    anteriorDepartamento = dtDocumentos.Rows(t)("Departamento").ToString
                    anteriorRFC = dtDocumentos.Rows(t)("RFCReceptor").ToString
                    anteriorRazonSocial = dtDocumentos.Rows(t)("RazonSocial").ToString

                    DocINFO = New InventCore.EntityObjects.CLS_DocumentoGeneralInfo
                    ' Header values: status N and the invoice date. Observaciones2 gets the
                    ' series-plus-folio value that EliminarFacturasProcesadas searches for to hide
                    ' the invoice afterwards.
                    DocINFO.Estatus = "N"
                    DocINFO.Factura = ""
                    DocINFO.FechaDocumento = anteriorFecha
                    DocINFO.Observaciones2 = anteriorFolio
                    DocINFO.TipodeIVA = "2"
                    DocINFO.TipodeDocumento = anteriorDocumento

                    ' The Conexion column holds the book connection string, so the department
                    ' lookup and Save both work against the book of the invoice's project.
                    CLI_COD_CONEXION = dtDocumentos.Rows(t)("Conexion").ToString
                    depaINFO = depaBO.GetEntityObject("Clave= '" & anteriorDepartamento.Replace("'", "''") & "' ", CLI_COD_CONEXION)
                    DocINFO.ClaveDepartamen = anteriorDepartamento
                    ' If the department lookup returns Nothing, reading Descripcion throws and the
                    ' Catch below reports it; documents saved before then remain.
                    DocINFO.NombreDepartame = depaINFO.Descripcion
                    ' Counts the staged rows of this folio. They are contiguous because
                    ' ValidarArticulos adds an invoice's lines one after another, so rows t to t +
                    ' count − 1 form the document. E.g. with 3 rows at t = 0, the inner loop reads
                    ' rows 0 to 2, t moves to 2, and Next makes it 3.
                    registrosEncontrados = dtDocumentos.Select("Serie= '" & anteriorSerie & "' and SerieFolio= '" & anteriorFolio & "'").Count
                    ' Copies each staged line into a detail entry, converting the text columns
                    ' back with CDbl, and adds its amount and taxes to the document totals.
                    For i As Integer = t To t + registrosEncontrados - 1
                        REL_CLAVE = dtDocumentos.Rows(i)("Clave").ToString
                        PRV_DESCRIP = dtDocumentos.Rows(i)("Descripcion").ToString
                        REL_CANTIDAD = CDbl(dtDocumentos.Rows(i)("Cantidad").ToString)
                        REL_PRECIO = CDbl(dtDocumentos.Rows(i)("Precio").ToString)
                        importeLinea = CDbl(dtDocumentos.Rows(i)("Importe").ToString)
                        porcIva = CDbl(dtDocumentos.Rows(i)("PorcIVA").ToString)
                        REL_IMPUESTO = CDbl(dtDocumentos.Rows(i)("PorcIEPS").ToString)
                        REL_VALOR_IMP = CDbl(dtDocumentos.Rows(i)("ValorIVA").ToString)
                        REL_VALOR_ICM = CDbl(dtDocumentos.Rows(i)("ValorIEPS").ToString)

                        DetInfo = New InventCore.EntityObjects.CLS_DocumentoGeneralDETInfo
                        DetInfo.Cantidad = REL_CANTIDAD
                        DetInfo.Codigo = REL_CLAVE
                        DetInfo.Descripcion = PRV_DESCRIP
                        DetInfo.PorcIEPS = REL_IMPUESTO
                        DetInfo.PorcIVA = porcIva
                        DetInfo.PrecioUnitario = REL_PRECIO
                        DetInfo.SubTotal = importeLinea
                        DetInfo.ValorIEPS = REL_VALOR_ICM
                        DetInfo.ValorIVA = REL_VALOR_IMP
                        DocINFO.Detalle.Add(DetInfo)

                        totalImporte = totalImporte + importeLinea
                        TotalIva = TotalIva + REL_VALOR_IMP
                        TotalICM = TotalICM + REL_VALOR_ICM
                    Next
                    ' Example: lines with amounts 37.50 and 20.00, IVA of 6.00 and 3.20, and no
                    ' IEPS give a subtotal of 57.50, taxes of 9.20 and a grand total of 66.70.
                    granTotal = totalImporte + TotalIva + TotalICM
                    ' TotalGeneral and TotalSubTotal both get the pre-tax sum; only GranTotal
                    ' includes IVA and IEPS.
                    DocINFO.TotalGeneral = totalImporte
                    DocINFO.TotalSubTotal = totalImporte
                    DocINFO.TotalImpuestos = TotalIva
                    DocINFO.IEPS = TotalICM
                    DocINFO.GranTotal = granTotal

                    DocINFO.RFCCliente = anteriorRFC
                    DocINFO.RSCliente = anteriorRazonSocial
                    'guardamos documento
                    folios.Add(BODoc.Save(DocINFO, CLI_COD_CONEXION).ToString)
                    ' The folio's other rows went into this document, so the loop goes on after them.
                    t = t + registrosEncontrados - 1
                Next
                ' folios keeps the Save results in save order, so its first and last entries give
                ' the reported range.
                folio = ""
                ultimoFolio = ""
                ' An empty staging table, e.g. when nothing was checked or no line passed the
                ' stock check, saves nothing and is reported as such.
                If folios.Count > 0 Then
                    folio = folios.ElementAt(0).ToString
                    ultimoFolio = folios.ElementAt(folios.Count - 1).ToString
                    If folios.Count = 1 Then
                        MsgBox("Documento(s) Generado(s) Correctamente." & vbNewLine & "Folio " & folio)
                    Else 'si hay mas de un documento
                        MsgBox("Documento(s) Generado(s) Correctamente." & vbNewLine & "Folios del " & folio & " hasta " & ultimoFolio)
                    End If
                    ' Re-querying removes the invoices just processed and sets puedeGenerar True
                    ' again.
                    bbtnConsultar_ItemClick(Nothing, Nothing)
                Else
                    MsgBox("No se generó ningun documento")
                End If
            Else
                ' Reached after a shortage or an error in ValidarArticulos; the staged rows are
                ' still discarded in Finally.
                MsgBox("Imposible Generar Documento(s)")
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("{0}", ex.Message))
            ' The invoices whose documents were saved before the failure drop out of the list.
            bbtnConsultar_ItemClick(Nothing, Nothing)
        Finally
            ' Empties the staging table, also after a failure, so the per-item sums of the next
            ' run start from zero.
            dtDocumentos.Rows.Clear()
        End Try
    End Sub


    ''' <summary>
    ''' Opens the grid's find panel for text search over the listed invoices.
    ''' </summary>
    Private Sub BarButtonItem1_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem1.ItemClick
        Try
            GridView1.ShowFindPanel()
        Catch ex As Exception
            MessageBox.Show("bbtnAutoFilter_ItemClick : " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Paints cancelled invoices with a salmon-to-seashell background.
    ''' </summary>
    Private Sub GridView1_RowStyle(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Grid.RowStyleEventArgs) Handles GridView1.RowStyle
        Dim View As DevExpress.XtraGrid.Views.Grid.GridView = sender
        ' Negative handles belong to non-data rows such as group rows, which have no isCancelled
        ' value to read.
        If e.RowHandle >= 0 Then
            Dim isCancelled As Boolean = View.GetRowCellValue(e.RowHandle, View.Columns("isCancelled"))
            If isCancelled = True Then
                e.Appearance.BackColor = Color.Salmon
                e.Appearance.BackColor2 = Color.SeaShell
            End If
        End If
    End Sub

    ''' <summary>
    ''' Maps a month name to its number, ignoring case, e.g. Marzo gives 3. Both febrero and
    ''' february give 2, and any other text gives 0.
    ''' </summary>
    Private Function GetMesNumber(ByVal MesName As String) As Integer
        Dim MesNameL As String = MesName.ToLower
        If MesNameL = "enero" Then
            Return 1
        ElseIf MesNameL = "febrero" OrElse MesNameL = "february" Then
            Return 2
        ElseIf MesNameL = "marzo" Then
            Return 3
        ElseIf MesNameL = "abril" Then
            Return 4
        ElseIf MesNameL = "mayo" Then
            Return 5
        ElseIf MesNameL = "junio" Then
            Return 6
        ElseIf MesNameL = "julio" Then
            Return 7
        ElseIf MesNameL = "agosto" Then
            Return 8
        ElseIf MesNameL = "septiembre" Then
            Return 9
        ElseIf MesNameL = "octubre" Then
            Return 10
        ElseIf MesNameL = "noviembre" Then
            Return 11
        ElseIf MesNameL = "diciembre" Then
            Return 12
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Gathers what a report needs for one comprobante: the comprobante itself (by Id and book),
    ''' the company, the series, the comprobante type and the operation, bundled into a
    ''' CLS_InformeInfo. On any exception it shows the message and returns Nothing.
    ''' </summary>
    Private Function SetDataSourceToReport(ByVal ComprobanteId As Integer, ByVal BookId As Integer, ByVal Serie As String) As CLS_InformeInfo
        Dim ss As CLS_InformeInfo = Nothing
        Try
            Dim BOComprobante As New BusinessLayer.CLS_ComprobanteBAL
            Dim BOOperacion As New CLS_OperacionBAL
            Dim COMPANIA As New CoreFoundation.eBook.BusinessLayer.DefaultBooks.CLS_CompaniaBAL
            Dim BOSerie As New BusinessLayer.CLS_SerieBAL
            Dim BOTipo As New CLS_TipoComprobanteBAL

            Dim ComprobanteINFO As New CLS_ComprobanteInfo
            Dim CompaniaINFO As CoreFoundation.eBook.EntityObjects.DefaultBooks.CLS_CompaniaInfo
            Dim SerieINFO As CLS_SerieInfo
            Dim TipoComprobanteINFO As CLS_TipoComprobanteInfo
            Dim OperacionINFO As CLS_OperacionInfo

            ComprobanteINFO.Id = ComprobanteId
            ComprobanteINFO.ComprobanteBookId = BookId
            ' The comprobante is loaded first because its OperationType and OperationId drive the
            ' type and operation lookups below; the operation lookup also needs SerieINFO.
            ComprobanteINFO = BOComprobante.GetComprobante(ComprobanteINFO)


            CompaniaINFO = COMPANIA.GetCompaniaInfo()
            SerieINFO = BOSerie.GetSeriesBySerie(Serie)
            TipoComprobanteINFO = BOTipo.GetTipoComprobante(ComprobanteINFO.OperationType)
            OperacionINFO = BOOperacion.GetOperacion(SerieINFO, ComprobanteINFO.OperationId)

            Dim m_Informe As New CLS_InformeInfo
            m_Informe.Compania = CompaniaINFO
            m_Informe.Comprobante = ComprobanteINFO
            m_Informe.Operacion = OperacionINFO
            m_Informe.TipoComprobante = TipoComprobanteINFO
            ss = m_Informe

        Catch ex As Exception
            MessageBox.Show("" & ex.Message)
        Finally

        End Try
        Return ss
    End Function

    ''' <summary>
    ''' Replaces the default check boxes of the isCancelled and isPaid columns with image check
    ''' editors that show the Deleted and Check resources for checked values.
    ''' </summary>
    Private Sub CreateImageColumn()
        Dim repositoryItem As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit = _
            TryCast(GridControl1.RepositoryItems.Add("CheckEdit"), DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit)
        repositoryItem.PictureChecked = My.Resources.Deleted
        repositoryItem.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
        Dim ImageColumn As DevExpress.XtraGrid.Columns.GridColumn = GridView1.Columns("isCancelled")
        ImageColumn.ColumnEdit = repositoryItem

        ImageColumn.Caption &= "    "

        Dim repositoryItem2 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit = _
           TryCast(GridControl1.RepositoryItems.Add("CheckEdit"), DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit)
        repositoryItem2.PictureChecked = My.Resources.Check
        repositoryItem2.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
        Dim ImageColumn2 As DevExpress.XtraGrid.Columns.GridColumn = GridView1.Columns("isPaid")
        ImageColumn2.ColumnEdit = repositoryItem2

        ImageColumn2.Caption &= "    "

    End Sub

    ''' <summary>
    ''' Same guarded pattern; CopyOperation gets the checked rows and the progress control.
    ''' </summary>
    Private Sub CopyOperationBarLargeButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles CopyOperationBarLargeButtonItem.ItemClick
        If bEnableEvents Then
            bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            Try
                InvoiceFunctions.CopyOperation(TempGridCheckMarksSelection, XtraProgressControl1)
            Catch ex As Exception
                MessageBox.Show(String.Format("CopyOperationBarLargeButtonItem_ItemClick: {0}", ex.Message))
            Finally
                bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    Private Sub AddendaBarLargeButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles AddendaBarLargeButtonItem.ItemClick
        If bEnableEvents Then
            bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            Try
                InvoiceFunctions.AddAddenda(TempGridCheckMarksSelection)
            Catch ex As Exception
                MessageBox.Show(String.Format("AddendaBarLargeButtonItem_ItemClick: {0}", ex.Message))
            Finally
                bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    Private Sub ExportarXMLBarLargeButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles ExportarXMLBarLargeButtonItem.ItemClick
        If bEnableEvents Then
            bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            Try
                InvoiceFunctions.ExportXML(TempGridCheckMarksSelection)
            Catch ex As Exception
                MessageBox.Show(String.Format("ExportarXMLBarLargeButtonItem_ItemClick: {0}", ex.Message))
            Finally
                bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Marks each checked invoice as paid after confirmation. Each row's comprobante is reloaded by
    ''' num_doc and BookId, so the cancelled and paid checks use current data. Only rows that
    ''' PagaComprobante reports as changed are flagged as paid in the grid. This handler does not
    ''' use bEnableEvents, and Finally clears the selection on every exit path.
    ''' </summary>
    Private Sub PagarFacturaBarLargeButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbtnPagarFactura.ItemClick
        Dim cant As Integer
        Dim isSaved As Boolean = False
        Dim folioSerie As String
        Dim tmpComprobanteId As Integer
        Dim tmpComprobanteBookId As Integer
        Dim tmpCompEmail As String

        Try
            Dim ComprobantesBAL As New BusinessLayer.CLS_ComprobanteBAL
            If TempGridCheckMarksSelection.SelectedCount = 0 Then
                MessageBox.Show("No se ha seleccionado ninguna Factura para Pagar.")
                Exit Sub
            End If
            If MessageBox.Show("¿Desea Pagar la(s) [" & TempGridCheckMarksSelection.SelectedCount.ToString & "] factura(s) seleccionada(s)?" _
                               , "Seleccione una opción", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then

                XtraProgressControl1.Visible = True
                XtraProgressControl1.BringToFront()
                XtraProgressControl1.Reset()
                ' One progress step per checked row, whether it is paid, skipped or reported.
                XtraProgressControl1.MaxValue = TempGridCheckMarksSelection.SelectedCount
                ' DoEvents lets the progress control repaint while the loop holds the UI thread;
                ' it is repeated after each step.
                Application.DoEvents()

                For iCancel As Integer = 0 To TempGridCheckMarksSelection.SelectedCount - 1
                    'UniqueId
                    tmpComprobanteId = CType(TryCast(TempGridCheckMarksSelection.GetSelectedRow(iCancel), DataRowView).Item("num_doc"), Integer)
                    tmpComprobanteBookId = CType(TryCast(TempGridCheckMarksSelection.GetSelectedRow(iCancel), DataRowView).Item("BookId"), Integer)
                    folioSerie = TryCast(TempGridCheckMarksSelection.GetSelectedRow(iCancel), DataRowView).Item("FolioSeries").ToString
                    ' A DBNull Email becomes an empty string; IIf evaluates both branches, and
                    ' both only read the cell.
                    tmpCompEmail = CType(IIf(IsDBNull(TryCast(TempGridCheckMarksSelection.GetSelectedRow(iCancel), DataRowView).Item("Email")) _
                                                 , "", TryCast(TempGridCheckMarksSelection.GetSelectedRow(iCancel), DataRowView).Item("Email")), String)

                    'consultar los datos del comprobante usando tmp
                    Dim tmpCompInfo As New CLS_ComprobanteInfo
                    tmpCompInfo.Id = tmpComprobanteId
                    tmpCompInfo.ComprobanteBookId = tmpComprobanteBookId
                    tmpCompInfo = ComprobantesBAL.GetComprobante(tmpCompInfo)

                    If tmpCompInfo.IsCancelled Then
                        System.Windows.Forms.MessageBox.Show("El Comprobante, Serie: " & tmpCompInfo.FolioSeries & " Folio: " & tmpCompInfo.FolioNumber & " está Cancelado.")
                    Else
                        If tmpCompInfo.IsPaid Then
                            System.Windows.Forms.MessageBox.Show("El Comprobante, Serie: " & tmpCompInfo.FolioSeries & " Folio: " & tmpCompInfo.FolioNumber & " ya está pagado.")
                        Else
                            ' PagaComprobante returns a count, and anything above 0 is taken as
                            ' saved.
                            cant = ComprobantesBAL.PagaComprobante(tmpCompInfo)
                            If cant > 0 Then
                                ' Updating the bound row shows the invoice as paid in the grid
                                ' without a new query.
                                TryCast(TempGridCheckMarksSelection.GetSelectedRow(iCancel), DataRowView)("IsPaid") = 1
                                isSaved = True
                            End If

                        End If
                    End If

                    XtraProgressControl1.PerformStep()
                    Application.DoEvents()
                Next

                XtraProgressControl1.Visible = False

                ' The success message appears if at least one invoice was paid; skipped invoices
                ' were already reported one by one.
                If isSaved Then
                    Call MessageBox.Show("Comprobantes Pagados correctamente", _
                                         "Presione el boton para continuar", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If
        Catch ex As Exception
            Call MessageBox.Show("" & ex.Message)
        Finally
            ' Hides the progress control and clears the checks even after a failure or a No
            ' answer.
            XtraProgressControl1.Visible = False
            TempGridCheckMarksSelection.ClearSelection()
        End Try
    End Sub

    ''' <summary>
    ''' Enables toolbar buttons from the user's permission entries, read by position. If no
    ''' permissions come back, or loading throws, the buttons keep their designer state.
    ''' </summary>
    Private Sub LoadUserPermissions()
        Try
            Dim BOPermiso As New CLS_PermissionBAL
            Me.DalvatixPermissions = BOPermiso.GetUserPermissionsOverDalvatix

            If Me.DalvatixPermissions IsNot Nothing Then
                Me.bbtnVistaPrevia.Enabled = Me.DalvatixPermissions(10)
                Me.bbtnEnviar.Enabled = Me.DalvatixPermissions(11)
                Me.CopyOperationBarLargeButtonItem.Enabled = Me.DalvatixPermissions(15)
                Me.bbtnCancelarFactura.Enabled = Me.DalvatixPermissions(16)
                Me.bbtnPagarFactura.Enabled = Me.DalvatixPermissions(13)
                Me.bbtnCfdXml.Enabled = Me.DalvatixPermissions(13)
                Me.AddendaBarLargeButtonItem.Enabled = Me.DalvatixPermissions(14)
                Me.ExportarXMLBarLargeButtonItem.Enabled = Me.DalvatixPermissions(17)
            End If

        Catch ex As Exception
            MessageBox.Show(String.Format("LoadUserPermissions: {0}", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' The inventory step is two calls in this order: ValidarArticulos stages lines and sets
    ''' puedeGenerar, then GenerarDocumentos consumes both.
    ''' </summary>
    Private Sub btnSalidasInventario_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnSalidasInventario.ItemClick
        Me.ValidarArticulos()
        Me.GenerarDocumentos()
    End Sub

    ''' <summary>
    ''' Opens the shortage detail dialog with dtErroneos, but only while puedeGenerar is False;
    ''' after a successful query the label is empty and clicks do nothing.
    ''' </summary>
    Private Sub btnBandera_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnBandera.ItemClick
        If Not puedeGenerar Then
            Dim detalles As New xFEC770010
            detalles.ListarDetalles(dtErroneos)
            detalles.ShowDialog()
        End If
    End Sub

#End Region

End Class
