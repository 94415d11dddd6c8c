' Imports spreadsheet files into a preview grid and then saves their rows as operations through
' the business layer. On load, CrateTableTmp builds dtFILES, InitData binds it to the grid, and
' the saved grid layout is restored. Import adds one grid row per row of the file's first sheet
' and skips a path already in the grid. Saving takes the distinct paths in the grid, rereads each
' file, and saves every sheet row through CLS_OperacionBAL. The preview and the save both read
' cells by fixed column positions, so both depend on the same sheet layout.
Imports LORVAVEX.EVRERA.BusinessLayer
Public Class xFEC640011
    ''' <summary>
    ''' Holds the preview rows. It must exist before InitData binds it and before
    ''' ImportFilePrefactura filters it, which is why Load creates it first.
    ''' </summary>
    Dim dtFILES As DataTable

    Private mOPERACIONES As List(Of CLS_OperacionInfo)
    Private dtOPERACIONES As DataTable

    Private Sub xFEC640011_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try
            CrateTableTmp()
            InitData()
            ' Load Devexpress Layout
            MOD_General.RestoreDevexpressLayout(Me, GridView1)
        Catch ex As Exception
            MessageBox.Show(String.Format("xFEC640011_Load : {0}", ex.Message))
        End Try
    End Sub

    Private Sub xFEC640011_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Save DevExpress Layout
        MOD_General.SaveDevexpressLayout(Me, GridView1)
    End Sub

    Private Sub bbtnImportar_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbtnImportar.ItemClick
        ImportFilePrefactura()
    End Sub

    Private Sub bbtnGuardar_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbtnGuardar.ItemClick
        Try
            Dim dtGrid As DataTable = Me.GridControl1.DataSource

            ' An empty or unbound grid saves nothing and shows no message.
            If Not dtGrid Is Nothing AndAlso dtGrid.Rows.Count > 0 Then

                ' Each file of the grid rows is saved once. The sheet is read again from disk,
                ' so what gets saved comes from the file, not from the grid.
                Dim Files As New List(Of String)
                For Each row As DataRow In dtGrid.Rows
                    If Not Files.Contains(row("FileExcel").ToString) Then Files.Add(row("FileExcel").ToString)
                Next
                For Each FileExcel As String In Files
                    ' SaveDataToPrefacturaMinetra returns 0 when the sheet is empty, when no table
                    ' is read, or after an error it has already shown. That stops the loop and
                    ' skips the success message, while files saved earlier stay saved.
                    If SaveDataToPrefacturaMinetra(FileExcel) <= 0 Then Exit Sub
                Next
                MessageBox.Show("Informacion se guardo de forma correcta.", "Presione el botón para continuar", MessageBoxButtons.OK)

            End If
        Catch ex As Exception
            MessageBox.Show("bbtnGuardar_ItemClick : " & ex.Message)
        End Try
    End Sub

    Private Sub bbtnSalir_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbtnSalir.ItemClick
        ' Close runs FormClosing, which saves the grid layout; the caller does not dispose
        ' the screen after ShowDialog, so it is disposed here.
        Me.Close()
        Me.Dispose()
    End Sub

    Private Sub InitData()
        Try
            ' Bindings
            Me.GridControl1.DataSource = dtFILES

        Catch ex As Exception
            MessageBox.Show("InitData : " & ex.Message)
        End Try
    End Sub

    Private Sub ImportFilePrefactura()
        Try


            Dim openFileDialog1 As New OpenFileDialog

            ' Only .xls files can be chosen, and only one at a time; the loop below would still
            ' handle several paths.
            openFileDialog1.Filter = "*.xls|*.xls"
            openFileDialog1.Multiselect = False

            If openFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then

                Dim Files As String() = openFileDialog1.FileNames

                For Each fileExcel As String In Files
                    'Reading file Excel
                    Dim strFilter As String = String.Format("{0}='{1}'", "FileExcel", fileExcel.Replace("'", "''"))
                    Dim dtSelect As DataRow() = dtFILES.Select(strFilter)

                    ' A path already in the grid is skipped so importing it again does not
                    ' duplicate its preview rows.
                    If Not dtSelect Is Nothing AndAlso dtSelect.Length = 0 Then
                        ReadFileData(fileExcel)
                    Else
                        Continue For
                    End If
                Next
            End If
        Catch ex As Exception
            MessageBox.Show("ImportFilePrefactura : " & ex.Message)
        End Try
    End Sub

    Private Sub ReadFileData(ByVal FileExcel As String)
        Try
            ' Only the first table is used, read by column position: 48 Rfc, 34 Name, 32 Iva, 23
            ' Total and 21 Folio. These are the same positions GetOperacionInfoFromRow uses.
            Dim ds As DataSet = CLS_Excel.GetExcelData(FileExcel)
            If Not ds Is Nothing AndAlso ds.Tables.Count > 0 Then


                Dim dt As DataTable = ds.Tables(0)

                For Each row As DataRow In dt.Rows

                    Dim nRow As DataRow = dtFILES.NewRow
                    nRow("FileExcel") = FileExcel
                    nRow("Rfc") = row(48)
                    nRow("Name") = row(34)
                    ' Iva, Total and Folio are Double columns, so a non-numeric cell throws here.
                    ' The message is shown, and rows already added from this file stay in the
                    ' grid.
                    nRow("Iva") = row(32)
                    nRow("Total") = row(23)
                    nRow("Folio") = row(21)

                    dtFILES.Rows.Add(nRow)
                Next


            End If

        Catch ex As Exception
            MessageBox.Show("ReadFileData : " & ex.Message)
        End Try
    End Sub

    Private Sub CrateTableTmp()
        Try
            Dim dt As New DataTable("FILEs")

            Dim col1 As New DataColumn("NUM_DOC", GetType(Int32))
            ' Numbers preview rows in insertion order, starting from the DataTable default seed of
            ' 0 with a step of 1.
            col1.AutoIncrement = True
            dt.Columns.Add(col1)

            Dim colNameFileExcel As New DataColumn("FileExcel", GetType(String))
            dt.Columns.Add(colNameFileExcel)

            Dim colNameRfc As New DataColumn("Rfc", GetType(String))
            dt.Columns.Add(colNameRfc)

            Dim colNameRazonSocial As New DataColumn("Name", GetType(String))
            dt.Columns.Add(colNameRazonSocial)

            Dim colNameIva As New DataColumn("Iva", GetType(Double))
            dt.Columns.Add(colNameIva)

            Dim colNameTotal As New DataColumn("Total", GetType(Double))
            dt.Columns.Add(colNameTotal)

            Dim colNameFolio As New DataColumn("Folio", GetType(Double))
            dt.Columns.Add(colNameFolio)

            dtFILES = dt

        Catch ex As Exception
            MessageBox.Show("CrateTableTmp : " & ex.Message)
        End Try
    End Sub

    Private Function SaveDataToPrefacturaMinetra(ByVal FileExcel As String) As Integer

        Try

            ' The file is read again from disk, so a file edited after import is saved with its
            ' current contents.
            Dim ds As DataSet = CLS_Excel.GetExcelData(FileExcel)
            If Not ds Is Nothing AndAlso ds.Tables.Count > 0 Then


                Dim dt As DataTable = ds.Tables(0)

                For Each row As DataRow In dt.Rows
                    Dim Operacion As CLS_OperacionInfo = GetOperacionInfoFromRow(row)
                    Dim Bal As New BusinessLayer.CLS_SerieBAL
                    ' The series is fetched with key 1 for every row before the operation is saved
                    ' with it.
                    Dim Serie As CLS_SerieInfo = Bal.GetSerie(1)

                    Dim BALOperacion As New CLS_OperacionBAL
                    BALOperacion.Save(Serie, Operacion)

                Next
                ' Returns the row count, so an empty sheet yields 0 and stops the caller.
                Return dt.Rows.Count
            End If

        Catch ex As Exception
            ' An error in the middle of the loop leaves the rows saved before it in place. The
            ' function then falls through and returns the default 0.
            MessageBox.Show("SaveDataToPrefacturaMinetra : " & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Builds one operation from a sheet row by column position. Payment terms, currency MXN at
    ''' parity 1, VAT rate 16, a zero discount and the current time as invoice date are fixed
    ''' values, not read from the sheet.
    ''' </summary>
    Private Function GetOperacionInfoFromRow(ByVal Row As DataRow) As CLS_OperacionInfo
        Try
            Dim nOperacion As New CLS_OperacionInfo

            nOperacion.FechaFactura = DateTime.Now
            nOperacion.CondicionesPago = "UN SOLO PAGO"
            nOperacion.FormaPago = "PAGO EN UNA SOLA EXHIBICION"
            ' An empty cell 60 becomes "NO IDENTIFICADO", and an empty cell 61 becomes an empty
            ' account number.
            nOperacion.MetodoPago = IIf(Row(60).ToString <> String.Empty, Row(60).ToString, "NO IDENTIFICADO")
            nOperacion.NumCtaPago = IIf(Row(61).ToString <> String.Empty, Row(61).ToString, "")
            nOperacion.MotivoDescuento = ""
            nOperacion.Moneda = "MXN"
            nOperacion.Paridad = 1
            nOperacion.NumeroOrden = Row(36).ToString.Trim
            nOperacion.NumeroControl = Row(21).ToString.Trim
            nOperacion.NumeroRemision = "0"

            ' Column 34 fills both the legal name and the trade name of the receiver.
            nOperacion.Receptor.RazonSocial = Row(34).ToString.Trim
            nOperacion.Receptor.NombreComercial = Row(34).ToString.Trim
            nOperacion.Receptor.Rfc = Row(48).ToString.Trim
            nOperacion.Receptor.DomicilioFical.Calle = Row(20).ToString.Trim
            nOperacion.Receptor.DomicilioFical.noExterior = Row(55).ToString.Trim
            nOperacion.Receptor.DomicilioFical.noInterior = Row(56).ToString.Trim
            nOperacion.Receptor.DomicilioFical.Referencia = "."
            nOperacion.Receptor.DomicilioFical.Colonia = Row(10).ToString.Trim
            nOperacion.Receptor.DomicilioFical.Localidad = Row(57).ToString.Trim
            nOperacion.Receptor.DomicilioFical.Municipio = Row(11).ToString.Trim
            nOperacion.Receptor.DomicilioFical.Estado = Row(58).ToString.Trim
            nOperacion.Receptor.DomicilioFical.Pais = Row(59).ToString.Trim
            nOperacion.Receptor.DomicilioFical.CodigoPostal = Row(2).ToString.Trim
            nOperacion.Receptor.Telefono = Row(52).ToString.Trim
            nOperacion.Receptor.Email = Row(22).ToString.Trim

            Dim bl As New BusinessLayer.CLS_SucursalBAL
            ' The branch is fetched with key 1 for every operation.
            nOperacion.Sucursal = bl.GetSucursal(1)

            nOperacion.Subtotal = Row(51).ToString.Trim
            nOperacion.DescuentoImporte = 0
            nOperacion.TasaIva = 16
            nOperacion.TotalIva = Row(32).ToString.Trim
            nOperacion.TotalImporte = Row(23).ToString.Trim
            nOperacion.Observaciones1 = Row(35).ToString.Trim
            nOperacion.Observaciones2 = Row(52).ToString.Trim
            nOperacion.Observaciones3 = Row(40).ToString.Trim
            nOperacion.Observaciones4 = Row(1).ToString.Trim
            nOperacion.Observaciones5 = Row(37).ToString

            ' The sheet holds up to seven line items side by side. Item i takes its quantity from
            ' column 3+i, its description from 12+i, its amount from 25+i and its unit value from
            ' 41+i; for example, i=2 reads columns 5, 14, 27 and 43.
            For i As Integer = 0 To 6
                Dim detalle As New CLS_OperacionDetalleInfo

                ' A null quantity, unit value or amount becomes 0, so an empty item slot reaches
                ' the check below as quantity 0.
                detalle.Cantidad = IIf(IsDBNull(Row(3 + i)), 0, Row(3 + i))
                detalle.Unidades = "SERVICIO"
                detalle.Identificacion = i.ToString
                detalle.ValorUnitario = IIf(IsDBNull(Row(41 + i)), 0, Row(41 + i))
                detalle.Descripcion = Row(12 + i).ToString.Trim
                detalle.Importe = IIf(IsDBNull(Row(25 + i)), 0, Row(25 + i))

                ' Items whose quantity is not above 0 are left out, so a row with all seven
                ' quantities empty produces an operation with no detail lines.
                If detalle.Cantidad > 0 Then nOperacion.Detalle.Add(detalle)

            Next

            Return nOperacion

        Catch ex As Exception
            ' Rethrows to SaveDataToPrefacturaMinetra, whose handler shows the message and ends
            ' that file's save.
            Throw ex
        End Try
    End Function

End Class
