' Shows a DataTable in a grid and gives the user toolbar actions to close, preview, search and
' export it. SetDataSource must bind the data first, since every other action works on the same
' grid and its view. The Excel and PDF buttons each ask for a path and pass it to
' ExportToExceltoPdf. That routine adjusts the view's print options, picks the writer from the
' file extension, then opens the result or reports failure.
Imports DevExpress.XtraGrid
Imports System.IO
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraBars

Public Class xFEC790010
    ''' <summary>
    ''' Callers bind data here; without it the grid, preview and exports have no rows.
    ''' </summary>
    Public Sub SetDataSource(ByVal dt As System.Data.DataTable)
        Me.ParamGridControl.DataSource = dt
    End Sub

    Private Sub AceptarXMLBarButtonItem_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles AceptarXMLBarButtonItem.ItemClick
        Me.Close()
    End Sub

    Private Sub VPreviaBarButtonItem_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles VPreviaBarButtonItem.ItemClick
        ParamGridControl.ShowPrintPreview()
    End Sub

    Private Sub BuscarBarButtonItem1_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BuscarBarButtonItem1.ItemClick
        ' Acts as a toggle: a visible find panel is unpinned and hidden, a hidden one is pinned
        ' open.
        If Me.ParametrosGridView.IsFindPanelVisible Then
            Me.ParametrosGridView.OptionsFind.AlwaysVisible = False
        Else
            Me.ParametrosGridView.OptionsFind.AlwaysVisible = True
        End If
    End Sub

    Private Sub ExportToExelBarButtonItem_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles ExportToExelBarButtonItem.ItemClick
        Using saveDialog As New SaveFileDialog
            saveDialog.Filter = "Exel (2010) (.xlsx)|*.xlsx"
            ' Only Cancel is screened out, so any other dialog result passes the chosen name on.
            If saveDialog.ShowDialog <> DialogResult.Cancel Then
                ' Both export handlers pass True, so printed columns are fitted to the page width.
                ExportToExceltoPdf(saveDialog.FileName, Me.ParametrosGridView, Me.ParamGridControl, True)
            End If
        End Using
    End Sub

    Private Sub ExportToPDFBarButtonItem_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles ExportToPDFBarButtonItem.ItemClick
        Using saveDialog As New SaveFileDialog
            saveDialog.Filter = "PDF (.pdf)|*.pdf"
            If saveDialog.ShowDialog <> DialogResult.Cancel Then
                ExportToExceltoPdf(saveDialog.FileName, Me.ParametrosGridView, Me.ParamGridControl, True)
            End If
        End Using

    End Sub

    Private Sub ExportToExceltoPdf(ByVal FileName As String, ByVal DataView As DevExpress.XtraGrid.Views.Grid.GridView, ByVal GridC As DevExpress.XtraGrid.GridControl, ByVal AutoSize As Boolean)

        ' The extension keeps its leading dot, so "C:\r\a.XLSX" yields ".XLSX", which is
        ' lowercased below to match ".xlsx".
        Dim extension As String = New System.IO.FileInfo(FileName).Extension

        ' These settings are made on the view itself, so they remain in effect for later previews
        ' and exports.
        DataView.OptionsPrint.PrintFooter = False
        DataView.OptionsPrint.UsePrintStyles = False
        DataView.OptionsPrint.AutoWidth = AutoSize
        DataView.OptionsPrint.ExpandAllDetails = True
        DataView.OptionsPrint.ExpandAllGroups = True
        DataView.OptionsBehavior.AutoPopulateColumns = True
        DataView.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Flat
        DataView.BestFitColumns()

        ' Text mode writes cells as their displayed text rather than typed values, and SingleFile
        ' puts all rows in one file.
        Dim xlsxOptions As New DevExpress.XtraPrinting.XlsxExportOptions(TextExportMode.Text)
        xlsxOptions.ExportMode = XlsxExportMode.SingleFile


        ' The extension is compared without regard to case; any other extension matches no case
        ' and nothing is written.
        Select Case extension.ToLowerInvariant()
            Case ".xls"
                GridC.ExportToXls(FileName)
            Case ".xlsx"
                GridC.ExportToXlsx(FileName, xlsxOptions)
            Case ".pdf"
                GridC.ExportToPdf(FileName)
            Case Else


        End Select

        ' The file's presence on disk decides between opening it and reporting that saving failed.
        If File.Exists(FileName) Then
            ' Any exception while opening is caught and shown, after which the completion message
            ' still appears.
            Try
                System.Diagnostics.Process.Start(FileName)
            Catch
                Dim msg As String = "El archivo no se pudo abrir." + Environment.NewLine + Environment.NewLine + "Path: " + FileName
                Dim caption As String = "Error!"
                Dim buttons As MessageBoxButtons = MessageBoxButtons.OK
                Dim icon As MessageBoxIcon = MessageBoxIcon.Error
                MessageBox.Show(msg, caption, buttons, icon)
            End Try
        Else
            Dim msg As String = "El archivo no se pudo guardar." + Environment.NewLine + Environment.NewLine + "Path: " + FileName
            Dim caption As String = "Error!"
            Dim buttons As MessageBoxButtons = MessageBoxButtons.OK
            Dim icon As MessageBoxIcon = MessageBoxIcon.Error
            MessageBox.Show(msg, caption, buttons, icon)
            ' Leaving here keeps the completion message from following a save failure.
            Exit Sub
        End If
        MessageBox.Show("Exportación Terminada", "Exportación", MessageBoxButtons.OK)

    End Sub

End Class
