Imports LORVAVEX.MINETRA.Satelites.Dalvatix.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.UIHelpers
Imports LORVAVEX.EVRERA
Imports LORVAVEX.EVRERA.BusinessLayer
Imports LORVAVEX.EVRERA.GLOBAL
Imports LORVAVEX.MINETRA.Services
Imports LORVAVEX.MINETRA.CoreFoundation.eBook
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports DevExpress.XtraGrid.Columns


''' <summary>
''' Form that loads pre-invoice rows from an Excel sheet into dtFILES for review, then re-reads the
''' same file on save and writes one pre-invoice per folio.
''' </summary>
Public Class xFEC780010

    Private dtFILES As DataTable    'Tabla temporal que borra su información en cada cierre del formulario, recibe los datos del archivo de Excel
    Private mOPERACIONES As List(Of CLS_OperacionInfo)
    Private dtOPERACIONES As DataTable
    Private Product_HeaderTableName As String = ""

    Private Sub xFEC780010_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Dim cBook As New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.CLS_Book
            Dim cBookInfo As New LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.CLS_BookInfo
            cBookInfo = cBook.GetBook("eProduct")
            If Not cBookInfo Is Nothing Then Product_HeaderTableName = cBookInfo.HeaderTableName
            ' The products table name is needed by the save-time SQL; without it setup stops here,
            ' leaving dtFILES unset and the grid unbound.
            If String.IsNullOrEmpty(Product_HeaderTableName) Then
                MessageBox.Show("No existe book de productos.")
                Exit Sub
            End If

            ' Save stays disabled until an import finishes without errors.
            Me.SaveBarButtonItem.Enabled = False

            '**********************************************************
            ' Creamos la tabla Temporal que recibe el archivo de Excel
            '**********************************************************
            Me.CrateTableTmp()

            '**********************************************************
            ' Llamamos al procedimiento que llena los datos de la Tabla
            ' TMP que recibe la Importacion del Archivo de Excel
            '**********************************************************
            InitData()

            ' The layout is restored after the grid is bound, and saved again on closing.
            Call RestoreDevexpressLayout(Me, GridView1)
        Catch ex As Exception
            MessageBox.Show("xFEC640011_Load : " & ex.Message)
        End Try
    End Sub

    Private Sub xFEC780010_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Call SaveDevexpressLayout(Me, GridView1)
    End Sub

    Private Sub ImportBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles ImportBarButtonItem.ItemClick
        Me.Cursor = Cursors.WaitCursor
        ' Lets the wait cursor show before the file dialog opens.
        Application.DoEvents()
        Try
            ImportFilePrefactura()
            GridView1.OptionsView.ShowGroupPanel = True

            ' Grouping by folio matches the grouping used on save; the group summary sums Importe
            ' per folio.
            GridView1.Columns("Folio").GroupIndex = 1
        Catch ex As Exception
            MessageBox.Show("ImportBarButtonItem_ItemClick: " & ex.Message)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub SaveBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles SaveBarButtonItem.ItemClick
        Dim dt As DataTable
        Dim FileExcel As String

        Me.Cursor = Cursors.WaitCursor

        Try
            '*****************************************************
            'Obtenemos el origen de datos del Grid
            '*****************************************************
            dt = CType(Me.GridControl1.DataSource, DataTable)

            If Not dt Is Nothing AndAlso dt.Rows.Count > 0 Then
                '*****************************************************
                'La variable "FileExcel" se utiliza para identificar
                'de que archivo de Excel fue los renglones que 
                'se van a grabar , si la cantidad de Archivos de Excel 
                'a Importar son dos o mas y estan contenidos en la 
                'tabla temporal grabamos por separado cada archivo
                'distinto, empezando por el de la posicion 0.
                '*****************************************************
                FileExcel = dt.Rows(0)("FileExcel").ToString

                '*****************************************************
                'Guardamos la informacion de las Pre-Facturas contenidas
                'en la tabla temporal en F@cturak, siendo el formato
                'del archivo FileExcel y utilizando el grupo folio 
                'para generar y calcular los encabezados y detalle
                'del catalogo de Pre-Facturas 
                '*****************************************************
                For Each drFile As DataRow In dt.DefaultView.ToTable(True, "FileExcel").Rows
                    FileExcel = drFile("FileExcel").ToString
                    SaveDataToPrefacturaMinetra(FileExcel)
                    RemoveFileRows(FileExcel)
                Next

                '****************************************************
                'Avisamos que la información se grabo correctamente
                '****************************************************
                MessageBox.Show("Información grabada correctamente como Pre-Facturas.", "Presione el botón para continuar", MessageBoxButtons.OK, MessageBoxIcon.Information)

                '****************************************************
                'Para no volver a cargar el Grid con la misma
                'información vaciamos su contenido y deshabilitamos
                'el botón Guardar
                '****************************************************
                Me.GridControl1.DataSource = Nothing
                InitData()
                ' The grid is emptied and Save disabled so the same rows are not saved twice.
                Me.SaveBarButtonItem.Enabled = False

            End If

        Catch ex As Exception
            MessageBox.Show("bbtnGuardar_ItemClick: " & ex.Message)
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    '*****************************************************************************************
    ' Localmente creamos una tabla en memoria llamada "FILES" con su mismo diseño (Schema)
    ' y con un numerador como llave primaria, propio exclusivamente de esta estructura;
    ' esta tabla es utilizada como origen de datos al momento de Importar el archivo de Excel
    '*****************************************************************************************
    Private Sub CrateTableTmp()
        Try
            Dim dt As DataTable
            Dim dc As DataColumn

            'Creemos la Tabla "FILEs"
            dt = New DataTable("FILEs")

            'Primero creemos las columnas del libro, este caso Prefacturas
            dc = New DataColumn("NUM_DOC", GetType(System.Int32))
            ' Default seed 0 and step 1 number the rows in the order they are added.
            dc.AutoIncrement = True
            dt.Columns.Add(dc)

            ' Save re-reads each distinct file name held in this column.
            dc = New DataColumn("FileExcel", GetType(System.String))    'Almacena el nombre del archivo de Excel
            dt.Columns.Add(dc)
            dc = New DataColumn("Rfc", GetType(System.String))
            dt.Columns.Add(dc)
            dc = New DataColumn("Name", GetType(System.String))
            dt.Columns.Add(dc)
            dc = New DataColumn("SubTotal", GetType(System.String))
            dt.Columns.Add(dc)
            dc = New DataColumn("IVACalculado", GetType(System.Double))
            dt.Columns.Add(dc)
            dc = New DataColumn("Total", GetType(System.Double))
            dt.Columns.Add(dc)
            dc = New DataColumn("Folio", GetType(System.Double))
            dt.Columns.Add(dc)
            dc = New DataColumn("Descripcion", GetType(System.String))
            dt.Columns.Add(dc)
            dc = New DataColumn("Importe", GetType(System.Double))
            dt.Columns.Add(dc)

            Me.dtFILES = dt
        Catch ex As Exception
            MessageBox.Show("CrateTableTmp : " & ex.Message)
        End Try
    End Sub

    Private Sub InitData()
        Try
            '***********************************************************************************
            'Asociamos el Origen de Datos al Grid
            '***********************************************************************************
            Me.GridControl1.DataSource = Me.dtFILES
        Catch ex As Exception
            MessageBox.Show("InitData : " & ex.Message)
        End Try
    End Sub

    Private Sub ImportFilePrefactura()
        Try
            Dim openFile As OpenFileDialog
            Dim strFilter As String
            Dim FileExcel() As String
            Dim FileExcelX As String
            Dim rowFound() As DataRow

            openFile = New System.Windows.Forms.OpenFileDialog

            '*****************************************************************
            ' Limito el filtro a los archivos con extension del tipo EXCEL
            '*****************************************************************
            strFilter = "*.xls|*.xls"
            openFile.Filter = strFilter
            ' With Multiselect off, FileNames holds a single path and the loop runs once.
            openFile.Multiselect = False

            If openFile.ShowDialog() = Windows.Forms.DialogResult.OK Then
                FileExcel = openFile.FileNames

                ' ********************************************************
                ' Recorremos los archivos de Excel seleccionados a subir,
                ' esto es que el usuario no solo haya seleccionado un
                ' solo archivo si no varios documentos a la vez.
                ' ********************************************************
                For Each FileExcelX In FileExcel
                    ' ************************************************************
                    ' Buscamos en la tabla temporal los renglones que ya
                    ' provienen del mismo archivo de Excel.
                    ' ************************************************************
                    Dim varFound As String
                    ' Single quotes are doubled so the file path is a valid literal in the
                    ' DataTable.Select expression.
                    varFound = String.Format("{0}='{1}'", "FileExcel", FileExcelX.Replace("'", "''"))
                    rowFound = dtFILES.Select(varFound)
                    If rowFound.Length > 0 Then RemoveFileRows(FileExcelX)
                    ' ************************************************************
                    ' Leemos los renglones del archivo de Excel y los agregamos
                    ' a la tabla temporal
                    ' ************************************************************
                    ReadFileData(FileExcelX)
                Next
            End If
        Catch ex As Exception
            MessageBox.Show("ImportFilePrefactura : " & ex.Message)
        End Try
    End Sub

    Private Sub ReadFileData(ByVal FileExcel As String)
        Dim dtDataSource As DataSet
        Dim dt As DataTable
        Dim dr As DataRow = Nothing
        Dim cCliente As New CLS_ClienteDAO           ' Catalogo de Clientes del producto eFacturas, ya debe existir este catalogo.
        Dim RowCount As Integer = 1
        Dim Cliente As CLS_ClienteInfo

        Try
            dtDataSource = CLS_Excel.GetExcelData(FileExcel)
            If Not dtDataSource Is Nothing AndAlso dtDataSource.Tables.Count > 0 Then
                '********************************************************************
                ' Como dtDataSource.Tables(0) no deberia de traer mas de una tabla
                ' o el primer Rowset de la hoja de Excel a leer, entonces le decimos
                ' que el conjunto de datos para crear el libro sera el de la tabla 0
                '********************************************************************
                dt = dtDataSource.Tables(0)

                For Each rowx As DataRow In dt.Rows
                    ' Only rows whose column 6 is numeric are imported, so heading and blank rows
                    ' are skipped, but RowCount still counts them, keeping the row number in the
                    ' messages in step with the table rows.
                    If IsNumeric(rowx.Item(6)) Then
                        '**********************************************************************************************************
                        'Verificamos que R.F.C. del cliente exista, porque ya deben existir en la BD para poder facturar a ellos
                        '**********************************************************************************************************
                        Cliente = cCliente.GetClienteByRfc(rowx.Item(7).ToString.Trim)

                        If Not Cliente Is Nothing Then
                            '***************************************************************************************
                            ' Verificamos que existe en la BD para poder facturarle al Cliente seleccionado.
                            '***************************************************************************************
                            dr = dtFILES.NewRow
                            dr.Item("FileExcel") = FileExcel
                            dr.Item("Rfc") = Me.verifyCell(rowx.Item(7).ToString)
                            dr.Item("Name") = Cliente.NombreComercial
                            ' DataRow lookup by name falls back to a case-insensitive match, so
                            ' "Subtotal" reaches the SubTotal column; Val returns a Double that is
                            ' stored in that String column.
                            dr.Item("Subtotal") = Val(Me.verifyCell(rowx.Item(10).ToString))
                            dr.Item("IVACalculado") = Val(Me.verifyCell(rowx.Item(13).ToString))
                            dr.Item("Total") = Val(Me.verifyCell(rowx.Item(14).ToString))
                            ' Folio is a Double column, so column 0 must convert to a number or
                            ' the exception below closes the form.
                            dr.Item("Folio") = Me.verifyCell(rowx.Item(0))
                            dr.Item("Descripcion") = Me.verifyCell(rowx.Item(18).ToString)
                            dr.Item("Importe") = Val(Me.verifyCell(rowx.Item(20).ToString))
                            dtFILES.Rows.Add(dr)
                            ' ***************************************************************************************
                            ' Investigamos si existe el Cliente en la BD de F@cturak  
                            ' ***************************************************************************************
                            Dim clienteBal As Object
                            clienteBal = New CLS_ClienteBAL
                            ' Second check: the RFC and the customer number in column 6 must
                            ' belong to the same customer.
                            Cliente = clienteBal.GetClienteByRfcNum_Doc(rowx.Item(7), rowx.Item(6))

                            If Cliente Is Nothing Then
                                MessageBox.Show("Renglón: (" & RowCount & ") Mensaje: Num_doc del Cliente(" & rowx(6) & ") y RFC del Cliente(" & rowx.Item(7) & ") no concuerdan con la información del Catálogo de Clientes, favor de verificar.", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Me.SaveBarButtonItem.Enabled = False
                                RemoveFileRows(FileExcel)
                                ' The first failing row stops the import and keeps Save disabled.
                                Exit Sub
                            End If
                        Else
                            MessageBox.Show("Renglón: (" & RowCount & ") Mensaje: RFC del Cliente(" & rowx.Item(7) & ") no existe en el Catálogo de Clientes, favor de verificar.", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Me.SaveBarButtonItem.Enabled = False
                            RemoveFileRows(FileExcel)
                            Exit Sub
                        End If
                    End If

                    RowCount = RowCount + 1
                Next
            End If
            ' Save is enabled only when every row of the file passed both customer checks.
            Me.SaveBarButtonItem.Enabled = True
        Catch ex As Exception
            ' dr holds the last row built; NUM_DOC counts from 0, so adding 1 gives a 1-based
            ' count. For example, the third row added shows 3.
            If dr Is Nothing Then
                MessageBox.Show("ReadFileData: " & ex.Message)
            Else
                MessageBox.Show("ReadFileData: " & "Verifique la información del archivo de excel la columna " & Val(dr(0).ToString) + 1 & " correspondiente al RFC" & " (" & dr(2).ToString & " - " & dr(3).ToString & ") se cerrará esta ventana para evitar cargar erróneas. " & ex.Message)
            End If
            ' The form is closed on any read error so partly loaded data cannot be saved.
            Me.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Reads the Excel file again rather than the grid rows, so only cell values from the file
    ''' reach the pre-invoice. Sheet columns by index: 0 folio, 1 series, 2 branch, 3-5 payment
    ''' form, terms and method, 6 customer number, 7 RFC, 8 currency, 9 exchange rate, 10-14
    ''' subtotal, discount, IVA rate, IVA total and total, 15-21 line quantity, units, product key,
    ''' description, unit value, amount and property account.
    ''' </summary>
    Private Function SaveDataToPrefacturaMinetra(ByVal FileExcel As String) As Integer
        Dim dtDataSource As DataSet
        Dim dtDetail As DataTable = Nothing
        Dim operacionBal As CLS_OperacionBAL
        Dim Operacion As CLS_OperacionInfo
        Dim Serie As CLS_SerieInfo
        Dim dr As DataRow
        Dim IDFactura As Integer
        Dim rowsFIND() As DataRow
        Dim NewOperacionDetalle As CLS_OperacionDetalleInfo
        Dim iNew_Doc As Integer
        Dim Sql As String
        Dim Products As DataTable

        Try
            dtDataSource = CLS_Excel.GetExcelData(FileExcel)    ' Leo el Archivo en una tabla en memoria dtDataSource
            If Not dtDataSource Is Nothing AndAlso dtDataSource.Tables.Count > 0 Then
                '******************************************************
                ' Agregamos una nueva columna que sirve para controlar
                ' el control de los renglones procesados
                '******************************************************
                dtDetail = dtDataSource.Tables(0)
                ' Procesado is added to the freshly read table and set to 0 on every row before
                ' grouping starts.
                dtDetail.Columns.Add("Procesado", GetType(System.Int32))
                If Not dtDetail.Columns.Contains("ID") Then dtDetail.Columns.Add("ID", GetType(System.String))
            End If

            For Each dr In dtDetail.Rows
                dr.Item("Procesado") = 0
                ' ID is the trimmed text of column 0, the folio, and is the key used to group
                ' rows.
                If dtDetail.Columns.Contains("ID") Then dr.Item("ID") = dr(0).ToString.Trim
                ' A folio no longer in the grid was saved by an earlier click and is not saved
                ' again.
                If FolioRows(FileExcel, dr.Item("ID")).Length = 0 Then dr.Item("Procesado") = 1
            Next

            ' *****************************************************
            ' Insertamos los datos de la Pre-Factura en el
            ' Catalogo destino F@cturak
            ' *****************************************************
            For Each dr In dtDetail.Rows
                ' Procesado is set to 1 on every row of a folio inside the detail loop, so the
                ' later rows of a folio already handled are skipped here and each folio is saved
                ' once.
                If dr("Procesado") = 0 Then
                    If IsNumeric(dr.Item("ID")) Then
                        IDFactura = CInt(dr.Item("ID"))  ' Agrupamos por NumDoc 
                        ' All rows whose ID text matches form one folio; header fields below are
                        ' taken from rowsFIND(0) only.
                        rowsFIND = dtDetail.Select(String.Format("Procesado = 0 and ID = '{0}'", dr.Item("ID").ToString))  ' Renglones con el Num_Doc del cliente igual 
                        operacionBal = New CLS_OperacionBAL

                        ' Shows progress per folio; DoEvents repaints the status bar during the
                        ' loop.
                        UserNameBarStaticItem.Caption = "Procesando: IdFactura=" & IDFactura.ToString
                        Application.DoEvents()

                        Try
                            '*******************************************************************************
                            '  Creamos la estructura del Detalle de factura
                            '*******************************************************************************
                            Operacion = New CLS_OperacionInfo
                            Operacion.FechaFactura = Date.Now
                            ' Only DBNull cells get the default value; an empty string is kept as
                            ' is.
                            Operacion.FormaPago = IIf(Not IsDBNull(rowsFIND(0).Item(3)), rowsFIND(0).Item(3).ToString, "99")
                            Operacion.CondicionesPago = IIf(Not IsDBNull(rowsFIND(0).Item(4)), rowsFIND(0).Item(4).ToString, "")
                            Operacion.MetodoPago = IIf(Not IsDBNull(rowsFIND(0).Item(5)), rowsFIND(0).Item(5).ToString, "PPD")
                            '************************************************
                            'Mandamos poner G03 automaticamente
                            '************************************************
                            Operacion.UsoCFDI = "G03"
                            Operacion.MotivoDescuento = ""
                            Operacion.Moneda = IIf(Not IsDBNull(rowsFIND(0).Item(8)), rowsFIND(0).Item(8).ToString, "MXN")
                            Operacion.Paridad = IIf(Not IsDBNull(rowsFIND(0).Item(9)), rowsFIND(0).Item(9).ToString, "1")
                            Operacion.NumeroOrden = "0"
                            Operacion.NumeroRemision = "0"
                            Dim CLProv As New CLS_ClienteBAL
                            Operacion.Receptor = CLProv.GetClienteByRfcNum_Doc(rowsFIND(0).Item(7), rowsFIND(0).Item(6))

                            Dim cSucursal As New BusinessLayer.CLS_SucursalBAL
                            Operacion.Sucursal = cSucursal.GetSucursal(rowsFIND(0).Item(2))
                            ' A missing branch stops the whole save through the exception; the
                            ' rows of the folios not yet saved stay loaded so the user can retry.
                            If Operacion.Sucursal Is Nothing Then
                                MessageBox.Show("Sucursal ( " & rowsFIND(0).Item(2) & " ) no existe en F@cturak, se interrumpió el Proceso.", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Throw New Exception()
                            End If

                            ' Header totals come from the first row of the folio, not from summing
                            ' its lines. For example, two lines with Importe 100 and 200 still
                            ' give the Subtotal of the first row's column 10.
                            Operacion.Subtotal = IIf(Not IsDBNull(rowsFIND(0).Item(10)), rowsFIND(0).Item(10).ToString, "0")
                            Operacion.DescuentoImporte = IIf(Not IsDBNull(rowsFIND(0).Item(11)), rowsFIND(0).Item(11).ToString, "0")
                            Operacion.TasaIva = IIf(Not IsDBNull(rowsFIND(0).Item(12)), rowsFIND(0).Item(12).ToString, "0")
                            Operacion.TotalIva = IIf(Not IsDBNull(rowsFIND(0).Item(13)), rowsFIND(0).Item(13).ToString, "0")
                            Operacion.TotalImporte = IIf(Not IsDBNull(rowsFIND(0).Item(14)), rowsFIND(0).Item(14).ToString, "0")


                            For Each drDetail As DataRow In rowsFIND
                                NewOperacionDetalle = New CLS_OperacionDetalleInfo
                                NewOperacionDetalle.Cantidad = IIf(Not IsDBNull(drDetail.Item(15)), drDetail.Item(15).ToString, "0")
                                NewOperacionDetalle.Unidades = IIf(Not IsDBNull(drDetail.Item(16)), drDetail.Item(16).ToString, "0")
                                NewOperacionDetalle.Identificacion = IIf(Not IsDBNull(drDetail.Item(17)), drDetail.Item(17).ToString, "0")
                                NewOperacionDetalle.Descripcion = IIf(Not IsDBNull(drDetail.Item(18)), drDetail.Item(18).ToString, "SIN DESCRIPCION")
                                NewOperacionDetalle.ValorUnitario = IIf(Not IsDBNull(drDetail.Item(19)), drDetail.Item(19).ToString, "0")
                                NewOperacionDetalle.Importe = IIf(Not IsDBNull(drDetail.Item(20)), drDetail.Item(20).ToString, "0")
                                NewOperacionDetalle.CuentaPredial = IIf(Not IsDBNull(drDetail.Item(21)), drDetail.Item(21).ToString, "")
                                NewOperacionDetalle.IvaPorciento = 16
                                ' IVA is fixed at 16% of Importe whatever column 12 holds; for
                                ' example, an Importe of 1000 gives IvaImporte 160.
                                NewOperacionDetalle.IvaImporte = NewOperacionDetalle.Importe * 0.16
                                ' *************************************************************************************************
                                ' Utilizaremos para trasladar toda la Información 
                                ' que pueda servir en el futuro para grabar la Facturación 
                                ' *************************************************************************************************
                                NewOperacionDetalle.ExtraNumerico1 = NewOperacionDetalle.ValorUnitario
                                NewOperacionDetalle.ExtraNumerico2 = NewOperacionDetalle.Importe
                                NewOperacionDetalle.ExtraNumerico3 = NewOperacionDetalle.IvaImporte
                                '*************************************************************************************************
                                'Buscamos la informacion que se necesita en el SAT si el producto ya esta identificado con eProduct
                                '*************************************************************************************************
                                Sql = "SELECT * FROM " & Product_HeaderTableName & " WHERE clave='" & NewOperacionDetalle.Identificacion.Replace("'", "''") & "' AND num_Doc>0"
                                Products = LORVAVEX.EVRERA.DataAccess.SqlHelper.ExecuteDatatable(Sql, CONFIG.SystemConnectionString)
                                If Not Products Is Nothing AndAlso Products.Rows.Count > 0 Then
                                    NewOperacionDetalle.ClaveProdServ = Products.Rows(0)("ClaveProdServ").ToString.Trim
                                    NewOperacionDetalle.ClaveUnidad = Products.Rows(0)("ClaveUnidad").ToString.Trim
                                    NewOperacionDetalle.DescripcionLarga = Products.Rows(0)("DescripcionSAT").ToString.Trim
                                    NewOperacionDetalle.Observaciones = Products.Rows(0)("UnidadSAT").ToString.Trim
                                End If
                                ' Lines with Cantidad of zero or less are left out of the document
                                ' but are still marked as processed.
                                If NewOperacionDetalle.Cantidad > 0 Then Operacion.Detalle.Add(NewOperacionDetalle)
                                drDetail.Item("Procesado") = 1
                            Next

                        Catch ex As Exception
                            Throw ex
                        End Try

                        Dim cSerie As New BusinessLayer.CLS_SerieBAL
                        Serie = cSerie.GetSeriesBySerie(IIf(Not IsDBNull(rowsFIND(0).Item(1)), rowsFIND(0).Item(1).ToString, "A"))
                        ' Series defaults to "A" when the cell is empty; an unknown series also
                        ' stops the save through the exception.
                        If Serie Is Nothing Then
                            MessageBox.Show("Serie ( " & rowsFIND(0).Item(1) & " ) no existe en F@cturak, se interrumpió el Proceso.", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Throw New Exception()
                        End If

                        '**************************************************************************
                        '  Creamos el Documento (Factura o Prefactura)
                        '**************************************************************************
                        operacionBal = New CLS_OperacionBAL
                        ' Each folio is saved as soon as it is built, so an error on a later folio
                        ' leaves the earlier ones already stored; they leave the grid, so saving
                        ' again does not store them twice.
                        iNew_Doc = operacionBal.Save(Serie, Operacion)
                        For Each drOld As DataRow In FolioRows(FileExcel, dr.Item("ID"))
                            dtFILES.Rows.Remove(drOld)
                        Next
                    End If
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    Private Sub RemoveFileRows(ByVal FileExcel As String)
        For Each drOld As DataRow In dtFILES.Select(String.Format("{0}='{1}'", "FileExcel", FileExcel.Replace("'", "''")))
            dtFILES.Rows.Remove(drOld)
        Next
    End Sub

    Private Function FolioRows(ByVal FileExcel As String, ByVal Folio As Object) As DataRow()
        Return dtFILES.Select(String.Format("{0}='{1}' AND Folio = {2}", "FileExcel", FileExcel.Replace("'", "''"), Val(Folio)))
    End Function

    Private Function verifyCell(ByVal field As String) As Object
        If field Is String.Empty Then
            Return String.Empty
        Else
            Return field
        End If
    End Function

End Class
