' Queries a year's and month's vouchers into a grid, highlights cancelled rows, and can export the
' grid to Excel or write a monthly SAT text file from it. Consultar stores the chosen year and
' month in m_anio and m_mes and binds a sorted DataView to GridControl1. Generar archivo then
' works only while the editors still match those stored values, so a query of the same month must
' come first. CLS_ComprobanteBAL does both the querying and the file writing.
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraEditors.Repository
Imports System.IO
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.BusinessLayer
Imports LORVAVEX.MINETRA.WinForms.Common
Imports LORVAVEX.MINETRA.WinForms.Common.Classes
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.eFacturasWinForms

Public Class xFEC560010

    Dim TempGridCheckMarksSelection As GridCheckMarksSelection


#Region " Declaration "
    ''' <summary>
    ''' Set by Consultar before it validates anything, so a rejected query still updates them. For
    ''' example, querying "marzo" of 2024 stores 3 and 2024.
    ''' </summary>
    Private m_mes As Integer
    Private m_anio As Integer
    ''' <summary>
    ''' Blocks a second Excel export from starting while one is still running. The export handler
    ''' resets it in its Finally block.
    ''' </summary>
    Private bEnableEvents As Boolean = True
    Private InvoiceFunctions As CLS_Invoices
#End Region

#Region " Form Handlers "

    Private Sub xFEC560010_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Needs GridView1 to already contain an "isCancelled" column when the form loads.
        CreateImageColumn()
        benumAnio.EditValue = Now.Year
        ' MonthName returns the name in the current culture, but GetMesNumber matches only Spanish
        ' names. This default therefore maps to a real month only under a Spanish-language
        ' culture.
        becmbMes.EditValue = MonthName(Now.Month, False)
        sbpVersion.Caption = "v" + My.Application.Info.Version.ToString()
        InvoiceFunctions = New CLS_Invoices
    End Sub

#End Region

