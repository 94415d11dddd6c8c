Imports DevExpress.XtraGrid

Namespace Common.Classes

    ''' <summary>
    ''' Excel files from the grids.
    ''' </summary>
    Public Class CLS_Excel

        ''' <summary>
        ''' Writes the grid's rows to a new workbook in the temporary folder and opens it.
        ''' </summary>
        Public Shared Sub ExportAndOpenExcelFile(ByVal Grid As GridControl)
            Dim fileName As String = IO.Path.Combine(IO.Path.GetTempPath(), String.Format("{0}_{1:yyyyMMddHHmmss}.xlsx", If(Grid.Name, "Datos"), Now))
            Grid.ExportToXlsx(fileName, New DevExpress.XtraPrinting.XlsxExportOptions(DevExpress.XtraPrinting.TextExportMode.Value))
            LORVAVEX.PROCNASA.BusinessLayer.CLS_Excel.OpenExcelFile(fileName)
        End Sub

        ''' <summary>
        ''' The name of the Excel 97-2003 file the user chooses to save, "" when cancelled.
        ''' </summary>
        Public Shared Function AskForExcelFileNameToSave() As String
            Return AskFileName("Libro de Excel 97-2003 (*.xls)|*.xls", "xls")
        End Function

        ''' <summary>
        ''' The name of the Excel (.xlsx) file the user chooses to save, "" when cancelled.
        ''' </summary>
        Public Shared Function AskForExcelFileNameToSave2() As String
            Return AskFileName("Libro de Excel (*.xlsx)|*.xlsx", "xlsx")
        End Function

        Private Shared Function AskFileName(ByVal filter As String, ByVal extension As String) As String
            Using dialog As New SaveFileDialog With {.Filter = filter, .DefaultExt = extension, .AddExtension = True, .OverwritePrompt = True}
                Return If(dialog.ShowDialog() = DialogResult.OK, dialog.FileName, "")
            End Using
        End Function

    End Class

    ''' <summary>
    ''' The column layout of grids, kept per user and key in the settings folder.
    ''' </summary>
    Public Class CLS_xtraGridControl

        ''' <summary>
        ''' Saves the order, width and visibility of the view's columns under the key.
        ''' </summary>
        Public Sub SaveDevexpressLayout(ByVal Key As String, ByVal View As DevExpress.XtraGrid.Views.Grid.GridView)
            Dim layout As New XElement("Layout", View.Columns.Cast(Of DevExpress.XtraGrid.Columns.GridColumn)().Select(
                Function(c) New XElement("Column", New XAttribute("FieldName", c.FieldName), New XAttribute("VisibleIndex", c.VisibleIndex), New XAttribute("Width", c.Width))))
            IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(FileName(Key)))
            layout.Save(FileName(Key))
        End Sub

        ''' <summary>
        ''' Applies the layout saved under the key, when there is one.
        ''' </summary>
        Public Sub RestoreDevexpressLayout(ByVal Key As String, ByVal View As DevExpress.XtraGrid.Views.Grid.GridView)
            If Not IO.File.Exists(FileName(Key)) Then Exit Sub
            For Each c As XElement In XElement.Load(FileName(Key)).Elements("Column")
                Dim column As DevExpress.XtraGrid.Columns.GridColumn = View.Columns.ColumnByFieldName(CStr(c.Attribute("FieldName")))
                If column Is Nothing Then Continue For
                column.Width = CInt(c.Attribute("Width"))
                column.VisibleIndex = CInt(c.Attribute("VisibleIndex"))
            Next
        End Sub

        Private Shared Function FileName(ByVal Key As String) As String
            Dim user As String = If(LORVAVEX.PROCNASA.GLOBAL.gUsuario Is Nothing, "", LORVAVEX.PROCNASA.GLOBAL.gUsuario.Login)
            Return IO.Path.Combine(LORVAVEX.PROCNASA.BusinessLayer.CLS_Config99.SettingsDirectory(), "Layouts", user, Key & ".xml")
        End Function

    End Class

End Namespace
