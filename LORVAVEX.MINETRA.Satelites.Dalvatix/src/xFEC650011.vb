' A screen for importing invoice rows from one .xls workbook and saving them as operations. The
' load handler builds the in-memory table dtFILES and binds it to the grid, and import then
' appends a few columns of each sheet row to that table for review. Saving does not use the grid
' values: it reads each distinct workbook again and maps every sheet row, by column position, to a
' CLS_OperacionInfo that CLS_OperacionBAL saves under serie 1. The grid layout is restored on load
' and saved when the form closes.
Option Explicit On

Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports LORVAVEX.PROCNASA.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.BusinessLayer

Public Class xFEC650011

#Region "Declaraciones"
    Private dtFILES As DataTable
    Private mOPERACIONES As List(Of CLS_OperacionInfo)
    Private dtOPERACIONES As DataTable
#End Region

#Region "Control Applications"

    Private Sub xFEC650011_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            ' The table must exist before InitData binds it; in the other order the grid would be
            ' bound to Nothing and import would fail on dtFILES.
            CrateTableTmp()
            InitData()

            RestoreDevexpressLayout(Me, GridView1)

        Catch ex As Exception
            ' A load failure is only reported, and the form stays open.
            MessageBox.Show("xFEC650011_Load : " & ex.Message)
        End Try
    End Sub
    Private Sub xFEC650011_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        SaveDevexpressLayout(Me, GridView1)
    End Sub
    Private Sub bbtnImportar_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbtnImportar.ItemClick
        ImportFilePrefactura()
    End Sub
    Private Sub bbtnGuardar_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbtnGuardar.ItemClick
        Try

            Dim dtGrid As DataTable = GridControl1.DataSource
            ' An unbound or empty grid saves nothing and shows no message.
            If (Not dtGrid Is Nothing AndAlso dtGrid.Rows.Count > 0) Then
                ' Every file named in the grid rows is saved once. Each workbook is read from disk
                ' again, so the grid values themselves are not what gets saved.
                Dim FILES As New List(Of String)
                For Each Row As DataRow In dtGrid.Rows
                    ' Duplicates are dropped, so three grid rows that came from A.xls make one
                    ' entry and A.xls is saved once.
                    If Not FILES.Contains(Row("FileExcel").ToString()) Then FILES.Add(Row("FileExcel").ToString())
                Next
                For Each FileExcel As String In FILES
                    ' The first failing file stops the loop, and the success message is not shown.
                    ' Files saved before it, and rows of that file saved before the error, are not
                    ' undone. A file that succeeds returns 0, so the loop goes on.
                    If SaveDataToPrefacturaMinetra(FileExcel) < 0 Then Exit Sub
                Next
                MessageBox.Show("Informacion se guardo de forma correcta.", "Presione el botón para continuar", MessageBoxButtons.OK)
            End If

        Catch ex As Exception
            MessageBox.Show("bbtnGuardar_ItemClick : " & ex.Message)
        End Try
    End Sub
    Private Sub bbtnSalir_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbtnSalir.ItemClick
        ' Close runs FormClosing, which saves the grid layout; the caller does not dispose
        ' the screen after ShowDialog, so it is disposed here.
        Me.Close()
        Me.Dispose()
    End Sub

#End Region

