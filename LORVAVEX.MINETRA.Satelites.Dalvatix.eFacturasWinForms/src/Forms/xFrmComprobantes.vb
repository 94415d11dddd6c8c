Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Ribbon
Imports DevExpress.XtraEditors.Repository
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.BusinessLayer

''' <summary>
''' Base of the vouchers' lists: the vouchers of the period Desde-Hasta (this month by default) that
''' the screen's Comprobantes gives, and the voucher actions (CLS_Invoices) on those checked: preview,
''' XML, their XML or PDF written to a folder. ExtraColumns follow the voucher's columns.
''' </summary>
Public MustInherit Class xFrmComprobantes
    Inherits xFrmListado

    Private Shared ReadOnly Columnas As String() = {"FolioSeries:Serie", "FolioNumber:Folio", "InvoiceDate:Fecha", "EmisorRFC:RFC Emisor", "EmisorName:Emisor",
        "ReceptorRFC:RFC Receptor", "ReceptorName:Receptor", "Total:Total", "UUID:UUID"}

    Public PeriodoRibbonPageGroup As New RibbonPageGroup With {.Name = "PeriodoRibbonPageGroup", .Text = "Periodo"}
    Public ComprobanteRibbonPageGroup As New RibbonPageGroup With {.Name = "ComprobanteRibbonPageGroup", .Text = "Comprobante"}
    Public DesdeBarEditItem As New BarEditItem With {.Name = "DesdeBarEditItem", .Caption = "Desde", .Edit = New RepositoryItemDateEdit, .EditWidth = 100,
                                                     .EditValue = New Date(Today.Year, Today.Month, 1)}
    Public HastaBarEditItem As New BarEditItem With {.Name = "HastaBarEditItem", .Caption = "Hasta", .Edit = New RepositoryItemDateEdit, .EditWidth = 100, .EditValue = Today}
    Protected ReadOnly Vouchers As New CLS_ComprobanteBAL
    ''' <summary>
    ''' Issued or received: a received voucher's PDF is the one attached to it when it has one.
    ''' </summary>
    Protected Direction As CLS_ComprobanteInfo.eCFDDirection
    ''' <summary>
    ''' The condition (SQL on the vouchers' fields) the screen's vouchers meet; "" for all of the period.
    ''' </summary>
    Protected Condicion As String = ""

    Protected Sub New(ByVal Caption As String, ByVal Direction As CLS_ComprobanteInfo.eCFDDirection, ByVal ParamArray ExtraColumns() As String)
        MyBase.New(Caption, Columnas.Concat(ExtraColumns))
        Me.Direction = Direction
        ListadoRibbonPage.Text = "Comprobantes"
        ListadoRibbonPage.Groups.Insert(0, PeriodoRibbonPageGroup)
        ListadoRibbonPage.Groups.Insert(2, ComprobanteRibbonPageGroup)
        AddItem(PeriodoRibbonPageGroup, DesdeBarEditItem)
        AddItem(PeriodoRibbonPageGroup, HastaBarEditItem)
        AddAction(ComprobanteRibbonPageGroup, "VistaPreviaBarButtonItem", "Vista Previa", Sub() Invoices.PrintPreview(Selection))
        AddAction(ComprobanteRibbonPageGroup, "XmlBarButtonItem", "Ver XML", Sub() Invoices.ShowXML(Selection, Me))
        AddAction(ComprobanteRibbonPageGroup, "ExportarXmlBarButtonItem", "Exportar XML", Sub() Invoices.ExportXML(Selection))
        AddAction(ComprobanteRibbonPageGroup, "ExportarPdfBarButtonItem", "Exportar PDF", Sub() Invoices.ExportPDF(Selection, Me.Direction))
    End Sub

    Protected Overrides Function Datos() As Object
        Dim desde As Date = CDate(DesdeBarEditItem.EditValue)
        Dim hasta As Date = CDate(HastaBarEditItem.EditValue)
        If desde > hasta Then Throw New Exception("La fecha inicial es posterior a la final.")
        Return Comprobantes(desde, hasta)
    End Function

    ''' <summary>
    ''' The vouchers of the period that the screen lists (rows with num_doc and BookId): those of its
    ''' direction that meet Condicion.
    ''' </summary>
    Protected Overridable Function Comprobantes(ByVal Desde As Date, ByVal Hasta As Date) As DataTable
        Return Vouchers.GetComprobantesTable(Direction, Desde, Hasta, Condicion)
    End Function

End Class
