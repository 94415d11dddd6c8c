Imports NPOI.SS.UserModel

Namespace BusinessLayer

    ''' <summary>
    ''' Reads and writes Excel workbooks (.xls and .xlsx) through NPOI.
    ''' </summary>
    Public Class CLS_Excel

        ''' <summary>
        ''' One DataTable per sheet, named after the sheet. The first row gives the column names; a
        ''' blank or repeated name becomes "Column" and the column's position from 0 (Column6 is the
        ''' seventh column). Cells keep their value: numbers as Double, dates as Date, text as
        ''' String, formulas as their last result, blanks as DBNull. Rows with no value are left out.
        ''' With AsText every value is the text of the cell instead (columns of String): a number as
        ''' it converts to text, a date in the current culture's short date (and its time, when it
        ''' has one), as the importers that read their cells as text expect.
        ''' </summary>
        Public Shared Function GetExcelData(ByVal fileName As String, Optional ByVal AsText As Boolean = False) As DataSet
            Try
                Dim data As New DataSet
                Using stream As New IO.FileStream(fileName, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite)
                    Dim book As IWorkbook = WorkbookFactory.Create(stream)
                    For s As Integer = 0 To book.NumberOfSheets - 1
                        data.Tables.Add(ReadSheet(book.GetSheetAt(s), AsText))
                    Next
                End Using
                Return data
            Catch ex As Exception
                Throw New Exception("CLS_Excel.GetExcelData: " & ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' Writes the table to one sheet, column names in the first row: .xls for a file name
        ''' ending in .xls, else .xlsx.
        ''' </summary>
        Public Shared Sub Save2ExcelFile(ByVal table As DataTable, ByVal fileName As String)
            Try
                Dim book As IWorkbook
                If IO.Path.GetExtension(fileName).Equals(".xls", StringComparison.OrdinalIgnoreCase) Then
                    book = New NPOI.HSSF.UserModel.HSSFWorkbook()
                Else
                    book = New NPOI.XSSF.UserModel.XSSFWorkbook()
                End If
                Dim sheet As ISheet = book.CreateSheet(If(String.IsNullOrEmpty(table.TableName), "Hoja1", table.TableName))
                Dim dateStyle As ICellStyle = book.CreateCellStyle()
                dateStyle.DataFormat = book.CreateDataFormat().GetFormat("dd/MM/yyyy HH:mm:ss")
                Dim header As IRow = sheet.CreateRow(0)
                For c As Integer = 0 To table.Columns.Count - 1
                    header.CreateCell(c).SetCellValue(table.Columns(c).ColumnName)
                Next
                For r As Integer = 0 To table.Rows.Count - 1
                    Dim row As IRow = sheet.CreateRow(r + 1)
                    For c As Integer = 0 To table.Columns.Count - 1
                        Dim value As Object = table.Rows(r)(c)
                        Dim cell As ICell = row.CreateCell(c)
                        If IsDBNull(value) Then
                            Continue For
                        ElseIf TypeOf value Is Date Then
                            cell.SetCellValue(CDate(value))
                            cell.CellStyle = dateStyle
                        ElseIf TypeOf value Is Boolean Then
                            cell.SetCellValue(CBool(value))
                        ElseIf TypeOf value Is String OrElse Not IsNumeric(value) Then
                            cell.SetCellValue(value.ToString())
                        Else
                            cell.SetCellValue(CDbl(value))
                        End If
                    Next
                Next
                Using stream As New IO.FileStream(fileName, IO.FileMode.Create)
                    book.Write(stream)
                End Using
            Catch ex As Exception
                Throw New Exception("CLS_Excel.Save2ExcelFile: " & ex.Message)
            End Try
        End Sub

        ''' <summary>
        ''' Opens the file with the program the system assigns to it.
        ''' </summary>
        Public Shared Sub OpenExcelFile(ByVal fileName As String)
            Process.Start(New ProcessStartInfo(fileName) With {.UseShellExecute = True})
        End Sub

        Private Shared Function ReadSheet(ByVal sheet As ISheet, ByVal AsText As Boolean) As DataTable
            Dim table As New DataTable(sheet.SheetName)
            Dim header As IRow = sheet.GetRow(sheet.FirstRowNum)
            If header Is Nothing Then Return table
            Dim width As Integer = 0
            For r As Integer = sheet.FirstRowNum To sheet.LastRowNum
                If sheet.GetRow(r) IsNot Nothing Then width = Math.Max(width, CInt(sheet.GetRow(r).LastCellNum))
            Next
            For c As Integer = 0 To width - 1
                Dim name As String = If(CellValue(header.GetCell(c)), "").ToString().Trim()
                If name = "" OrElse table.Columns.Contains(name) Then name = "Column" & c
                table.Columns.Add(name, If(AsText, GetType(String), GetType(Object)))
            Next
            For r As Integer = sheet.FirstRowNum + 1 To sheet.LastRowNum
                Dim source As IRow = sheet.GetRow(r)
                If source Is Nothing Then Continue For
                Dim values(width - 1) As Object
                Dim hasValue As Boolean = False
                For c As Integer = 0 To width - 1
                    values(c) = If(If(AsText, CellText(source.GetCell(c)), CellValue(source.GetCell(c))), DBNull.Value)
                    hasValue = hasValue OrElse Not IsDBNull(values(c))
                Next
                If hasValue Then table.Rows.Add(values)
            Next
            Return table
        End Function

        Private Shared Function CellText(ByVal cell As ICell) As String
            Dim value As Object = CellValue(cell)
            If Not TypeOf value Is Date Then Return If(value Is Nothing, Nothing, Convert.ToString(value))
            Dim time As String = If(CDate(value).TimeOfDay = TimeSpan.Zero, "", " HH:mm:ss")
            Return CDate(value).ToString(Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern & time)
        End Function

        Private Shared Function CellValue(ByVal cell As ICell) As Object
            If cell Is Nothing Then Return Nothing
            Dim type As CellType = If(cell.CellType = CellType.Formula, cell.CachedFormulaResultType, cell.CellType)
            Select Case type
                Case CellType.Numeric
                    If DateUtil.IsCellDateFormatted(cell) Then Return cell.DateCellValue
                    Return cell.NumericCellValue
                Case CellType.String
                    Dim text As String = cell.StringCellValue
                    Return If(text = "", Nothing, text)
                Case CellType.Boolean
                    Return cell.BooleanCellValue
                Case Else
                    Return Nothing
            End Select
        End Function

    End Class

End Namespace
