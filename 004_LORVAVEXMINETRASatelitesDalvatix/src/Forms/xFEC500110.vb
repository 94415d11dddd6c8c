Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.BusinessLayer

''' <summary>
''' "Pendientes Emitir" (menu B. Pendientes Emitir [CB, 50]): the pre-invoices not yet issued of the
''' series (only series ViewSeries, and of voucher type ViewOperation, when the caller names them);
''' "Emitir" issues the ticked ones (CLS_Invoices.Emitir), "Consultar" lists them again.
''' </summary>
Public Class xFEC500110
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    Public bbtnConsultar As New BarButtonItem With {.Caption = "Consultar", .Name = "bbtnConsultar"}
    Public bbtnEmitir As New BarButtonItem With {.Caption = "Emitir", .Name = "bbtnEmitir"}
    Public GridControl1 As New GridControl With {.Name = "GridControl1", .Dock = DockStyle.Fill}
    Public GridView1 As New GridView With {.Name = "GridView1"}

    Public Property ViewOperation As String = ""
    Public Property ViewSeries As String = ""

    Public Sub New()
        Text = "Pendientes Emitir"
        CLS_Utils.ListScreen(Me, GridControl1, GridView1, bbtnConsultar, bbtnEmitir, Sub(selection) Call New CLS_Invoices().Emitir(selection, Nothing),
                             Function() New CLS_OperacionBAL().GetOperacionesPendientes(New CLS_SerieBAL().GetSeries().Where(
                                 Function(s) (ViewSeries = "" OrElse s.Serie = ViewSeries) AndAlso (ViewOperation = "" OrElse s.OperationType = Val(ViewOperation)))),
                             "FolioSerie:Serie", "NUM_DOC:Prefactura", "FechaFactura:Fecha", "Rfc:RFC", "RazonSocial:Cliente", "TotalImporte:Total")
    End Sub

End Class
