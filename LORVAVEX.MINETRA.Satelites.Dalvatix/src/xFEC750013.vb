' Loads pre-invoice lines from one .xls workbook into a grid, checks each line's customer against
' the customer catalog, and saves each folio as an operation through the business layer. Import
' reads the sheet into the form-level dtFILES table. The grid is bound to that table, and every
' later step reads and edits it. A failed check drops that file's rows, and a read error closes
' the form. Save re-reads each workbook still listed in the grid, groups its lines by folio,
' builds one operation per folio under the series named on the line, and marks the stored document
' unpaid. Saved folios leave dtFILES at once, so Save can be pressed again after a failure without
' storing them twice.
Imports LORVAVEX.EVRERA.BusinessLayer
Imports LORVAVEX.EVRERA.DataAccess
Imports LORVAVEX.EVRERA.GLOBAL


Public Class xFEC750013
    ''' <summary>
    ''' Grid rows, one per accepted sheet line; FileExcel and Folio tell which workbook and which
    ''' document a row belongs to, and both the import error paths and Save delete from it.
    ''' </summary>
    Dim dtFILES As DataTable
    Dim mOPERACIONES As List(Of CLS_OperacionInfo)
    Dim dtOPERACIONES As DataTable

    ''' <summary>
    ''' Save starts disabled and is enabled only after a workbook passes ReadFileData; the table
    ''' must exist before InitData binds it.
    ''' </summary>
    Private Sub xFEC750013_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.SaveBarButtonItem.Enabled = False
            CrateTableTmp()
            InitData()
            MOD_General.RestoreDevexpressLayout(Me, Me.GridView1)
        Catch ex As Exception
            MessageBox.Show("xFEC640011_Load : " & ex.Message)
        End Try
    End Sub

    Private Sub xFEC750013_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        MOD_General.SaveDevexpressLayout(Me, Me.GridView1)
    End Sub

    Private Sub ImportBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles ImportBarButtonItem.ItemClick
        Me.Cursor = Cursors.WaitCursor
        Application.DoEvents()

        Try
            ImportFilePrefactura()
            ' Grouping by Folio shows the lines of one document together, as Save will combine
            ' them into one operation.
            GridView1.OptionsView.ShowGroupPanel = True
            GridView1.Columns("Folio").GroupIndex = 1
        Catch ex As Exception
            MessageBox.Show("ImportBarButtonItem_ItemClick: " & ex.Message)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub SaveBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles SaveBarButtonItem.ItemClick
        Me.Cursor = Cursors.WaitCursor

        Try
            ' The save re-reads each distinct Excel file named in the grid rows, and takes a saved
            ' file's rows out of the grid.
            Dim dtGrid As DataTable = GridControl1.DataSource
            If Not dtGrid Is Nothing AndAlso dtGrid.Rows.Count > 0 Then
                ' ToTable(True, "FileExcel") gives one row per distinct path, so a workbook with
                ' many lines is saved once; an exception from any file skips the rest, the success
                ' message and the reset, leaving unsaved rows in the grid for another try.
                For Each rowFile As DataRow In dtGrid.DefaultView.ToTable(True, "FileExcel").Rows
                    SaveDataToPrefacturaMinetra(rowFile("FileExcel").ToString)
                    ' Clears whatever rows of the file did not leave the grid with their folio's
                    ' save.
                    RemoveFileRows(rowFile("FileExcel").ToString)
                Next
                MessageBox.Show("Información grabada correctamente como Pre-Facturas.", "Presione el botón para continuar", MessageBoxButtons.OK, MessageBoxIcon.Information)
                GridControl1.DataSource = Nothing
                ' Rebinds the same dtFILES, now without the saved rows.
                InitData()
                Me.SaveBarButtonItem.Enabled = False
            End If
        Catch ex As Exception
            MessageBox.Show("bbtnGuardar_ItemClick: " & ex.Message)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub InitData()
        Try
            GridControl1.DataSource = dtFILES
        Catch ex As Exception
            MessageBox.Show("InitData : " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' With Multiselect off, FileNames holds one path, so the loop runs once per accepted dialog.
    ''' </summary>
    Private Sub ImportFilePrefactura()
        Try
            Dim openFileDialog As New OpenFileDialog
            openFileDialog.Filter = "*.xls|*.xls"
            openFileDialog.Multiselect = False

            If openFileDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                Dim FilesExcel() As String = openFileDialog.FileNames

                For Each FileExcel As String In FilesExcel
                    Dim strSelect As String = String.Format("{0}='{1}'", "FileExcel", FileExcel.Replace("'", "''"))
                    Dim rows() As DataRow = dtFILES.Select(strSelect)
                    ReadFileData(FileExcel)
                Next
            End If

        Catch ex As Exception
            MessageBox.Show("ImportFilePrefactura : " & ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Walks the first sheet of the workbook; lines whose cell at index 6 (the customer Num_doc) is
    ''' not numeric, such as headers or blank lines, are passed over without any check.
    ''' </summary>
    Private Sub ReadFileData(ByVal FileExcel As String)
        Dim rowFILE As DataRow = Nothing
        Dim cliDao As New CLS_ClienteDAO
        ' Counts every sheet line, skipped ones included, from 1, so the third line of the sheet
        ' is reported as "Renglón: (3)".
        Dim rowNum As Integer = 1
        Try
            Dim dsBook As DataSet = CLS_Excel.GetExcelData(FileExcel)
            If Not dsBook Is Nothing AndAlso dsBook.Tables.Count > 0 Then
                Dim dt As DataTable = dsBook.Tables(0)
                For Each row As DataRow In dt.Rows

                    If IsNumeric(row(6)) Then

                        ' Looks up the trimmed RFC from index 7; a miss goes to the Else branch,
                        ' which empties the file's rows and disables Save.
                        Dim cliInfo As CLS_ClienteInfo = cliDao.GetClienteByRfc(row(7).ToString.Trim())
                        If Not cliInfo Is Nothing Then
                            ' The row is added before the Num_doc check; a row failing that
                            ' check takes its file's rows out of the grid and Save stays disabled.
                            rowFILE = dtFILES.NewRow
                            rowFILE("FileExcel") = FileExcel
                            rowFILE("Rfc") = verifyCell(row(7).ToString)
                            rowFILE("Name") = cliInfo.NombreComercial
                            ' Val reads the leading number of the text, so a blank cell becomes 0;
                            ' SubTotal is a String column, so the number is kept as text, while
                            ' IVACalculado, Total and Importe are Double. Column names here ignore
                            ' case, so "Subtotal" reaches "SubTotal".
                            rowFILE("Subtotal") = Val(verifyCell(row(10).ToString))
                            rowFILE("IVACalculado") = Val(verifyCell(row(13).ToString))
                            rowFILE("Total") = Val(verifyCell(row(14).ToString))
                            ' Folio is a Double column, which FolioRows compares numerically.
                            rowFILE("Folio") = (verifyCell(row(0)))
                            rowFILE("Descripcion") = (verifyCell(row(18).ToString))
                            rowFILE("Importe") = Val(verifyCell(row(20).ToString))
                            dtFILES.Rows.Add(rowFILE)
                            Dim cliBAL As Object = New CLS_ClienteBAL()
                            ' This second check needs RFC and Num_doc to match together; the RFC
                            ' alone already passed above.
                            cliInfo = cliBAL.GetClienteByRfcNum_Doc(row(7), row(6))
                            If cliInfo Is Nothing Then
                                MessageBox.Show("Renglón: (" & rowNum & ") Mensaje: Num_doc del Cliente(" & row(6) & ") y RFC del Cliente(" & row(7) & ") no concuerdan con la información del Catálogo de Clientes, favor de verificar.", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Me.SaveBarButtonItem.Enabled = False
                                RemoveFileRows(FileExcel)
                                ' Stops at the first bad row.
                                Exit Sub
                            End If
                        Else
                            MessageBox.Show("Renglón: (" & rowNum & ") Mensaje: RFC del Cliente(" & row(7) & ") no existe en el Catálogo de Clientes, favor de verificar.", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Me.SaveBarButtonItem.Enabled = False
                            RemoveFileRows(FileExcel)
                            Exit Sub
                        End If

                    End If
                    rowNum = rowNum + 1
                Next
            End If

            ' Reached only when every numeric line of the sheet passed both checks.
            Me.SaveBarButtonItem.Enabled = True

        Catch ex As Exception
            ' rowFILE holds the last row added; with none, the plain message is shown. Otherwise
            ' index 0 is its NUM_DOC, reported plus one, and indexes 2 and 3 are its RFC and name.
            ' Either way the form closes.
            If rowFILE Is Nothing Then
                MessageBox.Show("ReadFileData: " & ex.Message)
            Else
                MessageBox.Show("ReadFileData: Verifique la información del archivo de excel la columna " & Val(rowFILE(0).ToString) + 1 & " correspondiente al RFC (" & rowFILE(2).ToString & " - " & rowFILE(3).ToString & ") se cerrará esta ventana para evitar cargar erróneas. " & ex.Message)
            End If
            Me.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Builds the schema of dtFILES; NUM_DOC auto-increments from 0 and numbers grid rows, not
    ''' saved documents.
    ''' </summary>
    Private Sub CrateTableTmp()
        Try
            Dim tbl As DataTable = New DataTable("FILEs")
            Dim col As DataColumn

            col = New DataColumn("NUM_DOC", GetType(System.Int32))
            col.AutoIncrement = True
            tbl.Columns.Add(col)

            col = New DataColumn("FileExcel", GetType(System.String))
            tbl.Columns.Add(col)

            col = New DataColumn("Rfc", GetType(System.String))
            tbl.Columns.Add(col)

            col = New DataColumn("Name", GetType(System.String))
            tbl.Columns.Add(col)

            col = New DataColumn("SubTotal", GetType(System.String))
            tbl.Columns.Add(col)

            col = New DataColumn("IVACalculado", GetType(System.Double))
            tbl.Columns.Add(col)

            col = New DataColumn("Total", GetType(System.Double))
            tbl.Columns.Add(col)

            col = New DataColumn("Folio", GetType(System.Double))
            tbl.Columns.Add(col)

            col = New DataColumn("Descripcion", GetType(System.String))
            tbl.Columns.Add(col)

            col = New DataColumn("Importe", GetType(System.Double))
            tbl.Columns.Add(col)

            dtFILES = tbl

        Catch ex As Exception
            MessageBox.Show("CrateTableTmp : " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Re-reads the workbook rather than using the grid, so every sheet column reaches the
    ''' operation; the grid only decides which folios are still pending. Procesado marks handled
    ''' lines: 1 for folios absent from the grid and for every line of a folio once its operation is
    ''' built.
    ''' </summary>
    Private Function SaveDataToPrefacturaMinetra(ByVal FileExcel As String) As Integer
        Try
            Dim dsBook As DataSet = CLS_Excel.GetExcelData(FileExcel)
            Dim dt As DataTable = Nothing
            If Not dsBook Is Nothing AndAlso dsBook.Tables.Count > 0 Then
                dt = dsBook.Tables(0)
                dt.Columns.Add("Procesado", GetType(System.Int32))
                If Not dt.Columns.Contains("ID") Then
                    dt.Columns.Add("ID", GetType(System.String))
                End If
            End If

            For Each row As DataRow In dt.Rows
                row("Procesado") = 0
                If dt.Columns.Contains("ID") Then
                    ' ID is the trimmed folio from the first cell; lines sharing it form one
                    ' document.
                    row("ID") = row(0).ToString.Trim()
                End If
                ' A folio no longer in the grid was saved by an earlier click and is not saved
                ' again.
                If FolioRows(FileExcel, row("ID")).Length = 0 Then row("Procesado") = 1
            Next

            For Each importRow As DataRow In dt.Rows
                If importRow("Procesado") = 0 Then

                    ' Only lines with a numeric Num_doc at index 6 start a document, the same
                    ' lines ReadFileData accepted; the name lookup ignores case.
                    If IsNumeric(importRow("column6")) Then

                        Dim rowID As Integer = CInt(importRow("ID"))
                        Dim filterExpresion As String = String.Format("Procesado = 0 and ID = '{0}'", rowID)
                        ' Picks every still-pending line with this folio. For folio 1050 on three
                        ' sheet lines the filter is Procesado = 0 and ID = '1050', giving three
                        ' rows; rows(0) supplies the header fields and all three feed the detail.
                        Dim rows() As DataRow = dt.Select(filterExpresion)

                        Dim OprBal As New CLS_OperacionBAL
                        Dim newOpInfo As CLS_OperacionInfo
                        Try
                            newOpInfo = New CLS_OperacionInfo
                            newOpInfo.FechaFactura = Date.Now
                            ' Blank header cells fall back to the defaults written in each line;
                            ' amounts and Paridad default to "0".
                            newOpInfo.FormaPago = IIf(Not IsDBNull(rows(0)(3)), rows(0)(3).ToString, "EN UNA SOLA EXHIBICION")
                            newOpInfo.CondicionesPago = IIf(Not IsDBNull(rows(0)(4)), rows(0)(4).ToString, "CONTADO")
                            newOpInfo.MetodoPago = IIf(Not IsDBNull(rows(0)(5)), rows(0)(5).ToString, "TRANSFERENCIA ELECTRONICA")
                            newOpInfo.MotivoDescuento = ""
                            newOpInfo.Moneda = IIf(Not IsDBNull(rows(0)(8)), rows(0)(8).ToString, "MXN")
                            newOpInfo.Paridad = IIf(Not IsDBNull(rows(0)(9)), rows(0)(9).ToString, "0")

                            newOpInfo.NumeroOrden = "0"
                            newOpInfo.NumeroRemision = "0"
                            Dim classCustomerBAL As New CLS_ClienteBAL
                            ' Receptor is found by RFC and Num_doc together, as in the import
                            ' check.
                            newOpInfo.Receptor = classCustomerBAL.GetClienteByRfcNum_Doc(rows(0)(7), rows(0)(6))

                            Dim branchBAL As New CLS_SucursalBAL
                            ' The branch comes from index 2.
                            newOpInfo.Sucursal = branchBAL.GetSucursal(rows(0)(2))

                            ' Throwing stops the whole save. Folios before this one have already
                            ' gone through Save and left the grid.
                            If newOpInfo.Sucursal Is Nothing Then
                                System.Windows.Forms.MessageBox.Show("Sucursal ( " & rows(0)(2) & " ) no existe en F@cturak, se interrumpió el Proceso.", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Throw New Exception()
                            End If

                            newOpInfo.Subtotal = IIf(Not IsDBNull(rows(0)(10)), rows(0)(10).ToString, "0")
                            newOpInfo.DescuentoImporte = IIf(Not IsDBNull(rows(0)(11)), rows(0)(11).ToString, "0")
                            newOpInfo.TasaIva = IIf(Not IsDBNull(rows(0)(12)), rows(0)(12).ToString, "0")
                            newOpInfo.TotalIva = IIf(Not IsDBNull(rows(0)(13)), rows(0)(13).ToString, "0")
                            newOpInfo.TotalImporte = IIf(Not IsDBNull(rows(0)(14)), rows(0)(14).ToString, "0")
                            'detalle
                            For Each roww As DataRow In rows
                                Dim detInfo As New CLS_OperacionDetalleInfo
                                detInfo.Cantidad = IIf(Not IsDBNull(roww(15)), roww(15).ToString, "0") 'Cantidad
                                detInfo.Unidades = IIf(Not IsDBNull(roww(16)), roww(16).ToString, "0") 'Unidad
                                detInfo.Identificacion = IIf(Not IsDBNull(roww(17)), roww(17).ToString, "0") 'Identificacion
                                detInfo.Descripcion = IIf(Not IsDBNull(roww(18)), roww(18).ToString, "SIN DESCRIPCION") 'Descripcion
                                detInfo.ValorUnitario = IIf(Not IsDBNull(roww(19)), roww(19).ToString, "0") 'ValorUnitario
                                detInfo.Importe = IIf(Not IsDBNull(roww(20)), roww(20).ToString, "0") 'Importe
                                ' A line whose quantity is not above zero is left out of the
                                ' detail but still marked processed, so it starts no document of
                                ' its own.
                                If detInfo.Cantidad > 0 Then
                                    newOpInfo.Detalle.Add(detInfo)
                                End If

                                roww("Procesado") = 1

                            Next
                            ' Columns beyond index 20 are optional; each is copied only if the
                            ' sheet has it.
                            If dt.Columns.Contains("Column21") Then
                                newOpInfo.Pago = rows(0)("Column21").ToString.Trim
                            End If
                            If dt.Columns.Contains("Column22") Then
                                newOpInfo.NumeroControl = rows(0)("Column22").ToString.Trim
                            End If
                            If dt.Columns.Contains("Column23") Then
                                newOpInfo.Observaciones5 = rows(0)("Column23").ToString.Trim
                            End If

                            If dt.Columns.Contains("Column24") Then
                                newOpInfo.Observaciones10 = rows(0)("Column24").ToString.Trim
                                newOpInfo.ExtraNumerico10 = rows(0)("Column6").ToString.Trim
                            End If
                        Catch exf As Exception
                            Throw exf
                        End Try

                        Dim serBal As New Dalvatix.BusinessLayer.CLS_SerieBAL
                        ' The series comes from index 1, "A" when blank; a missing series stops
                        ' the save like a missing branch, after the detail is built but before
                        ' anything is stored.
                        Dim serInfo As CLS_SerieInfo = serBal.GetSeriesBySerie(IIf(Not IsDBNull(rows(0)(1)), rows(0)(1).ToString, "A"))

                        If serInfo Is Nothing Then
                            System.Windows.Forms.MessageBox.Show("Serie ( " & rows(0)(1) & " ) no existe en F@cturak, se interrumpió el Proceso.", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Throw New Exception()
                        End If

                        Dim opeBAL As New CLS_OperacionBAL
                        ' Save returns the new document number that the UPDATE below targets.
                        Dim num_doc As Integer = opeBAL.Save(serInfo, newOpInfo)
                        ' The saved folio leaves the grid, so saving again after a later folio fails
                        ' does not store it twice.
                        For Each rowOld As DataRow In FolioRows(FileExcel, importRow("ID"))
                            dtFILES.Rows.Remove(rowOld)
                        Next

                        Dim book As New CoreFoundation.eBook.BusinessLayer.CLS_Book
                        Dim bookInfo As CoreFoundation.eBook.EntityObjects.CLS_BookInfo = book.GetBook(serInfo.BookId)
                        Dim header As String = bookInfo.HeaderTableName
                        ' The header table comes from the book linked to the series; for header
                        ' table H and num_doc 57 the command is UPDATE H SET IsPaid =0 WHERE
                        ' (num_doc = 57);
                        Dim sqlCmd As String = String.Format("UPDATE {0} SET IsPaid ={1} WHERE (num_doc = {2});", header, "0", num_doc)
                        SqlHelper.ExecuteNonQuery(sqlCmd, CONFIG.SystemConnectionString)

                    End If

                End If
            Next



        Catch ex As Exception
            ' Rethrown to the Save handler, which shows the message and keeps the remaining rows.
            Throw ex
        End Try


    End Function

    ''' <summary>
    ''' Single quotes in the path are doubled for the Select expression, so C:\O'Neil.xls becomes
    ''' FileExcel='C:\O''Neil.xls'. Select returns an array, so removing rows inside the loop does
    ''' not change what is iterated.
    ''' </summary>
    Private Sub RemoveFileRows(ByVal FileExcel As String)
        For Each rowOld As DataRow In dtFILES.Select(String.Format("{0}='{1}'", "FileExcel", FileExcel.Replace("'", "''")))
            dtFILES.Rows.Remove(rowOld)
        Next
    End Sub

    ''' <summary>
    ''' Val turns the folio text into a number to match the Double column: "1050" gives Folio =
    ''' 1050. An empty result means the folio is not pending for that file.
    ''' </summary>
    Private Function FolioRows(ByVal FileExcel As String, ByVal Folio As Object) As DataRow()
        Return dtFILES.Select(String.Format("{0}='{1}' AND Folio = {2}", "FileExcel", FileExcel.Replace("'", "''"), Val(Folio)))
    End Function

    ''' <summary>
    ''' Both branches give back a string equal to the input, so the cell text passes through as an
    ''' Object; the comparison is by reference.
    ''' </summary>
    Private Function verifyCell(ByVal field As String) As Object
        If field Is String.Empty Then
            Return String.Empty
        Else
            Return field
        End If

    End Function
End Class