#Region "Methods For Data"
    Private Sub InitData()
        Try

            ' The grid shows dtFILES itself, so rows that ReadFileData adds appear without
            ' rebinding.
            GridControl1.DataSource = dtFILES

        Catch ex As Exception
            MessageBox.Show("InitData : " & ex.Message)
        End Try
    End Sub
    Private Sub ImportFilePrefactura()

        Try

            Dim ofd As New OpenFileDialog()

            ofd.Filter = "*.xls|*.xls"
            ofd.Multiselect = False
            If ofd.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' With Multiselect off this array holds at most one path, but the loop handles any
                ' count.
                Dim FILES() As String = ofd.FileNames

                For Each FileExcel As String In FILES
                    ' Single quotes are doubled for the DataTable.Select expression: O'Brien.xls
                    ' becomes FileExcel='O''Brien.xls'.
                    Dim ftSearch As String = String.Format("{0}='{1}'", "FileExcel", FileExcel.Replace("'", "''"))
                    Dim ll_result As DataRow() = dtFILES.Select(ftSearch)
                    ' A workbook whose path already has grid rows is skipped, so importing it
                    ' twice does not duplicate rows.
                    If (ll_result IsNot Nothing AndAlso ll_result.Length = 0) Then
                        ReadFileData(FileExcel)
                    End If
                Next

            End If

        Catch ex As Exception
            MessageBox.Show("ImportFilePrefactura : " & ex.Message)
        End Try
    End Sub
    Private Sub ReadFileData(ByVal FileExcel As String)
        Try

            ' Only the first table of the workbook is read.
            Dim dsData As DataSet = CLS_Excel.GetExcelData(FileExcel)
            If (dsData IsNot Nothing AndAlso dsData.Tables.Count > 0) Then
                Dim dtFilePrefact As DataTable = dsData.Tables(0)
                For Each Row As Data.DataRow In dtFilePrefact.Rows
                    Dim _row As DataRow = dtFILES.NewRow()
                    _row("FileExcel") = FileExcel
                    ' The same column positions are mapped again in GetOperacionInfoFromRow (39
                    ' Rfc, 37 name, 28 IVA, 21 total, 19 folio). A value that cannot fill a Double
                    ' column throws here. The rows already added stay in the grid.
                    _row("Rfc") = Row.Item(39)
                    _row("Name") = Row.Item(37)
                    _row("Iva") = Row.Item(28)
                    _row("Total") = Row.Item(21)
                    _row("Folio") = Row.Item(19)
                    dtFILES.Rows.Add(_row)
                Next

            End If

        Catch ex As Exception
            MessageBox.Show("ReadFileData : " & ex.Message)
        End Try
    End Sub

#End Region

#Region "Methods For Crate"
    Private Sub CrateTableTmp()
        Try

            Dim dtTable As DataTable = New DataTable("FILEs")
            Dim dcColumn As DataColumn

            ' NUM_DOC numbers rows as they are added, starting at 0 and stepping by 1 by default.
            dcColumn = New DataColumn("NUM_DOC", GetType(Integer))
            dcColumn.AutoIncrement = True
            dtTable.Columns.Add(dcColumn)

            dcColumn = New DataColumn("FileExcel", GetType(String))
            dtTable.Columns.Add(dcColumn)
            dcColumn = New DataColumn("Rfc", GetType(String))
            dtTable.Columns.Add(dcColumn)
            dcColumn = New DataColumn("Name", GetType(String))
            dtTable.Columns.Add(dcColumn)
            dcColumn = New DataColumn("Iva", GetType(Double))
            dtTable.Columns.Add(dcColumn)
            dcColumn = New DataColumn("Total", GetType(Double))
            dtTable.Columns.Add(dcColumn)
            dcColumn = New DataColumn("Folio", GetType(Double))
            dtTable.Columns.Add(dcColumn)


            ' dtFILES is assigned only after every column is added, so it stays Nothing if
            ' building the table fails.
            dtFILES = dtTable

        Catch ex As Exception
            MessageBox.Show("CrateTableTmp : " & ex.Message)
        End Try
    End Sub
#End Region

