' Windows form that imports pre-invoice rows from an .xls workbook, checks each row against the
' client catalog, shows the rows in a grid grouped by folio and saves them as pending operations.
' Load builds the in-memory table dtFILES and binds it to the grid. Import fills that table
' through ReadFileData, which enables Save only when every data row passes its checks. Save reads
' the same workbook again in SaveDataToPrefacturaMinetra, groups its rows by the first cell into
' one operation per folio and stores each one. dtFILES is the state shared by these steps: it
' drives the grid and tells the save step which folios are still to be stored.
Imports Minetra.Contpaq
Imports Procnasa
Imports Minetra
Imports LORVAVEX.PROCNASA.BusinessLayer
Imports LORVAVEX.PROCNASA.DataAccess
Imports LORVAVEX.PROCNASA.[GLOBAL]

Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects

Public Class xFEC640013
    ''' <summary>
    ''' Grid rows for the current import. The save step finds folios here by the numeric Folio
    ''' column and deletes each folio's rows once that folio is stored.
    ''' </summary>
    Private dtFILES As DataTable
    Private mOPERACIONES As List(Of CLS_OperacionInfo)
    Private dtOPERACIONES As DataTable

    Private Sub xFEC640013_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Save stays off until an import passes validation.
            Me.SaveBarButtonItem.Enabled = False

            '-- Crear Tabla Temporal
            CrateTableTmp()

            '-- Iniciar control
            InitData()

            '-- Restauramos el layout del grid
            LORVAVEX.MINETRA.Satelites.Dalvatix.MOD_General.RestoreDevexpressLayout(Me, Me.GridView1)
        Catch ex As Exception
            MessageBox.Show("xFEC640011_Load : " & ex.Message)
        End Try
    End Sub

    Private Sub xFEC640013_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        '-- Guardar el layout del grid
        LORVAVEX.MINETRA.Satelites.Dalvatix.MOD_General.SaveDevexpressLayout(Me, Me.GridView1)
    End Sub

    Private Sub ImportBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles ImportBarButtonItem.ItemClick
        Me.Cursor = Cursors.WaitCursor
        ' Lets the wait cursor paint before the file dialog and the workbook read block the UI
        ' thread.
        Application.DoEvents()
        Try
            ImportFilePrefactura()
            Me.GridView1.OptionsView.ShowGroupPanel = True
            ' Groups the grid by folio, so the rows that make up one pre-invoice appear together.
            Me.GridView1.Columns("Folio").GroupIndex = 1
        Catch ex As Exception
            MessageBox.Show("ImportBarButtonItem_ItemClick: " & ex.Message)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub SaveBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles SaveBarButtonItem.ItemClick
        Me.Cursor = Cursors.WaitCursor
        Try
            ' The grid is bound to dtFILES, so this is the validated import.
            Dim dt As DataTable = GridControl1.DataSource

            If Not dt Is Nothing AndAlso dt.Rows.Count > 0 Then
                ' All rows come from one workbook, so the first row's path is enough to read it
                ' again for saving.
                Dim FILE As String = dt.Rows(0)("FileExcel").ToString()
                SaveDataToPrefacturaMinetra(FILE)

                MessageBox.Show("Información grabada correctamente como Pre-Facturas.", _
                                "Presione el botón para continuar", _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Information)

                'eliminar el origen de datos
                Me.GridControl1.DataSource = Nothing
                ' The grid is emptied and bound again after a successful save. If the save throws,
                ' the catch leaves in the grid only the folios that were not yet stored.
                Me.dtFILES.Clear()
                InitData()
                Me.SaveBarButtonItem.Enabled = False
            End If
        Catch ex As Exception
            MessageBox.Show("bbtnGuardar_ItemClick: " & ex.Message)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