#Region " Ribbon Navigation Bar Handlers "

    Private Sub bbtnGenerarArchivo_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbtnGenerarArchivo.ItemClick
        Try
            ' If the year or month was changed after the last query, the user must query again so
            ' the file matches what the grid shows. An empty editor makes the conversion throw,
            ' and the Catch below reports it.
            If m_anio <> CType(benumAnio.EditValue, Integer) OrElse m_mes <> GetMesNumber((becmbMes.EditValue).ToString) Then
                MessageBox.Show("Seleccione un mes a consultar.")
                Exit Sub
            End If
            ' The grid has no DataView until Consultar has run, so this check and the one above
            ' require a query of the chosen month before a file can be generated.
            Dim dv As DataView = GridControl1.DataSource
            If (dv IsNot Nothing) Then
                Dim CompaniaBal As New CLS_CompaniaBAL
                Dim CompaniaInfo As CLS_CompaniaInfo = CompaniaBal.GetCompaniaInfo()
                ' With RFC "ABC123", month 3 and year 2024, the suggested name is
                ' "1ABC123032024.txt". PadLeft makes the month always two digits.
                Dim FileName As String = "1" + CompaniaInfo.Rfc.Trim() + _
                m_mes.ToString().PadLeft(2, "0") + _
                m_anio.ToString.PadLeft(4, "0") + _
                ".txt"
                SaveFileDialog1.FileName = FileName
                SaveFileDialog1.Filter = "Archivo SAT(*.txt)|*.txt"
                ' Any dialog result other than Cancel goes on to write the file.
                If SaveFileDialog1.ShowDialog() <> Windows.Forms.DialogResult.Cancel Then
                    FileName = SaveFileDialog1.FileName

                    dv = GridControl1.DataSource
                    ' Passes the underlying table, so the report receives the table's own row
                    ' order, not the view's folio sort.
                    Dim dt As DataTable = dv.Table
                    Dim ComprobanteBal As New CLS_ComprobanteBAL
                    ComprobanteBal.CreateMonthlySatReport(dt, FileName, m_anio, m_mes)
                    ' Opens the result with the shell's default handler, but only if the report
                    ' actually created the file.
                    If File.Exists(FileName) Then
                        Process.Start(FileName)
                    End If
                End If
            Else
                MessageBox.Show("Seleccione un mes a consultar.")
            End If
        Catch ex As Exception
            MessageBox.Show("" + ex.Message)
        End Try

    End Sub


    Private Sub bbtnExportarExcel_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbtnExportarExcel.ItemClick
        If bEnableEvents = False Then Exit Sub
        Me.bEnableEvents = False
        Me.Cursor = Cursors.WaitCursor
        Try

            CLS_Excel.ExportAndOpenExcelFile(Me.GridControl1)

        Catch ex As Exception
            MessageBox.Show(String.Format("ExportExcelBarLargeButtonItem_ItemClick: {0}", ex.Message()))
        Finally
            Me.bEnableEvents = True
            Me.Cursor = Cursors.[Default]
        End Try
    End Sub

    ''' <summary>
    ''' Clearing the DataSource first means a rejected or failed query leaves no DataView. Generar
    ''' archivo then refuses to run.
    ''' </summary>
    Private Sub bbtnConsultar_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbtnConsultar.ItemClick
        Try

            Dim sat As New CLS_ComprobanteBAL
            GridControl1.DataSource = Nothing
            m_anio = CType(benumAnio.EditValue, Integer)
            m_mes = GetMesNumber((becmbMes.EditValue).ToString)
            Me.Text = String.Format("Reporte mensual SAT [{0}]", (becmbMes.EditValue).ToString)
            ' Rejects any year of 2008 or earlier.
            If m_anio <= 2008 Then
                MessageBox.Show("Especifique un año valido dentro del rango [2009-2050]", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            ' GetMesNumber returns 0 for any name it does not recognize, so this catches an
            ' unmatched month.
            If m_mes <= 0 Then
                MessageBox.Show("Especifique un mes dentro del rango [enero-diciembre]", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            Dim dt As DataTable = sat.GetComprobantesToReportTable(m_anio, m_mes)
            Dim dv As New DataView(dt)
            ' Orders the rows by folio series, then by folio number. Both columns must exist in
            ' the returned table, otherwise the view throws and the error is shown below.
            dv.Sort = "FolioSeries,FolioNumber"
            GridControl1.DataSource = dv

        Catch ex As Exception
            MessageBox.Show("" + ex.Message)
        End Try
    End Sub

    
    Private Sub GridView1_RowStyle(ByVal sender As Object, ByVal e As RowStyleEventArgs) Handles GridView1.RowStyle
        Dim View As GridView = sender
        ' Negative handles belong to special rows such as group rows, which have no data cell to
        ' read.
        If e.RowHandle >= 0 Then
            Dim isCancelled As Boolean = CType(View.GetRowCellValue(e.RowHandle, View.Columns("isCancelled")), Boolean)
            If isCancelled Then
                e.Appearance.BackColor = Color.Salmon
                e.Appearance.BackColor2 = Color.SeaShell
            End If
        End If
    End Sub

#End Region

#Region " Private Methods "
    Private Function GetMesNumber(ByVal MesName As String) As Integer
        ' Lowercasing makes the match case-insensitive, so "Marzo" and "MARZO" both give 3.
        Select Case MesName.ToLower
            Case "enero"
                Return 1
            Case "febrero"
                Return 2
            Case "marzo"
                Return 3
            Case "abril"
                Return 4
            Case "mayo"
                Return 5
            Case "junio"
                Return 6
            Case "julio"
                Return 7
            Case "agosto"
                Return 8
            Case "septiembre"
                Return 9
            Case "octubre"
                Return 10
            Case "noviembre"
                Return 11
            Case "diciembre"
                Return 12
        End Select
        Return 0
    End Function

    Private Sub CreateImageColumn()
        ' Registers a check editor that draws the Deleted image when checked. Bound to
        ' "isCancelled", it marks cancelled rows with that icon.
        Dim combo As RepositoryItemCheckEdit = TryCast(Me.GridControl1.RepositoryItems.Add("CheckEdit"), RepositoryItemCheckEdit)
        combo.PictureChecked = My.Resources.Deleted
        combo.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Custom
        With Me.GridView1.Columns("isCancelled")
            .ColumnEdit = combo
            .Caption += ""
        End With
    End Sub

#End Region

    Private Sub BarLargeButtonItemSalir_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarLargeButtonItemSalir.ItemClick
        Me.Close()
    End Sub

    Private Sub BarLargeButtonItemAyuda_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarLargeButtonItemAyuda.ItemClick
        Process.Start("")
    End Sub

   
End Class
