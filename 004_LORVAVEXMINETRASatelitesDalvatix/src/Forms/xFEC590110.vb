Imports System.Xml.Linq
Imports DevExpress.XtraBars

''' <summary>
''' "Documentos Relacionados" (MOD_General.PerformMenuDocRelacionClick): the documents the issued
''' vouchers of the period name as related (their CfdiRelacionados), one row per relation with its
''' type and the related voucher's series, folio and total when it is in the books. "Documentación"
''' opens UrlDocumentation when the caller gives one.
''' </summary>
Public Class xFEC590110
    Inherits xFrmComprobantes

    Private ReadOnly m_Documentacion As BarButtonItem
    Private m_UrlDocumentation As String = ""

    Public Sub New()
        MyBase.New("Documentos Relacionados", CLS_ComprobanteInfo.eCFDDirection.Emitidas, "TipoRelacion:Tipo de relación", "UUIDRelacionado:UUID relacionado",
                   "SerieRelacionado:Serie relacionada", "FolioRelacionado:Folio relacionado", "TotalRelacionado:Total relacionado")
        m_Documentacion = AddAction(AccionesRibbonPageGroup, "DocumentacionBarButtonItem", "Documentación", Sub() Process.Start(m_UrlDocumentation))
        m_Documentacion.Visibility = BarItemVisibility.Never
    End Sub

    Public Property UrlDocumentation As String
        Get
            Return m_UrlDocumentation
        End Get
        Set(ByVal value As String)
            m_UrlDocumentation = value
            m_Documentacion.Visibility = If(String.IsNullOrEmpty(value), BarItemVisibility.Never, BarItemVisibility.Always)
        End Set
    End Property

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
