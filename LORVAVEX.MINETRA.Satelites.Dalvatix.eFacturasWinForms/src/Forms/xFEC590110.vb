Imports System.Xml.Linq

''' <summary>
''' "Documentos Relacionados" (MOD_General.PerformMenuDocRelacionClick): the documents the issued
''' vouchers of the period name as related (their CfdiRelacionados), one row per relation with its
''' type and the related voucher's series, folio and total when it is in the books. "Documentación"
''' opens UrlDocumentation when the caller gives one.
''' </summary>
Public Class xFEC590110
    Inherits xFrmComprobantes

    Public Sub New()
        MyBase.New("Documentos Relacionados", CLS_ComprobanteInfo.eCFDDirection.Emitidas, "TipoRelacion:Tipo de relación", "UUIDRelacionado:UUID relacionado",
                   "SerieRelacionado:Serie relacionada", "FolioRelacionado:Folio relacionado", "TotalRelacionado:Total relacionado")
    End Sub

    Protected Overrides Function Comprobantes(ByVal Desde As Date, ByVal Hasta As Date) As DataTable
        Dim issued As DataTable = Vouchers.GetComprobantesTable(Direction, Desde, Hasta, "CFDXML LIKE '%CfdiRelacionado%'")
        Dim relations As DataTable = issued.Clone()
        For Each name As String In {"TipoRelacion", "UUIDRelacionado", "SerieRelacionado"}
            relations.Columns.Add(name, GetType(String))
        Next
        relations.Columns.Add("FolioRelacionado", GetType(Integer))
        relations.Columns.Add("TotalRelacionado", GetType(Decimal))
        For Each row As DataRow In issued.Rows
            For Each related As XElement In XDocument.Parse(row("CFDXML").ToString()).Descendants().Where(Function(x) x.Name.LocalName = "CfdiRelacionado")
                Dim relation As DataRow = relations.Rows.Add(row.ItemArray)
                relation("TipoRelacion") = If(CStr(related.Parent.Attribute("TipoRelacion")), "")
                relation("UUIDRelacionado") = If(CStr(related.Attribute("UUID")), "")
                Dim voucher As CLS_ComprobanteInfo = Vouchers.GetComprobante(relation("UUIDRelacionado").ToString())
                If voucher Is Nothing Then Continue For
                relation("SerieRelacionado") = voucher.FolioSeries
                relation("FolioRelacionado") = voucher.FolioNumber
                relation("TotalRelacionado") = voucher.Total
            Next
        Next
        Return relations
    End Function

End Class
