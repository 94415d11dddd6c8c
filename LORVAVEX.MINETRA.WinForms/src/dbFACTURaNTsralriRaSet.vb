''' <summary>
''' The typed DataSet that dbFACTURaNTsralriRaSetTableAdapters.dbRibbonConfigurationTableAdapter fills and
''' updates (its generated file is not in the first commit): the ribbon configuration table of the
''' Estuder database, with the columns the adapter maps.
''' </summary>
Public Class dbFACTURaNTsralriRaSet
    Inherits DataSet

    Public Sub New()
        DataSetName = "dbFACTURaNTsralriRaSet"
        Tables.Add(New dbRibbonConfigurationDataTable())
    End Sub

    Public ReadOnly Property dbRibbonConfiguration As dbRibbonConfigurationDataTable
        Get
            Return CType(Tables("dbRibbonConfiguration"), dbRibbonConfigurationDataTable)
        End Get
    End Property

    Public Class dbRibbonConfigurationDataTable
        Inherits DataTable

        Public Sub New()
            MyBase.New("dbRibbonConfiguration")
            Dim id As DataColumn = Columns.Add("Id", GetType(Integer))
            id.AutoIncrement = True
            id.AutoIncrementSeed = -1
            id.AutoIncrementStep = -1
            Columns.Add("ParentId", GetType(Integer))
            Columns.Add("Description", GetType(String))
            Columns.Add("MenuOptionId", GetType(Long))
            Columns.Add("Order", GetType(Integer))
            Columns.Add("ItemType", GetType(Integer))
            PrimaryKey = {id}
        End Sub

    End Class

End Class