#Region "SaveData"
    ''' <summary>
    ''' The function has no Return on success, so it returns the Integer default 0 then, and -1
    ''' after any error.
    ''' </summary>
    Private Function SaveDataToPrefacturaMinetra(ByVal FileExcel As String) As Integer
        Try

            Dim dsData As DataSet = CLS_Excel.GetExcelData(FileExcel)
            If (dsData IsNot Nothing AndAlso dsData.Tables.Count > 0) Then
                Dim dtFilePrefact As DataTable = dsData.Tables(0)

                For Each Row As Data.DataRow In dtFilePrefact.Rows

                    Dim operacion As CLS_OperacionInfo = Me.GetOperacionInfoFromRow(Row)
                    Dim bl As New CLS_SerieBAL()
                    ' Every row is saved with serie 1. A new business object and serie lookup are
                    ' made for each row.
                    Dim serie As CLS_SerieInfo = bl.GetSerie(1)
                    Dim operacionBal As New CLS_OperacionBAL()
                    operacionBal.Save(serie, operacion)

                Next

            End If

        Catch ex As Exception
            ' Errors are reported here and not rethrown; -1 tells the caller to stop.
            MessageBox.Show(String.Format("SaveDataToPrefacturaMinetra : {0}", ex.Message))
            Return -1
        End Try

    End Function
    ''' <summary>
    ''' Builds one operation from one sheet row by fixed column positions and fills the fields not
    ''' read from the row with fixed values.
    ''' </summary>
    Private Function GetOperacionInfoFromRow(ByVal Row As Data.DataRow) As CLS_OperacionInfo
        Try

            Dim operacion As CLS_OperacionInfo = New CLS_OperacionInfo()
            ' The invoice date is the moment of saving, not a value from the workbook.
            operacion.FechaFactura = DateTime.Now
            operacion.FormaPago = Row(20).ToString.Trim()
            operacion.CondicionesPago = "CONTADO"
            operacion.MetodoPago = Row(35).ToString.Trim()
            operacion.MotivoDescuento = ""
            operacion.Moneda = "MXN"
            operacion.Paridad = 1
            operacion.NumeroOrden = "0"
            operacion.NumeroControl = Row(19).ToString.Trim()
            operacion.NumeroRemision = "0"

            'RECEPTOR
            operacion.Receptor.RazonSocial = Row(37).ToString.Trim()
            operacion.Receptor.NombreComercial = Row(37).ToString.Trim()
            operacion.Receptor.Rfc = Row(39).ToString.Trim()

            'DOMICILIO
            operacion.Receptor.DomicilioFical.Calle = Row(17).ToString.Trim()
            operacion.Receptor.DomicilioFical.noExterior = "0"
            operacion.Receptor.DomicilioFical.noInterior = "0"
            operacion.Receptor.DomicilioFical.Referencia = "."
            operacion.Receptor.DomicilioFical.Colonia = Row(8).ToString.Trim()
            operacion.Receptor.DomicilioFical.Localidad = "."
            operacion.Receptor.DomicilioFical.Municipio = Row(7).ToString.Trim()
            operacion.Receptor.DomicilioFical.Estado = Row(18).ToString.Trim()
            operacion.Receptor.DomicilioFical.Pais = "MEXICO"
            operacion.Receptor.DomicilioFical.CodigoPostal = "0"
            'Recurso Adicional
            operacion.Receptor.Telefono = "."
            operacion.Receptor.Email = Row(9).ToString.Trim()
            Dim tmpBAL As New CLS_SucursalBAL()
            ' Every operation is assigned sucursal 1.
            operacion.Sucursal = tmpBAL.GetSucursal(1)

            ' TOTALES - IMPUESTOS
            operacion.Subtotal = Row(41).ToString.Trim()
            operacion.DescuentoImporte = 0
            operacion.TasaIva = 16
            operacion.TotalIva = Row(28).ToString.Trim()
            operacion.TotalImporte = Row(21).ToString.Trim()

            ' Datos adicionales 
            operacion.NumCtaPago = Row(10).ToString.Trim()
            operacion.Observaciones1 = "."
            operacion.Observaciones2 = "."
            operacion.Observaciones3 = Row(38).ToString.Trim()
            operacion.Observaciones4 = Row(40).ToString.Trim()

            'Agregamos Conceptos - Detalle
            For i As Integer = 0 To 4
                Dim detalle As New CLS_OperacionDetalleInfo()
                ' A null cell becomes 0 here, and "NO APICA" for the unit.
                detalle.Cantidad = IIf(IsDBNull(Row(2 + i)), 0, Row(2 + i))
                detalle.Unidades = IIf(IsDBNull(Row(29 + i)), "NO APICA", Row(29 + i).ToString)
                detalle.Identificacion = i.ToString()
                detalle.ValorUnitario = IIf(IsDBNull(Row(23 + i)), 0, Row(23 + i))

                detalle.Descripcion = Row(11 + i).ToString.Trim()
                detalle.Importe = IIf(IsDBNull(Row(42 + i)), 0, Row(42 + i))

                ' Slots with a zero or null unit value are left out, so an operation can end with
                ' no detail lines.
                If (detalle.ValorUnitario <> 0) Then
                    operacion.Detalle.Add(detalle)
                End If

            Next

            Return operacion
        Catch ex As Exception
            ' The exception goes up to the catch in SaveDataToPrefacturaMinetra, which shows it
            ' and returns -1.
            Throw ex
        End Try
    End Function
#End Region

End Class
