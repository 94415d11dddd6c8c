Imports LORVAVEX.MINETRA.Satelites.ComprasCore.DataLayer

Namespace BusinessLayer

    ''' <summary>
    ''' The statuses of the purchase documents (book COM_Estatus: Clave, Descripcion), seeded with the
    ''' statuses the filling and authorization of requisitions write.
    ''' </summary>
    Public Class CLS_EstatusBAL
        Inherits InventCore.BusinessLayer.CLS_CatalogoBAL

        Public Sub New()
            MyBase.New(CLS_EstatusDAL.BookName, CLS_EstatusDAL.SubSetName, "Estatus de Documentos de Compras",
                       "PC:PENDIENTE DE COMPRA", "AC:AUTORIZADO", "SP:SURTIDO PARCIAL", "ST:SURTIDO TOTAL")
        End Sub

        Public Function GetHelp_Estatus() As Integer
            Return GetHelp()
        End Function

    End Class

    ''' <summary>
    ''' The purchase price list (book COM_ListaPrecios): the price of an article from a supplier.
    ''' </summary>
    Public Class CLS_ListaPreciosBAL
        Inherits InventCore.BusinessLayer.CLS_CatalogoBAL

        Public Sub New()
            MyBase.New(CLS_ListaPreciosDAL.BookName, CLS_ListaPreciosDAL.SubSetName, "Lista de Precios de Compra")
            Fields = {"ClaveArticulo", "PrecioArticulo:NUMERO", "ClaveProveedor", "FechaCompra:FECHA"}
        End Sub

        Public Function GetHelp_ListaPrecios() As Integer
            Return GetHelp()
        End Function

    End Class

    ''' <summary>
    ''' The basic reports of the purchasing module.
    ''' </summary>
    Public Class CLS_BasicReportBAL

        ''' <summary>
        ''' Recreates the reports' stored procedures and registers (or updates) each report.
        ''' </summary>
        Public Sub CreateBasicReports()
            Dim reports As New CLS_BasicReportDAL
            reports.ConfigGeneral()
            reports.DocumentoGeneralCOM_ID()
            reports.FormatoRC()
            reports.FormatoOC()
            reports.ReqEspeciales()
            reports.OrdenCompraXFecha()
            reports.GeneraCierreDiaCOM()
            reports.GeneraAperturaDiaCOM()
        End Sub

    End Class

End Namespace
