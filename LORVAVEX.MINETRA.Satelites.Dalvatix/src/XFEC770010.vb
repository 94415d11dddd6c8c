''' <summary>
''' Fills the list view from a DataTable, with one header per column and one item per row, then
''' widens the first column.
''' </summary>
Public Class XFEC770010

    Private Sub XFEC770010_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub

    Public Sub ListarDetalles(ByVal dt As DataTable)
        ' Las cabeceras
        For Each column As DataColumn In dt.Columns
            lstDetalles.Columns.Add(column.ColumnName, column.ColumnName)
        Next
        ' Data
        For Each row As DataRow In dt.Rows
            ' Procesar cada una de las filas
            Dim lstItem As New ListViewItem
            ' Column 0 becomes the item text, so subitems start at index 1 to line up with the
            ' remaining headers.
            lstItem.Text = row(0).ToString
            ' Las siguientes columnas
            For iCol As Integer = 1 To dt.Columns.Count - 1
                lstItem.SubItems.Add(row(iCol).ToString)
            Next
            lstDetalles.Items.Add(lstItem)
        Next
        ' Ajustes visuales
        If Not lstDetalles Is Nothing AndAlso dt.Columns.Count > 0 Then
            ' A table with no columns adds no header, so Columns(0) would not exist.
            lstDetalles.Columns(0).Width = 250
        End If
    End Sub

End Class
