' Loads the first worksheet of a user-chosen .xls file into the grid and saves the first data row
' as one operation with its detail lines. The button handler calls OpenFileDialog, which writes
' the chosen path into the bar edit item and sets the shared bArchivoSeleccionado flag. The
' handler reads that flag right after the call to decide whether to go on. bEnableEvents stops the
' handler from re-entering while an import runs.
Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.PROCNASA.BusinessLayer
Imports LORVAVEX.MINETRA.DataLayer.Helper
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraReports.UI
Public Class xFEC640010

    ''' <summary>
    ''' Set only by OpenFileDialog: true when the dialog returned OK with a non-empty file name.
    ''' </summary>
    Private bArchivoSeleccionado As Boolean

    Private Sub ExcelFileNameRepositoryItemButtonEdit_ButtonClick(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles ExcelFileNameRepositoryItemButtonEdit.ButtonClick
        ' Clearing bEnableEvents first stops a second click from starting another import; the
        ' Finally block restores it on every path.
        If bEnableEvents Then
            bEnableEvents = False

            Cursor = Cursors.WaitCursor
            Try
                ' On cancel the edit value keeps its previous file name and nothing is read.
                OpenFileDialog(Me.ExcelFileNameBarEditItem)
                ' Exit Try still runs the Finally block, so the flag and cursor are reset.
                If Not bArchivoSeleccionado Then Exit Try
                Dim Excel As DataSet = LORVAVEX.PROCNASA.BusinessLayer.CLS_Excel.GetExcelData(Me.ExcelFileNameBarEditItem.EditValue)
                If Not Excel Is Nothing AndAlso Excel.Tables.Count > 0 Then
                    Dim Tabla As DataTable = Excel.Tables(0)
                    FileToIImporGridControl.DataSource = Tabla
                    Dim Inserciones = New CLS_OperacionInfo()
                    ' Fields are read from the first row by fixed column position, so the sheet
                    ' layout must match these indexes; a sheet with no rows raises an exception
                    ' here, which the Catch reports.
                    Dim Nombre = Tabla.Rows(0)(34).ToString.Trim
                    Dim TipoComprobante = Tabla.Rows(0)(20).ToString.Trim
                    Dim FormaPago = "."
                    Dim serie = Tabla.Rows(0)(10).ToString.Trim
                    Dim Folio = Tabla.Rows(0)(11).ToString.Trim
                    Dim LugarcExpedicion = "."
                    Dim MetodoPago = "."
                    Dim NumRegIdTrib = "."
                    Dim RfcReceptor = Tabla.Rows(0)(11).ToString.Trim
                    Dim Concepto As CLS_OperacionDetalleInfo
                    Dim Dia = Tabla.Rows(0)(2).ToString.Trim
                    Dim Correo = "."
                    With Inserciones
                        .Receptor.Rfc = Tabla.Rows(0)(0).ToString.Trim
                        .Receptor.NombreComercial = Tabla.Rows(0)(34).ToString.Trim
                    End With
                    For tt = 0 To 6
                        Concepto = New CLS_OperacionDetalleInfo
                        ' For tt = 2, quantity comes from column 5, unit value from column 27 and
                        ' description from column 14; a DBNull quantity or value becomes 0.
                        Concepto.Cantidad = IIf(IsDBNull(Tabla.Rows(0)(3 + tt)) = True, CDec(0), Tabla.Rows(0)(3 + tt))
                        Concepto.ValorUnitario = IIf(IsDBNull(Tabla.Rows(0)(25 + tt)) = True, CDec(0), Tabla.Rows(0)(25 + tt))
                        Concepto.Descripcion = Tabla.Rows(0)(12 + tt).ToString.Trim
                        Inserciones.Detalle.Add(Concepto)
                    Next

                    Dim PreFacBAL = New CLS_OperacionBAL
                    ' Save runs on the UI thread under the wait cursor, and any exception it
                    ' raises ends in the message box below.
                    PreFacBAL.Save(Inserciones)

                End If
                
            Catch ex As Exception ' Mostrar los errores que pudieran presentarse
                MessageBox.Show(String.Format("ExcelFileNameRepositoryItemButtonEdit_ButtonClick: {0}", ex.Message))
            Finally
                SetProgramMessage("")
                bEnableEvents = True
                Cursor = Cursors.Default
            End Try

        End If

    End Sub

    Private Sub OpenFileDialog(ByVal Sender As Object)
        bArchivoSeleccionado = False
        Try
            Using DlgOpenFile As New OpenFileDialog()
                With DlgOpenFile
                    .Filter = "*.xls|*.xls"
                    .Title = "Seleccione un archivo de excel"
                    ' AndAlso skips the file name test when the dialog is cancelled.
                    bArchivoSeleccionado = .ShowDialog() = DialogResult.OK AndAlso Not String.IsNullOrEmpty(.FileName)
                    If bArchivoSeleccionado Then
                        ' Sender is typed Object, so EditValue is resolved late-bound at run time;
                        ' an object without that property raises an error that the Catch below
                        ' shows.
                        Sender.EditValue = .FileName
                    End If
                End With
            End Using
        Catch ex As Exception
            MessageBox.Show(String.Format("OpenFileDialog: {0}", ex.Message))

        End Try

    End Sub
    Private Sub ExitBarLargeButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles ExitBarLargeButtonItem.ItemClick
        Me.Close()
    End Sub
End Class
