Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.MINETRA.WinForms.dbFACTURaNTsralriRaSetTableAdapters
Imports LORVAVEX.PROCNASA

''' <summary>
''' 008's library classes: the ribbon configuration's TableAdapter and the typed DataSet of the reports' controls.
''' </summary>
Public Class LibraryTests

    ''' <summary>
    ''' The TableAdapter inserts, reads, updates and deletes ribbon items of the Estuder database through
    ''' the program's connection string.
    ''' </summary>
    <Fact>
    Public Sub RibbonTableAdapterWritesThroughTheProgramsDatabase()
        SignIn()
        Dim description As String = "Grupo " & Guid.NewGuid().ToString("N").Substring(0, 8)
        Using adapter As New dbRibbonConfigurationTableAdapter
            Assert.Equal(1, adapter.Insert(0, description, Nothing, 7, 1))
            Dim table As dbFACTURaNTsralriRaSet.dbRibbonConfigurationDataTable = adapter.GetData()
            Dim row As DataRow = table.Rows.Cast(Of DataRow)().Single(Function(r) CStr(r("Description")) = description)
            row("Description") = description & " cambiado"
            Assert.Equal(1, adapter.Update(row))

            Dim stored As DataTable = DataAccess.SqlHelper.ExecuteDatatable("SELECT * FROM dbRibbonConfiguration WHERE Id = " & CInt(row("Id")), [GLOBAL].CONFIG.EstuderConnectionString)
            Assert.Equal(description & " cambiado", stored.Rows(0)("Description"))
            Assert.Equal(7, CInt(stored.Rows(0)("Order")))

            Assert.Equal(1, adapter.Delete(CInt(row("Id")), 0, description & " cambiado", Nothing, 7, 1))
            Assert.DoesNotContain(adapter.GetData().Rows.Cast(Of DataRow)(), Function(r) CInt(r("Id")) = CInt(row("Id")))
        End Using
    End Sub

    ''' <summary>
    ''' The typed DataSet keeps typed rows in its six tables and reads them back from its XML.
    ''' </summary>
    <Fact>
    Public Sub ReportsDataSetKeepsTypedRowsThroughItsXml()
        Dim data As New ReportsDataSet
        data.FieldsXtraUserControl.AddFieldsXtraUserControlRow("Total", "TOTAL", "1", "5", "Importe", "NUMERO", "")
        Dim filter As ReportsDataSet.BuildFilterXtraUserControlRow = CType(data.BuildFilterXtraUserControl.NewRow(), ReportsDataSet.BuildFilterXtraUserControlRow)
        filter.FilterName = "@Fecha"
        filter.ObligatorioChekEdit = 1
        data.BuildFilterXtraUserControl.Rows.Add(filter)
        Dim xml As New StringWriter
        data.WriteXml(xml, XmlWriteMode.WriteSchema)

        Dim read As New ReportsDataSet
        read.ReadXml(New StringReader(xml.ToString()))
        Assert.Equal("TOTAL", read.FieldsXtraUserControl(0).ColumnName)
        Dim readFilter As ReportsDataSet.BuildFilterXtraUserControlRow = CType(read.BuildFilterXtraUserControl.Rows(0), ReportsDataSet.BuildFilterXtraUserControlRow)
        Assert.Equal("@Fecha", readFilter.FilterName)
        Assert.Equal(1, readFilter.ObligatorioChekEdit)
        Assert.True(readFilter.IsFieldNameNull())
    End Sub

End Class
