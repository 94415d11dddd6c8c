Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Ribbon
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.MINETRA.WinForms.Common

''' <summary>
''' Base of this library's lists: the rows the screen's Datos gives (a table or a list of objects; read when
''' the screen opens and on Consultar, with the values of its filters, AddFilter) in a grid with its find
''' panel, and the screen's actions (AddAction), with Documentación when the caller gives UrlDocumentation.
''' Given Columns ("Field:Caption") the grid shows those after check marks (Selection), on which the actions
''' work; else the columns of the rows read.
''' </summary>
Public MustInherit Class xFrmListado
    Inherits eBookGeneralRibbonForm

#Region " Miembros "

    Public ListadoRibbonPage As New RibbonPage With {.Name = "ListadoRibbonPage", .Text = "Listado"}
    Public ConsultaRibbonPageGroup As New RibbonPageGroup With {.Name = "ConsultaRibbonPageGroup", .Text = "Consulta"}
    Public AccionesRibbonPageGroup As New RibbonPageGroup With {.Name = "AccionesRibbonPageGroup", .Text = "Acciones"}
    Public ReadOnly ConsultarBarButtonItem As BarButtonItem
    Public ReadOnly HelpBarButtonItem As BarButtonItem
    Public FiltersPanel As New FlowLayoutPanel With {.Name = "FiltersPanel", .Dock = DockStyle.Top, .Height = 32, .Visible = False}
    Public ListadoGridControl As New GridControl With {.Name = "ListadoGridControl", .Dock = DockStyle.Fill}
    Public ListadoGridView As New GridView With {.Name = "ListadoGridView"}
    Protected ReadOnly Invoices As New CLS_Invoices
    ''' <summary>
    ''' The check marks; Nothing on a list of the rows' own columns.
    ''' </summary>
    Protected ReadOnly Selection As GridCheckMarksSelection
    ''' <summary>
    ''' The help's address (the URLDOC argument of a launcher); Documentación opens it.
    ''' </summary>
    Public Property UrlDocumentation As String = ""

#End Region

    Protected Sub New(ByVal Caption As String, Optional ByVal Columns As IEnumerable(Of String) = Nothing)
        Text = Caption
        Name = [GetType]().Name
        ListadoRibbonPage.Groups.Add(ConsultaRibbonPageGroup)
        ListadoRibbonPage.Groups.Add(AccionesRibbonPageGroup)
        RibbonControl.Pages.Add(ListadoRibbonPage)
        ConsultarBarButtonItem = AddAction(ConsultaRibbonPageGroup, "ConsultarBarButtonItem", "Consultar", AddressOf Consultar)
        AddItem(ConsultaRibbonPageGroup, ExitBarButtonItem)
        HelpBarButtonItem = AddAction(AccionesRibbonPageGroup, "HelpBarButtonItem", "Documentación", Sub() Process.Start(UrlDocumentation))
        ListadoGridControl.MainView = ListadoGridView
        If Columns Is Nothing Then
            ListadoGridView.OptionsBehavior.Editable = False
        Else
            For Each spec As String In Columns
                Dim parts As String() = spec.Split(":"c)
                ListadoGridView.Columns.Add(New GridColumn With {.FieldName = parts(0), .Name = parts(0) & "GridColumn", .Caption = parts(1), .VisibleIndex = ListadoGridView.Columns.Count})
            Next
            Selection = New GridCheckMarksSelection(ListadoGridView)
        End If
        ClientPanel.Controls.Add(ListadoGridControl)
        ClientPanel.Controls.Add(FiltersPanel)
        ClientSize = New Size(1000, 600)
        StartPosition = FormStartPosition.CenterParent
    End Sub

    ''' <summary>
    ''' The rows to list (a table or a list of objects); Nothing, once said why, when there is nothing to list from.
    ''' </summary>
    Protected MustOverride Function Datos() As Object

    ''' <summary>
    ''' Lists the rows of Datos and tells how many.
    ''' </summary>
    Public Sub Consultar()
        ListadoGridControl.DataSource = Datos()
        If Selection Is Nothing Then
            ListadoGridView.PopulateColumns()
            ListadoGridView.BestFitColumns()
        End If
        SetProgramMessage(String.Format("{0} registro(s)", ListadoGridView.RowCount))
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

    ''' <summary>
    ''' Lays out a filter, with its caption, in the filter bar.
    ''' </summary>
    Protected Sub AddFilter(ByVal Caption As String, ByVal Editor As BaseEdit)
        FiltersPanel.Visible = True
        FiltersPanel.Controls.Add(New Label With {.Text = Caption, .AutoSize = True, .Margin = New Padding(6, 8, 0, 0)})
        Editor.Width = 140
        FiltersPanel.Controls.Add(Editor)
    End Sub

    ''' <summary>
    ''' A list the SAT publishes, as read; Nothing, once said, while it was never downloaded.
    ''' </summary>
    Protected Shared Function SatList(ByVal Rows As DataTable, ByVal Lista As String) As DataTable
        If Rows Is Nothing Then
            MessageBox.Show(String.Format("No se ha descargado la lista de {0} del SAT.", Lista), "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        Return Rows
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
        HelpBarButtonItem.Visibility = If(String.IsNullOrEmpty(UrlDocumentation), BarItemVisibility.Never, BarItemVisibility.Always)
        ListadoGridView.ShowFindPanel()
        Run(AddressOf Consultar)
    End Sub

End Class
