Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.Entity

Namespace Business

    Partial Public Class CLS_ComprobanteBAL

        ''' <summary>
        ''' The issued voucher Id (default issued book) as the audit reads it; Nothing when there is none.
        ''' </summary>
        Public Function GetEntityObject(ByVal Id As Integer) As CLS_gComprobanteInfo
            Dim info As Global.LORVAVEX.MINETRA.Satelites.Dalvatix.CLS_ComprobanteInfo = New BusinessLayer.CLS_ComprobanteBAL().GetComprobante(New Global.LORVAVEX.MINETRA.Satelites.Dalvatix.CLS_ComprobanteInfo With {.Id = Id})
            If info Is Nothing Then Return Nothing
            Return New CLS_gComprobanteInfo With {.Id = info.Id, .EmisorRazonSocial = info.EmisorName}
        End Function

    End Class

    ''' <summary>
    ''' The payroll receipts (book eRecibos of ReciboNET) as the audit reads them.
    ''' </summary>
    Public Class CLS_ReciboBAL

        ''' <summary>
        ''' The receipts of the criteria's voucher (ComprobanteId); Nothing when the book does not exist.
        ''' </summary>
        Public Function FindBy(ByVal Criteria As CLS_ReciboInfo) As List(Of CLS_ReciboInfo)
            Dim book As CLS_BookInfo = New CLS_Book With {.ConnectionString = CLS_Sql.Connection(Nothing)}.GetBook("eRecibos")
            If book Is Nothing Then Return Nothing
            Return (From row As DataRow In CLS_Sql.Table(Nothing, String.Format("SELECT ComprobanteId FROM [{0}] WHERE NUM_DOC > 0 AND ComprobanteId = @Id", book.HeaderTableName), "@Id", Criteria.ComprobanteId).Rows
                    Select CLS_DalvatixBook.ToEntity(Of CLS_ReciboInfo)(row)).ToList()
        End Function

    End Class

End Namespace
