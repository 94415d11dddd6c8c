Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Ribbon
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.BusinessLayer
Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.MINETRA.WinForms.Common

''' <summary>
''' Base of this library's lists: the rows the screen's Datos gives (Consultar, also on opening) in a
''' grid with check marks (Selection), and the screen's actions (AddAction) on the rows checked.
''' Columns name the grid's columns as "Field:Caption".
''' </summary>
Public MustInherit Class xFrmListado
    Inherits eBookGeneralRibbonForm

    Public ListadoRibbonPage As New RibbonPage With {.Name = "ListadoRibbonPage", .Text = "Listado"}
    Public ConsultaRibbonPageGroup As New RibbonPageGroup With {.Name = "ConsultaRibbonPageGroup", .Text = "Consulta"}
    Public AccionesRibbonPageGroup As New RibbonPageGroup With {.Name = "AccionesRibbonPageGroup", .Text = "Acciones"}
    Public ListadoGridControl As New GridControl With {.Name = "ListadoGridControl", .Dock = DockStyle.Fill}
    Public ListadoGridView As New GridView With {.Name = "ListadoGridView"}
    Protected ReadOnly Invoices As New CLS_Invoices
    Protected ReadOnly Selection As GridCheckMarksSelection

    Protected Sub New(ByVal Caption As String, ByVal Columns As IEnumerable(Of String))
        Text = Caption
        Name = [GetType]().Name
        ListadoRibbonPage.Groups.Add(ConsultaRibbonPageGroup)
        ListadoRibbonPage.Groups.Add(AccionesRibbonPageGroup)
        RibbonControl.Pages.Add(ListadoRibbonPage)
        AddAction(ConsultaRibbonPageGroup, "ConsultarBarButtonItem", "Consultar", AddressOf Consultar)
        AddItem(ConsultaRibbonPageGroup, ExitBarButtonItem)
        ListadoGridControl.MainView = ListadoGridView
        For Each spec As String In Columns
            Dim parts As String() = spec.Split(":"c)
            ListadoGridView.Columns.Add(New GridColumn With {.FieldName = parts(0), .Name = parts(0) & "GridColumn", .Caption = parts(1), .VisibleIndex = ListadoGridView.Columns.Count})
        Next
        Selection = New GridCheckMarksSelection(ListadoGridView)
        ClientPanel.Controls.Add(ListadoGridControl)
        ClientSize = New Size(1000, 600)
        StartPosition = FormStartPosition.CenterParent
    End Sub

    ''' <summary>
    ''' The rows to list.
    ''' </summary>
    Protected MustOverride Function Datos() As DataTable

    ''' <summary>
    ''' Lists the rows of Datos and tells how many.
    ''' </summary>
    Public Sub Consultar()
        Dim rows As DataTable = Datos()
        ListadoGridControl.DataSource = rows
        SetProgramMessage(String.Format("{0} registro(s)", If(rows Is Nothing, 0, rows.Rows.Count)))
    End Sub

    Protected Sub AddItem(ByVal Group As RibbonPageGroup, ByVal Item As BarItem)
        RibbonControl.Items.Add(Item)
        Group.ItemLinks.Add(Item)
    End Sub

    ''' <summary>
    ''' Adds to the group the button Name that runs Action, guarded against a second click while it
    ''' runs; its error is shown.
    ''' </summary>
    Protected Function AddAction(ByVal Group As RibbonPageGroup, ByVal Name As String, ByVal Caption As String, ByVal Action As Action) As BarButtonItem
        Dim item As New BarButtonItem With {.Name = Name, .Caption = Caption}
        AddHandler item.ItemClick, Sub() Run(Action)
        AddItem(Group, item)
        Return item
    End Function

    Private Sub Run(ByVal Action As Action)
        If Not bEnableEvents Then Exit Sub
        bEnableEvents = False
        Cursor = Cursors.WaitCursor
        Try
            Action()
        Catch ex As Exception
            MessageBox.Show(String.Format("{0}: {1}", Name, ex.Message), "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            bEnableEvents = True
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub xFrmListado_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        If Not bStart Then Exit Sub
        bStart = False
        FormNameBarStaticItem.Caption = Name
        VersionBarStaticItem.Caption = Application.ProductVersion
        If LORVAVEX.PROCNASA.GLOBAL.gUsuario IsNot Nothing Then UserNameBarStaticItem.Caption = LORVAVEX.PROCNASA.GLOBAL.gUsuario.Nombre
        Run(AddressOf Consultar)
    End Sub

End Class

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

    Protected Overrides Function Datos() As DataTable
        Dim desde As Date = CDate(DesdeBarEditItem.EditValue)
        Dim hasta As Date = CDate(HastaBarEditItem.EditValue)
        If desde > hasta Then Throw New Exception("La fecha inicial es posterior a la final.")
        Return Comprobantes(desde, hasta)
    End Function

    ''' <summary>
    ''' The vouchers of the period that the screen lists (rows with num_doc and BookId).
    ''' </summary>
    Protected MustOverride Function Comprobantes(ByVal Desde As Date, ByVal Hasta As Date) As DataTable

End Class
