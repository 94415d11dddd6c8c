' Loads prefactura rows from .xls workbooks into an in-memory table shown in the grid, then saves
' them as operations through the business layer. Importing reads a chosen workbook's first sheet
' and copies a few columns, by position, into the grid table, skipping a path already listed
' there. Saving collects the distinct paths in the grid, rereads each workbook and turns every
' sheet row into an operation with series 1 and sucursal 1 before saving it. Load must build the
' temporary table before binding the grid, and the grid layout is restored on Load and stored
' again on closing.
Imports LORVAVEX.EVRERA.BusinessLayer.CLS_Extensions
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.BusinessLayer
Imports LORVAVEX.EVRERA.BusinessLayer

Public Class xFEC650010
    ''' <summary>
    ''' Grid source built by CrateTableTmp, with one row per imported sheet row tagged with its
    ''' workbook path in FileExcel. Import uses that path to detect repeats, and save uses it to
    ''' find the files.
    ''' </summary>
    Private dtFILES As DataTable ' Tabla temporal
    Private mOPERACIONES As List(Of CLS_OperacionInfo)
    Private dtOPERACIONES As DataTable

    Private Sub xFEC650010_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' Creamos tablas temporales
            CrateTableTmp()
            ' InitData binds dtFILES, so CrateTableTmp must run first; if table creation failed,
            ' the grid is given Nothing.
            InitData()
            ' Layout is restored after the grid has its data source, and FormClosing saves it
            ' back.
            MOD_General.RestoreDevexpressLayout(Me, Me.GridView1)

        Catch ex As Exception
            MessageBox.Show("xFEC650010_Load : " & ex.Message)
        End Try
    End Sub


    Private Sub xFEC650010_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        MOD_General.SaveDevexpressLayout(Me, Me.GridView1)
    End Sub

    Private Sub bbtnImportar_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbtnImportar.ItemClick
        ImportFilePrefactura()
    End Sub

    ' Guardamos archivo 
    Private Sub bbtnGuardar_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbtnGuardar.ItemClick
        Try
            Dim dtData As DataTable = DirectCast(Me.GridControl1.DataSource, DataTable)
            ' An empty or unbound grid saves nothing and shows no message.
            If dtData IsNot Nothing AndAlso dtData.Rows.Count > 0 Then
                ' Every file named in the grid rows is read again from disk and saved once; the
                ' grid rows themselves are not what gets stored.
                Dim strFiles As New List(Of String)
                For Each drFile As DataRow In dtData.Rows
                    Dim strFileName As String = drFile!FileExcel.ToString()
                    If Not strFiles.Contains(strFileName) Then strFiles.Add(strFileName)
                Next
                For Each strFileName As String In strFiles
                    ' A negative result means that file failed and its error was already shown.
                    ' The loop stops, files saved before it stay saved, and the success message is
                    ' skipped.
                    If SaveDataToPrefacturaMinetra(strFileName) < 0 Then Exit Sub
                Next
                MessageBox.Show("Informacion se guardo de forma correcta.", "Presione el botón para continuar", MessageBoxButtons.OK)
            End If
        Catch ex As Exception
            MessageBox.Show("bbtnGuardar_ItemClick : " & ex.Message)
        End Try
    End Sub

    Private Sub bbtnSalir_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbtnSalir.ItemClick
        Me.Close()
    End Sub

#Region "Metodos privados"
    Private Sub InitData()
        Try
            Me.GridControl1.DataSource = dtFILES

        Catch ex As Exception
            MessageBox.Show("InitData : " & ex.Message)
        End Try
    End Sub

    Private Sub ImportFilePrefactura()
        Try
            Dim filter As String
            Dim dialog As OpenFileDialog = New OpenFileDialog()
            dialog.Filter = "*.xls|*.xls"
            ' With Multiselect off, FileNames holds at most the one chosen path, so the loop below
            ' runs once.
            dialog.Multiselect = False
            Dim result As DialogResult = dialog.ShowDialog()
            If result = Windows.Forms.DialogResult.OK Then
                Dim archivos = dialog.FileNames
                For Each archivo In archivos
                    ' Consultamos si el archivo ya fue importado
                    filter = String.Format("{0}='{1}'", "FileExcel", archivo.Replace("'", "''"))
                    Dim drs As DataRow() = Me.dtFILES.Select(filter)
                    ' Only a path with no rows already in the grid is read, so importing the same
                    ' workbook twice does not duplicate its rows.
                    If drs IsNot Nothing AndAlso drs.Length = 0 Then
                        Me.ReadFileData(archivo)
                    End If
                Next
            End If
        Catch ex As Exception
            MessageBox.Show("ImportFilePrefactura : " & ex.Message)
        End Try
    End Sub


    Private Sub ReadFileData(ByVal FileExcel As String)
        Try
            ' Only the first table of the returned set is used; a null or empty set adds nothing.
            Dim ds As DataSet = CLS_Excel.GetExcelData(FileExcel)
            If ds IsNot Nothing AndAlso ds.Tables.Count > 0 Then
                Dim dt As DataTable = ds.Tables(0)
                For Each dr As DataRow In dt.Rows
                    Dim row As DataRow = Me.dtFILES.NewRow
                    row!FileExcel = FileExcel
                    ' Source columns are taken by position: 26 RFC, 24 name, 16 IVA, 14 total and
                    ' 13 folio. GetOperacionInfoFromRow reads the same positions when saving.
                    row!Rfc = dr(26)
                    row!Name = dr(24)
                    row!Iva = dr(16)
                    row!Total = dr(14)
                    row!Folio = dr(13)   ' La columna número es la que cambia. Toca leer siempre por numero de columna
                    Me.dtFILES.Rows.Add(row)
                Next
            End If
        Catch ex As Exception
            MessageBox.Show("ReadFileData : " & ex.Message)
        End Try
    End Sub

    Private Sub CrateTableTmp()
        Try
            Dim dt As DataTable = New DataTable("FILEs")
            Dim dc As DataColumn

            dc = New DataColumn("NUM_DOC", Type.GetType("System.Int32"))
            ' AutoIncrement with the default seed 0 and step 1 numbers grid rows 0, 1, 2 in
            ' insertion order.
            dc.AutoIncrement = True
            dt.Columns.Add(dc)

            dc = New DataColumn("FileExcel", Type.GetType("System.String"))
            dt.Columns.Add(dc)

            dc = New DataColumn("Rfc", Type.GetType("System.String"))
            dt.Columns.Add(dc)

            dc = New DataColumn("Name", Type.GetType("System.String"))
            dt.Columns.Add(dc)

            ' Iva, Total and Folio are typed Double, so the sheet values are converted when
            ' ReadFileData assigns them.
            dc = New DataColumn("Iva", Type.GetType("System.Double"))
            dt.Columns.Add(dc)

            dc = New DataColumn("Total", Type.GetType("System.Double"))
            dt.Columns.Add(dc)

            dc = New DataColumn("Folio", Type.GetType("System.Double"))
            dt.Columns.Add(dc)

            dtFILES = dt
        Catch ex As Exception
            MessageBox.Show("CrateTableTmp : " & ex.Message)
        End Try
    End Sub


    ' Guardamos los datos a la tabla minetra
    Private Function SaveDataToPrefacturaMinetra(ByVal FileExcel As String) As Integer
        ' Stays 0 on success; the caller treats any negative value as failure.
        Dim result As Integer
        Try
            Dim ds As DataSet = CLS_Excel.GetExcelData(FileExcel)
            If ds IsNot Nothing AndAlso ds.Tables.Count > 0 Then
                Dim dt As DataTable = ds.Tables(0)
                Dim opBAL As CLS_OperacionBAL
                Dim opInfo As CLS_OperacionInfo
                Dim serieBAL As BusinessLayer.CLS_SerieBAL
                Dim serieINFO As CLS_SerieInfo
                ' Each row is saved as soon as it is built. An exception partway through leaves
                ' earlier rows of this file saved and makes the function return -1.
                For Each dr As DataRow In dt.Rows
                    opInfo = Me.GetOperacionInfoFromRow(dr)

                    serieBAL = New BusinessLayer.CLS_SerieBAL()
                    ' Series 1 is fetched again for every row and passed to Save together with the
                    ' operation.
                    serieINFO = serieBAL.GetSerie(1)  ' PREFACTURA

                    opBAL = New CLS_OperacionBAL()
                    opBAL.Save(serieINFO, opInfo)
                Next
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("SaveDataToPrefacturaMinetra : {0}", ex.Message))
            result = -1
        End Try
        Return result
    End Function
#End Region

#Region "Metodos privados datos prefactura"
    ''' <summary>
    ''' Any failure is rethrown to SaveDataToPrefacturaMinetra, which shows the message and stops
    ''' saving.
    ''' </summary>
    Private Function GetOperacionInfoFromRow(ByVal Row As DataRow) As CLS_OperacionInfo
        Try
            Dim opInfo As CLS_OperacionInfo
            Dim det As CLS_OperacionDetalleInfo
            Dim BAL As BusinessLayer.CLS_SucursalBAL
            Dim cont As Integer
            opInfo = New CLS_OperacionInfo()
            ' The invoice date is the moment of saving rather than a value from the sheet. Payment
            ' terms, currency MXN and parity 1 are fixed for every row.
            opInfo.FechaFactura = DateTime.Now
            opInfo.CondicionesPago = "PAGO EN UNA SOLA EXHIBICION"
            opInfo.FormaPago = "EFECTIVO"
            opInfo.MetodoPago = "UN SOLO PAGO"
            opInfo.MotivoDescuento = ""
            opInfo.Moneda = "MXN"
            opInfo.Paridad = 1D
            opInfo.NumeroOrden = "0"
            ' Column 13, shown as Folio in the grid, becomes the control number.
            opInfo.NumeroControl = Row(13).ToString.Trim
            opInfo.NumeroRemision = "0"

            ' Datos del Receptor[Facturado]
            opInfo.Receptor.RazonSocial = Row(24).ToString.Trim
            opInfo.Receptor.NombreComercial = Row(24).ToString.Trim
            opInfo.Receptor.Rfc = Row(26).ToString.Trim
            ' Address parts come from column 11 for street, 3 for colonia, 2 for municipio and 12
            ' for estado; the other address fields get placeholders.
            opInfo.Receptor.DomicilioFical.Calle = Row(11).ToString.Trim
            opInfo.Receptor.DomicilioFical.noExterior = "0"
            opInfo.Receptor.DomicilioFical.noInterior = "0"
            opInfo.Receptor.DomicilioFical.Referencia = "."
            opInfo.Receptor.DomicilioFical.Colonia = Row(3).ToString.Trim
            opInfo.Receptor.DomicilioFical.Localidad = "."
            opInfo.Receptor.DomicilioFical.Municipio = Row(2).ToString.Trim
            opInfo.Receptor.DomicilioFical.Estado = Row(12).ToString.Trim
            opInfo.Receptor.DomicilioFical.Pais = "MEXICO"
            opInfo.Receptor.DomicilioFical.CodigoPostal = "0"
            opInfo.Receptor.Telefono = "."
            opInfo.Receptor.Email = Row(4).ToString.Trim
            ' Sucursal
            BAL = New BusinessLayer.CLS_SucursalBAL()
            ' Sucursal 1 is looked up anew for each row.
            opInfo.Sucursal = BAL.GetSucursal(1)
            ' CDec parses the trimmed text with the current culture, so an empty or non-numeric
            ' cell in column 28, 16 or 14 throws and stops the save.
            opInfo.Subtotal = CDec(Row(28).ToString.Trim)
            opInfo.DescuentoImporte = 0
            ' The rate is fixed at 16, while TotalIva is read from column 16 rather than computed
            ' from the rate.
            opInfo.TasaIva = 16
            opInfo.TotalIva = CDec(Row(16).ToString.Trim)
            opInfo.TotalImporte = CDec(Row(14).ToString.Trim)
            opInfo.Observaciones1 = "."
            opInfo.Observaciones2 = "."
            opInfo.Observaciones3 = Row(25).ToString.Trim
            opInfo.Observaciones4 = Row(27).ToString.Trim

            ' Agregamos los datos del detalle
            For cont = 0 To 4
                ' Five detail slots pair description columns 5 to 9 with amount columns 17 to 21;
                ' e.g. cont 2 reads description Row(7) and amount Row(19).
                det = New CLS_OperacionDetalleInfo()
                det.Cantidad = 1D
                det.Identificacion = cont.ToString
                ' A blank amount cell becomes 0. ValorUnitario and Importe get the same value,
                ' with quantity 1.
                det.ValorUnitario = IIf(IsDBNull(Row(17 + cont)), 0, Row(17 + cont))
                det.Descripcion = Row(5 + cont).ToString.Trim
                det.Importe = IIf(IsDBNull(Row(17 + cont)), 0, Row(17 + cont))
                ' Slots with a zero amount are dropped, so an operation has zero to five details;
                ' e.g. if cell 18 is blank, the slot with Identificacion 1 is skipped.
                If det.ValorUnitario <> 0 Then
                    opInfo.Detalle.Add(det)
                End If
            Next
            
            Return opInfo
        Catch ex As Exception
            Throw ex
        End Try        
    End Function
#End Region 

End Class
