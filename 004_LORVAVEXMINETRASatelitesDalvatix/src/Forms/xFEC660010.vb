Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.BusinessLayer

''' <summary>
''' "Resellado" (menu B. Resellado [66]): the issued vouchers not cancelled; "Resellar" seals and stamps
''' again the ticked ones (CLS_Invoices.Resellar), "Consultar" lists them again.
''' </summary>
Public Class xFEC660010
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    Public bbtnConsultar As New BarButtonItem With {.Caption = "Consultar", .Name = "bbtnConsultar"}
    Public bbtnResellar As New BarButtonItem With {.Caption = "Resellar", .Name = "bbtnResellar"}
    Public GridControl1 As New GridControl With {.Name = "GridControl1", .Dock = DockStyle.Fill}
    Public GridView1 As New GridView With {.Name = "GridView1"}

    Public Sub New()
        Text = "Resellado"
        CLS_Utils.ListScreen(Me, GridControl1, GridView1, bbtnConsultar, bbtnResellar, Sub(selection) Call New CLS_Invoices().Resellar(selection, Nothing),
                             Function() New CLS_ComprobanteBAL().GetComprobantesVigentesTable(),
                             "FolioSeries:Serie", "FolioNumber:Folio", "InvoiceDate:Fecha", "UUID:UUID", "ReceptorRFC:RFC", "ReceptorName:Cliente", "Total:Total")
    End Sub

End Class
