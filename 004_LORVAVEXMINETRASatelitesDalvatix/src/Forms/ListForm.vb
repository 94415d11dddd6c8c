Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Ribbon
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid

''' <summary>
''' A list of the invoicing screens: the rows the screen reads (Consulta) with the values of its filters
''' (AddFilter), in a grid with its find panel; read when the screen opens and on Consultar.
''' </summary>
Public MustInherit Class ListForm
    Inherits WinForms.eBookGeneralRibbonForm

#Region " Miembros "

    Public WithEvents ConsultarBarButtonItem As New BarButtonItem With {.Caption = "Consultar", .Name = "ConsultarBarButtonItem"}
    Public ListaRibbonPageGroup As New RibbonPageGroup With {.Name = "ListaRibbonPageGroup", .Text = "Lista"}
    Public FiltersPanel As New FlowLayoutPanel With {.Name = "FiltersPanel", .Dock = DockStyle.Top, .Height = 32, .Visible = False}
    Public ListGridControl As New GridControl With {.Name = "ListGridControl", .Dock = DockStyle.Fill}
    Public ListGridView As New GridView With {.Name = "ListGridView"}

#End Region

    Protected Sub New(ByVal Caption As String)
        Name = Me.GetType().Name
        Text = Caption
        Dim page As New RibbonPage With {.Name = "ListaRibbonPage", .Text = "Lista"}
        page.Groups.Add(ListaRibbonPageGroup)
        RibbonControl.Pages.Add(page)
        AddItem(ConsultarBarButtonItem)
        AddItem(ExitBarButtonItem)
        ListGridControl.MainView = ListGridView
        ListGridView.OptionsBehavior.Editable = False
        ClientPanel.Controls.Add(ListGridControl)
        ClientPanel.Controls.Add(FiltersPanel)
        ClientSize = New Size(900, 500)
        StartPosition = FormStartPosition.CenterParent
    End Sub

    ''' <summary>
    ''' The rows to list (a table or a list of objects); Nothing, once said why, when there is nothing to list from.
    ''' </summary>
    Protected MustOverride Function Consulta() As Object

    Protected Sub AddItem(ByVal Item As BarItem)
        RibbonControl.Items.Add(Item)
        ListaRibbonPageGroup.ItemLinks.Add(Item)
    End Sub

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

    ''' <summary>
    ''' Reads the rows again and shows them.
    ''' </summary>
    Protected Sub ShowList()
        Try
            ListGridControl.DataSource = Consulta()
            ListGridView.PopulateColumns()
            ListGridView.BestFitColumns()
            SetProgramMessage(String.Format("{0} registros.", ListGridView.RowCount))
        Catch ex As Exception
            MessageBox.Show(String.Format("{0}.ShowList: {1}", Name, ex.Message))
        End Try
    End Sub

    Private Sub ListForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        If Not bStart Then Exit Sub
        bStart = False
        FormNameBarStaticItem.Caption = Name
        VersionBarStaticItem.Caption = Application.ProductVersion
        If LORVAVEX.PROCNASA.GLOBAL.gUsuario IsNot Nothing Then UserNameBarStaticItem.Caption = LORVAVEX.PROCNASA.GLOBAL.gUsuario.Nombre
        ListGridView.ShowFindPanel()
        ShowList()
    End Sub

    Private Sub ConsultarBarButtonItem_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles ConsultarBarButtonItem.ItemClick
        ShowList()
    End Sub

End Class