#Region "Metodos Privados"
    Private Sub InitData()
        Try
            Me.GridControl1.DataSource = Me.dtFILES
        Catch ex As Exception
            MessageBox.Show("InitData : " & ex.Message)
        End Try
    End Sub

    Private Sub ImportFilePrefactura()

        Try
            Dim dlgOPENTEXT As New OpenFileDialog
            ' Only .xls workbooks can be chosen. Because Multiselect is off, FileNames holds one
            ' path and the loop runs once.
            dlgOPENTEXT.Filter = "*.xls|*.xls"
            dlgOPENTEXT.Multiselect = False
            If dlgOPENTEXT.ShowDialog = Windows.Forms.DialogResult.OK Then
                Dim Files As String() = dlgOPENTEXT.FileNames
                For Each FileExcel As String In Files
                    Dim filter As String = String.Format("{0}='{1}'", _
                                                          "FileExcel", _
                                                          FileExcel.Replace("'", "''"))

                    Dim DataFile As DataRow() = Me.dtFILES.Select(filter)

                    '-- cargar la informacion del pedimento dentro del grid.
                    ReadFileData(FileExcel)
                Next
            End If
        Catch ex As Exception
            MessageBox.Show("ImportFilePrefactura : " & ex.Message)
        End Try

    End Sub

    Private Sub ReadFileData(ByVal FileExcel As String)
        Dim Data As DataSet
        Dim dtFile As DataTable
        Dim dr As DataRow = Nothing
        Dim CatalogBAL As New CLS_ClienteDAO
        Dim CatalogInfo As CLS_ClienteInfo
        ' renglon counts every row of the sheet, including skipped total rows. A message therefore
        ' gives the row's position in the table: the third table row reports 3.
        Dim renglon As Integer = 1

        Try
            ' Each import replaces the previous one, so the grid never mixes rows from two
            ' workbooks.
            Me.dtFILES.Rows.Clear()
            'Leer la informacion del archivo de excel seleccionado
            Data = CLS_Excel.GetExcelData(FileExcel)

            If Not Data Is Nothing AndAlso Data.Tables.Count > 0 Then
                dtFile = Data.Tables(0)


                For Each drFile As DataRow In dtFile.Rows
                    'filtro de renglones de totales
                    If IsNumeric(drFile(6)) Then


                        '--Validar rfc cliente
                        CatalogInfo = CatalogBAL.GetClienteByRfc(drFile(7).ToString().Trim())
                        If CatalogInfo IsNot Nothing Then
                            dr = dtFILES.NewRow()

                            dr("FileExcel") = FileExcel
                            dr("Rfc") = verifyCell(drFile(7).ToString()) 'RFC
                            dr("Name") = CatalogInfo.NombreComercial 'nombre cliente
                            ' Val turns the cell text into a number; text that does not start with
                            ' a number gives 0. The value lands in the string-typed SubTotal
                            ' column, because column-name lookup ignores case.
                            dr("Subtotal") = Val(verifyCell(drFile(10).ToString())) 'SUBTOTAL
                            dr("IVACalculado") = Val(verifyCell(drFile(13).ToString())) 'IVA
                            dr("Total") = Val(verifyCell(drFile(14).ToString())) 'Total
                            dr("Folio") = verifyCell(drFile(0)) 'num_doc
                            dr("Descripcion") = verifyCell(drFile(18).ToString()) 'Descripcion
                            dr("Importe") = Val(verifyCell(drFile(20).ToString())) 'Importe

                            ' The row is added before the num_doc check. If that check fails, the
                            ' rows added so far stay visible, but Save is turned off.
                            dtFILES.Rows.Add(dr)

                            ' Declared as Object, so GetClienteByRfcNum_Doc is bound at run time
                            ' and receives the raw RFC and num_doc cells.
                            Dim ClienteBal As Object = New CLS_ClienteBAL

                            'Validar que el num_doc del cliente concuerde con el del catalogo.
                            CatalogInfo = ClienteBal.GetClienteByRfcNum_Doc(drFile(7), drFile(6))
                            If CatalogInfo Is Nothing Then
                                MessageBox.Show("Renglón: (" & renglon & ") Mensaje: Num_doc del Cliente(" & drFile(6) & ") y RFC del Cliente(" & drFile(7) & ") no concuerdan con la información del Catálogo de Clientes, favor de verificar.", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Me.SaveBarButtonItem.Enabled = False
                                Exit Sub
                            End If
                        Else
                            MessageBox.Show("Renglón: (" & renglon & ") Mensaje: RFC del Cliente(" & drFile(7) & ") no existe en el Catálogo de Clientes, favor de verificar.", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Me.SaveBarButtonItem.Enabled = False
                            ' The first row that fails a check stops the import. Later rows are
                            ' not read.
                            Exit Sub
                        End If
                    End If
                    renglon += 1
                Next

            End If

            ' Reached when every numeric row passed both catalog checks, or when the workbook had
            ' no table.
            Me.SaveBarButtonItem.Enabled = True

        Catch ex As Exception
            If dr Is Nothing Then
                MessageBox.Show("ReadFileData: " & ex.Message)
            Else
                ' dr is the last row added to the grid. The message shows its NUM_DOC plus one,
                ' with its Rfc and Name, which sit at positions 2 and 3 in the table layout. For
                ' NUM_DOC 4 it reports 5.
                MessageBox.Show("ReadFileData: Verifique la información del archivo de excel la columna " & Val(dr(0).ToString()) + 1 & " correspondiente al RFC (" & dr(2).ToString & " - " & dr(3).ToString & ") se cerrará esta ventana para evitar cargar erróneas. " & ex.Message)
            End If
            ' Any unexpected read error closes the form, so a partly loaded grid cannot be saved.
            Me.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Column order matters: the error message in ReadFileData reads the row by position.
    ''' </summary>
    Private Sub CrateTableTmp()

        Try
            Dim dt As New DataTable("FILEs")
            Dim col As DataColumn

            col = New DataColumn("NUM_DOC", GetType(Integer))
            ' Each grid row gets its own running number.
            col.AutoIncrement = True
            dt.Columns.Add(col)

            '--SOLO PARA APROVECHAR LA INFORMACION PARA LAS FACTURAS
            col = New DataColumn("FileExcel", GetType(String))
            dt.Columns.Add(col)

            col = New DataColumn("Rfc", GetType(String))
            dt.Columns.Add(col)

            col = New DataColumn("Name", GetType(String))
            dt.Columns.Add(col)

            col = New DataColumn("SubTotal", GetType(String))
            dt.Columns.Add(col)

            col = New DataColumn("IVACalculado", GetType(Double))
            dt.Columns.Add(col)

            col = New DataColumn("Total", GetType(Double))
            dt.Columns.Add(col)

            ' Folio is numeric, so the save step matches it with an unquoted filter such as "Folio
            ' = 12".
            col = New DataColumn("Folio", GetType(Double))
            dt.Columns.Add(col)

            col = New DataColumn("Descripcion", GetType(String))
            dt.Columns.Add(col)

            col = New DataColumn("Importe", GetType(Double))
            dt.Columns.Add(col)

            dtFILES = dt

        Catch ex As Exception
            MessageBox.Show("CrateTableTmp : " & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Turns each folio's workbook rows into one CLS_OperacionInfo with detail lines, saves it
    ''' through CLS_OperacionBAL and sets IsPaid to 0 on the header row it created. Every failure is
    ''' passed up to the Save button handler.
    ''' </summary>
    Private Function SaveDataToPrefacturaMinetra(ByVal FileExcel As String) As Integer
        Dim ds As DataSet
        Dim dt As DataTable = Nothing

        Try
            'Descargar informacion del excel
            ds = CLS_Excel.GetExcelData(FileExcel)

            'Agregar columna de procesado: funciona para saber cual renglon ya fue insertado en la BD.
            'Si esta en 1 ya no se repite.
            If Not ds Is Nothing AndAlso ds.Tables.Count > 0 Then
                dt = ds.Tables(0)
                ' Procesado marks rows already used, so the second loop builds each folio only
                ' once.
                dt.Columns.Add("Procesado", GetType(Integer))

                If Not dt.Columns.Contains("ID") Then dt.Columns.Add("ID", GetType(String))

            End If

            'Poner en todos los valores el procesado en cero
            For Each dr As DataRow In dt.Rows
                dr("Procesado") = 0
                ' ID is the first cell trimmed. It is the text key that groups a folio's rows.
                If dt.Columns.Contains("ID") Then dr("ID") = dr(0).ToString().Trim()
                ' A folio no longer in the grid was saved by an earlier click and is not saved again.
                If dtFILES.Select(String.Format("Folio = {0}", Val(dr("ID")))).Length = 0 Then dr("Procesado") = 1


            Next


            'Tomar informacion de factura
            For Each dr As DataRow In dt.Rows
                'Validar si ya fue procesado
                If dr("Procesado") = 0 Then
                    ' Checks the column named "column6", the same num_doc cell the import
                    ' validated.
                    If IsNumeric(dr("column6")) Then

                        ' The folio text is matched as read, so every row of the folio is found.
                        Dim ID As String = dr("ID").ToString()
                        ' Single quotes are doubled so an ID containing a quote still forms a
                        ' valid filter.
                        Dim filter As String = String.Format("Procesado = 0 and ID = '{0}'", ID.Replace("'", "''"))
                        Dim rows As DataRow() = dt.Select(filter)

                        Dim BAL As New CLS_OperacionBAL
                        Dim Operacion As CLS_OperacionInfo

                        Try

                            Operacion = New CLS_OperacionInfo

                            'Encabezado
                            Operacion.FechaFactura = System.DateTime.Now
                            ' The header fields come from the folio's first row. Each falls back
                            ' to a fixed default when its cell is empty.
                            Operacion.FormaPago = IIf(Not IsDBNull(rows(0)(3)), rows(0)(3).ToString(), "EN UNA SOLA EXHIBICION")
                            Operacion.CondicionesPago = IIf(Not IsDBNull(rows(0)(4)), rows(0)(4).ToString(), "CONTADO")
                            Operacion.MetodoPago = IIf(Not IsDBNull(rows(0)(5)), rows(0)(5).ToString(), "TRANSFERENCIA ELECTRONICA")
                            Operacion.MotivoDescuento = ""
                            Operacion.Moneda = IIf(Not IsDBNull(rows(0)(8)), rows(0)(8).ToString(), "MXN")
                            Operacion.Paridad = IIf(Not IsDBNull(rows(0)(9)), rows(0)(9).ToString(), "0")
                            Operacion.NumeroOrden = "0"
                            Operacion.NumeroRemision = "0"
                            Dim ClienteBAL As New CLS_ClienteBAL
                            ' The receiver is looked up with the same RFC and num_doc pair the
                            ' import checked.
                            Operacion.Receptor = ClienteBAL.GetClienteByRfcNum_Doc(rows(0)(7), rows(0)(6))

                            Dim Sucursal As New BusinessLayer.CLS_SucursalBAL
                            Operacion.Sucursal = Sucursal.GetSucursal(rows(0)(2))

                            If Operacion.Sucursal Is Nothing Then
                                MessageBox.Show("Sucursal ( " & rows(0)(2) & " ) no existe en F@cturak, se interrumpió el Proceso.",
                                        "",
                                        MessageBoxButtons.OK,
                                        MessageBoxIcon.Information)
                                ' Throwing stops the whole save. Folios already saved through
                                ' OperacionBAL.Save before this point have left the grid.
                                Throw New Exception
                            End If

                            ' Totals come from the workbook cells, not from the grid.
                            Operacion.Subtotal = IIf(Not IsDBNull(rows(0)(10)), rows(0)(10).ToString(), "0")
                            Operacion.DescuentoImporte = IIf(Not IsDBNull(rows(0)(11)), rows(0)(11).ToString(), "0")
                            Operacion.TasaIva = IIf(Not IsDBNull(rows(0)(12)), rows(0)(12).ToString(), "0")
                            Operacion.TotalIva = IIf(Not IsDBNull(rows(0)(13)), rows(0)(13).ToString(), "0")
                            Operacion.TotalImporte = IIf(Not IsDBNull(rows(0)(14)), rows(0)(14).ToString(), "0")

                            'Agregar el detalle
                            Dim OperacionDetalle As CLS_OperacionDetalleInfo
                            For Each drr As DataRow In rows
                                OperacionDetalle = New CLS_OperacionDetalleInfo
                                OperacionDetalle.Cantidad = IIf(Not IsDBNull(drr(15)), drr(15).ToString(), "0")
                                OperacionDetalle.Unidades = IIf(Not IsDBNull(drr(16)), drr(16).ToString(), "0")
                                OperacionDetalle.Identificacion = IIf(Not IsDBNull(drr(17)), drr(17).ToString(), "0")
                                OperacionDetalle.Descripcion = IIf(Not IsDBNull(drr(18)), drr(18).ToString(), "SIN DESCRIPCION")
                                OperacionDetalle.ValorUnitario = IIf(Not IsDBNull(drr(19)), drr(19).ToString(), "0")
                                OperacionDetalle.Importe = IIf(Not IsDBNull(drr(20)), drr(20).ToString(), "0")

                                ' Lines with a quantity of zero are left out of the operation, but
                                ' are still marked done below.
                                If OperacionDetalle.Cantidad > 0 Then
                                    Operacion.Detalle.Add(OperacionDetalle)
                                End If

                                ' Marking every row of the folio stops the outer loop from
                                ' starting it again when it reaches those rows.
                                drr("Procesado") = 1
                            Next
                        Catch ex As Exception
                            Throw ex
                        End Try
                        '-----------------------------------------------------------------------
                        'Insertar línea pendiente por guardar en un objeto y su detalle

                        'Encontar la serie
                        Dim SerieBal As New BusinessLayer.CLS_SerieBAL
                        ' The series comes from the second cell and defaults to "A". Its BookId
                        ' later picks the table to update.
                        Dim Serie As CLS_SerieInfo = SerieBal.GetSeriesBySerie(IIf(Not IsDBNull(rows(0)(1)), rows(0)(1).ToString(), "A"))

                        If Serie Is Nothing Then
                            MessageBox.Show("Serie ( " & rows(0)(1) & " ) no existe en F@cturak, se interrumpió el Proceso.", _
                                   "",
                                   MessageBoxButtons.OK,
                                   MessageBoxIcon.Information)
                            Throw New Exception
                        End If

                        'Grabamos la operacion en pendientes por facturar
                        Dim OperacionBAL As New CLS_OperacionBAL
                        ' Save returns the new num_doc, which the update below targets.
                        Dim NUM_DOC As Integer = OperacionBAL.Save(Serie, Operacion)
                        ' The saved folio leaves the grid, so saving again after a later folio fails
                        ' does not store it twice.
                        For Each drOld As DataRow In dtFILES.Select(String.Format("Folio = {0}", Val(ID)))
                            dtFILES.Rows.Remove(drOld)
                        Next

                        'obtenemos el eBook
                        Dim eBookBAL As New CLS_Book
                        ' The book supplies the name of the header table where the operation was
                        ' stored.
                        Dim Book As CLS_BookInfo = eBookBAL.GetBook(Serie.BookId)

                        Dim TNAME As String
                        TNAME = Book.HeaderTableName
                        ' The table name and the integer num_doc are formatted straight into the
                        ' statement. It sets IsPaid to 0 on the new header row.
                        Dim SQL As String = String.Format("UPDATE {0} SET IsPaid ={1} WHERE (num_doc = {2});", TNAME, "0", NUM_DOC)
                        SqlHelper.ExecuteNonQuery(SQL, CONFIG.SystemConnectionString)
                        '-----------------------------------------------------------------------

                    End If
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try

    End Function

#Region "verifyCell"
    ''' <summary>
    ''' Declared without a return type, so it returns Object. The value is converted when assigned
    ''' to the typed grid columns.
    ''' </summary>
    Private Function verifyCell(ByVal field As String)
        ' Is compares references, so only the String.Empty instance itself takes this branch. Any
        ' other text, including other empty strings, is returned unchanged.
        If field Is String.Empty Then
            Return String.Empty
        Else
            Return field
        End If
    End Function
#End Region

#End Region

End Class
